-- empresa.mdb: the companies, read through ConnectionStringEmpresa before any other database is
-- opened. BancoDeDados names the company database; a relative name is found in the program's
-- folder. TipoBcoDados other than SQL/POSTGRESQL makes the program take its Access (Jet) branches.
-- b is the signature of the e-mails sent from the order search; EndEntrega, when not NULL, is
-- printed as the company e-mail on the A4 order.

CREATE TABLE Empresa (
    código INT,
    RazaoSocial TEXT,
    Fantasia TEXT,
    endereço TEXT,
    Numero TEXT,
    Bairro TEXT,
    Cidade TEXT,
    Estado TEXT,
    Cep TEXT,
    Fone TEXT,
    EndEntrega TEXT,
    b TEXT,
    TipoBcoDados TEXT,
    BancoDeDados TEXT,
    Usuario TEXT,
    Senha TEXT,
    NomeDoBanco TEXT,
    Servidor TEXT,
    ativo TEXT
);

INSERT INTO Empresa (código, RazaoSocial, Fantasia, endereço, Numero, Bairro, Cidade, Estado, Cep, Fone,
                     EndEntrega, b, TipoBcoDados, BancoDeDados, Usuario, Senha, NomeDoBanco, Servidor, ativo)
    VALUES (1, 'EMPRESA MODELO LTDA', 'EMPRESA MODELO', 'RUA MODELO', '100', 'CENTRO', 'SAO PAULO', 'SP',
            '01001-000', '(11) 3000-0000', NULL, 'EMPRESA MODELO', 'ACCESS', 'garmevio.mdb', '', '', '', '', 'S');
