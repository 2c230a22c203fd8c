Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The other screens of issue 7, each from where the main screen opens it: statuses, merging
''' orders, freight, volumes, stock per branch, the scale (through the ACBrMonitor stand-in),
''' CSV import and payment; and the CPF/CNPJ check digits.
''' </summary>
Public Class OutrasTelasTests
    Implements IDisposable

    ''' <summary>
    ''' The temporary folder holding the monitor copy for the scale test. Dispose kills any process
    ''' whose command line names it and deletes it; other tests leave it Nothing.
    ''' </summary>
    Private PastaMonitor As String

    ''' <summary>The main screen, cleared with its Limpar button as a user starts an order.</summary>
    Private Shared Function Abrir() As frmTelaPedidos
        Dim tela = AbrirTelaPedidos()
        ' Limpar clears the screen as a user would, and the messages from opening and clearing are
        ' dropped, so each test sees only its own.
        tela.btnLimpar.PerformClick()
        Mensagens.Clear()
        Return tela
    End Function

    ''' <summary>A saved order: items (code, quantity, price) and the header with their total.</summary>
    Private Shared Sub PedidoGravado(número As Integer, peso As Decimal, volumes As String, ParamArray itens() As Object)
        Dim total As Decimal = 0
        ' itens is a flat list of triples (code, quantity, price). Each triple becomes lançamento
        ' i \ 3 + 1, described "PRODUTO " & code; "A1", 2, 10, "B2", 1, 30 gives lançamentos 1 and
        ' 2 and a total of 50.
        For i = 0 To itens.Length - 1 Step 3
            Gravar("insert into pedidos (número, lançamento, produto, descrição, cliente, vendedor, qte, valor, desconto, data, hora, pagto, operação, status, transporte, condição, flag) values (?, ?, ?, ?, 0, 1, ?, ?, 0, '2026-12-15 00:00:00', '10:00', 0, 1, '0', 1, 1, '0')",
                   número, i \ 3 + 1, itens(i), "PRODUTO " & itens(i), itens(i + 1), itens(i + 2))
            ' itens holds Objects, so the product is late-bound; Decimal quantities and prices
            ' keep it Decimal.
            total += itens(i + 1) * itens(i + 2)
        Next
        ' The weight and volumes go only on the header row (lançamento 0), whose valor is the
        ' items' total.
        Gravar("insert into pedidos (número, lançamento, produto, cliente, nome, vendedor, qte, valor, desconto, data, hora, pagto, operação, status, transporte, condição, flag, PesoBruto, volume, obs) values (?, 0, '', 0, 'Consumidor', 1, 0, ?, 0, '2026-12-15 00:00:00', '10:00', 0, 1, '0', 1, 1, '0', ?, ?, '')",
               número, total, peso, volumes)
    End Sub

    Private Shared Function Descrições(tela As frmTelaPedidos) As IEnumerable(Of String)
        ' The grid's empty new-row line is skipped.
        Return From r In tela.DataGridviewPedido1.Rows.Cast(Of DataGridViewRow) Where Not r.IsNewRow Select CStr(r.Cells("Descrição").Value)
    End Function

    <Fact>
    Public Sub StatusNovoEUmRenomeado()
        Dim tela = Abrir()
        Dim códigoDigitável As Boolean
        ' QuandoAbrir is set up before the click that opens the form, and these steps drive the
        ' form while it is open.
        QuandoAbrir(Of FrmEditarStatus)(Sub(f)
                                       f.BtnNovo.PerformClick()
                                       f.txtStatus.Text = "AGUARDANDO CLIENTE"
                                       f.BtnSalvar.PerformClick()
                                       ' Read after the first save and asserted at the end: the
                                       ' code box must still be enabled then.
                                       códigoDigitável = f.txtCodigo.Enabled
                                       ' Row 2 of the list is 02 SEPARADO.
                                       Disparar(f.DataGridView1, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 2))
                                       f.txtStatus.Text = "SEPARADO PARCIAL"
                                       f.BtnSalvar.PerformClick()
                                       f.BtnFechar.PerformClick()
                                   End Sub)
        tela.Status.PerformClick()

        Dim status As New BLL.StatusPedido
        ' The new status gets code 06, and 02 keeps its code under the new name.
        Assert.Equal("AGUARDANDO CLIENTE", status.ConsultarStatusPorCodigo("06").Status)
        Assert.Equal("SEPARADO PARCIAL", status.ConsultarStatusPorCodigo("02").Status)
        Assert.Equal({"Registro salvo com sucesso.", "Registro salvo com sucesso."}, Mensagens)
        Assert.True(códigoDigitável)
    End Sub

    <Fact>
    Public Sub TrêsPedidosAgrupadosNumPedidoNovo()
        Dim tela = Abrir()
        PedidoGravado(1, 0D, "", "A1", 2D, 10D)
        PedidoGravado(2, 0D, "", "B2", 1D, 30D, "C3", 3D, 1.5D)
        PedidoGravado(3, 0D, "", "A1", 1D, 10D)
        ' PedidoVenda = 3 in status makes the merged order come out as 4.
        Gravar("update status set PedidoVenda = 3")
        Agrupar(tela, "1", "2", "3")

        Dim novo As List(Of Model.Pedidos) = New BLL.Pedidos().ConsultarPedidoItens("4")
        Assert.Equal("4", tela.txtPedNumTB1.Text)
        ' Skip(1) leaves out the header. Items follow the typed order, and A1 appears twice rather
        ' than summed.
        Assert.Equal({"A1", "B2", "C3", "A1"}, novo.Skip(1).Select(Function(p) p.produto))
        Assert.Equal(7D, novo(0).qte)         ' 2 + 1 + 3 + 1
        Assert.Equal(64.5D, novo(0).valor)    ' 20,00 + 30,00 + 4,50 + 10,00
        Assert.Contains("pedidos agrupados: 1, 2, 3", novo(0).obs)
        ' Order 1 still exists, since ExcluirPedidosAgrupados is not set here.
        Assert.NotNull(New BLL.Pedidos().ConsultarPedidoItens("1"))
        Assert.Equal({"Operação concluída, foram agrupados 3 pedidos. Pedido atualizado: 4"}, Mensagens)
    End Sub

    <Fact>
    Public Sub PedidoSemItensNãoDeixaApagarOsAgrupados()
        Dim tela = Abrir()
        PedidoGravado(1, 0D, "", "A1", 2D, 10D)
        ' Order 2 has a header and no items.
        PedidoGravado(2, 0D, "")
        Gravar("update status set PedidoVenda = 2")
        ' With deletion of merged orders on, the merge must stop at order 2 and leave order 1's
        ' items in place.
        EscreveIni("Pedido", "ExcluirPedidosAgrupados", "S")
        Agrupar(tela, "1", "2")

        Assert.Equal("Erro inserindo itens do pedido: 2 no agrupamento.", Mensagens(0))
        Assert.NotNull(New BLL.Pedidos().ConsultarItensdoPedidolançamento("1"))
    End Sub

    ''' <summary>F5 Agrupar on the main screen: the orders typed one by one, then Agrupar.</summary>
    Private Shared Sub Agrupar(tela As frmTelaPedidos, ParamArray números() As String)
        ' Each number is typed and added with Button1, then Button2 merges. The main screen opens
        ' the form from Label34's click, raised through OnClick.
        QuandoAbrir(Of FrmAgrupar)(Sub(f)
                                  For Each número In números
                                      f.NúmeroPedido.Text = número
                                      f.Button1.PerformClick()
                                  Next
                                  f.Button2.PerformClick()
                              End Sub)
        Disparar(tela.Label34, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>Enter formats a number and passes over a box left empty.</summary>
    <Fact>
    Public Sub FreteEmLoteComCaixaVazia()
        ' The default instance from My.Forms; Dispose sets it to Nothing so the next test gets a
        ' new one.
        Dim frete = Global.Pedidos.My.MyProject.Forms.FrmFrete
        frete.Show()
        frete.txtFrete.Text = ""
        Disparar(frete.txtFrete, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        frete.txtPeso.Text = "2,5"
        Disparar(frete.txtPeso, "OnKeyDown", New KeyEventArgs(Keys.Enter))

        Assert.Equal("", frete.txtFrete.Text)
        ' Enter on the empty freight box leaves it empty, while the weight "2,5" is shown with
        ' three decimals.
        Assert.Equal("2,500", frete.txtPeso.Text)
    End Sub

    <Fact>
    Public Sub FreteEscolhidoEntraNoPedido()
        Dim tela = Abrir()
        PedidoGravado(1, 12.5D, "2", "A1", 2D, 10D, "B2", 1D, 30D)
        tela.txtPedNumTB1.Text = "1"
        ' LocalizarPedido loads order 1 with 12,5 kg and 2 volumes. The boxes are then emptied, so
        ' the asserts show the freight step refilling them.
        tela.LocalizarPedido()
        tela.TxtPesoBruto.Text = ""
        tela.TxtVolumes.Text = ""
        ' A price left in the item entry must not become a second freight line.
        tela.cboxValorTB1.Text = "5"
        Dim transportadoras As New List(Of String)
        ' CalcularFrete computes the prices and FrmSelecionaFrete lists them. The second row is
        ' chosen and confirmed.
        QuandoAbrir(Of CalcularFrete)(Sub(f) f.Button1.PerformClick())
        QuandoAbrir(Of FrmSelecionaFrete)(Sub(f)
                                         transportadoras.AddRange(From r In f.DataGridViewSelecionarFrete.Rows.Cast(Of DataGridViewRow) Select CStr(r.Cells("Transportadora").Value))
                                         f.DataGridViewSelecionarFrete.CurrentCell = f.DataGridViewSelecionarFrete.Rows(1).Cells(0)
                                         f.Button1.PerformClick()
                                     End Sub)
        tela.BtnCalcularFrete.PerformClick()

        ' The carriers come listed in alphabetical order.
        Assert.Equal({"Latam", "Rodomax", "Sedex", "TNT"}, transportadoras)
        ' Only one freight line is added, despite the leftover price 5 in the item entry.
        Assert.Equal({"PRODUTO A1", "PRODUTO B2", "FRETE(MP)"}, Descrições(tela))
        ' Rodomax: 25 + 1,20 × 12,5 kg + 4 × 2 volumes + 0,3 % of 50,00 = 48,15.
        Assert.Equal("R$ 98,15", tela.lblTotalPedido.Text)
        ' The items' 50,00 plus the chosen freight 48,15 gave 98,15. The weight and volumes come
        ' back from the saved order.
        Assert.Equal("12,5", tela.TxtPesoBruto.Text)
        Assert.Equal("2", tela.TxtVolumes.Text)
        Assert.Equal("RODOMAXLOG ARMAZENAGEM E LOGISTICA LTDA", tela.cboxTransporteTB1.Text)
        Assert.Equal({"Valor do frete incluido no pedido."}, Mensagens)
    End Sub

    <Fact>
    Public Sub VolumesIncluídosEExcluídos()
        Dim tela = Abrir()
        ' Index 2 of ComboVolume adds 3 volumes, and their cubage is 3 × 0,5 × 0,4 × 0,3 = 0,18.
        tela.ComboVolume.SelectedIndex = 2
        QuandoAbrir(Of CalculoFreteVolumes)(Sub(f)
                                           f.txtAltura.Text = "0,5"
                                           f.txtLargura.Text = "0,4"
                                           f.txtcomprimento.Text = "0,3"
                                           f.Button1.PerformClick()
                                       End Sub)
        tela.IncluirVolumes.PerformClick()
        Assert.Equal("3", tela.TxtVolumes.Text)
        Assert.Equal("0,18", tela.TxtCubagem.Text)    ' 3 × 0,5 × 0,4 × 0,3

        ' One more volume whose measures are not confirmed, then one taken out.
        tela.ComboVolume.SelectedIndex = 0
        ' Index 0 adds one volume, and Button2 closes without confirming measures: the count goes
        ' to 4 and the cubage stays 0,18.
        QuandoAbrir(Of CalculoFreteVolumes)(Sub(f) f.Button2.PerformClick())
        tela.IncluirVolumes.PerformClick()
        Assert.Equal("4", tela.TxtVolumes.Text)
        Assert.Equal("0,18", tela.TxtCubagem.Text)
        ' ExcluirVolumes takes one volume off, from 4 back to 3.
        tela.ExcluirVolumes.PerformClick()
        Assert.Equal("3", tela.TxtVolumes.Text)
    End Sub

    <Fact>
    Public Sub EstoqueDoProdutoEmCadaFilial()
        Abrir()
        ' Expected stock is anterior + entradas − saídas: 10 + 5 − 3 = 12 here, 40 + 2 − 7 = 35 in
        ' NORTE.
        Gravar("insert into produtos (estoque_codigo, estoque_descrição, estoque_anterior, entradas, saídas) values ('P1', 'CAFE 500G', 10, 5, 3)")
        ' Each branch is its own SQL Server catalog: a database file beside the program. LESTE
        ' lacks the product and OESTE has no database at all.
        For Each filial In {"NORTE", "SUL", "LESTE"}
            ' Each branch file is a copy of the fresh garmevio.mdb, so it starts with product P1.
            IO.File.Copy(App_Path() & "garmevio.mdb", App_Path() & "filial" & filial & ".mdb")
        Next
        GravarEm("filialNORTE", "update produtos set estoque_anterior = 40, entradas = 2, saídas = 7")
        GravarEm("filialLESTE", "delete from produtos")
        Dim código = 2
        For Each filial In {"NORTE", "SUL", "LESTE", "OESTE"}
            ' Companies 2 to 5 are marked TipoBcoDados SQL with their catalog name in NomeDoBanco;
            ' no file exists for filialOESTE.
            GravarEm("empresa", "insert into Empresa (código, Fantasia, TipoBcoDados, Usuario, Senha, NomeDoBanco, Servidor) values (?, ?, 'SQL', 'sa', '', ?, 'servidor')", código, "LOJA " & filial, "filial" & filial)
            código += 1
        Next
        Dim estoques As New List(Of String)
        QuandoAbrir(Of FrmConsultaEstoque)(Sub(f)
                                          estoques.AddRange(From r In f.DataGridView1.Rows.Cast(Of DataGridViewRow) Where Not r.IsNewRow Select CStr(r.Cells(0).Value) & ": " & CStr(r.Cells(1).Value))
                                          f.Close()
                                      End Sub)
        ' The stock form is reached through the product search: CAFE is searched with Button1 and
        ' its stock opened with Button3.
        Dim busca = Global.Pedidos.My.MyProject.Forms.PROCURAPRODUTOS
        busca.Show()
        busca.TxtDescrição.Text = "CAFE"
        busca.Button1.PerformClick()
        busca.Button3.PerformClick()

        Assert.Equal({"LOJA NORTE: 35", "LOJA SUL: 12", "LOJA LESTE: Não disponível"}, estoques)
        ' A branch whose database is missing gives a message, not a row in the grid.
        Assert.Equal({"Filial: LOJA OESTE não esta on-Line."}, Mensagens)
        ' Each branch's database is let go once read.
        Dim abertos = Process.Start(New ProcessStartInfo("find", "/proc/" & Process.GetCurrentProcess().Id & "/fd -lname *filial*") With {.RedirectStandardOutput = True, .UseShellExecute = False})
        Assert.Equal("", abertos.StandardOutput.ReadToEnd())
    End Sub

    <Fact>
    Public Sub BalançaAtivadaDepoisDeUmErro()
        Dim tela = Abrir()
        ' The monitor is copied into a new temporary folder, and the program finds it through
        ' PathAcBrNfeMonitor. ws_ok starts False, so the scale begins inactive.
        PastaMonitor = IO.Path.Combine(IO.Path.GetTempPath(), "acbr-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(PastaMonitor)
        IO.File.Copy(App_Path() & "ACBrMonitor.exe", IO.Path.Combine(PastaMonitor, "ACBrMonitor.exe"))
        EscreveIni("Pedido", "verificarPeso", "S")
        EscreveIni("Pedido", "PathAcBrNfeMonitor", PastaMonitor)
        ws_ok = False

        ' No scale answers yet: the monitor's ERRO: reply is shown and the retry refused.
        Telas.Resposta = DialogResult.No
        ' Resposta = No answers the retry question, so the error and the question are the only
        ' messages.
        tela.VerificarACBR()
        Assert.Equal({"Balança não está ativa", "Deseja tentar novamente?"}, Mensagens)

        ' Once balanca.txt exists in the monitor's folder, the scale button with a Yes answer must
        ' activate the scale.
        IO.File.WriteAllText(IO.Path.Combine(PastaMonitor, "balanca.txt"), "")
        Telas.Resposta = DialogResult.Yes
        tela.balança.PerformClick()
        Assert.True(ws_ok)
        Assert.Equal("Balança ativada", Xmotivo)
    End Sub

    <Fact>
    Public Sub CsvDeDoisItensImportado()
        Dim tela = Abrir()
        Gravar("insert into produtos (estoque_codigo, estoque_descrição, estoque_tabela) values ('P1', 'CAFE 500G', 12.5)")
        Gravar("insert into produtos (estoque_codigo, estoque_descrição, estoque_tabela) values ('P2', 'ACUCAR 1KG', 4.2)")
        Dim csv = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
        ' The first line is a header. "P1;2" has no price, so the table price 12,50 is used, while
        ' P2's 4,00 replaces its 4,20: 25,00 + 12,00 = 37,00.
        IO.File.WriteAllLines(csv, {"codigo;quantidade;preco", "P1;2", "P2;3;4,00"})
        QuandoAbrir(Of FrmImportarCSV)(Sub(f)
                                      f.TxtArquivo.Text = csv
                                      f.Button2.PerformClick()
                                  End Sub)
        tela.ImportarExcel.PerformClick()
        IO.File.Delete(csv)

        Assert.Equal({"CAFE 500G", "ACUCAR 1KG"}, Descrições(tela))
        Assert.Equal("37,00", tela.lblTotalPedido.Text)    ' 2 × 12,50 + 3 × 4,00
        Assert.Equal({"2 itens importados."}, Mensagens)
    End Sub

    <Fact>
    Public Sub RecebimentoMostraAVenda()
        Dim tela = Abrir()
        Gravar("insert into produtos (estoque_codigo, estoque_descrição, estoque_tabela) values ('P1', 'CAFE 500G', 12.5)")
        ' Receber=S makes the save open the payment form for the order, 2 × 12,50 = 25,00.
        EscreveIni("Pedido", "Receber", "S")
        tela.txtCodProdTB1.Text = "P1"
        tela.txtDescriProdTB1.Text = "CAFE 500G"
        tela.txtQteProdTB1.Text = "2"
        tela.cboxValorTB1.Text = "12,50"
        tela.AdicionaProdWped01_TB1()
        tela.btnSalvar.PerformClick()

        Dim recebimento = Global.Pedidos.My.MyProject.Forms.FrmRecebimento
        Assert.True(recebimento.Visible)
        Assert.Equal("1", recebimento.TxtNumPedido.Text)
        Assert.Equal("25,00", recebimento.TxtTotal.Text)
        recebimento.TxtDinheiro.Text = "50"
        ' Typing 50 in cash is enough to show the change of 50 − 25 = 25,00.
        Assert.Equal("R$ 25,00", recebimento.LblTroco.Text)
    End Sub

    <Fact>
    Public Sub DígitosDoCpfEDoCnpj()
        ' The functions return 1 when both check digits match and 0 when the last digit is
        ' changed.
        Assert.Equal(1, testacpf("529.982.247-25"))
        Assert.Equal(0, testacpf("529.982.247-26"))
        Assert.Equal(1, testacgc("11.222.333/0001-81"))
        Assert.Equal(0, testacgc("11.222.333/0001-91"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The monitor the program started for this test, found by its folder.
        If PastaMonitor IsNot Nothing Then
            ' Any process whose command line names the folder is killed. Errors from processes
            ' that ended or whose /proc entry cannot be read are ignored.
            For Each processo In Process.GetProcesses()
                Try
                    If IO.File.ReadAllText("/proc/" & processo.Id & "/cmdline").Contains(PastaMonitor) Then processo.Kill()
                Catch ex As Exception
                End Try
            Next
            ' The folder and the monitor copy go only after that process is killed.
            IO.Directory.Delete(PastaMonitor, True)
        End If
        ' Resets the scale flag, closes the shared connections and drops the default form
        ' instances, so the next test opens new ones.
        ws_ok = False
        Conexao.Close()
        ConexaoWped.Close()
        With Global.Pedidos.My.MyProject.Forms
            .FrmEditarStatus = Nothing
            .FrmFrete = Nothing
            .FrmAgrupar = Nothing
            .CalcularFrete = Nothing
            .FrmSelecionaFrete = Nothing
            .PROCURAPRODUTOS = Nothing
            .FrmImportarCSV = Nothing
            .FrmRecebimento = Nothing
            .frmTelaPedidos = Nothing
        End With
        ' The filial files can be deleted only because their connections were released.
        For Each arquivo In IO.Directory.GetFiles(App_Path(), "filial*.mdb")
            IO.File.Delete(arquivo)
        Next
    End Sub

End Class
