Imports System.Reflection
Imports System.Windows.Forms
Imports Mono.Data.Sqlite

''' <summary>
''' Taking an order on the main screen (issue 4): customer, items, discounts, saving and opening
''' orders and quotes, through the screen's own controls and the handlers they are joined to.
''' </summary>
Public Class TomarPedidoTests
    Implements IDisposable

    ''' <summary>
    ''' The screen under test: the constructor opens a fresh one for each test, and Dispose lets it
    ''' go so the next test starts clean.
    ''' </summary>
    Private tela As frmTelaPedidos

    Public Sub New()
        ' AbrirTelaPedidos prepares the database and clears its messages first, so the rows below
        ' are written to that fresh database and Mensagens only holds what this test causes.
        tela = AbrirTelaPedidos()
        Gravar("insert into situação (sit_codigo, sit_descrição) values (?, ?)", 10, "A VISTA")
        Gravar("insert into classificação (class_codigo, class_descrição) values (?, ?)", 1, "OURO")
        ' Customer 1 carries a situação, a classificação, a representante, and links to a carrier
        ' (CliTransp) and a payment condition (clicondpagto); customer 2 has none of these, so the
        ' tests can tell filled fields from defaults.
        Gravar("insert into clientes (codigocliente, razaosocial, pessoa, situação, classificação, representante) values (?, ?, ?, ?, ?, ?)", 1, "ANA SOUZA", "F", "10", "1", 1)
        Gravar("insert into clientes (codigocliente, razaosocial, pessoa) values (?, ?, ?)", 2, "BRUNO LIMA", "F")
        Gravar("insert into enderecos (codcli, codigo, rua, numero, bairro, cidade, estado, cep) values (?, ?, ?, ?, ?, ?, ?, ?)", 1, 1, "RUA DAS FLORES", "10", "CENTRO", "SÃO PAULO", "SP", "01000-000")
        Gravar("insert into enderecos (codcli, codigo, rua, numero, bairro, cidade, estado, cep) values (?, ?, ?, ?, ?, ?, ?, ?)", 2, 1, "AV. BRASIL", "200", "JARDIM", "CAMPINAS", "SP", "13000-000")
        Gravar("insert into CliTransp (CodCli, CodTransp) values (?, ?)", 1, 2)
        Gravar("insert into clicondpagto (cliente, condição) values (?, ?)", 1, 1)
        ' P1 has stock rows 10 before, 5 in, 3 out; ProdutoPorCódigoEntraNoPedido expects 12 on
        ' screen, which is 10 + 5 − 3.
        Gravar("insert into produtos (estoque_codigo, estoque_descrição, estoque_avista, estoque_tabela, estoque_promocao, estoque_anterior, entradas, saídas) values (?, ?, ?, ?, ?, ?, ?, ?)", "P1", "CAFÉ 500G", 11D, 12.5D, 10D, 10D, 5D, 3D)
        Gravar("insert into produtos (estoque_codigo, estoque_descrição, estoque_avista, estoque_tabela, estoque_promocao, estoque_anterior, entradas, saídas) values (?, ?, ?, ?, ?, ?, ?, ?)", "P2", "AÇÚCAR 1KG", 4.5D, 5D, 4D, 20D, 0D, 0D)
        Gravar("insert into produtos (estoque_codigo, estoque_descrição, estoque_avista, estoque_tabela, estoque_promocao, estoque_anterior, entradas, saídas) values (?, ?, ?, ?, ?, ?, ?, ?)", "P3", "LEITE 1L", 4D, 4.5D, 4D, 30D, 0D, 0D)
    End Sub

