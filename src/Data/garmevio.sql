-- Company database (garmevio.mdb): the database the Empresa row names in BancoDeDados, opened
-- through ConnectionString / Conexao / ConexaoGarmevio. Schema of every table and column the
-- program reads or writes, and only the rows it needs to start and take an order.

-- Counters: the next order is PedidoVenda + 1, the next quotation (cotação) is checkout + 1.
CREATE TABLE status (
    PedidoVenda INTEGER,
    checkout INTEGER
);

-- Orders: one header row (lançamento 0) and item rows 1..n per número.
CREATE TABLE pedidos (
    número DOUBLE,
    lançamento INT,
    produto TEXT,
    referência TEXT,
    cliente INTEGER,
    vendedor INT,
    qte DECIMAL,
    valor DECIMAL,
    desconto DECIMAL,
    acrescimo DECIMAL,
    custo DECIMAL,
    data DATETIME,
    hora TEXT,
    pagto INT,
    operação INT,
    status TEXT,
    nome TEXT,
    transporte INT,
    condição INT,
    obs TEXT,
    SeuPedido TEXT,
    flag TEXT,
    cupom TEXT,
    PerIcms DECIMAL,
    ValIcms DECIMAL,
    PerIpi DECIMAL,
    ValIpi DECIMAL,
    DataDeEntrega DATETIME,
    Comissao DECIMAL,
    tabela TEXT,
    Representante INT,
    ComissRepres DECIMAL,
    StatusPedido TEXT,
    TipoPedido TEXT,
    descrição TEXT,
    descrição2 TEXT,
    faturar INT,
    faturado INT,
    faltas DECIMAL,
    pesoproduto DECIMAL,
    volume TEXT,
    NumNota TEXT,
    emissão TEXT,
    orçamento TEXT,
    cancelado TEXT,
    DataCancelado DATETIME,
    canceladoObs TEXT,
    Comanda TEXT,
    CustoPedido DECIMAL,
    FormaPagto INT,
    itemCompra TEXT,
    PesoBruto DECIMAL,
    OrdemDeCompra TEXT,
    OrdemServico TEXT,
    alerta TEXT,
    impresso INT,
    ocorrências TEXT,
    cep TEXT,
    rua TEXT,
    numero TEXT,
    complemento TEXT,
    bairro TEXT,
    cidade TEXT,
    estado TEXT,
    codmunicipio TEXT,
    comprador TEXT,
    OcDepartamento TEXT,
    Chave TEXT,
    Motivo TEXT,
    DataRecebida DATETIME,
    DataRecebidaPor TEXT,
    DataRecebidaDoc TEXT,
    DadosEntrega TEXT,
    Correio TEXT,
    VolumeTotal DECIMAL,
    FreteCobrado DECIMAL
);

-- Quotations: header in orçamentos, items in orça_itens.
CREATE TABLE orçamentos (
    Número DOUBLE,
    data DATETIME,
    cliente INTEGER,
    obs TEXT,
    vendedor TEXT,
    Prazo DATETIME,
    condições INT,
    anotação1 INT,
    Label14 INT,
    label15 INT,
    label22 TEXT,
    anotação2 TEXT,
    anotação3 TEXT
);

CREATE TABLE orça_itens (
    Número DOUBLE,
    lançamento INT,
    Produto TEXT,
    descricao TEXT,
    qte DECIMAL,
    valor DECIMAL,
    descto DECIMAL,
    pedido TEXT,
    dataentrega DATETIME,
    original DECIMAL
);

-- Web orders: the columns of pedidos (read by the same mapper).
CREATE TABLE WPedidos (
    número DOUBLE,
    lançamento INT,
    produto TEXT,
    referência TEXT,
    cliente INTEGER,
    vendedor INT,
    qte DECIMAL,
    valor DECIMAL,
    desconto DECIMAL,
    acrescimo DECIMAL,
    custo DECIMAL,
    data DATETIME,
    hora TEXT,
    pagto INT,
    operação INT,
    status TEXT,
    nome TEXT,
    transporte INT,
    condição INT,
    obs TEXT,
    SeuPedido TEXT,
    flag TEXT,
    cupom TEXT,
    PerIcms DECIMAL,
    ValIcms DECIMAL,
    PerIpi DECIMAL,
    ValIpi DECIMAL,
    DataDeEntrega DATETIME,
    Comissao DECIMAL,
    tabela TEXT,
    Representante INT,
    ComissRepres DECIMAL,
    StatusPedido TEXT,
    TipoPedido TEXT,
    descrição TEXT,
    descrição2 TEXT,
    faturar INT,
    faturado INT,
    faltas DECIMAL,
    pesoproduto DECIMAL,
    volume TEXT,
    NumNota TEXT,
    emissão TEXT,
    orçamento TEXT,
    cancelado TEXT,
    DataCancelado DATETIME,
    canceladoObs TEXT,
    Comanda TEXT,
    CustoPedido DECIMAL,
    FormaPagto INT,
    itemCompra TEXT,
    PesoBruto DECIMAL,
    OrdemDeCompra TEXT,
    OrdemServico TEXT,
    alerta TEXT,
    impresso INT,
    ocorrências TEXT,
    cep TEXT,
    rua TEXT,
    numero TEXT,
    complemento TEXT,
    bairro TEXT,
    cidade TEXT,
    estado TEXT,
    codmunicipio TEXT,
    comprador TEXT,
    OcDepartamento TEXT,
    Chave TEXT,
    Motivo TEXT,
    DataRecebida DATETIME,
    DataRecebidaPor TEXT,
    DataRecebidaDoc TEXT,
    DadosEntrega TEXT,
    Correio TEXT,
    VolumeTotal DECIMAL,
    FreteCobrado DECIMAL
);

