' Handlers for the order form: scale activation, opening an order by purchase order, cloning,
' recovery from a temporary Access file, and input limits on the observation and weight fields.
' Scale activation talks to an external monitor through two text files in its folder. A command is
' written to ent.txt and the reply is awaited in sai.txt, which is deleted before each command so
' an old reply is never read. VerificarACBR finds the folder, starts the monitor if no process of
' that name runs, and sends commands until ws_ok is True or the user declines a retry. These
' methods share form-wide state such as ws_ok, Xmotivo, PathSainfe and PathEntNfe.
Imports System.Drawing.Printing
Imports BarcodeLib
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports Pedidos.Model
Imports Pedidos.BLL
Imports Pedidos.DAL
Imports Pedidos.Conexao


Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form


    Private Sub TxtOrdemDeCompra_TextChanged(sender As Object, e As EventArgs) Handles TxtOrdemDeCompra.TextChanged

    End Sub


    Private Sub balança_Click(sender As Object, e As EventArgs) Handles balança.Click
        ' Nothing happens unless the user confirms and the verificarPeso setting, trimmed and
        ' upper-cased, equals S; any other value leaves the scale off without a message.
        If MsgBox("Confirma ativar Balança?", vbQuestion + vbYesNo) = vbNo Then Exit Sub
        If Fu_le_Meuini("pedido", "verificarPeso", 3).Trim.ToUpper = "S" Then
            VerificarPeso = True
            VerificarACBR()
        End If
    End Sub


    Private Sub Label92_Click(sender As Object, e As EventArgs) Handles Label92.Click

    End Sub


    Private Sub TxtPesoBruto_TextChanged(sender As Object, e As EventArgs) Handles TxtPesoBruto.TextChanged

    End Sub

    Private Sub Label26_Click(sender As Object, e As EventArgs) Handles Label26.Click
        ' An index of -1 clears the selection, so no payment form is chosen.
        ComboFormaPag.SelectedIndex = -1
    End Sub


    Private Sub ImportarExcel_Click(sender As Object, e As EventArgs) Handles ImportarExcel.Click
        FrmImportarCSV.ShowDialog()
    End Sub

    Private Sub Label33_Click(sender As Object, e As EventArgs)
        ProdutosRápido.ShowDialog()
    End Sub

    Private Sub NovoPedido_Click(sender As Object, e As EventArgs) Handles NovoPedido.Click
        ' gravar arquivo log 
        MeuLog.log(String.Format(Now & " - Clonando pedido original: " _
                                 & Me.txtPedNumTB1.Text & " pedido do cliente: " & Me.txtPedCliTB1.Text _
                               ), App_Path() & "LogPedidos.dat")

        ' The order number is cleared before the save below, so the save runs with the copied
        ' fields but no number.
        Me.txtPedNumTB1.Text = ""
        'guardar pedido do cliente para avisar cliente q ja existe (duplicidade)
        If Me.txtPedCliTB1.Text.Trim <> "" Then
            ' The client order is blanked so the clone does not carry the original's client
            ' reference, and the message asks the user to check it.
            Me.txtPedCliTB1.Text = ""
            MsgBox("Atenção! Verificar pedido do cliente.", MsgBoxStyle.Information)
        End If

        'chamar botao salvar para gravação
        Me.btnSalvar.PerformClick()

        ' Re-enabled after the save so the user can type the client order that was just cleared.
        Me.txtPedCliTB1.Enabled = True

    End Sub

    Private Sub txtObsTB1_TextChanged(sender As Object, e As EventArgs) Handles txtObsTB1.TextChanged
        ' Counts down from 500: with 460 characters leftChars is 40, so the label reads Observação
        ' (40) in red; at 500 or more characters leftChars is 0 or below and the alert appears on
        ' every further change.
        Dim leftChars As Integer = 500 - Me.txtObsTB1.TextLength
        Me.Label17.Text = "Observação (" & leftChars & ")"

        If leftChars < 1 Then
            MsgBox("Atenção! Campo OBS maior que permitido 500 caracteres.", MsgBoxStyle.Critical)
        End If
        If leftChars <= 50 Then
            Me.Label17.ForeColor = Color.Red
        Else
            Me.Label17.ForeColor = Color.Black
        End If
    End Sub

    Private Sub Label34_Click(sender As Object, e As EventArgs) Handles Label34.Click
        FrmAgrupar.ShowDialog()
    End Sub

    Private Sub Label14_Click(sender As Object, e As EventArgs) Handles Label14.Click
        If Me.txtPedCliTB1.Text.Trim <> "" Then
            ' Copies only a non-blank client order; a blank field leaves the clipboard untouched.
            My.Computer.Clipboard.SetText(Me.txtPedCliTB1.Text)
            MsgBox("Pedido do cliente copiada para área de transferência.", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub Recuperar_Click(sender As Object, e As EventArgs) Handles Recuperar.Click
        MsgBox("Atenção, somente utilizar esta função em caso de queda de energia ou falha na gravação do pedido.", MsgBoxStyle.Information)

        Ofd1.Multiselect = False
        Ofd1.Title = "Selecionar Documento"
        Ofd1.InitialDirectory = App_Path() & "tmp\"
        Ofd1.Filter = "Arquivos Access (*.mdb)|*.mdb"
        Ofd1.CheckFileExists = True
        Ofd1.CheckPathExists = True
        Ofd1.FilterIndex = 2
        Ofd1.RestoreDirectory = True

        If Ofd1.ShowDialog = DialogResult.OK Then
            If Not String.IsNullOrEmpty(Ofd1.FileName) Then

                Try
                    ' Uses the Access IN clause to copy every row of pedido1 in the chosen .mdb
                    ' into pedido1 of the open connection; single quotes in the path are doubled
                    ' so the path stays inside the string literal.
                    Sql = " INSERT INTO pedido1 SELECT * FROM pedido1 in '" & Replace(Ofd1.FileName, "'", "''") & "'"

                    ' The connection is opened only when closed, and it is closed again before the
                    ' refresh calls, which run only after a successful insert.
                    If ConexaoWped.State = ConnectionState.Closed Then ConexaoWped.Open()
                    cmd = New OleDbCommand(Sql, ConexaoWped)
                    cmd.CommandText = Sql
                    cmd.ExecuteNonQuery()
                    ConexaoWped.Close()
                    AtualizaTela_TB1()
                    ValorLabel_TB1()
                Catch ex As Exception
                    MsgBox("Erro: " & Err.Description)
                End Try
            End If
        End If
    End Sub

    Private Sub frmTelaPedidos_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested

    End Sub

    Public Sub VerificarACBR()
        Dim proceso() As Process
        Dim Espera As Integer

        ' Falls back to C:\ACBrMonitor when the setting is blank; without the executable in that
        ' folder the method stops before changing any state.
        PathAcBrNfeMonitor = Fu_le_Meuini("Pedido", "PathAcBrNfeMonitor", 200)
        If Trim(PathAcBrNfeMonitor) = "" Then PathAcBrNfeMonitor = "C:\ACBrMonitor"
        If Dir(PathAcBrNfeMonitor & "\ACBrMonitor.exe") = "" Then
            MsgBox("Pasta " & PathAcBrNfeMonitor & " Não Encontrada, Verificar PathAcBrNfeMonitor no Estoque.ini [NotaFiscal] ", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' ws_erro starts at 1 and drops to 0 if at least one process with that name is running;
        ' only in that case is AcbrAtivo set True.
        ws_erro = 1
        proceso = Process.GetProcessesByName("ACBrMonitor")
        For Each pro As Process In proceso
            ws_erro = 0

            AcbrAtivo = True
        Next pro
        If ws_erro = 1 Then
            If Dir(PathAcBrNfeMonitor & "\ACBrMonitor.exe") <> "" Then
                ' Shell starts the monitor minimized and does not wait for it to exit, so the
                ' polling below begins right after launch.
                Shell(PathAcBrNfeMonitor & "\ACBrMonitor.exe", AppWinStyle.MinimizedFocus, , -1)
            Else
                Me.Cursor = Cursors.Default
                MsgBox("Atenção! Monitor de NFe Não Encontrado em : " & PathAcBrNfeMonitor & "\ACBrMonitor.exe, Entrar em Contato com o Suporte.")
            End If
        End If
        ' ent.txt receives commands and sai.txt holds the reply, both in the monitor folder.
        PathSainfe = PathAcBrNfeMonitor & "\sai.txt"
        PathEntNfe = PathAcBrNfeMonitor & "\ent.txt"

        ' If ws_ok is already True on entry, the loop body never runs and no message is shown.
        While ws_ok = False
            ws_função = "Ativo"
            LimparLog.logEvento(PathSainfe)
            ' MeuLog.log appends when ent.txt already exists, so the command is added after any
            ' lines already there rather than replacing them.
            MeuLog.log("BAL.ativo", PathEntNfe)
            ' Polls once per second for at most 10 seconds; a monitor that has written no reply by
            ' then (not started, or not answering) counts as an error reply.
            Espera = 0
            Do While Dir(PathSainfe) = "" And Espera < 10
                System.Threading.Thread.Sleep(1000)
                Espera += 1
            Loop

            If Dir(PathSainfe) = "" Then
                ws_ok = False
                Xmotivo = "ACBrMonitor não respondeu em " & PathAcBrNfeMonitor
            Else
                ' The reply file is handed to LerLog.log; ws_ok, tested next, decides whether this
                ' pass succeeded.
                LerLog.log("", PathSainfe)
            End If

            If ws_ok = False Then
                Me.Cursor = Cursors.Default
                MsgBox(Xmotivo, MsgBoxStyle.Critical)
                ' Declining leaves the loop and the method with the scale inactive; accepting
                ' sends BAL.ativar through AtivarBalança, and then the next pass sends BAL.ativo
                ' again.
                If MsgBox("Deseja tentar novamente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit While
                AtivarBalança()

            Else
                ' Exit Sub here is the only exit on success.
                MsgBox("Balança ativa", MsgBoxStyle.Information)
                Exit Sub
            End If
        End While
    End Sub
    Private Sub Status_Click(sender As Object, e As EventArgs) Handles Status.Click
        FrmEditarStatus.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs the same delete, write and wait sequence as one pass of VerificarACBR, but with the
    ''' BAL.ativar command. Espera is a fresh local starting at 0, so it waits at most 10 seconds.
    ''' It only reports failure and leaves the retry decision to the caller's loop.
    ''' </summary>
    Private Sub AtivarBalança()
        Dim Espera As Integer
        ws_função = "Ativo"
        LimparLog.logEvento(PathSainfe)
        MeuLog.log("BAL.ativar", PathEntNfe)
        Do While Dir(PathSainfe) = "" And Espera < 10
            System.Threading.Thread.Sleep(1000)
            Espera += 1
        Loop

        If Dir(PathSainfe) = "" Then
            ws_ok = False
            Xmotivo = "ACBrMonitor não respondeu em " & PathAcBrNfeMonitor
        Else
            LerLog.log("", PathSainfe)
        End If

        If ws_ok = False Then
            Me.Cursor = Cursors.Default
            MsgBox(Xmotivo)
        End If

    End Sub

    Private Sub txtPedNumTB1_QueryAccessibilityHelp(sender As Object, e As QueryAccessibilityHelpEventArgs) Handles txtPedNumTB1.QueryAccessibilityHelp

    End Sub

    Private Sub TxtOrdemDeCompra_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtOrdemDeCompra.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Me.TxtOrdemDeCompra.Text <> "" Then

                ' When NaoPermitirAbrirPedido is S, a PermissãoAbrirPedido of Não blocks opening
                ' orders here; any other setting skips the check.
                If Fu_le_Meuini("pedido", "NaoPermitirAbrirPedido", 3).Trim.ToUpper = "S" Then
                    If PermissãoAbrirPedido = "Não" Then
                        MsgBox("Opção Não Permitida.")
                        Exit Sub
                    End If
                End If

                ' A Nothing result means not found; otherwise only the first returned order is
                ' used, even if several match the purchase order.
                ListadePedidos = Opedidos.ConsultarPedidoordemCompra(Me.TxtOrdemDeCompra.Text)
                If ListadePedidos Is Nothing Then
                    MsgBox("Pedido do Cliente Não Localizado.", MsgBoxStyle.Critical)

                    Me.TxtOrdemDeCompra.Focus()
                    Exit Sub
                Else
                    ws_impresso = False
                    ' Impresso must be exactly the string 1 for the order to count as printed.
                    If ListadePedidos.Item(0).Impresso = "1" Then ws_impresso = True


                    ' Recalcular is False only while the order is loaded and the labels and screen
                    ' are refreshed, and is set back True before logging.
                    Recalcular = False
                    txtPedNumTB1.Text = ListadePedidos.Item(0).número

                    ' abrir pedido  NC E TB1
                    ChamaPedido_TB1()
                    ValorLabel_TB1()
                    AtualizaTela_TB1()

                    Recalcular = True
                    MeuLog.log(String.Format(Now & " - Abertura de Pedido: " & txtPedNumTB1.Text), App_Path() & "LogPedidos.dat")
                End If
            End If
        End If
    End Sub

    Private Sub TxtPesoBruto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPesoBruto.KeyPress
        ' Code 46 is the period, which is swallowed so weights are typed with a decimal comma, as
        ' in 12,5.
        If Asc(e.KeyChar) = 46 Then
            MsgBox("Atenção! Caractere não Permitido, utilizar virgula.", MsgBoxStyle.Information)
            e.Handled = True
        End If
    End Sub

    Private Sub TxtOrdemDeCompra_ModifiedChanged(sender As Object, e As EventArgs) Handles TxtOrdemDeCompra.ModifiedChanged

    End Sub

    Private Sub txtPedNumTB1_LocationChanged(sender As Object, e As EventArgs) Handles txtPedNumTB1.LocationChanged

    End Sub

    Private Sub txtObsTB1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtObsTB1.KeyPress

    End Sub

    Private Sub txtObsTB1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObsTB1.KeyDown
        ' --- BLOCO 1: Lógica para COLAR (CTRL+V) ---
        If e.Control AndAlso e.KeyCode = Keys.V Then
            Dim textoDaAreaTransferencia As String = System.Windows.Forms.Clipboard.GetText()
            ' SelectedText replaces the current selection, or inserts at the caret, so text pasted
            ' with Ctrl+V reaches the field only after LimparTextoNFe.
            Me.txtObsTB1.SelectedText = LimparTextoNFe(textoDaAreaTransferencia)

            ' Isso impede o comportamento padrão de colar
            e.SuppressKeyPress = True
        End If
        ' --- Fim do Bloco 1 ---


        ' --- BLOCO 2: Lógica para a tecla ENTER ---
        If e.KeyCode = Keys.Enter Then
            ' impede o Enter de pular linha
            e.SuppressKeyPress = True
            e.Handled = True
        End If
        ' --- Fim do Bloco 2 ---
    End Sub
End Class