#Region "Cliente"

    <Fact>
    Public Sub ClientePorCódigoTrazSeusDados()
        ' Digitar writes the code and sends Enter, which is what makes the screen look the
        ' customer up.
        Digitar(tela.txtCodClienteTB1, "1")

        ' The code comes back zero-padded to five digits.
        Assert.Equal("00001", tela.txtCodClienteTB1.Text)
        Assert.Equal("ANA SOUZA", tela.txtNomeCliTB1.Text)
        Assert.Equal("VENDEDOR", tela.cboxRepresentante.Text)
        Assert.Equal("OURO", tela.LblClassificação.Text)
        Assert.Equal("PAC", tela.cboxTransporteTB1.Text)
        Assert.Equal("A Vista", tela.cboxCondPagtoTB1.Text)
        Assert.Equal("A Vista", tela.cboxTabelaTB1.Text)
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub ClientePelaBuscaPorNome()
        ' The search dialog is modal and F8 does not return until it closes, so the action is
        ' queued first; the timer in QuandoAbrir then runs it inside the dialog's own message
        ' loop.
        QuandoAbrir(Of FrmProcuraCliente)(Sub(busca)
                                              busca.TxtNome.Text = "BRUNO"
                                              busca.Button1.PerformClick()
                                              busca.DataGridViewProcuraCliente.Rows(0).Selected = True
                                              busca.Button2.PerformClick()
                                          End Sub)
        Tecla(tela, Keys.F8)

        Assert.Equal("00002", tela.txtCodClienteTB1.Text)
        Assert.Equal("BRUNO LIMA", tela.txtNomeCliTB1.Text)
    End Sub

    <Fact>
    Public Sub CódigosDesconhecidosSãoRecusados()
        ' Each unknown code gives a message with the typed code, and the fields fall back to the
        ' no-customer state shown by the asserts that follow.
        Digitar(tela.txtCodClienteTB1, "99")
        Digitar(tela.txtCodProdTB1, "X9")

        Assert.Equal({"Cliente Não Localizado: 99", "Produto Não Localizado: X9"}, Mensagens)
        Assert.Equal("00000", tela.txtCodClienteTB1.Text)
        Assert.Equal("Consumidor", tela.txtNomeCliTB1.Text)
        Assert.Equal("", tela.txtDescriProdTB1.Text)
        Assert.Equal(0, tela.DataGridviewPedido1.Rows.Count)
    End Sub

#End Region