-- Cash entries.
CREATE TABLE Caixa (
    data DATETIME,
    documento TEXT,
    lote DATETIME,
    recebimento DATETIME
);

-- Receivables of a customer.
CREATE TABLE Recebimento (
    cliente INT,
    número TEXT,
    númeroorigem TEXT,
    data DATETIME,
    aberto BIT
);

-- Orders taken away by the customer (operation Retirada).
CREATE TABLE Retira (
    pedido DOUBLE
);

-- Tax rules by operation nature and CST.
CREATE TABLE Regras (
    natureza TEXT,
    cst TEXT
);

CREATE TABLE produtos (
    estoque_codigo TEXT,
    estoque_referência TEXT,
    estoque_codbarras TEXT,
    SKU TEXT,
    estoque_descrição TEXT,
    estoque_descrição2 TEXT,
    estoque_marca TEXT,
    estoque_linha TEXT,
    estoque_setor TEXT,
    estoque_unidade TEXT,
    estoque_local TEXT,
    composição TEXT,
    cor TEXT,
    tamanho TEXT,
    modelo TEXT,
    ncm TEXT,
    sittributária TEXT,
    estoque_avista DECIMAL,
    estoque_tabela DECIMAL,
    estoque_promocao DECIMAL,
    estoque_customédio DECIMAL,
    estoque_anterior DECIMAL,
    entradas DECIMAL,
    saídas DECIMAL
);

CREATE TABLE kit (
    codpro TEXT,
    item TEXT,
    qtde DECIMAL,
    valor DECIMAL,
    referencia DECIMAL
);

CREATE TABLE ProdutoMat (
    codpro TEXT,
    Matprima TEXT,
    Qte DECIMAL
);

CREATE TABLE localização (
    código TEXT,
    descrição TEXT
);

CREATE TABLE clientes (
    codigocliente INTEGER,
    razaosocial TEXT,
    sobrenome TEXT,
    pessoa TEXT,
    cgccpf TEXT,
    rg_inscr TEXT,
    suframa TEXT,
    email TEXT,
    emailNfe TEXT,
    sexo TEXT,
    nascto DATETIME,
    profissão INT,
    seguimento TEXT,
    classificação TEXT,
    situação TEXT,
    correspondência TEXT,
    anotações TEXT,
    regiao INT,
    representante INT,
    limitecredito DECIMAL,
    ipisuspenso BIT,
    bloquearFrete BIT,
    cadastro DATETIME,
    alteração DATETIME,
    ultcompra DATETIME
);

CREATE TABLE enderecos (
    codcli INTEGER,
    codigo INT,
    descricao TEXT,
    rua TEXT,
    numero TEXT,
    complemento TEXT,
    bairro TEXT,
    cidade TEXT,
    estado TEXT,
    cep TEXT,
    codmunicípio TEXT
);

CREATE TABLE telefones (
    codcli INTEGER,
    codigo INT,
    Telefone TEXT,
    Contato TEXT
);

-- Carrier of a customer (codcli is compared with quoted text, e.g. codcli = '123').
CREATE TABLE CliTransp (
    CodCli INTEGER,
    CodTransp INT
);

-- Payment term of a customer.
CREATE TABLE clicondpagto (
    cliente INTEGER,
    condição INT
);

-- Customer situations; sit_codigo is given by the database when only sit_descrição is inserted.
CREATE TABLE situação (
    sit_codigo INTEGER PRIMARY KEY,
    sit_descrição TEXT
);

CREATE TABLE classificação (
    class_codigo INT,
    class_descrição TEXT
);

CREATE TABLE Regiao (
    codigo INT,
    descricao TEXT
);

CREATE TABLE estados (
    sigla TEXT,
    estado TEXT,
    aliqinterna DECIMAL,
    icms DECIMAL,
    sittributária TEXT,
    FCP DECIMAL,
    transporte DECIMAL,
    IEST TEXT,
    Margem DECIMAL,
    atualização DATETIME
);

CREATE TABLE operação (
    códigooperação INT,
    descroperação TEXT
);

-- Payment terms.
CREATE TABLE condições (
    código INT,
    descrição TEXT
);

-- Forms of payment (joined by the order search when [Pedido] FiltrarFormaPagto = S).
CREATE TABLE formapagto (
    códigopagto INT,
    descriçãopagto TEXT
);

