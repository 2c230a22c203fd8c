Imports Pedidos

''' <summary>The data layer: BLL → DAO → the OleDb stand-in → the SQLite files made by the build.</summary>
Public Class DadosTests

    ''' <summary>
    ''' xUnit makes a new instance for each test, so Preparar runs before every one of them. It
    ''' closes the shared connections and copies the build's databases and estoque.ini back, which
    ''' means no test sees rows that another wrote.
    ''' </summary>
    Public Sub New()
        Banco.Preparar()
    End Sub

    <Fact>
    Public Sub ClientePorCódigoComSeuEndereço()
        ' Rows go straight into garmevio.mdb through SQLite with positional ? parameters, so only
        ' the program's read path through BLL and DAO is exercised.
        Gravar("insert into clientes (codigocliente, razaosocial, pessoa, limitecredito) values (?, ?, ?, ?)", 15, "JOÃO DA SILVA", "F", 1500.5D)
        Gravar("insert into enderecos (codcli, codigo, rua, cidade, estado) values (?, ?, ?, ?, ?)", 15, 1, "RUA A", "SÃO PAULO", "SP")

        Dim cliente As Model.Clientes = New BLL.Clientes().ConsultarClientePorCódigo("15")
        ' The address is asked for with code "0" while the only address row has codigo 1, and that
        ' row is still the one returned.
        Dim endereço As Model.Endereços = New BLL.Endereços().ConsultarEndereçoPorCódigo("15", "0")

        Assert.Equal("JOÃO DA SILVA", cliente.RazaoSocial)
        ' The decimal 1500.5 is read back as the text "1.500,50": a dot for thousands, a comma for
        ' decimals, two places.
        Assert.Equal("1.500,50", cliente.LimiteCredito)
        Assert.Equal("F", cliente.Pessoa)
        Assert.Equal("RUA A", endereço.Rua)
        Assert.Equal("SÃO PAULO", endereço.Cidade)
    End Sub

    <Fact>
    Public Sub EndereçoPeloSeuCódigo()
        ' Code 2 is inserted before code 1, so a lookup that took the first row of the customer
        ' would return RUA B for code "1".
        Gravar("insert into enderecos (codcli, codigo, rua) values (?, ?, ?)", 15, 2, "RUA B")
        Gravar("insert into enderecos (codcli, codigo, rua) values (?, ?, ?)", 15, 1, "RUA A")

        Assert.Equal("RUA A", New BLL.Endereços().ConsultarEndereçoPorCódigo("15", "1").Rua)
        ' Checked between two lookups: the DAO leaves garmevio's connection closed, so the second
        ' lookup also starts from a closed connection.
        Assert.Equal(ConnectionState.Closed, ConexaoGarmevio.State)
        Assert.Equal("RUA B", New BLL.Endereços().ConsultarEndereçoPorCódigo("15", "2").Rua)
    End Sub

    <Fact>
    Public Sub RegiãoPelaDescrição()
        Gravar("insert into Regiao (codigo, descricao) values (?, ?)", 3, "SUL")

        Assert.Equal(3, New BLL.Região().ConsultarRegiãoPorDescrição("SUL").codigo)
    End Sub

    <Fact>
    Public Sub ClienteEmConsignaçãoCompraPelaPromoção()
        ' The global Situação names situation 11, described "Consignação"; the asserted outcome is
        ' that SitCliente becomes "Promoção".
        Gravar("insert into situação (sit_codigo, sit_descrição) values (?, ?)", 11, "Consignação")
        Situação = 11

        CodigosUtilitarios.VerificaSituacaoCliente("1")

        Assert.Equal("Promoção", SitCliente)
    End Sub

    <Fact>
    Public Sub ProdutoPorCódigo()
        ' Product codes are text with leading zeros, and the lookup is given the same text.
        Gravar("insert into produtos (estoque_codigo, estoque_descrição, estoque_unidade, entradas, saídas) values (?, ?, ?, ?, ?)", "00123", "PARAFUSO", "UN", 10D, 3.5D)

        Dim produto As Model.Produtos = New BLL.Produtos().ConsultarProdutoPorCódigo("00123")

        Assert.Equal("PARAFUSO", produto.estoque_descrição)
        Assert.Equal(3.5D, produto.Saídas)
    End Sub

    <Fact>
    Public Sub ItensDoPedidoComOCabeçalhoPrimeiro()
        ' Rows go in as lançamento 2, 0, 1. Lançamento 0 is the header row (empty product, valor
        ' 25), and the others are items. ConsultarPedidoItens must return them sorted with the
        ' header first, and ConsultarItensdoPedidolançamento without it.
        Gravar("insert into pedidos (número, lançamento, produto, qte, valor, data) values (?, ?, ?, ?, ?, ?)", 7, 2, "B", 1D, 5D, "2026-12-15 00:00:00")
        Gravar("insert into pedidos (número, lançamento, produto, qte, valor, data) values (?, ?, ?, ?, ?, ?)", 7, 0, "", 0D, 25D, "2026-12-15 00:00:00")
        Gravar("insert into pedidos (número, lançamento, produto, qte, valor, data) values (?, ?, ?, ?, ?, ?)", 7, 1, "A", 2D, 10D, "2026-12-15 00:00:00")

        Dim itens As List(Of Model.Pedidos) = New BLL.Pedidos().ConsultarPedidoItens("7")
        Dim semCabeçalho As List(Of Model.Pedidos) = New BLL.Pedidos().ConsultarItensdoPedidolançamento("7")

        Assert.Equal({0, 1, 2}, itens.Select(Function(p) p.lançamento))
        Assert.Equal(25D, itens(0).valor)
        Assert.Equal({"A", "B"}, semCabeçalho.Select(Function(p) p.produto))
    End Sub

    <Fact>
    Public Sub EmpresaLidaDeEmpresaMdb()
        ' Nothing is written here: the company row is the one the build put in empresa.mdb.
        Dim empresa As Model.Empresa = New BLL.Empresa().ConsultarEmpresaPorCódigo("1")

        Assert.Equal(1, empresa.Código)
        Assert.Equal("garmevio.mdb", empresa.BancoDeDados)
        Assert.NotEqual("SQL", empresa.TipoBcoDados)
    End Sub

    <Fact>
    Public Sub StatusInseridoEAlterado()
        Dim status As New BLL.StatusPedido

        Assert.True(status.InserirStatus("09", "AGUARDANDO"))
        ' The apostrophe in O'CLIENTE must reach the database intact, and the read back below
        ' compares it exactly.
        Assert.True(status.AtualizarStatus("09", "AGUARDANDO O'CLIENTE"))

        Assert.Equal("AGUARDANDO O'CLIENTE", status.ConsultarStatusPorCodigo("09").Status)
        ' Updating a code that has no row reports False instead of True.
        Assert.False(status.AtualizarStatus("98", "NENHUM"))
    End Sub

    <Fact>
    Public Sub SemLinhaDevolveNothing()
        ' With no matching row each lookup returns Nothing, not an empty object or an empty list.
        Assert.Null(New BLL.Clientes().ConsultarClientePorCódigo("404"))
        Assert.Null(New BLL.Produtos().ConsultarProdutoPorCódigo("404"))
        Assert.Null(New BLL.Pedidos().ConsultarPedidoItens("404"))
        Assert.Null(New BLL.Empresa().ConsultarEmpresaPorCódigo("404"))
    End Sub

End Class
