Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading.Tasks
Imports System.Windows.Forms
Imports Mono.Data.Sqlite
Imports OfficeOpenXml

''' <summary>
''' The order search frmProcurarPedido (issue 5), on orders saved through the main screen's Salvar.
''' </summary>
Public Class ProcurarPedidoTests
    Implements IDisposable

    ''' <summary>
    ''' The main order screen, opened fresh for each test; Salvar fills and saves orders through it,
    ''' and tests that open an order from the search read its fields back.
    ''' </summary>
    Private ReadOnly Tela As frmTelaPedidos
    ''' <summary>
    ''' The search form currently open, or Nothing until AbrirProcura runs; Listados, Selecionar and
    ''' Exportações all act on it, and Dispose releases it.
    ''' </summary>
    Private Procura As frmProcurarPedido

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so this runs before every test: it closes both
    ''' shared connections, opens the main screen and seeds two customers and two products that the
    ''' saves and exports rely on.
    ''' </summary>
    Public Sub New()
        ' A reader left open by the previous test keeps its (replaced) database file open.
        Conexao.Close()
        ConexaoWped.Close()
        Tela = AbrirTelaPedidos()
        ' Customer codes 1 and 2 are the only values Salvar's cliente argument expects; the names
        ' here match the ones Salvar types, and customer 1's sobrenome and email reappear in the
        ' export and email tests.
        Gravar("INSERT INTO clientes (codigocliente, razaosocial, sobrenome, email) VALUES (1, 'Ana Souza', 'Loja Ana', 'ana@exemplo.com')")
        Gravar("INSERT INTO clientes (codigocliente, razaosocial, sobrenome, email) VALUES (2, 'Bruno Lima', 'Loja Bruno', 'bruno@exemplo.com')")
        ' P1 and P2 are the codes used in Salvar's item triples; the references R1/R2 and the
        ' descriptions are what the exported sheets show.
        Gravar("INSERT INTO produtos (estoque_codigo, estoque_referência, estoque_descrição, estoque_unidade) VALUES ('P1', 'R1', 'Café 500g', 'UN')")
        Gravar("INSERT INTO produtos (estoque_codigo, estoque_referência, estoque_descrição, estoque_unidade) VALUES ('P2', 'R2', 'Açúcar 1kg', 'UN')")
        ' Load opens the test host's first argument as an order; a new order has no number.
        Tela.txtPedNumTB1.Text = ""
    End Sub

    ''' <summary>Fills the main screen (customer; code, quantity and price of each item), saves it, returns its number.</summary>
    Private Function Salvar(cliente As Integer, ParamArray itens() As Object) As Integer
        ' The code is padded to five digits, e.g. 1 becomes "00001".
        Tela.txtCodClienteTB1.Text = Format(cliente, "00000")
        ' Any code other than 1 gets Bruno's name, so only the two seeded customers fit.
        Tela.txtNomeCliTB1.Text = If(cliente = 1, "Ana Souza", "Bruno Lima")
        ' itens is read in triples of code, quantity and price; ("P1", 2, 12.5, "P2", 1, 5) runs
        ' twice, with i = 0 and i = 3. The list must hold whole triples, or itens(i + 1) or
        ' itens(i + 2) throws IndexOutOfRangeException.
        For i = 0 To itens.Length - 1 Step 3
            Tela.txtCodProdTB1.Text = itens(i)
            ' The description field gets the code too; the exports show the produtos descriptions
            ' instead, and they warn when the product row is missing.
            Tela.txtDescriProdTB1.Text = itens(i)
            Tela.txtQteProdTB1.Text = itens(i + 1)
            ' Quantity and price arrive as Objects and are converted to text on assignment, using
            ' the current culture's decimal separator.
            Tela.cboxValorTB1.Text = itens(i + 2)
            ' Each triple becomes a grid line before the next one overwrites the fields, so line
            ' order follows argument order, which CliqueNoPedidoMostraSeusItens checks.
            Tela.AdicionaProdWped01_TB1()
        Next
        ' PerformClick runs the save handler synchronously, so the global read on the next line
        ' already reflects this save.
        Tela.btnSalvar.PerformClick()
        ' Read as the number just given to this order; a quote's number is read from
        ' UltimoOrçamento1 instead, as BuscaDeOrçamentos does.
        Return UltimoPedido1
    End Function

    ''' <summary>
    ''' Releases the previous search form before creating a new one, so each test drives one
    ''' instance at a time; reopening is also how a changed ini setting gets read, as at the end of
    ''' AgrupamentoSó....
    ''' </summary>
    Private Function AbrirProcura() As frmProcurarPedido
        Soltar(Procura)
        Procura = New frmProcurarPedido
        ' Show returns at once, unlike ShowDialog, so the test keeps driving the form after its
        ' Load has run.
        Procura.Show()
        Return Procura
    End Function

    ''' <summary>The numbers the grid lists, top to bottom.</summary>
    Private Function Listados() As Integer()
        ' Column 0 holds the order number, and the array keeps display order, so assertions such
        ' as {p2, p1} also check the newest-first sort that ends ClassifiPedido.
        Return Procura.DataGridProcuraPed.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells(0).Value)).ToArray()
    End Function

    ''' <summary>Selects the rows of these numbers, the first one current, as clicks on them do.</summary>
    Private Sub Selecionar(ParamArray números() As Integer)
        Dim grade = Procura.DataGridProcuraPed
        ' CurrentCell is set before the Selected flags, because moving the current cell can change
        ' the selection. First throws InvalidOperationException when the first number is not
        ' listed.
        grade.CurrentCell = grade.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value = números(0)).Cells(0)
        For Each linha As DataGridViewRow In grade.Rows
            ' Every row is assigned, so rows not named end up deselected.
            linha.Selected = números.Contains(CInt(linha.Cells(0).Value))
        Next
    End Sub

    ''' <summary>Presses a key on a control as the message loop hands it on (so the form's KeyPreview takes part).</summary>
    Private Shared Sub Tecla(controle As Control, tecla As Keys)
        ' WParam carries the Keys value and LParam is zero.
        Dim mensagem = Message.Create(controle.Handle, &H100, New IntPtr(tecla), IntPtr.Zero) ' WM_KEYDOWN
        ' PreProcessMessage offers the key to the form's preview and command-key handling first;
        ' when that returns True the key is consumed and WndProc is skipped, as a real message
        ' loop would do.
        If Not controle.PreProcessMessage(mensagem) Then
            ' WndProc is protected, so it is reached through reflection; Invoke dispatches to the
            ' control's override and raises KeyDown as for normal input.
            GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(controle, {mensagem})
        End If
    End Sub

    ''' <summary>
    ''' Opens its own connection to the database file on each call, separate from the application's
    ''' shared ones, and returns the first column of the first row, or Nothing when the query yields
    ''' no rows.
    ''' </summary>
    Private Shared Function Ler(sql As String, ParamArray valores() As Object) As Object
        Using conexão As New SqliteConnection("Data Source=" & App_Path() & "garmevio.mdb")
            conexão.Open()
            Using comando As New SqliteCommand(sql, conexão)
                For Each valor In valores
                    ' Parameters are positional: each ? in sql takes the next value in order.
                    comando.Parameters.Add(New SqliteParameter With {.Value = valor})
                Next
                ' Returning inside Using still disposes the command and the connection. Values
                ' come back with SQLite types, e.g. count(*) as Long, hence 0L in
                ' ExcluiPedidoComConfirmação.
                Return comando.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>The cells of the only workbook under arquivos\pasta, row by row, as shown.</summary>
    Private Shared Function Planilha(pasta As String) As List(Of String())
        ' Single throws when the folder holds no .xlsx or more than one, so each export test also
        ' proves that exactly one workbook was written; Dispose deletes arquivos between tests.
        Dim arquivo = Directory.GetFiles(Path.Combine(App_Path(), "arquivos", pasta), "*.xlsx").Single()
        Using pacote As New ExcelPackage(New FileInfo(arquivo))
            Dim folha = pacote.Workbook.Worksheets(1)
            ' Covers the used range from (1, 1) to Dimension.End and takes each cell's displayed
            ' Text, trimmed, so numbers come back formatted, e.g. "12,50".
            Return Enumerable.Range(1, folha.Dimension.End.Row).Select(
                Function(l) Enumerable.Range(1, folha.Dimension.End.Column).Select(Function(c) folha.Cells(l, c).Text.Trim).ToArray()).ToList()
        End Using
    End Function

    ''' <summary>
    ''' p1 is saved plainly, p2 with status 02, and p3 dated ten days back; each filter step below
    ''' narrows or widens this same set.
    ''' </summary>
    <Fact>
    Public Sub BuscaPorDataNomeEStatusComAContagem()
        Dim p1 = Salvar(1, "P1", 2, 12.5)
        Tela.ComboStatus1.SelectedValue = "02"
        Dim p2 = Salvar(2, "P1", 1, 12.5)
        ' The date stays on the screen for the following save, so only p3 gets it.
        Tela.DataPedido.Value = Today.AddDays(-10)
        Dim p3 = Salvar(1, "P2", 1, 5)
        Dim f = AbrirProcura()

        f.BotãoFiltrar.PerformClick()
        ' p3 is left out because its date falls before the default start of the period.
        Assert.Equal({p2, p1}, Listados())
        ' The count text keeps "pedidos" even for one order, as checked further down.
        Assert.Equal("2 pedidos Localizados.", f.Label8.Text)

        f.dtDataInicialFiltro.Value = Today.AddDays(-20)
        f.cboxFiltroClass.Text = "Nome Cliente"
        f.txtFiltroProcura.Text = "ana"
        ' Enter is sent through Tecla, so the filter runs from the key handling rather than from
        ' the button.
        Tecla(f.txtFiltroProcura, Keys.Enter)
        ' Lowercase "ana" matches Ana Souza's p1 and p3, now that the wider period includes p3; p2
        ' is Bruno's.
        Assert.Equal({p3, p1}, Listados())

        f.cboxFiltroClass.Text = "Data"
        f.ComboStatus.SelectedValue = "02"
        f.BotãoFiltrar.PerformClick()
        Assert.Equal({p2}, Listados())
        Assert.Equal("1 pedidos Localizados.", f.Label8.Text)
        ' No message was recorded during any of the searches.
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub BuscaSemResultadoMostraGradeVaziaEContagemZero()
        Salvar(1, "P1", 2, 12.5)
        Dim f = AbrirProcura()
        f.cboxFiltroClass.Text = "Nome Cliente"
        f.txtFiltroProcura.Text = "Zé"
        f.BotãoFiltrar.PerformClick()

        ' An empty result leaves zero rows, and the count reads 0.
        Assert.Equal(0, f.DataGridProcuraPed.Rows.Count)
        Assert.Equal("0 pedidos Localizados.", f.Label8.Text)
    End Sub

    <Fact>
    Public Sub CliqueNoPedidoMostraSeusItens()
        Dim p1 = Salvar(1, "P1", 2, 12.5, "P2", 1, 5)
        Salvar(2, "P1", 1, 12.5)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()
        Selecionar(p1)
        ' Disparar raises the grid's protected OnClick, as a mouse click does; the items grid then
        ' loads the current order, p1.
        Disparar(f.DataGridProcuraPed, "OnClick", EventArgs.Empty)

        Dim itens = f.dgvProdutos.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Produto").Value & " " & r.Cells("Qte").Value & " " & r.Cells("Valor").Value)
        ' Items appear in saved order, with the price given two decimals and a comma: 12.5 becomes
        ' "12,50" and 5 becomes "5,00".
        Assert.Equal({"P1 2 12,50", "P2 1 5,00"}, itens)
    End Sub

    <Fact>
    Public Sub EnterAbreOPedidoNaTelaPrincipal()
        Dim p1 = Salvar(1, "P1", 2, 12.5, "P2", 1, 5)
        Salvar(2, "P1", 1, 12.5)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()
        Selecionar(p1)
        ' Enter on the grid opens the current order in the main screen and closes the search form.
        Tecla(f.DataGridProcuraPed, Keys.Enter)

        Assert.True(f.IsDisposed)
        Assert.Equal(CStr(p1), Tela.txtPedNumTB1.Text)
        Assert.Equal("Ana Souza", Tela.txtNomeCliTB1.Text)
        Assert.Equal(2, Tela.DataGridviewPedido1.Rows.Count)
        ' 2 × 12,50 + 1 × 5,00 = 30,00.
        Assert.Equal("30,00", Tela.lblTotalPedido.Text)
    End Sub

    <Fact>
    Public Sub BuscaDeOrçamentos()
        Salvar(2, "P1", 1, 12.5)
        ' The operation set to Orçamento makes the second save a quote; the radio button then
        ' limits the search to quotes, so the first save is not listed.
        Tela.cboxOperacaoTB1.Text = "Orçamento"
        Salvar(1, "P1", 2, 12.5, "P2", 1, 5)
        Dim orçamento = CInt(UltimoOrçamento1)
        Dim f = AbrirProcura()
        f.radioOrçamento.PerformClick()
        f.BotãoFiltrar.PerformClick()

        Assert.Equal({orçamento}, Listados())
        ' Cells are read by column header; 30,00 is 2 × 12,50 + 5,00.
        Assert.Equal({"Ana Souza", "30,00"}, {f.DataGridProcuraPed.Rows(0).Cells("Nome Cliente").Value, f.DataGridProcuraPed.Rows(0).Cells("Valor").Value})
        ' No Selecionar here: the single listed row is already the current one.
        Disparar(f.DataGridProcuraPed, "OnClick", EventArgs.Empty)
        Assert.Equal(2, f.dgvProdutos.Rows.Count)
    End Sub

    <Fact>
    Public Sub AlteraStatusDoPedidoQueOLogMostra()
        Dim p1 = Salvar(1, "P1", 2, 12.5)
        Dim p2 = Salvar(2, "P1", 1, 12.5)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()
        Selecionar(p1)
        ' The status picked in the search form's combo goes to the selected rows only; just p1 is
        ' selected, so one record is updated and p2 keeps its status.
        f.ComboStatus.SelectedValue = "03"
        f.AlterarStatusDoPedidoToolStripMenuItem.PerformClick()

        Assert.Equal("Operação concluída, foram atualizados 1 registros.", Mensagens.Last)
        ' lançamento = 0 is the order's header line, the one that also holds the totals (see
        ' AgrupaDoisPedidosEmUm); item lines have lançamento above 0.
        Assert.Equal("03", Ler("SELECT statuspedido FROM pedidos WHERE número = ? AND lançamento = 0", p1))
        Assert.NotEqual("03", Ler("SELECT statuspedido FROM pedidos WHERE número = ? AND lançamento = 0", p2))
        ' F4 brings up the LogStatus default instance, whose last log line names p1.
        Tecla(f.DataGridProcuraPed, Keys.F4)
        Assert.Contains("Alterando status em lote, pedido: " & p1, Global.Pedidos.My.MyProject.Forms.LogStatus.lstLog.Items.Cast(Of String).Last)
        ' Assigning Nothing to a My.Forms default instance disposes it, so the next test gets a
        ' new one.
        Global.Pedidos.My.MyProject.Forms.LogStatus = Nothing
    End Sub

    <Fact>
    Public Sub AlteraTransportadora()
        Dim p1 = Salvar(1, "P1", 2, 12.5)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()
        Selecionar(p1)
        ' The handler is registered before the click that opens the carrier search; it types PAC
        ' and confirms there.
        QuandoAbrir(Of frmProcuraTransportadora)(Sub(t)
                                                     t.txtProcura.Text = "PAC"
                                                     t.BtnConfirmar.PerformClick()
                                                 End Sub)
        f.AlterarTransportadoraToolStripMenuItem.PerformClick()
        ' Disposes the default instance used by the handler.
        Global.Pedidos.My.MyProject.Forms.frmProcuraTransportadora = Nothing

        Assert.Equal("Operação concluída, foram atualizados 1 registros.", Mensagens.Last)
        ' Min and max of transporte over every line of p1 are both 2, so the header and the item
        ' lines all got carrier 2, the one listed as PAC.
        Assert.Equal("2 2", Ler("SELECT min(transporte) || ' ' || max(transporte) FROM pedidos WHERE número = ?", p1))
    End Sub

    <Fact>
    Public Sub IncluiFreteEVolume()
        Dim p1 = Salvar(1, "P1", 2, 12.5)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()
        Selecionar(p1)
        QuandoAbrir(Of FrmFrete)(Sub(t)
                                     t.txtFrete.Text = "15,00"
                                     t.txtPeso.Text = "15,200" ' 15,2 as FrmFrete shows it after Enter
                                     t.txtVolume.Text = "3"
                                     t.Button1.PerformClick()
                                 End Sub)
        f.IncluirFreteEVolumeToolStripMenuItem.PerformClick()
        Global.Pedidos.My.MyProject.Forms.FrmFrete = Nothing

        Assert.Equal("Operação concluída, foram atualizados 1 registros.", Mensagens.Last)
        ' SQLite's || turns the real 15.2 into "15.2" with a dot, whatever the screen culture.
        Assert.Equal("3 15.2", Ler("SELECT volume || ' ' || pesobruto FROM pedidos WHERE número = ? AND lançamento = 0", p1))
        ' The freight is a line of its own, under the freight code of the ini.
        Assert.Equal(15.0, CDbl(Ler("SELECT valor FROM pedidos WHERE número = ? AND lançamento = 2 AND produto = '01000'", p1)))
    End Sub

    <Fact>
    Public Sub AgrupaDoisPedidosEmUm()
        Dim p1 = Salvar(1, "P1", 2, 12.5)
        Dim p2 = Salvar(1, "P2", 1, 5)
        Dim p3 = Salvar(2, "P1", 1, 12.5)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()
        ' p2 is the current row and p1 is also selected; the merged order takes the number after
        ' the highest one, p3 + 1.
        Selecionar(p2, p1)
        f.AgruparPedidos.PerformClick()

        ' A new number with the items of both and their totals; the grid shows it.
        Dim novo = p3 + 1
        Assert.Equal("Operação concluída, foram agrupados 2 pedidos, para o pedido Nº " & novo, Mensagens.Last)
        ' Items come ordered by lançamento: P1 from p1 and then P2 from p2, although p2 was the
        ' current row.
        Assert.Equal("P1 P2", Ler("SELECT group_concat(produto, ' ') FROM (SELECT produto FROM pedidos WHERE número = ? AND lançamento > 0 ORDER BY lançamento)", novo))
        ' Quantities 2 + 1 = 3 and values 25 + 5 = 30 on the new header line.
        Assert.Equal("3 30", Ler("SELECT qte || ' ' || valor FROM pedidos WHERE número = ? AND lançamento = 0", novo))
        ' The grid is refilled; with the default settings the merged orders stay listed beside the
        ' new one.
        Assert.Equal({novo, p3, p2, p1}, Listados())
    End Sub

    <Fact>
    Public Sub AgrupamentoSóDoMesmoClienteSemNotaEComoOIniManda()
        Dim p1 = Salvar(1, "P1", 2, 12.5)
        Dim p2 = Salvar(1, "P2", 1, 5)
        Dim p3 = Salvar(2, "P1", 1, 12.5)
        Dim p4 = Salvar(1, "P2", 1, 5)
        ' A nota number on p4 is what blocks it from grouping.
        Gravar("UPDATE pedidos SET numnota = '123' WHERE número = ?", p4)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()

        Selecionar(p3, p1)
        f.AgruparPedidos.PerformClick()
        ' p3 belongs to customer 2, so the pair is refused with this text and nothing is merged.
        Assert.Equal("Não é possível imprimir pedidos de clientes diferentes!", Mensagens.Last)
        Selecionar(p4, p1)
        f.AgruparPedidos.PerformClick()
        Assert.Equal("Pedido " & p4 & " possui Nota Fiscal, não pode ser agrupado.", Mensagens.Last)
        ' Neither refused attempt changed the list.
        Assert.Equal({p4, p3, p2, p1}, Listados())

        ' ExcluirPedidosAgrupados=S deletes the merged orders but the highest.
        EscreveIni("Pedido", "ExcluirPedidosAgrupados", "S")
        Selecionar(p2, p1)
        f.AgruparPedidos.PerformClick()
        ' p4 + 1 is the new order; p1 is deleted and p2, the higher merged number, is kept.
        Assert.Equal({p4 + 1, p4, p3, p2}, Listados())

        EscreveIni("Pedido", "Acumular", "N")
        ' The setting is read when the form opens, hence the fresh AbrirProcura; with Acumular=N
        ' the grouping menu item is not available.
        Assert.False(AbrirProcura().ContextMenuStrip1.Items("AgruparPedidos").Available)
    End Sub

    <Fact>
    Public Sub ExcluiPedidoComConfirmação()
        Dim p1 = Salvar(1, "P1", 2, 12.5)
        Dim p2 = Salvar(2, "P1", 1, 12.5)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()
        Selecionar(p1)

        ' Telas.Resposta is the answer given to the confirmation box; with No, p1 stays.
        Telas.Resposta = DialogResult.No
        Tecla(f.DataGridProcuraPed, Keys.Delete)
        Assert.Equal({p2, p1}, Listados())
        Telas.Resposta = DialogResult.Yes
        Tecla(f.DataGridProcuraPed, Keys.Delete)

        ' Both presses asked the same question; only the Yes deleted.
        Assert.Equal({"Confirma exclusão do pedido " & p1 & " ?", "Confirma exclusão do pedido " & p1 & " ?"}, Mensagens)
        Assert.Equal({p2}, Listados())
        Assert.Equal("1 pedidos Localizados.", f.Label8.Text)
        ' Every line of p1 is gone, not only its header.
        Assert.Equal(0L, Ler("SELECT count(*) FROM pedidos WHERE número = ?", p1))
    End Sub

    <Fact>
    Public Sub ExcluiPedidoPeloRótuloDel()
        Dim p1 = Salvar(1, "P1", 2, 12.5)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()
        Selecionar(p1)
        ' A click on Label7 runs the same confirmed deletion; the confirmation is accepted without
        ' Telas.Resposta being set here.
        Disparar(f.Label7, "OnClick", EventArgs.Empty)

        Assert.Equal({"Confirma exclusão do pedido " & p1 & " ?"}, Mensagens)
        Assert.Empty(Listados())
    End Sub

    <Fact>
    Public Sub LayoutCompletoFiltraPorTipoEAbreOPedido()
        ' Written before the form opens, so the search reads it at Load.
        EscreveIni("Pedido", "Status", "S")
        Gravar("INSERT INTO tipopedido (codigo, tipo) VALUES ('02', 'BONIFICAÇÃO')")
        Gravar("INSERT INTO Regiao (codigo, descricao) VALUES (7, 'NORTE')")
        Gravar("UPDATE clientes SET regiao = 7")
        ' Carrier and type as the screen sets them; the second order then gets the other type.
        Dim pedidos = {1, 2}.Select(Function(cliente)
                                        Tela.cboxTransporteTB1.SelectedValue = 2
                                        Tela.ComboTipoPedido.SelectedValue = "01"
                                        Return Salvar(cliente, "P1", 3 - cliente, 12.5)
                                    End Function).ToArray()
        Dim p1 = pedidos(0), p2 = pedidos(1)
        ' Changing p2 straight in the table leaves only p1 with type 01.
        Gravar("UPDATE pedidos SET tipopedido = '02' WHERE número = ?", p2)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()
        Assert.Equal({p2, p1}, Listados())
        ' Row 0 is p2, and carrier 2 is shown by name.
        Assert.Equal("PAC", f.DataGridProcuraPed.Rows(0).Cells("Transporte").Value)
        ' The limit's blank entry: no limit.
        f.ComboFiltro.Text = " "
        f.BotãoFiltrar.PerformClick()
        Assert.Equal({p2, p1}, Listados())

        f.cboxFiltroClass.SelectedItem = "Tipo"
        ' Only p1 still has type 01, which ComboProcura lists as NORMAL.
        f.ComboProcura.Text = "NORMAL"
        f.BotãoFiltrar.PerformClick()
        Assert.Equal({p1}, Listados())
        ' The confirm button opens the current row, p1, in the main screen; 2 × 12,50 = 25,00.
        f.cmdConfirmaPedido.PerformClick()
        Assert.Equal("Ana Souza", Tela.txtNomeCliTB1.Text)
        Assert.Equal("25,00", Tela.lblTotalPedido.Text)
    End Sub

    <Fact>
    Public Sub ExportaCotaçãoParaExcel()
        Dim p1 = Salvar(1, "P1", 2, 12.5, "P2", 1, 5)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()
        Selecionar(p1)
        ' Button1 runs the quotation export, which writes one workbook under arquivos\cotação.
        f.Button1.PerformClick()

        ' Quotation 1 (the counter checkout), item, part number, description, quantity, unit, order.
        Dim linhas = Planilha("cotação")
        Assert.Equal({"Quotation", "Items"}, linhas(0).Take(2))
        ' Sheet columns are 1-based and mapped into the 0-based row arrays with c - 1; column 5 is
        ' linhas(1)(4), reference R1.
        Assert.Equal({"1", "1", "R1", "Café 500g", "2", "UN", CStr(p1)}, {1, 2, 5, 6, 10, 11, 16}.Select(Function(c) linhas(1)(c - 1)))
        Assert.Equal({"1", "2", "R2", "Açúcar 1kg", "1", "UN", CStr(p1)}, {1, 2, 5, 6, 10, 11, 16}.Select(Function(c) linhas(2)(c - 1)))
    End Sub

    <Fact>
    Public Sub ExportaPedidosParaExcel()
        Dim p1 = Salvar(1, "P1", 2, 12.5, "P2", 1, 5)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()
        Selecionar(p1)
        f.ExportarExcelToolStripMenuItem.PerformClick()

        ' Store (the customer's sobrenome), items, then the freight and total rows.
        Dim linhas = Planilha("pedidos")
        Assert.Equal({"Loja", "Pedido", "Descrição"}, linhas(0).Take(3))
        ' The first item is on row index 2, after the header row; 2 × 12,50 = 25,00.
        Assert.Equal({"Loja Ana", "", "Café 500g", "2", "", "12,50", "25,00"}, linhas(2).Take(7))
        ' Skip(2) starts the comparison at the description column.
        Assert.Equal({"Açúcar 1kg", "1", "", "5,00", "5,00"}, linhas(3).Skip(2).Take(5))
        Assert.Equal("FRETE", linhas(4)(5))
        ' No freight was added, so the total with freight is the item sum, 30,00.
        Assert.Equal({"TOTAL C/FRETE", "30,00"}, linhas(5).Skip(5).Take(2))
    End Sub

    <Fact>
    Public Sub ExportaPedidosParaExcelAnalítico()
        ' The address row supplies the state SP; without it this export warns, as the last export
        ' test shows.
        Gravar("INSERT INTO enderecos (codcli, codigo, estado) VALUES (1, 1, 'SP')")
        Dim p1 = Salvar(1, "P1", 2, 12.5, "P2", 1, 5)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()
        Selecionar(p1)
        f.ExportarParaExcelAnaliticoToolStripMenuItem.PerformClick()

        Dim linhas = Planilha("pedidos")
        ' A header row plus one row per item.
        Assert.Equal(3, linhas.Count)
        ' A newly saved order shows the status text EM ABERTO, the same text the status email
        ' uses.
        Assert.Equal({CStr(p1), Today.ToShortDateString, "Café 500g", "1", "Ana Souza", "SP", "", "2", "12,50", "25,00", "EM ABERTO"}, linhas(1).Take(11))
        Assert.Equal({"Açúcar 1kg", "1", "5,00"}, {linhas(2)(2), linhas(2)(7), linhas(2)(9)})
    End Sub

    <Fact>
    Public Sub EnviaEmailDeStatusAoServidorSmtp()
        Dim p1 = Salvar(1, "P1", 2, 12.5)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()
        Selecionar(p1)
        ' The SMTP server of the ini: 127.0.0.1, port 2525.
        Dim servidor As New TcpListener(IPAddress.Loopback, 2525)
        ' The listener starts before the click so the client finds it; ReceberMensagem runs on a
        ' pool thread because PerformClick blocks the test thread until sending ends.
        servidor.Start()
        Dim recebida = Task.Run(Function() ReceberMensagem(servidor))
        f.BtEnviarEmail.PerformClick()
        ' Stopping after the click frees the port for the next test.
        servidor.Stop()

        Assert.Equal("Operação concluída, foram enviados 1 registros.", Mensagens.Last)
        ' Waits at most five seconds for the exchange to be read and decoded.
        Assert.True(recebida.Wait(5000))
        Assert.Contains("To: ana@exemplo.com", recebida.Result)
        Assert.Contains("Informamos que o seu pedido " & p1 & ", encontra-se: EM ABERTO", recebida.Result)
    End Sub

    <Fact>
    Public Sub EmailMalFormadoÉAvisadoEOEnvioTermina()
        ' An address without @ makes the send fail for this order.
        Gravar("UPDATE clientes SET email = 'ana.exemplo.com' WHERE codigocliente = 1")
        Dim p1 = Salvar(1, "P1", 2, 12.5)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()
        Selecionar(p1)
        f.BtEnviarEmail.PerformClick()

        ' The warning is the third message recorded and starts with the order number; the run
        ' still ends with a count of 0 sent.
        Assert.StartsWith("Erro enviando e-mail para o pedido: " & p1, Mensagens(2))
        Assert.Equal("Operação concluída, foram enviados 0 registros.", Mensagens.Last)
        ' The wait cursor is restored after the failure.
        Assert.Equal(Cursors.Default, f.Cursor)
    End Sub

    ''' <summary>Speaks just enough SMTP to take one message: returns its headers and its text (base64 decoded).</summary>
    Private Shared Function ReceberMensagem(servidor As TcpListener) As String
        ' Collects the raw DATA lines: the headers, a blank line, then the base64 body.
        Dim mensagem As New List(Of String)
        Using cliente = servidor.AcceptTcpClient(), fluxo = cliente.GetStream(),
              leitor As New StreamReader(fluxo), escritor As New StreamWriter(fluxo) With {.AutoFlush = True, .NewLine = vbCrLf}
            ' The greeting goes first, since the client waits for it before its first command.
            escritor.WriteLine("220 teste")
            Dim linha = leitor.ReadLine()
            ' A null line, meaning the client closed, ends the loop as QUIT does.
            While linha IsNot Nothing AndAlso Not linha.StartsWith("QUIT")
                If linha.StartsWith("DATA") Then
                    escritor.WriteLine("354 fim com .")
                    linha = leitor.ReadLine()
                    ' Reads the message until the lone "." line that ends DATA.
                    While linha <> "."
                        mensagem.Add(linha)
                        linha = leitor.ReadLine()
                    End While
                End If
                ' Every other command gets 250, and after DATA the same reply accepts the message.
                escritor.WriteLine("250 OK")
                linha = leitor.ReadLine()
            End While
            escritor.WriteLine("221 tchau")
        End Using
        ' From the first blank line onward the lines are joined without separators into a single
        ' base64 string; the blank line itself adds nothing.
        Dim texto = String.Concat(mensagem.SkipWhile(Function(l) l <> ""))
        Return String.Join(vbLf, mensagem.TakeWhile(Function(l) l <> "")) & vbLf & Text.Encoding.UTF8.GetString(Convert.FromBase64String(texto))
    End Function

    <Fact>
    Public Sub ChamaFiltroMontaOFiltroDaOpçãoEscolhida()
        Gravar("INSERT INTO Regiao (codigo, descricao) VALUES (7, 'NORTE')")
        Gravar("UPDATE clientes SET regiao = 7 WHERE codigocliente = 2")
        Salvar(1, "P1", 2, 12.5)
        Tela.DataPedido.Value = Today.AddDays(-10)
        Tela.cboxTransporteTB1.SelectedValue = 2
        Dim p2 = Salvar(2, "P1", 1, 12.5)
        Dim f = AbrirProcura()

        ' By number: any date; a quote is doubled inside the literal; the order by comes last.
        f.cboxFiltroClass.SelectedItem = "Pedido"
        ' The single quote comes out doubled inside the literal as Like '%''%'; the number option
        ' adds no period, so p2 is found despite its older date.
        f.txtFiltroProcura.Text = "'"
        f.ChamaFiltro()
        ' ClassifiPedido holds the clause ChamaFiltro built.
        Assert.Equal(" And Pedidos.número Like '%''%'    order by número desc ", ClassifiPedido)
        f.txtFiltroProcura.Text = CStr(p2)
        f.BotãoFiltrar.PerformClick()
        Assert.Equal({p2}, Listados())

        ' Carrier and region: ComboProcura lists them once the option is chosen; the period applies.
        f.cboxFiltroClass.SelectedItem = "Transporte"
        Assert.Equal(5, f.ComboProcura.Items.Count)
        ' Carrier 2 is p2's; p2's date lies before the default start of the period, so nothing is
        ' listed until the start moves back.
        f.ComboProcura.SelectedValue = 2
        f.BotãoFiltrar.PerformClick()
        Assert.Empty(Listados())
        f.dtDataInicialFiltro.Value = Today.AddDays(-10)
        f.BotãoFiltrar.PerformClick()
        Assert.Equal({p2}, Listados())
        f.cboxFiltroClass.SelectedItem = "Roteiro"
        ' Choosing Roteiro lists the regions, and the single seeded region shows at once.
        Assert.Equal("NORTE", f.ComboProcura.Text)
        f.BotãoFiltrar.PerformClick()
        ' Only customer 2 is in region 7, so p2 alone matches.
        Assert.Equal({p2}, Listados())

        ' The status adds to any option.
        f.ComboStatus.SelectedValue = "05"
        f.ChamaFiltro()
        ' Dates go month first, then day, then year, between # marks.
        Dim período = "  and Pedidos.data >=#" & Format(Today.AddDays(-10), "MM/dd/yyyy") & "# and Pedidos.data <= #" & Format(Today, "MM/dd/yyyy") & "# "
        ' The region clause comes first, then the period, then the status, then the order by.
        Assert.Equal(" and clientes.regiao = 7  " & período & " and Pedidos.statuspedido = '05'      order by número desc ", ClassifiPedido)
    End Sub

    <Fact>
    Public Sub ExportaçõesSemEndereçoProdutoPedidoClienteOuNúmeroAvisamEParam()
        Dim p1 = Salvar(1, "P1", 2, 12.5)
        Dim f = AbrirProcura()
        f.BotãoFiltrar.PerformClick()
        Selecionar(p1)
        ' Each menu action becomes an Action, so Exportações can run several with the same checks.
        Dim cotação As Action = AddressOf f.Button1.PerformClick
        Dim pedidos As Action = AddressOf f.ExportarExcelToolStripMenuItem.PerformClick
        Dim analítico As Action = AddressOf f.ExportarParaExcelAnaliticoToolStripMenuItem.PerformClick

        ' Only the analytic export reads the address, so it is the only one tried at this step.
        Exportações("Erro na leitura do endereço do cliente.", analítico)
        Gravar("INSERT INTO enderecos (codcli, codigo, estado) VALUES (1, 1, 'SP')")
        ' Every break is kept for the later steps, so the warning shown is the first check that
        ' fails: the order is looked up before its products, and the customer before the order.
        Gravar("DELETE FROM produtos WHERE estoque_codigo = 'P1'")
        Exportações("Produto: P1 não encontrado.", cotação, pedidos, analítico)
        Gravar("DELETE FROM pedidos")
        Exportações("Pedido não localizado: " & p1, cotação, pedidos, analítico)
        Gravar("DELETE FROM clientes")
        ' The quotation export is left out at this step.
        Exportações("Erro na leitura do cliente.", pedidos, analítico)
        ' No quotation number (the counters row of status): no quotation.
        Gravar("DELETE FROM status")
        ' With status gone, the quotation stops on its counter although orders and customers are
        ' gone too, so it reads the counter before the order.
        Exportações("Erro Verificando Último número da cotação em Status.", cotação)
    End Sub

    ''' <summary>Each export shows this warning alone and stops: the cursor back, no file written, Excel ended.</summary>
    Private Sub Exportações(aviso As String, ParamArray exportar() As Action)
        For Each exportação In exportar
            ' Cleared so that Single sees only this export's message.
            Mensagens.Clear()
            exportação()
            Assert.StartsWith(aviso, Mensagens.Single())
            Assert.Equal(Cursors.Default, Procura.Cursor)
            ' The export must stop before creating the folder at all.
            Assert.False(Directory.Exists(App_Path() & "arquivos"))
            ' EmExecução must be empty, meaning the export ended its Excel application.
            Assert.Empty(Microsoft.Office.Interop.Excel.Application.EmExecução)
        Next
    End Sub

    ''' <summary>
    ''' Runs after each test: releases the search form, deletes the exported files and releases the
    ''' screens.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Soltar(Procura)
        ' A recursive delete, so the next test's Planilha finds only its own workbook.
        If Directory.Exists(App_Path() & "arquivos") Then Directory.Delete(App_Path() & "arquivos", True)
        SoltarTelas()
    End Sub

End Class