#Region "Itens"

    <Fact>
    Public Sub ProdutoPorCódigoEntraNoPedido()
        Digitar(tela.txtCodProdTB1, "P1")
        Assert.Equal("CAFÉ 500G", tela.txtDescriProdTB1.Text)
        ' The stock for P1 is 12 because 10 + 5 − 3 = 12.
        Assert.Equal("12", tela.txtQteEstoqueTB1.Text)
        ' With no customer, the price shown is P1's estoque_tabela value, 12,50.
        Assert.Equal("12,50", tela.cboxValorTB1.Text)

        Digitar(tela.txtQteProdTB1, "2")
        ' Enter on the price box is what adds the line; 2 × 12,50 gives the total of 25,00.
        ' Afterwards the code field is emptied and the quantity goes back to 1, ready for the next
        ' item.
        Tecla(tela.cboxValorTB1, Keys.Enter)

        Assert.Equal(1, tela.DataGridviewPedido1.Rows.Count)
        Assert.Equal("25,00", tela.lblTotalPedido.Text)
        Assert.Equal("2,00", tela.lblTotalItens.Text)
        Assert.Equal("", tela.txtCodProdTB1.Text)
        Assert.Equal("1", tela.txtQteProdTB1.Text)
    End Sub

    <Fact>
    Public Sub ProdutoPelaBuscaComF2()
        ' The action is registered before F2 for the same reason as with F8: the product search is
        ' modal.
        QuandoAbrir(Of PROCURAPRODUTOS)(Sub(busca)
                                            busca.TxtDescrição.Text = "LEITE"
                                            busca.Button1.PerformClick()
                                            busca.DataGridViewProcuraProduto.Rows(0).Selected = True
                                            busca.Button2.PerformClick()
                                        End Sub)
        Tecla(tela, Keys.F2)

        Assert.Equal("P3", tela.txtCodProdTB1.Text)
        Assert.Equal("LEITE 1L", tela.txtDescriProdTB1.Text)
        ' 4,50 is P3's estoque_tabela value.
        Assert.Equal("4,50", tela.cboxValorTB1.Text)
    End Sub

    <Fact>
    Public Sub OutraTabelaDáOutroPreço()
        Digitar(tela.txtCodProdTB1, "P1")
        ' Choosing Promoção reprices the current product at its estoque_promocao value, 10,00, and
        ' sets the global TabelaTabela1 to "3".
        tela.cboxTabelaTB1.SelectedItem = "Promoção"

        Assert.Equal("10,00", tela.cboxValorTB1.Text)
        Assert.Equal("3", TabelaTabela1)
    End Sub

    <Fact>
    Public Sub DescontoEmValor()
        Itens()
        ' A discount of 3,00 on 30,00 is added as a third grid row whose description starts with
        ' DESCONTO. The total becomes 27,00, lblTotalItens stays at the 3 units, and the discount
        ' field is emptied.
        Digitar(tela.txtDescValorTB1, "3")

        Assert.Equal(3, tela.DataGridviewPedido1.Rows.Count)
        Assert.StartsWith("DESCONTO", CStr(tela.DataGridviewPedido1.Rows(2).Cells("Descrição").Value))
        Assert.Equal("27,00", tela.lblTotalPedido.Text)
        Assert.Equal("3,00", tela.lblDescontoTB1.Text)
        Assert.Equal("3,00", tela.lblTotalItens.Text)
        Assert.Equal("", tela.txtDescValorTB1.Text)
    End Sub

    <Fact>
    Public Sub DescontoEmPercentual()
        Itens()
        ' 4,52 % of 30,00 is 1,356, which rounds to 1,36, so the total is 30,00 − 1,36 = 28,64;
        ' the row's description records both the rate and the base.
        Digitar(tela.txtDescPercentualTB1, "4,52")

        Assert.Equal("DESCONTO 4,52 % SOBRE R$ 30,00", tela.DataGridviewPedido1.Rows(2).Cells("Descrição").Value)
        Assert.Equal("28,64", tela.lblTotalPedido.Text)
        Assert.Equal("1,36", tela.lblDescontoTB1.Text)
    End Sub

    ''' <summary>
    ''' [Pedido] rateardesconto=S: the discount goes into the items' prices; the cent that the rounded
    ''' shares miss or pass goes to the last item's total. An empty order has nothing to spread.
    ''' </summary>
    <Fact>
    Public Sub DescontoRateadoNosItens()
        ' Setting this global switches the screen to spreading the discount over the items instead
        ' of adding a discount row.
        RatearDescontoINI = "S"
        ' On an empty order any discount is above the limit: the supervisor lets it through.
        SupervisorDigita("1234")
        ' Even after the password is accepted, the empty order stays at 0,00.
        Digitar(tela.txtDescValorTB1, "1")
        Assert.Equal("0,00", tela.lblTotalPedido.Text)

        ' Shares 0,30 + 0,11 + 0,60 = 1,01 of 42,00.
        Item("P1", "1")
        ' The order is 12,50 + 4,00 + 5 × 4,50 = 42,00; the shares 12,50/42, 4,00/42 and 22,50/42
        ' of 1,00 round to 0,30, 0,11 and 0,60.
        Item("P3", "1")
        Item("P2", "5")
        Digitar(tela.txtDescValorTB1, "1")
        ' The shares sum to one cent too much, yet the total is exactly 42,00 − 1,00, because the
        ' last item takes the difference.
        Assert.Equal("41,00", tela.lblTotalPedido.Text)

        ' Shares 0,72 + 0,14 + 0,13 = 0,99 of 34,50.
        tela.btnLimpar.PerformClick()
        ' The rows are now P1 × 2, P2 × 1 and P3 × 1, for 25,00 + 5,00 + 4,50 = 34,50. This time
        ' the rounded shares fall one cent short, and the total is still exact.
        Itens()
        Item("P3", "1")
        Digitar(tela.txtDescValorTB1, "1")
        Assert.Equal("33,50", tela.lblTotalPedido.Text)
    End Sub

    ''' <summary>[Pedido] DescontoMaximo=10 (%): above it only the supervisor's password (SenhaDesconto=1234).</summary>
    <Fact>
    Public Sub DescontoAcimaDoLimiteSóComASenha()
        Itens()
        ' A wrong password: 6,00 is 20 % of 30,00, above the 10 % limit, so nothing is added and
        ' the grid keeps its two rows.
        SupervisorDigita("0000")
        Digitar(tela.txtDescValorTB1, "6")
        Assert.Equal(2, tela.DataGridviewPedido1.Rows.Count)
        Assert.Equal("30,00", tela.lblTotalPedido.Text)

        ' Each try above the limit shows the limit message before the password dialog, which is
        ' why the message appears twice at the end.
        SupervisorDigita("1234")
        Digitar(tela.txtDescValorTB1, "6")

        Assert.Equal("24,00", tela.lblTotalPedido.Text)
        Assert.Equal({"Desconto Acima Do Permitido 10%", "Desconto Acima Do Permitido 10%"}, Mensagens)
    End Sub

    ''' <summary>A discount spread over the items ([Pedido] rateardesconto=S) too: above the limit only with the password.</summary>
    <Fact>
    Public Sub DescontoRateadoAcimaDoLimiteSóComASenha()
        RatearDescontoINI = "S"
        Itens()
        SupervisorDigita("0000")
        ' Refused as in the row-discount case: 6,00 on 30,00 is above 10 %, and the total is
        ' unchanged.
        Digitar(tela.txtDescValorTB1, "6")
        Assert.Equal("30,00", tela.lblTotalPedido.Text)

        SupervisorDigita("1234")
        ' 20 % of 30,00 is 6,00, which leaves 24,00. The grid keeps two rows because a spread
        ' discount goes into the prices and adds no row.
        Digitar(tela.txtDescPercentualTB1, "20")

        Assert.Equal("24,00", tela.lblTotalPedido.Text)
        Assert.Equal(2, tela.DataGridviewPedido1.Rows.Count)
    End Sub

    ''' <summary>The supervisor types this password in the dialog the discount opens, and confirms.</summary>
    Private Shared Sub SupervisorDigita(senha As String)
        ' Queued before the discount is typed, since the discount opens the password dialog
        ' modally.
        QuandoAbrir(Of FrmSenhaMaster)(Sub(f)
                                           f.TxtSenha.Text = senha
                                           f.Button1.PerformClick()
                                       End Sub)
    End Sub

    ''' <summary>A deleted item leaves a gap: the next one is numbered after the highest.</summary>
    <Fact>
    Public Sub ItemExcluídoComDelete()
        Itens()
        Item("P3", "1")
        ' Row 1 is P2 (5,00). Deleting it leaves 25,00 + 4,50 = 29,50.
        tela.DataGridviewPedido1.CurrentCell = tela.DataGridviewPedido1.Rows(1).Cells(0)
        Tecla(tela.DataGridviewPedido1, Keys.Delete)

        Assert.Equal("29,50", tela.lblTotalPedido.Text)
        Item("P2", "1")
        ' The new P2 gets 4, after the highest remaining number 3, and not the freed 2.
        Assert.Equal({1, 3, 4}, Lançamentos())
    End Sub

    <Fact>
    Public Sub ItemEditadoComF9()
        Itens()
        tela.DataGridviewPedido1.CurrentCell = tela.DataGridviewPedido1.Rows(0).Cells(0)
        ' F9 takes the current row back into the entry fields and out of the grid, leaving only
        ' P2's 5,00.
        Tecla(tela, Keys.F9)

        Assert.Equal("P1", tela.txtCodProdTB1.Text)
        ' The price comes back as the raw value 12,5, not formatted as on entry.
        Assert.Equal("12,5", tela.cboxValorTB1.Text)
        Assert.Equal("5,00", tela.lblTotalPedido.Text)

        Digitar(tela.txtQteProdTB1, "3")
        Tecla(tela.cboxValorTB1, Keys.Enter)

        ' Re-entered with quantity 3: 3 × 12,50 + 5,00 = 42,50. The edited line returns with the
        ' next number 3, and P2 keeps 2.
        Assert.Equal("42,50", tela.lblTotalPedido.Text)
        Assert.Equal({2, 3}, Lançamentos())
    End Sub

    <Fact>
    Public Sub ItensMarcadosParaFaturar()
        Itens()
        tela.DataGridviewPedido1.CurrentCell = tela.DataGridviewPedido1.Rows(1).Cells(0)
        ' FaturarItem marks only the current row (row 1), while FaturarTodos marks every row; the
        ' faturar column holds 1 for a marked row.
        tela.FaturarItem.PerformClick()
        Assert.Equal({0, 1}, Faturar())

        tela.FaturarTodos.PerformClick()
        Assert.Equal({1, 1}, Faturar())
    End Sub

    <Fact>
    Public Sub MenuDoItemMostraOKit()
        Dim menu As New System.ComponentModel.CancelEventArgs
        ' The context menu refuses to open (Cancel is set) while the grid has no row.
        Disparar(tela.MenuContextoPedidos, "OnOpening", menu)
        Assert.True(menu.Cancel)

        ' A kit row links P1 to two units of P2 at 5,00, and the menu item lists it in a single
        ' message box in the format asserted below.
        Gravar("insert into kit (codpro, item, qtde, valor) values (?, ?, ?, ?)", "P1", "P2", 2D, 5D)
        Itens()
        tela.DataGridviewPedido1.CurrentCell = tela.DataGridviewPedido1.Rows(0).Cells(0)
        tela.AbrirKitToolStripMenuItem.PerformClick()

        Assert.Equal("Kit do produto P1:" & vbCrLf & "P2   2,00 x 5,00" & vbCrLf, Mensagens.Single())
    End Sub

