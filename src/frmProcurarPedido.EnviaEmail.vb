' Emails order-status notices to the customers of the rows selected in the order search grid, and
' shows the product lines of the clicked order or quote in a second grid. BtEnviarEmail_Click
' builds a subject and a plain-text body for each selected row and calls EnviaEmail, which reads
' its SMTP settings through Fu_le_Meuini and sends the message. EnviaEmail reports back only
' through the shared ws_erro and Contador fields. The click handler resets both before its loop,
' checks ws_erro after each call and shows Contador at the end. Clicking the order grid fills
' dgvProdutos through one of two parameterised OleDb queries on the shared Conexao, chosen by
' radioPedidos.
Imports System.Net
Imports System.Net.Mail
Imports System.Threading

Partial Public Class frmProcurarPedido
    Inherits System.Windows.Forms.Form

    Dim oEmpresas As New BLL.Empresa
    ''' <summary>
    ''' Filled once per send run before the row loop, so every message in that run uses the same
    ''' company name and signature.
    ''' </summary>
    Dim empresas As Model.Empresa
    Dim oCliente As New BLL.Clientes

    ''' <summary>
    ''' A selected row whose customer cannot be found or has an empty Email ends the whole run at
    ''' that row, and the final count message is not shown; rows already sent stay sent. A failed
    ''' send only shows a message, and the loop continues.
    ''' </summary>
    Private Sub BtEnviarEmail_Click(sender As Object, e As EventArgs) Handles BtEnviarEmail.Click
        'rotina de envio de email com o status do pedido
        If MsgBox("Enviar e-mail com informações de status dos pedidos selecionados ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> vbNo Then
            Dim vcorpo As String = ""
            Dim vAssunto As String = ""
            ws_erro = ""
            ' Reset so the final message counts only this run; EnviaEmail adds one for each
            ' successful Send.
            Contador = 0

            empresas = oEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
            If empresas Is Nothing Then
                MsgBox("erro localizando empresa.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' Walks every grid row and tests Selected, so messages go out in grid order, not in
            ' the order the rows were selected.
            For Each It In DataGridProcuraPed.Rows
                If It.selected = True Then
                    cliente = oCliente.ConsultarClientePorCódigo(CStr(DataGridProcuraPed.Rows(It.Index).Cells("código").Value))
                    If cliente Is Nothing Then
                        MsgBox("Cliente não localizado, pedido: " & DataGridProcuraPed.Rows(It.Index).Cells("pedido").Value, MsgBoxStyle.Information)
                        Exit Sub
                    End If

                    If cliente.Email = "" Then
                        MsgBox("Cliente não possui e-mail, pedido: " & DataGridProcuraPed.Rows(It.Index).Cells("pedido").Value, MsgBoxStyle.Information)
                        Exit Sub
                    End If

                    ' With Fantasia "ACME" and pedido 123, the subject reads "ACME - Seu pedido Nº
                    ' 123".
                    vAssunto = empresas.Fantasia & " - Seu pedido Nº " & DataGridProcuraPed.Rows(It.Index).Cells("pedido").Value
                    vcorpo = "Olá" & vbNewLine
                    vcorpo = vcorpo & vbNewLine
                    vcorpo = vcorpo & cliente.RazaoSocial & vbNewLine
                    vcorpo = vcorpo & vbNewLine
                    ' The status text comes from the grid cell as displayed, not from a fresh
                    ' database read.
                    vcorpo = vcorpo & "Informamos que o seu pedido " & DataGridProcuraPed.Rows(It.Index).Cells("pedido").Value & ", encontra-se: " & DataGridProcuraPed.Rows(It.Index).Cells("status").Value & vbNewLine
                    vcorpo = vcorpo & vbNewLine
                    vcorpo = vcorpo & "Atenciosamente, " & vbNewLine
                    vcorpo = vcorpo & empresas.b & vbNewLine
                    vcorpo = vcorpo & vbNewLine

                    ' The wait cursor covers the synchronous send, including the fixed
                    ' three-second pause inside EnviaEmail.
                    Me.Cursor = Cursors.WaitCursor
                    ' The order number goes in as NúmeroDaNota so that a failure logged by
                    ' EnviaEmail names the order.
                    EnviaEmail(cliente.Email, vAssunto, vcorpo, "", MailPriority.Low, "", "", CStr(DataGridProcuraPed.Rows(It.Index).Cells("pedido").Value), "")
                    Me.Cursor = Cursors.Default

                    ' Cleared after the message so that a later row reports only its own failure.
                    If ws_erro <> "" Then
                        MsgBox("Erro enviando e-mail para o pedido: " & DataGridProcuraPed.Rows(It.Index).Cells("pedido").Value & " " & ws_erro, MsgBoxStyle.Information)
                        ws_erro = ""
                    End If

                End If
            Next
            ' Contador counts only sends that reached the end of EnviaEmail's Try block.
            MsgBox("Operação concluída, foram enviados " & Contador & " registros.", MsgBoxStyle.Information)
        End If

    End Sub
    Private Sub DataGridProcuraPed_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridProcuraPed.KeyDown
        ' Enter in the order grid acts like a click on the confirm button.
        If e.KeyCode = Keys.Enter Then
            cmdConfirmaPedido.PerformClick()
        End If
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs)
    End Sub

    Private Sub txtFiltroProcura_MouseDown(sender As Object, e As MouseEventArgs) Handles txtFiltroProcura.MouseDown
    End Sub

    Private Sub BtnLog_Click(sender As Object, e As EventArgs) Handles BtnLog.Click
        LogStatus.Show()
    End Sub
    ''' <summary>
    ''' Returns nothing; the caller reads the outcome from the shared fields. On success ws_erro
    ''' becomes empty and Contador grows by one. On an exception the order number and error go to
    ''' LogNFeXML.dat, a message box is shown and ws_erro holds the description. A blank smtp or
    ''' email setting shows a prompt and exits, leaving both fields as they were.
    ''' </summary>
    Public Sub EnviaEmail(vDestinatario As String,
                          vAssunto As String,
                          vCorpo As String,
                          vSMTP As String,
                          vPrioridade As MailPriority,
                          Optional vAnexo As String = "",
                          Optional EmailCópia As String = "",
                          Optional NúmeroDaNota As String = "",
                          Optional Chave As String = "")

        'variaveis privadas para enviar email do pedido

        Dim _SMTP As String = Fu_le_Meuini("pedido", "smtp", 100)
        Dim _Email As String = Fu_le_Meuini("pedido", "email", 100)
        'verifica se foi passedo o servidor SMTP
        If _SMTP = "" Then
            MsgBox("Informe o nome do servidor SMTP ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If
        'verifica se foi passado o endereço de email de origem
        If _Email = "" Then
            MsgBox("Informe o endereço de Email de Origem ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If

        'cria uma nova mensagem de email.
        Dim Mensagem As New MailMessage
        ' The addresses are set inside the Try, so an invalid recipient, copy or sender address is
        ' reported like a failed send.
        Try
            'define o destinatário(s)
            Mensagem.To.Add(vDestinatario)

            ' Added only when the trimmed value is not blank, and as Bcc, so the customer does not
            ' see the extra address.
            If Trim(Fu_le_Meuini("pedido", "Copia", 100)) <> "" Then
                Mensagem.Bcc.Add(New MailAddress(Fu_le_Meuini("pedido", "Copia", 300).Trim)) 'Envia uma copia para o administrador 

            End If
            ' The sender address comes from the settings, not from any parameter.
            Mensagem.From = New MailAddress(_Email)
            Mensagem.IsBodyHtml = False

            'define o assunto
            Mensagem.Subject = vAssunto
            'define o corpo do email
            Mensagem.Body = vCorpo

            'cria uma conexão smtp com o servidor especificado.
            Dim SMTPConexao As New SmtpClient(_SMTP)
            'cria uma credencial para ser utilizada pela conexao
            SMTPConexao.Credentials = New NetworkCredential(Fu_le_Meuini("pedido", "usuario", 100), CripSenha(Fu_le_Meuini("pedido", "senha", 100)))
            ' SSL is on only when the trimmed, upper-cased value is "S", so "s " also enables it;
            ' a blank or any other value turns it off.
            If (Fu_le_Meuini("pedido", "SSL", 3)).Trim.ToUpper = "S" Then
                SMTPConexao.EnableSsl = True
            Else
                SMTPConexao.EnableSsl = False
            End If

            ' CInt throws on a blank or non-numeric port, and the Catch below reports that as a
            ' send error. The timeout goes through Val first, so a non-numeric value becomes 0
            ' instead of throwing.
            SMTPConexao.Port = CInt(Fu_le_Meuini("pedido", "porta", 100))
            SMTPConexao.Timeout = CInt(Val(Fu_le_Meuini("pedido", "timeout", 100)))

            ' Blocks the UI thread for three seconds before each send, so five selected rows add
            ' at least fifteen seconds to a run.
            Thread.Sleep(3000)
            SMTPConexao.Send(Mensagem)

            ' Reached only when Send returns without an exception.
            ws_erro = ""
            Contador = Contador + 1

        Catch ex As Exception

            ' Inside the Catch, Err.Description holds the message of the caught exception.
            MeuLog.log(Now & " - " & "Erro Durante Envio de Email, Pedido: " & NúmeroDaNota & " " & Err.Description, "LogNFeXML.dat")
            MsgBox("Erro ao enviar e-mail : " & Err.Description)
            ws_erro = Err.Description
        End Try

        ' Runs after the Try on both success and failure; the early exits above return before the
        ' message is created.
        Mensagem.Dispose()
        Mensagem = Nothing

    End Sub

    Private Sub DataGridProcuraPed_Click(sender As Object, e As EventArgs) Handles DataGridProcuraPed.Click
        'verifica se existe pedidos no grid 
        If DataGridProcuraPed.Rows.Count = 0 Then
            MsgBox("Nenhum pedido selecionado.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The radio choice decides whether the clicked row is an order or a quote, and each uses
        ' its own item table and key column.
        If radioPedidos.Checked = True Then
            Preenche_Datagridview2()
        Else
            Preenche_Datagridview2_Orçamentos()
        End If

    End Sub
    ''' <summary>
    ''' Lists the items of the current order row. It joins Pedidos to Produtos on the product code
    ''' and leaves out rows whose lançamento is 0. Format turns Valor and Desconto into text with
    ''' two decimals, e.g. 1234.5 gains a thousands separator and ".50" per the regional settings,
    ''' so those grid columns sort as strings.
    ''' </summary>
    Private Sub Preenche_Datagridview2()
        'produtos do pedido selecionado
        Try
            Sql = "select Pedidos.produto as [Produto],"
            Sql = Sql + " pedidos.descrição as [Descrição],"
            Sql = Sql + " Pedidos.qte as [Qte], "
            Sql = Sql + " Format(Pedidos.Valor, '###,##0.00') as Valor, Format(Pedidos.desconto, '###,##0.00') as [Desconto], "
            Sql = Sql + " SitTributária as [CST],NCM "
            Sql = Sql + " from Pedidos,Produtos "
            ' OleDb binds ? markers by position, so the "@número" name on the parameter below is
            ' ignored and only the order counts.
            Sql = Sql + " where Pedidos.número = ? "
            Sql = Sql + " And Pedidos.produto = Produtos.Estoque_codigo And pedidos.lançamento <> 0 "

            ' Opened only when closed; the Finally block closes it on every path.
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If

            dgvProdutos.DataSource = Nothing
            Me.Cursor = Cursors.WaitCursor

            da = New OleDb.OleDbDataAdapter(Sql, Conexao)
            ' Reads the key from the current row, the one the click just selected.
            da.SelectCommand.Parameters.AddWithValue("@número", DataGridProcuraPed.CurrentRow.Cells("pedido").Value)
            dt = New DataTable

            da.Fill(dt)
            Me.Cursor = Cursors.Default
            dgvProdutos.DataSource = dt

            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        Catch ex As Exception
            ' Exit Sub still runs the Finally block and skips the styling below, so a failed load
            ' leaves dgvProdutos empty.
            MsgBox("Erro Durante a Leitura da Tabela Pedidos: " + ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
            Me.Cursor = Cursors.Default
            Exit Sub
        Finally
            Conexao.Close()
        End Try

        '#####################################################################################################

        Dim ip_Linha As DataGridViewRow = dgvProdutos.RowTemplate
        ip_Linha.Height = 20
        ip_Linha.MinimumHeight = 20
        dgvProdutos.GridColor = Color.Red

        dgvProdutos.CellBorderStyle = DataGridViewCellBorderStyle.None

        dgvProdutos.BackgroundColor = Color.LightGray
        dgvProdutos.DefaultCellStyle.SelectionBackColor = Color.Green
        dgvProdutos.DefaultCellStyle.SelectionForeColor = Color.Yellow


        dgvProdutos.DefaultCellStyle.WrapMode = DataGridViewTriState.True


        'seleciona toda a linha
        dgvProdutos.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        dgvProdutos.AllowUserToResizeColumns = False
        '#####################################################################################################
        dgvProdutos.RowsDefaultCellStyle.BackColor = Color.Bisque
        dgvProdutos.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Columns are found by the SQL aliases; if an alias changes in the query, Columns returns
        ' Nothing and these lines throw.
        dgvProdutos.Columns("Produto").Width = 50
        dgvProdutos.Columns("Produto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvProdutos.Columns("Produto").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvProdutos.Columns("Descrição").Width = 300
        dgvProdutos.Columns("Qte").Width = 50
        dgvProdutos.Columns("Qte").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvProdutos.Columns("Qte").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvProdutos.Columns("Valor").Width = 60
        dgvProdutos.Columns("Valor").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvProdutos.Columns("Valor").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvProdutos.Columns("Desconto").Width = 60
        dgvProdutos.Columns("Desconto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvProdutos.Columns("Desconto").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

    End Sub
    ''' <summary>
    ''' Same grid layout as Preenche_Datagridview2, but reads quote items from orça_itens. It has no
    ''' lançamento filter, and the source columns descricao and descto get the same aliases so the
    ''' styling code works unchanged. Changes to the layout must be made in both methods.
    ''' </summary>
    Private Sub Preenche_Datagridview2_Orçamentos()
        'produtos do pedido selecionado
        Try
            Sql = "select orça_itens.produto as [Produto],"
            Sql = Sql + " orça_itens.descricao as [Descrição],"
            Sql = Sql + " orça_itens.qte as [Qte], "
            Sql = Sql + " Format(orça_itens.Valor, '###,##0.00') as Valor, Format(orça_itens.descto, '###,##0.00') as [Desconto], "
            Sql = Sql + " SitTributária as [CST],NCM "
            Sql = Sql + " from orça_itens,Produtos "
            Sql = Sql + " where orça_itens.número = ? "
            Sql = Sql + " And orça_itens.produto = Produtos.Estoque_codigo  "

            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If

            dgvProdutos.DataSource = Nothing
            Me.Cursor = Cursors.WaitCursor

            da = New OleDb.OleDbDataAdapter(Sql, Conexao)
            ' Quote rows carry their key in the "número" column instead of "pedido".
            da.SelectCommand.Parameters.AddWithValue("@número", DataGridProcuraPed.CurrentRow.Cells("número").Value)
            dt = New DataTable

            da.Fill(dt)
            Me.Cursor = Cursors.Default
            dgvProdutos.DataSource = dt

            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        Catch ex As Exception
            ' As in the order version, Finally closes the connection and the styling is skipped.
            MsgBox("Erro Durante a Leitura da Tabela Orça_itens: " + ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
            Me.Cursor = Cursors.Default
            Exit Sub
        Finally
            Conexao.Close()
        End Try

        '#####################################################################################################

        Dim ip_Linha As DataGridViewRow = dgvProdutos.RowTemplate
        ip_Linha.Height = 20
        ip_Linha.MinimumHeight = 20
        dgvProdutos.GridColor = Color.Red

        dgvProdutos.CellBorderStyle = DataGridViewCellBorderStyle.None

        dgvProdutos.BackgroundColor = Color.LightGray
        dgvProdutos.DefaultCellStyle.SelectionBackColor = Color.Green
        dgvProdutos.DefaultCellStyle.SelectionForeColor = Color.Yellow


        dgvProdutos.DefaultCellStyle.WrapMode = DataGridViewTriState.True


        'seleciona toda a linha
        dgvProdutos.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        dgvProdutos.AllowUserToResizeColumns = False
        '#####################################################################################################
        dgvProdutos.RowsDefaultCellStyle.BackColor = Color.Bisque
        dgvProdutos.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        dgvProdutos.Columns("Produto").Width = 50
        dgvProdutos.Columns("Produto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvProdutos.Columns("Produto").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvProdutos.Columns("Descrição").Width = 300
        dgvProdutos.Columns("Qte").Width = 50
        dgvProdutos.Columns("Qte").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvProdutos.Columns("Qte").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvProdutos.Columns("Valor").Width = 60
        dgvProdutos.Columns("Valor").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvProdutos.Columns("Valor").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvProdutos.Columns("Desconto").Width = 60
        dgvProdutos.Columns("Desconto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvProdutos.Columns("Desconto").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

    End Sub
End Class