CREATE TABLE vendedores (
    código INT,
    nome TEXT
);

CREATE TABLE transportadora (
    código INT,
    empresa TEXT,
    fantasia TEXT,
    endereço TEXT,
    bairro TEXT,
    cidade TEXT,
    estado TEXT,
    cep TEXT,
    cgc TEXT,
    inscrição TEXT,
    fone1 TEXT,
    ramal1 TEXT,
    fone2 TEXT,
    ramal2 TEXT,
    fax TEXT,
    contato TEXT,
    "e-mail" TEXT,
    internet TEXT,
    situação TEXT,
    atividade INT
);

-- Order statuses: 2-character codes; '00' is what an order gets when no status is chosen.
CREATE TABLE statusPedido (
    codigo TEXT,
    status TEXT
);

CREATE TABLE tipopedido (
    codigo TEXT,
    tipo TEXT
);

CREATE TABLE Pedidosvolume (
    Número DOUBLE,
    volumes INT,
    VolumeInicio INT,
    VolumeFim INT,
    largura DECIMAL,
    Altura DECIMAL,
    Profundidade DECIMAL,
    PesoProduto DECIMAL,
    PesoEmbalagem DECIMAL,
    PesoTotal DECIMAL,
    ValorFrete DECIMAL,
    ValorNfe DECIMAL,
    Status TEXT,
    NotaFiscal TEXT
);

CREATE TABLE usuario (
    idusuario INT,
    usuario TEXT,
    senha TEXT,
    tipo TEXT,
    ativo BIT,
    Bloqueado BIT,
    Data DATETIME
);

-- Function 61 with alteracao set lets a user change another seller's order.
CREATE TABLE Permissao (
    idusuario INT,
    idfuncao INT,
    alteracao BIT
);

-- Seed rows --------------------------------------------------------------------------------

INSERT INTO status (PedidoVenda, checkout) VALUES (0, 0);

INSERT INTO operação (códigooperação, descroperação) VALUES (1, 'Venda');
INSERT INTO operação (códigooperação, descroperação) VALUES (2, 'Devolução');
INSERT INTO operação (códigooperação, descroperação) VALUES (3, 'Orçamento');
INSERT INTO operação (códigooperação, descroperação) VALUES (4, 'Retirada');
INSERT INTO operação (códigooperação, descroperação) VALUES (5, 'Troca');
INSERT INTO operação (códigooperação, descroperação) VALUES (6, 'Conferência');
INSERT INTO operação (códigooperação, descroperação) VALUES (7, 'Presente');

INSERT INTO condições (código, descrição) VALUES (1, 'A Vista');

INSERT INTO vendedores (código, nome) VALUES (1, 'VENDEDOR');

-- The carriers the freight screen selects by name.
INSERT INTO transportadora (código, empresa, fantasia, situação, atividade) VALUES (1, 'SEDEX', 'SEDEX', 'ATIVO', 0);
INSERT INTO transportadora (código, empresa, fantasia, situação, atividade) VALUES (2, 'PAC', 'PAC', 'ATIVO', 0);
INSERT INTO transportadora (código, empresa, fantasia, situação, atividade) VALUES (3, 'TAM LINHAS AEREAS S/A', 'LATAM', 'ATIVO', 0);
INSERT INTO transportadora (código, empresa, fantasia, situação, atividade) VALUES (4, 'TNT MERCURIO CAR. E ENC. EXPRESSAS S/A', 'TNT', 'ATIVO', 0);
INSERT INTO transportadora (código, empresa, fantasia, situação, atividade) VALUES (5, 'RODOMAXLOG ARMAZENAGEM E LOGISTICA LTDA', 'RODOMAX', 'ATIVO', 0);

INSERT INTO statusPedido (codigo, status) VALUES ('00', 'EM ABERTO');
INSERT INTO statusPedido (codigo, status) VALUES ('01', 'EM SEPARAÇÃO');
INSERT INTO statusPedido (codigo, status) VALUES ('02', 'SEPARADO');
INSERT INTO statusPedido (codigo, status) VALUES ('03', 'FATURADO');
INSERT INTO statusPedido (codigo, status) VALUES ('04', 'ENTREGUE');
INSERT INTO statusPedido (codigo, status) VALUES ('05', 'CANCELADO');

INSERT INTO tipopedido (codigo, tipo) VALUES ('01', 'NORMAL');

-- The walk-in customer the order screen starts with (code 00000).
INSERT INTO clientes (codigocliente, razaosocial, pessoa, cgccpf, rg_inscr, email, cadastro, alteração)
    VALUES (0, 'Consumidor', 'F', '', '', '', '2024-01-01 00:00:00', '2024-01-01 00:00:00');

-- The user whose code the setting CódigoDoUsuário may name; same name as the seller.
INSERT INTO usuario (idusuario, usuario, senha, tipo, ativo, Bloqueado, Data)
    VALUES (1, 'VENDEDOR', '', 'U', 1, 0, '2024-01-01 00:00:00');