#End Region

#Region "Pedido"

    <Fact>
    Public Sub VendaGravadaEReabertaPeloNúmero()
        Digitar(tela.txtCodClienteTB1, "1")
        ' Customer 1 brings the A Vista table, so the prices are estoque_avista: 2 × 11,00 + 4,50
        ' = 26,50, and after the 2,00 discount the order is 24,50.
        Itens()
        Digitar(tela.txtDescValorTB1, "2")
        tela.btnSalvar.PerformClick()

        ' Lançamento 0 is the header holding the order's value; 1 and 2 are the items, and 3 is
        ' the discount row.
        Assert.Equal({0, 1, 2, 3}, Valores(Of Long)("select lançamento from pedidos where número = 1 order by lançamento"))
        Assert.Equal(24.5D, Valores(Of Decimal)("select valor from pedidos where número = 1 and lançamento = 0").Single())
        ' A save clears the screen back to the no-customer state.
        Assert.Equal(0, tela.DataGridviewPedido1.Rows.Count)
        Assert.Equal("Consumidor", tela.txtNomeCliTB1.Text)

        Digitar(tela.txtPedNumTB1, "1")

        ' Reopened by number, the discount row shows product code 00000. The customer, carrier and
        ' seller come back from the header.
        Assert.Equal({"P1", "P2", "00000"}, tela.DataGridviewPedido1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Produto").Value)))
        Assert.Equal("24,50", tela.lblTotalPedido.Text)
        Assert.Equal("2,00", tela.lblDescontoTB1.Text)
        Assert.Equal("ANA SOUZA", tela.txtNomeCliTB1.Text)
        Assert.Equal("PAC", tela.cboxTransporteTB1.Text)
        Assert.Equal("VENDEDOR", Vendedor.Nome)
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub DataDeEntregaGravadaNoCabeçalho()
        Itens()
        ' The date is stored only while the checkbox is checked.
        tela.CheckBoxDataEntrega.Checked = True
        tela.DataEntrega.Value = New Date(2027, 1, 5)
        tela.btnSalvar.PerformClick()

        Assert.Equal(New Date(2027, 1, 5), Valores(Of Date)("select DataDeEntrega from pedidos where número = 1 and lançamento = 0").Single())
        ' count(pagto) counts non-null values, so 0 means no row of the order has a payment set.
        Assert.Equal(0L, Valores(Of Long)("select count(pagto) from pedidos where número = 1").Single())
    End Sub

    ''' <summary>
    ''' An insert that fails (here refused by a trigger), of an item or of the header, leaves no
    ''' part of the order written; its items stay on the screen for another try.
    ''' </summary>
    <Theory>
    <InlineData(2)>
    <InlineData(0)>
    Public Sub PedidoQueFalhaAoGravarNãoFicaPelaMetade(lançamento As Integer)
        ' The trigger aborts the insert of one lançamento: 2 is the second item, 0 the header.
        ' Both cases must leave the table empty.
        Gravar("create trigger falha before insert on pedidos when new.lançamento = " & lançamento & " begin select raise(abort, 'falha'); end")
        Itens()
        tela.btnSalvar.PerformClick()

        Assert.Equal(0L, Valores(Of Long)("select count(*) from pedidos").Single())
        Assert.StartsWith("Erro Gravando", Mensagens.Single())
        ' The error is shown once, and the two items stay in the grid so the user can save again.
        Assert.Equal(2, tela.DataGridviewPedido1.Rows.Count)
    End Sub

    ''' <summary>A saved order opened again and refused for its volumes keeps its rows.</summary>
    <Fact>
    Public Sub VendaRecusadaAoRegravarContinuaGravada()
        Itens()
        tela.btnSalvar.PerformClick()
        ' The order is reopened and the save is tried again with a volume count the screen
        ' refuses.
        Digitar(tela.txtPedNumTB1, "1")
        tela.TxtVolumes.Text = "1000"
        tela.btnSalvar.PerformClick()

        Assert.Equal("Atenção! verificar volumes: 1000", Mensagens.Last)
        ' The refused save keeps the header and both items already stored.
        Assert.Equal({0, 1, 2}, Valores(Of Long)("select lançamento from pedidos where número = 1 order by lançamento"))
    End Sub

    ''' <summary>Order numbers follow status.PedidoVenda; quotes follow the highest quote, from 3.</summary>
    <Fact>
    Public Sub PróximoNúmero()
        ' The next order takes PedidoVenda + 1 and writes it back, so 41 gives order 42 and status
        ' ends at 42.
        Gravar("update status set PedidoVenda = 41")
        Itens()
        tela.btnSalvar.PerformClick()
        Assert.Equal(42L, Valores(Of Long)("select PedidoVenda from status").Single())
        Assert.Equal(42D, Valores(Of Decimal)("select distinct número from pedidos").Single())

        For Each orçamento In {1, 2}
            ' The operation is set on each pass so that each save is a quote. With no quotes
            ' stored, they are numbered 3 and then 4.
            tela.cboxOperacaoTB1.Text = "Orçamento"
            Itens()
            tela.btnSalvar.PerformClick()
        Next
        Assert.Equal({3D, 4D}, Valores(Of Decimal)("select número from orçamentos order by número"))
    End Sub

    <Fact>
    Public Sub OrçamentoGravadoEReaberto()
        tela.cboxOperacaoTB1.Text = "Orçamento"
        ' Choosing Orçamento shows the situação group, and the checked Aprovado button is saved
        ' and read back on reopening.
        Assert.True(tela.gbSituação_TB1.Visible)
        tela.radioAprovado_TB1.Checked = True
        Digitar(tela.txtCodClienteTB1, "2")
        Itens()
        tela.btnSalvar.PerformClick()

        ' Quote items go to orça_itens under the quote's number (3, the first one).
        Assert.Equal({"P1", "P2"}, Valores(Of String)("select produto from orça_itens where número = 3 order by lançamento"))
        Assert.Equal(0, tela.DataGridviewPedido1.Rows.Count)

        ' The operation is chosen before the number is typed, so the lookup reads quotes and not
        ' orders.
        tela.cboxOperacaoTB1.Text = "Orçamento"
        Digitar(tela.txtPedNumTB1, "3")

        Assert.Equal(2, tela.DataGridviewPedido1.Rows.Count)
        Assert.Equal("30,00", tela.lblTotalPedido.Text)
        Assert.Equal("BRUNO LIMA", tela.txtNomeCliTB1.Text)
        Assert.True(tela.radioAprovado_TB1.Checked)
    End Sub

    ''' <summary>Printing on A4 two copies, asked for each, prints the quote (as a PDF beside the program).</summary>
    <Fact>
    Public Sub OrçamentoImpressoEmA4DuasViasPerguntando()
        ' These globals turn on printing on A4 to a PDF, with copies, asking before each.
        ImprimirINI = "S" : ImprimirA4 = "PDF" : ImprimirCopiaINI = "S" : PerguntarImprimirINI = "S"
        ' The file is named after the machine and the quote number. Deleting it first (no error if
        ' it is absent) makes its existence prove that this save wrote it.
        Dim pdf = App_Path() & "orcamento-" & Environment.MachineName & "-3.pdf"
        IO.File.Delete(pdf)
        tela.cboxOperacaoTB1.Text = "Orçamento"
        Itens()
        tela.btnSalvar.PerformClick()

        Assert.True(IO.File.Exists(pdf))
    End Sub

    ''' <summary>A quote saved again whose header can not be written (refused by a trigger) stays as it was.</summary>
    <Fact>
    Public Sub OrçamentoQueFalhaAoRegravarContinuaGravado()
        tela.cboxOperacaoTB1.Text = "Orçamento"
        Itens()
        tela.btnSalvar.PerformClick()
        tela.cboxOperacaoTB1.Text = "Orçamento"
        Digitar(tela.txtPedNumTB1, "3")
        Item("P3", "1")
        ' The trigger is created only after the first save, so the quote exists with P1 and P2
        ' before the second save, which adds P3, fails on its header.
        Gravar("create trigger falha before insert on orçamentos begin select raise(abort, 'falha'); end")
        tela.btnSalvar.PerformClick()

        ' Neither the new item nor a second header remain: the quote is as it was first saved.
        Assert.Equal({"P1", "P2"}, Valores(Of String)("select produto from orça_itens where número = 3 order by lançamento"))
        Assert.Equal(1L, Valores(Of Long)("select count(*) from orçamentos where número = 3").Single())
    End Sub

    ''' <summary>Lists are cleared also from a row other than their first (Mono takes them back there).</summary>
    <Fact>
    Public Sub TelaLimpa()
        Digitar(tela.txtCodClienteTB1, "1")
        Itens()
        tela.txtPedCliTB1.Text = "PC-1"
        tela.ComboStatus1.SelectedValue = "01"
        ' Clicking Label2 clears only the status box; btnLimpar then clears every field, including
        ' lists whose selection is not on their first row.
        Disparar(tela.Label2, "OnClick", EventArgs.Empty)
        Assert.Equal(-1, tela.ComboStatus1.SelectedIndex)

        tela.ComboStatus1.SelectedValue = "01"
        ' 4 is chosen on purpose so the carrier list is not on its first row.
        tela.cboxTransporteTB1.SelectedValue = 4
        tela.btnLimpar.PerformClick()

        Assert.Equal(0, tela.DataGridviewPedido1.Rows.Count)
        Assert.Equal("0,00", tela.lblTotalPedido.Text)
        Assert.Equal("Consumidor", tela.txtNomeCliTB1.Text)
        Assert.Equal("", tela.txtPedCliTB1.Text)
        Assert.Equal(-1, tela.cboxTransporteTB1.SelectedIndex)
        Assert.Equal(-1, tela.ComboStatus1.SelectedIndex)
    End Sub

    ''' <summary>Recuperar brings back the items of a work file left by a crash.</summary>
    <Fact>
    Public Sub ItensRecuperadosDeUmArquivoDeTrabalho()
        Itens()
        ' The screen's work file (ArquivoPedido) is copied while it still holds the two items,
        ' because btnLimpar clears them next.
        Dim perdido = IO.Path.Combine(IO.Path.GetTempPath(), "wped-perdido-" & Guid.NewGuid().ToString("N") & ".mdb")
        IO.File.Copy(ArquivoPedido, perdido)
        tela.btnLimpar.PerformClick()
        ' The file dialog is a modal form of its own. The filter skips the main screen, and the
        ' dialog's name field and open button are reached through FileDialog's non-public fields,
        ' then filled and clicked.
        QuandoAbrir(Of Form)(Sub(janela)
                                 Dim campo = GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance)
                                 Dim botão = GetType(FileDialog).GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance)
                                 CType(campo.GetValue(tela.Ofd1), Control).Text = perdido
                                 CType(botão.GetValue(tela.Ofd1), Button).PerformClick()
                             End Sub, Function(janela) janela IsNot tela)
        tela.Recuperar.PerformClick()

        Assert.Equal({"P1", "P2"}, tela.DataGridviewPedido1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Produto").Value)))
        Assert.Equal("30,00", tela.lblTotalPedido.Text)
    End Sub

    <Fact>
    Public Sub AbertoPeloPedidoDoClienteEPelaOrdemDeCompra()
        Itens()
        ' The customer's order number and the purchase order are each stored with the order, and
        ' typing either and pressing Enter opens it again.
        tela.txtPedCliTB1.Text = "PC-77"
        tela.TxtOrdemDeCompra.Text = "OC-5"
        tela.btnSalvar.PerformClick()

        Digitar(tela.txtPedCliTB1, "PC-77")
        Assert.Equal("1", tela.txtPedNumTB1.Text)
        Assert.Equal(2, tela.DataGridviewPedido1.Rows.Count)

        tela.btnLimpar.PerformClick()
        Digitar(tela.TxtOrdemDeCompra, "OC-5")
        Assert.Equal("1", tela.txtPedNumTB1.Text)
        Assert.Equal("30,00", tela.lblTotalPedido.Text)

        ' An unknown customer order number gives a single message; nothing else has shown one in
        ' this test.
        Digitar(tela.txtPedCliTB1, "PC-0")
        Assert.Equal({"Pedido do Cliente Não Localizado."}, Mensagens)
    End Sub

    ''' <summary>The order number takes digits only; an unknown one is refused.</summary>
    <Fact>
    Public Sub NúmeroDoPedido()
        ' KeyPress marks a letter as Handled, which drops it, and lets a digit through.
        Dim letra As New KeyPressEventArgs("a"c), dígito As New KeyPressEventArgs("7"c)
        Disparar(tela.txtPedNumTB1, "OnKeyPress", letra)
        Disparar(tela.txtPedNumTB1, "OnKeyPress", dígito)
        Assert.True(letra.Handled)
        Assert.False(dígito.Handled)

        ' Order 7 was never saved.
        Digitar(tela.txtPedNumTB1, "7")
        Assert.Equal({"Pedido não encontrado."}, Mensagens)
    End Sub

    <Fact>
    Public Sub PedidoClonadoComF11()
        Itens()
        tela.btnSalvar.PerformClick()
        Digitar(tela.txtPedNumTB1, "1")
        ' F11 copies the open order as order 2 with the same items, and order 1 keeps its two
        ' items.
        Tecla(tela, Keys.F11)

        Assert.Equal({"P1", "P2"}, Valores(Of String)("select produto from pedidos where número = 2 and lançamento > 0 order by lançamento"))
        Assert.Equal(2, Valores(Of Long)("select count(*) from pedidos where número = 1 and lançamento > 0").Single())
    End Sub

    <Fact>
    Public Sub PedidoAbertoPelaBusca()
        Itens()
        tela.btnSalvar.PerformClick()
        ' The search filters with its defaults and confirms the first row, which is the only saved
        ' order.
        QuandoAbrir(Of frmProcurarPedido)(Sub(busca)
                                              busca.BotãoFiltrar.PerformClick()
                                              busca.cmdConfirmaPedido.PerformClick()
                                          End Sub)
        tela.Button1.PerformClick()

        Assert.Equal("1", tela.txtPedNumTB1.Text)
        Assert.Equal(2, tela.DataGridviewPedido1.Rows.Count)
    End Sub

    <Fact>
    Public Sub TransportadoraPelaBuscaComF4()
        ' The search text picks the carrier whose value is 4 in cboxTransporteTB1.
        QuandoAbrir(Of frmProcuraTransportadora)(Sub(busca)
                                                     busca.txtProcura.Text = "TNT"
                                                     busca.BtnConfirmar.PerformClick()
                                                 End Sub)
        Tecla(tela, Keys.F4)

        Assert.Equal(4, CInt(tela.cboxTransporteTB1.SelectedValue))
    End Sub

    <Fact>
    Public Sub LembreteGravadoComOPedido()
        ' F7 opens the reminder dialog. F10 then saves, since the header read below holds the
        ' reminder text.
        QuandoAbrir(Of FrmLembrete)(Sub(lembrete)
                                        lembrete.txtLembrete.Text = "Ligar antes"
                                        lembrete.Button1.PerformClick()
                                    End Sub)
        Tecla(tela, Keys.F7)
        Itens()
        Tecla(tela, Keys.F10)

        Assert.Equal("Ligar antes", Valores(Of String)("select alerta from pedidos where número = 1 and lançamento = 0").Single())
    End Sub

    <Fact>
    Public Sub CaixaDoPedidoComF12()
        Itens()
        ' F12 opens FrmRecebimento with the number typed here and the grid's total, even though
        ' order 5 was never saved.
        tela.txtPedNumTB1.Text = "5"
        Tecla(tela, Keys.F12)

        Dim recebimento = Global.Pedidos.My.MyProject.Forms.FrmRecebimento
        Assert.True(recebimento.Visible)
        Assert.Equal("5", recebimento.TxtNumPedido.Text)
        Assert.Equal("30,00", recebimento.TxtTotal.Text)
    End Sub

#End Region

#Region "Ajudas"

    ''' <summary>P1 × 2 (12,50) and P2 × 1 (5,00): 30,00.</summary>
    Private Sub Itens()
        ' Used by most tests as a known order worth 30,00 on the default table.
        Item("P1", "2")
        Item("P2", "1")
    End Sub

    Private Sub Item(código As String, qte As String)
        ' The code and the quantity are each confirmed with Enter, then Enter on the price box
        ' adds the line.
        Digitar(tela.txtCodProdTB1, código)
        Digitar(tela.txtQteProdTB1, qte)
        Tecla(tela.cboxValorTB1, Keys.Enter)
    End Sub

    Private Sub Digitar(campo As Control, texto As String)
        ' Text is set directly, without key events per character, so only the Enter handler runs.
        campo.Text = texto
        Tecla(campo, Keys.Enter)
    End Sub

    ''' <summary>The key reaches the control's KeyDown (the form's too, with KeyPreview, when it is the form).</summary>
    Private Sub Tecla(controle As Control, tecla As Keys)
        ' Disparar calls the protected OnKeyDown, which raises KeyDown as a real key would,
        ' without needing focus.
        Disparar(controle, "OnKeyDown", New KeyEventArgs(tecla))
    End Sub

    Private Function Lançamentos() As Integer()
        ' Reads the Lançamento column of every row, in grid order.
        Return tela.DataGridviewPedido1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("Lançamento").Value)).ToArray()
    End Function

    Private Function Faturar() As Integer()
        Return tela.DataGridviewPedido1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("faturar").Value)).ToArray()
    End Function

    Private Function Valores(Of V)(sql As String) As V()
        Dim lista As New List(Of V)
        ' Each query opens its own connection to the database beside the program, so it reads what
        ' the screen has committed. Integer columns are read with Of Long because SQLite returns
        ' integers as 64-bit values.
        Using conexão As New SqliteConnection("Data Source=" & App_Path() & "garmevio.mdb")
            conexão.Open()
            Using leitor = New SqliteCommand(sql, conexão).ExecuteReader()
                While leitor.Read()
                    ' CType converts the value the reader boxed; a NULL in the column fails here.
                    lista.Add(CType(leitor(0), V))
                End While
            End Using
        End Using
        Return lista.ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Releases every default form instance and its fonts before the next test opens its own
        ' screen.
        SoltarTelas()
    End Sub

#End Region

End Class
