' Prepares the order screen when the form loads. It picks a display alias, asking for one only
' when another copy of the process is running. It checks required files and folders, copies the
' order template into a per-session database, reads company and user settings from the registry,
' then loads the company record and builds connection strings for it. CarregarEmpresas must run
' before AbreBancoDados, because it sets EMpresas and TipoBcoDados, which decide whether the SQL
' Server, PostgreSQL or Jet branch is used. Afterwards the form applies default field values,
' shows controls chosen by ini flags, reads the withdrawal operation code and opens any order
' number passed on the command line.
Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    Public Sub AbreBancoDados(CodEmpresa As String)

        ' Compares only the first three characters, so any type beginning with "SQL" takes this
        ' branch; "POSTGRESQL" does not start with "SQL" and falls through to the next test.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" & EMpresas.NomeDoBanco & ";Data Source=" & EMpresas.Servidor
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            Try
                ' A failed open only shows a message, leaving Conexao created but closed; the
                ' query near the end of Load reopens it when its state is Closed.
                Conexao.Open()
            Catch ex As Exception
                MsgBox("Erro durante a conexão ao banco de dados.", MsgBoxStyle.Critical)
            End Try

            ' The movement connection takes its user, password, catalog and server from separate
            ' globals, not from the company record used above.
            ConnectionStringMovto = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & UsuarioSql & ";Password=" & senhaSQL & ";Initial Catalog=" & NomeDoBanco & ";Data Source=" & Servidor
        ElseIf Mid(TipoBcoDados, 1, 10) = "POSTGRESQL" Then
            ' This branch builds a fixed connection string and does not open it here, so the first
            ' real use is the Closed-state check in Load.
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=postgres;Password=SENHA_BANCO;Initial Catalog=banco_aula;Data Source=" & "127.0.0.1"
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            ConnectionStringMovto = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & UsuarioSql & ";Password=" & senhaSQL & ";Initial Catalog=" & NomeDoBanco & ";Data Source=" & Servidor
        Else
            ' Must run before the strings below so NomeDoBancoDados and PastaSistema reflect the
            ' company's database path.
            Me.VerificarNomeDoBancoDados()
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & EMpresas.BancoDeDados & ";User Id=admin;Password=;"
            ConnectionStringMovto = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & EMpresas.BancoDeDados & ";User Id=admin;Password=;"
            Conexao = New OleDb.OleDbConnection(ConnectionString)

            Try
                Conexao.Open()
            Catch ex As Exception
                MsgBox("Erro durante a conexão ao banco de dados.", MsgBoxStyle.Critical)
            End Try
            ' Opening and closing the log database at once only proves it can be opened; an error
            ' here is not caught and propagates out of this method.
            If System.IO.File.Exists(App_Path() & "\log.mdb") = True Then
                ConnectionStringLog = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\log.mdb" & ";Jet OLEDB:Database Password=SENHA_LOG;"
                ConexaoLog = New OleDb.OleDbConnection(ConnectionStringLog)
                ConexaoLog.Open()
                ConexaoLog.Close()
            End If

        End If
        ' With a terminal set, orders go to a per-terminal file in winDir, e.g. Terminal "03"
        ' gives wped03.mdb; otherwise the session copy built in Load is used.
        If Trim(Terminal) <> "" Then
            ConnectionStringWped = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & winDir & "\wped" & Terminal & ".mdb;User Id=admin;Password=;"
        Else
            ConnectionStringWped = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & ArquivoPedido
        End If
        ' Abrir o banco SAT provisório
        If Fu_le_Meuini("pedido", "ImprimirSAT", 3).Trim.ToUpper = "S" Then
            ' The SAT connection string is set only when the ini flag is "S"; otherwise it keeps
            ' its previous value.
            ConnectionStringSAT = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\sat.mdb;User Id=admin;Password=;"
        End If
    End Sub
    ''' <summary>
    ''' Splits EMpresas.BancoDeDados at its last backslash. Walking back from the end, each
    ''' character is prepended to the name until a "\" is met. For "C:\dados\loja.mdb" (17
    ''' characters) the loop stops at position 9, giving name "loja.mdb" and folder "C:\dados\".
    ''' With no backslash the loop ends with Sentido = 0, so the folder becomes "" and the name is
    ''' the whole path.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        Dim Sentido As Integer

        NomeDoBancoDados = ""
        PastaSistema = ""
        For Sentido = Me.EMpresas.BancoDeDados.Length To 1 Step -1
            If Mid(Me.EMpresas.BancoDeDados, Sentido, 1) = "\" Then
                Exit For
            Else
                NomeDoBancoDados = Mid(Me.EMpresas.BancoDeDados, Sentido, 1) & NomeDoBancoDados
            End If
        Next  ' Sentido

        PastaSistema = Mid(Me.EMpresas.BancoDeDados, 1, Sentido)

    End Sub

    Private Sub cbxSelecionaEmpresa_KeyPress(sender As Object, e As Windows.Forms.KeyPressEventArgs) Handles cbxSelecionaEmpresa.KeyPress
        ' When Sonada returns 0 for the key's character code, the keystroke is discarded.
        If Sonada(Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub
    Private Sub CarregarEmpresas()
        Dim conn As New OleDb.OleDbConnection
        ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
        ' Falls back to company code 1 when the configured code is missing; if that is also
        ' missing, the program ends.
        Me.EMpresas = Me.OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Me.EMpresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Me.EMpresas = Me.OEmpresas.ConsultarEmpresaPorCódigo(1)
            If Me.EMpresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If

        End If
        ' Only the exact values "SQL" and "POSTGRESQL" are copied; any other value leaves
        ' TipoBcoDados as it was, which then selects the Jet branch if it was never set.
        If Me.EMpresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf Me.EMpresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
    End Sub

    Private Sub frmTelaPedidos_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        EncerrandoProcesso("pedidos")
    End Sub

    Private Sub frmTelaPedidos_InputLanguageChanged(sender As Object, e As System.Windows.Forms.InputLanguageChangedEventArgs) Handles Me.InputLanguageChanged

    End Sub

    Private Sub frmTelaPedidos_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim Apelido As String
        ' The upper bound exceeds 0 when two or more processes share this name, the current one
        ' included.
        If Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName).GetUpperBound(0) > 0 Then
            If MsgBox("Aplicativo Já Esta Aberto, Deseja Abrir Outra Tela ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                End
            End If
            My.Forms.FrmApelido.ShowDialog()
            Apelido = My.Forms.FrmApelido.TxtApelidoTela.Text
            If Apelido.Trim = "" Then
                ' A blank alias is replaced by the current date and time with separators removed
                ' by EliminaPontoseBarras.
                Apelido = EliminaPontoseBarras(Today & TimeOfDay)
            End If
            My.Forms.FrmApelido.Close()
        Else
            Apelido = EliminaPontoseBarras(Today & TimeOfDay)
        End If

        If Not System.IO.Directory.Exists(App_Path() & "\backup") Then
            System.IO.Directory.CreateDirectory(App_Path() & "\backup")
        End If
        If Not System.IO.Directory.Exists(App_Path() & "\tmp") Then
            System.IO.Directory.CreateDirectory(App_Path() & "\tmp")
        End If
        ' Missing log or template databases end the program at once, before any connection is
        ' attempted.
        If Not System.IO.File.Exists(App_Path() & "\log.mdb") Then
            MsgBox("Verificar arquivo Log.mdb", MsgBoxStyle.Critical)
            End
        End If
        If Not System.IO.File.Exists(App_Path() & "\wped01.mdb") Then
            MsgBox("Verificar arquivo wped01.mdb", MsgBoxStyle.Critical)
            End
        End If

        Me.Text = Me.Text & " - " & Apelido & " - Terminal: " & Environment.MachineName
        ' The copy's name combines alias, machine name and a timestamp, so each launch normally
        ' gets its own file; the Dir check avoids overwriting one that already exists.
        ArquivoPedido = App_Path() & "\tmp\wped01" & Apelido & " - " & Environment.MachineName & " " & EliminaPontoseBarras(Today & TimeOfDay) & ".mdb"
        If Dir(ArquivoPedido) = "" Then
            FileCopy(App_Path() & "\wped01.mdb", ArquivoPedido)
        End If
        ConnectionStringWped = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & ArquivoPedido

        Try
            ' GetSetting returns "" for absent keys; the Catch ends the program if reading the
            ' registry throws.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        If Not System.IO.File.Exists(App_Path() & "\reports.dll") Then
            MsgBox("Verificar Arquivo Reports.dll", MsgBoxStyle.Critical)
        End If

        If Fu_le_Meuini("Pedido", "Terminal", 3).Trim.ToUpper = "S" Then
            If Trim(Terminal) <> "" Then
                Me.Text = Me.Text & " - Terminal: " & Terminal
            End If
        Else
            ' When terminal mode is off, the login form is closed here.
            My.Forms.FrmLogin.Close()
        End If

        ArquivoIni = App_Path() & "estoque.ini"
        ' Order matters: the company record and TipoBcoDados must exist before the connections are
        ' built, and LendoEstoqueINI runs after them.
        CarregarEmpresas()
        AbreBancoDados(CódigoDaEmpresa)
        CodigosUtilitarios.LendoEstoqueINI()

        txtTESTE.Visible = False
        txtQteProdTB1.Text = 1
        txtNomeCliTB1.Enabled = False
        txtNomeCliTB1.Text = "Consumidor"
        txtCodClienteTB1.Text = "00000"
        cboxOperacaoTB1.Text = "Venda"
        cboxTabelaTB1.Text = "Tabela"
        ' Mono draws the text of a list one can type in one pixel low, in a box as high as the font, so the price's comma loses its tail ("2,50" reads "2.50"); .NET shows it whole.
        GetType(TextBoxBase).GetProperty("TopMargin", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.SetValue(GetType(ComboBox).GetField("textbox_ctrl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(cboxValorTB1), 0)
        DataEntrega.Value = Today
        DataPedido.Value = Today
        gbSituação_TB1.Visible = False
        txtQteProdTB1.Text = 1
        txtCodProdTB1.Select()

        If Fu_le_Meuini("Pedido", "CustoPedido", 3).Trim.ToUpper = "S" Then
            TxtCustoPedido.Visible = True
            Label24.Visible = True
        End If

        VerificarUsuário()
        CodigosUtilitarios.CarregarCombos()
        CarregaDataGridviewPedido1_TB1()
        ValorLabel_TB1()
        ' Val("00000") is 0, so unless the calls above changed the client code, these combos start
        ' with nothing selected.
        If Val(txtCodClienteTB1.Text) = 0 Then
            cboxTransporteTB1.SelectedIndex = -1
            cboxCondPagtoTB1.SelectedIndex = -1
            ComboStatus1.SelectedIndex = -1
            cboxRepresentante.SelectedIndex = -1
            ComboTipoPedido.SelectedIndex = -1
        End If
        CodigosUtilitarios.VerificaTransportadora(txtCodClienteTB1.Text)
        tabelaPedidos.TabPages(0).Text = "Pedido(1) - Usuário: " & NomeDoUsuário

        Dim DataAtualizacao As Date
        If Dir(App_Path() & "Pedidos.ex") <> "" Then
            DataAtualizacao = FileDateTime(App_Path() & "Pedidos.ex")
            Me.Text = Me.Text & " - Atualização: " & DataAtualizacao & " - Empresa " & EMpresas.Código & " - " & EMpresas.Fantasia & " - Usuário: " & NomeDoUsuário
        End If

        ' The client and operation defaults are applied again because the loading calls above may
        ' have overwritten them.
        txtNomeCliTB1.Enabled = False
        txtNomeCliTB1.Text = "Consumidor"
        txtCodClienteTB1.Text = "00000"
        cboxOperacaoTB1.Text = "Venda"
        cboxTabelaTB1.Text = "Tabela"

        If Fu_le_Meuini("Pedido", "descontos", 3).Trim.ToUpper = "N" Then
            txtDescPercentualTB1.Enabled = False
            txtDescValorTB1.Enabled = False
        End If

        ' ACBr is checked only when both SAT flags are "S" and it is not already active; the wait
        ' cursor covers the call.
        If Fu_le_Meuini("pedido", "ImprimirSAT", 3).Trim.ToUpper = "S" AndAlso Fu_le_Meuini("SAT", "Ativo", 3).Trim.ToUpper = "S" AndAlso Not AcbrAtivo Then
            Me.Cursor = Cursors.WaitCursor
            Verificar_ACBR()
            Me.Cursor = Cursors.Default
        End If

        If Fu_le_Meuini("pedido", "CalcularIcmsST", 3).Trim.ToUpper = "S" Then
            lblIcmsST.Visible = True
            lblICMSSTTotal.Visible = True
            txtIcmsST.Visible = True
            txtTotalComImposto.Visible = True
        End If

        ws_impresso = False

        Sql = "SELECT * from operação where descroperação='Retirada'"
        Dim Argumentos As String()
        Try
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            ' CloseConnection closes Conexao together with the reader, so later users must reopen
            ' it, as this block does.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read() Then
                ' Only the first matching row is read; if none matches, CodOperaçãoRetira keeps
                ' its previous value.
                CodOperaçãoRetira = MyDR("códigooperação")
            End If
            MyDR.Close()
        Catch ex As Exception
            MsgBox("Erro Durante Leitura do código da retira. " & Err.Description, MsgBoxStyle.OkOnly)
        End Try

        Argumentos = Environment.GetCommandLineArgs()
        ' Argument 0 is the program path, so a length above 1 means an order number was passed and
        ' is opened right away.
        If Environment.GetCommandLineArgs().Length > 1 Then
            txtPedNumTB1.Text = Argumentos(1)
            LocalizarPedido()
        End If

        ' Unlike the other flags this value is not trimmed, so only a bare "S" in either case
        ' turns on autocomplete.
        If Fu_le_Meuini("Pedido", "AutoCompletarCombos", 3).ToUpper = "S" Then
            cboxTransporteTB1.DropDownStyle = ComboBoxStyle.DropDown
            cboxTransporteTB1.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            cboxTransporteTB1.AutoCompleteSource = AutoCompleteSource.ListItems
            cboxCondPagtoTB1.DropDownStyle = ComboBoxStyle.DropDown
            cboxCondPagtoTB1.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            cboxCondPagtoTB1.AutoCompleteSource = AutoCompleteSource.ListItems
        End If

        ' The salesperson defaults to the logged-in user's name, set after all other loading so
        ' nothing above overwrites it.
        cboxVendedorTB1.Text = NomeDoUsuário
    End Sub

End Class
