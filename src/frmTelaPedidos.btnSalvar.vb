' Holds the order form's item removal, status and permission checks, save validation and exchange
' handling, all against OleDb databases. The methods share form-level fields (Sql, MySql, cmd,
' MyDR, Conexao, ConexaoWped, ListadePedidos, ValidaDesconto), so each call overwrites what the
' previous one left there. btnSalvar_Click runs a chain of checks: any failure shows a message and
' exits before anything is saved. It then calls VerificarDesconto, reads ValidaDesconto, and only
' after that calls GravandoPedidoEmp01_TB1. GravarPedidoTroca writes a replacement order under the
' number of the order it replaces.
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The product key comes from column 0 of the grid's current row. The line is deleted only when
    ''' the select finds a pedido1 row with that product and lançamento; otherwise nothing changes
    ''' and no message appears.
    ''' </summary>
    Public Sub DeletaProdutoDGV(lançamento As Integer)
        ' A new connection object is created only when the shared one is closed; an open one is
        ' reused as is.
        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDb.OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If


        Sql = "select status from pedido1 where produto = ? and lançamento = ?"
        cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
        cmd.Parameters.AddWithValue("@produto", Convert.ToString(DataGridviewPedido1.CurrentRow.Cells(0).Value))
        cmd.Parameters.AddWithValue("@lancamento", lançamento)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        Try
            If MyDR.Read Then

                ' The delete filters on the same produto and lançamento pair as the select, so
                ' every row matching both values is removed.
                Sql = "Delete * from pedido1 where produto = ?  and lançamento = ?"
                cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
                cmd.Parameters.AddWithValue("@produto", Convert.ToString(DataGridviewPedido1.CurrentRow.Cells(0).Value))
                cmd.Parameters.AddWithValue("@lancamento", lançamento)
                cmd.ExecuteNonQuery()
                ' Appends a timestamped line with the product, the order number and the SQL text
                ' to LogPedidos.dat under App_Path().
                MeuLog.log(String.Format(Now & " - Item: " & DataGridviewPedido1.CurrentRow.Cells(0).Value & " excluido do pedido: " & txtPedNumTB1.Text & " " & Sql), App_Path() & "LogPedidos.dat")
            End If
        Catch ex As Exception
            MsgBox("Erro ao Excluir o Produto! " & Err.Description, vbCritical, "ERRO")
        End Try

        ' Runs whether or not a row was deleted or an error was caught.
        If ConexaoWped.State = ConnectionState.Open Then ConexaoWped.Close()

    End Sub
    ''' <summary>
    ''' Looks up the order typed in txtPedNumTB1. A status other than the text "0" opens
    ''' frmPermissao modally; no matching row does nothing.
    ''' </summary>
    Public Sub VerificaStatusPedido_TB1()

        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            Conexao.Open()
        End If

        Sql = "select status from pedidos where número = ?"
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@numero", Me.txtPedNumTB1.Text)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try
            If MyDR.Read Then
                If MyDR.Item("Status") <> "0" Then
                    frmPermissao.ShowDialog()
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Verificando Status do Pedido: " & Err.Description)
        End Try
        ' Because the reader was opened with CommandBehavior.CloseConnection, closing it also
        ' closes Conexao.
        MyDR.Close()

    End Sub
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click

        If DataGridviewPedido1.Rows.Count = 0 Then
            MsgBox("Favor Inserir Itens do Pedido.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Conferência returns before every later check, so it needs neither an operation nor a
        ' seller.
        If Me.cboxOperacaoTB1.Text = "Conferência" Then
            Call OperaçãoConferência()
            Exit Sub
        End If

        If Me.cboxOperacaoTB1.Text = "" Then
            MsgBox("Favor Selecionar Operação.", MsgBoxStyle.Critical)
            Me.cboxOperacaoTB1.Focus()
            Exit Sub
        End If

        If Me.cboxVendedorTB1.Text = "" Then
            MsgBox("Favor Selecionar Vendedor.", MsgBoxStyle.Critical)
            Me.cboxVendedorTB1.Focus()
            Exit Sub
        End If
        ' UCase and Trim make values such as "s" or " S" count as yes for the Pedido/Alertas
        ' setting.
        If UCase(Trim(Fu_le_Meuini("Pedido", "Alertas", 3))) = "S" Then

            If Me.ComboTipoPedido.Text = "" Then
                MsgBox("Verificar Tipo de Pedido.", MsgBoxStyle.Critical)
                Me.ComboTipoPedido.Focus()
                Exit Sub
            End If

            If Me.ComboStatus1.Text = "" Then
                MsgBox("Verificar Status do Pedido", MsgBoxStyle.Critical)
                Me.ComboStatus1.Focus()
                Exit Sub
            End If

        End If

        If UCase(Trim(Fu_le_Meuini("Pedido", "OcorrenciaSalvar", 3))) = "S" Then
            ' The text is read after the modal dialog closes, then cleared so the next save starts
            ' with an empty box.
            FrmObs.ShowDialog()
            Ocorrências = FrmObs.txtObs.Text.Trim
            FrmObs.txtObs.Text = ""
        Else
            Ocorrências = ""
        End If

        ' Limits are 10 characters for the order number and 5 for volumes; "12345678901" is
        ' rejected.
        If Me.txtPedNumTB1.Text.Length > 10 Then
            MsgBox("Atenção! Verificar Tamanho do Número do Pedido.", MsgBoxStyle.Critical)
            Me.txtPedNumTB1.Focus()
            Exit Sub
        End If
        If Me.TxtVolumes.Text.Length > 5 Then
            MsgBox("Atenção! Verificar Número do Volume.", MsgBoxStyle.Critical)
            Me.TxtVolumes.Focus()
            Exit Sub
        End If
        ' A purchase order of "0" counts as none, so the duplicate search below is skipped.
        If Me.TxtOrdemDeCompra.Text = "0" Then
            Me.TxtOrdemDeCompra.Text = ""
        End If

        If Fu_le_Meuini("pedido", "VincularVendedor", 3).Trim().ToUpper() = "S" Then

            ' Applies only to an existing order whose seller name differs from the logged user,
            ' ignoring case; VerificarUsuarioXPedido then decides.
            If Me.txtPedNumTB1.Text.Trim <> "" Then
                If Vendedor.Nome.ToString.ToUpper <> NomeDoUsuário.ToUpper Then
                    If VerificarUsuarioXPedido() = False Then
                        MsgBox("Atenção! Operação não permitida, vendedor diferente do usuário.", MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' For a new order, any hit prompts. For an existing order, only a first hit with a
        ' different number prompts. No aborts the save; Yes logs and continues.
        If Me.TxtOrdemDeCompra.Text.Trim <> "" Then
            ListadePedidos = Opedidos.ConsultarPedidoordemCompra(Me.TxtOrdemDeCompra.Text)
            If ListadePedidos IsNot Nothing Then
                If Me.txtPedNumTB1.Text.Trim = "" Then
                    If MsgBox("Atenção!! Ordem de compra já existe para o  pedido: " & ListadePedidos(0).número & ", deseja continuar  ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = vbNo Then
                        Exit Sub
                    Else
                        MeuLog.log(String.Format(Now & " - Ordem de compra " & Me.TxtOrdemDeCompra.Text & " alterada no pedido " & ListadePedidos(0).número), App_Path() & "LogPedidos.dat")
                    End If
                Else
                    If ListadePedidos(0).número <> Me.txtPedNumTB1.Text.Trim Then
                        If MsgBox("Atenção!! Ordem de compra já existe para o  pedido: " & ListadePedidos(0).número & ", deseja continuar  ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = vbNo Then
                            Exit Sub
                        Else
                            MeuLog.log(String.Format(Now & " - Ordem de compra " & Me.TxtOrdemDeCompra.Text & " alterada no pedido " & ListadePedidos(0).número), App_Path() & "LogPedidos.dat")
                        End If
                    End If

                End If
            End If
        End If
        ' Same rule as the purchase order check, applied to the customer's own order number.
        If Me.txtPedCliTB1.Text.Trim <> "" Then
            ListadePedidos = Opedidos.ConsultarPedidoSeuPedido(Me.txtPedCliTB1.Text)
            If ListadePedidos IsNot Nothing Then
                If Me.txtPedNumTB1.Text.Trim = "" Then
                    If MsgBox("Atenção!! Pedido do cliente já existe para o  pedido: " & ListadePedidos(0).número & ", deseja continuar  ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = vbNo Then
                        Exit Sub
                    Else
                        MeuLog.log(String.Format(Now & " - Pedido do cliente " & Me.txtPedCliTB1.Text & " alterada no pedido " & ListadePedidos(0).número), App_Path() & "LogPedidos.dat")
                    End If
                Else
                    If ListadePedidos(0).número <> Me.txtPedNumTB1.Text.Trim Then
                        If MsgBox("Atenção!! Pedido do cliente já existe para o  pedido: " & ListadePedidos(0).número & ", deseja continuar  ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = vbNo Then
                            Exit Sub
                        Else
                            MeuLog.log(String.Format(Now & " - Pedido do cliente " & Me.txtPedCliTB1.Text & " alterada no pedido " & ListadePedidos(0).número), App_Path() & "LogPedidos.dat")
                        End If
                    End If
                End If
            End If
        End If

        If Comanda = "S" Then
            ' NumComanda is cleared before the dialog so an earlier value is not carried into this
            ' save.
            NumComanda = ""
            frmComanda.ShowDialog()
        End If

        LimparTela = True
        ' For a Venda with a number filled in, that number must already exist; otherwise the field
        ' is cleared and the save stops.
        If Me.txtPedNumTB1.Text.Trim <> "" Then
            If Me.cboxOperacaoTB1.Text = "Venda" Then
                ListadePedidos = Opedidos.ConsultarPedido(Me.txtPedNumTB1.Text.Trim)
                If ListadePedidos Is Nothing Then
                    MsgBox("Número do pedido não encontrado.", MsgBoxStyle.Critical)
                    Me.txtPedNumTB1.Text = ""
                    Me.btnSalvar.Enabled = True
                    Exit Sub
                End If
            End If
        End If

        ' VerificarDesconto only ever sets this flag to False, so it is reset before each check;
        ' otherwise one failed save would block every later one.
        ValidaDesconto = True
        VerificarDesconto()

        If ValidaDesconto = True Then

            ' The button stays disabled while the order is written, so a second click cannot start
            ' another save; nPedido then takes the number left in UltimoPedido1.
            Me.btnSalvar.Enabled = False
            txtPedNumTB1.Enabled = True
            GravandoPedidoEmp01_TB1()
            Me.btnSalvar.Enabled = True
            txtPedNumTB1.Enabled = True
            nPedido = UltimoPedido1

            If Comanda = "" Then
                ' Writes N to the Pedido/Comanda key of ArquivoIni when no comanda is set.
                Call WritePrivateProfileString("Pedido", "Comanda", "N", ArquivoIni)
            End If
            If ResetarOperaçãoVenda = True Then
                Me.cboxOperacaoTB1.Text = "Venda"
            End If

            Me.Agrupamento = False
            Me.txtCodProdTB1.Select()
        End If

    End Sub

    ''' <summary>
    ''' Requires any line whose description contains "desconto" to be the last one. The outcome is
    ''' passed through ValidaDesconto. With 3 rows, a discount at lançamento 2 gives 3 &gt; 2 and is
    ''' rejected; at lançamento 3 it passes.
    ''' </summary>
    Private Function VerificarDesconto() As Boolean

        Dim Qtd As Integer = DataGridviewPedido1.Rows.Count '' incluindo no loop para não bugar o Contas a Receber

        For Each r As DataGridViewRow In DataGridviewPedido1.Rows

            ' The lançamento is read before the IsNewRow test; new rows are then skipped.
            Dim lancamento As Integer = r.Cells("Lançamento").Value
            If r.IsNewRow Then

                Continue For
            End If

            If r.Cells("Descrição").Value.ToString.ToLower.Contains("desconto") And Qtd > lancamento Then

                MsgBox("Atenção, o desconto precisa ser inserido no final do pedido, operação cancelada.", vbCritical)

                ValidaDesconto = False
                Exit For
            End If

        Next

    End Function

    ''' <summary>
    ''' Looks up the current user's permission for function 61 and returns its alteracao field. When
    ''' no row matches, neither Return runs.
    ''' </summary>
    Public Function VerificarUsuarioXPedido()

        MySql = " SELECT * frOM Permissao,usuario  WHERE permissao.idusuario = ? and usuario.idusuario=permissao.idusuario and  idfuncao=61"

        Try
            ' The shared Conexao is closed and replaced with a fresh connection before the query.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("@idusuario", CódigoDoUsuário)
            ' In OleDb, a timeout of 0 means the command waits with no limit.
            cmd.CommandTimeout = 0
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)



            If MyDR.Read Then
                If MyDR("alteracao") Then
                    Return True
                Else
                    Return False
                End If

            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura de Permissões de Usuário: " & Err.Description)
        Finally
            ' Runs after either Return as well. Closing the reader also closes Conexao.
            MyDR.Close()
        End Try

    End Function
    ''' <summary>
    ''' Replaces an earlier order in an exchange. The new total may not exceed the earlier amount;
    ''' then stock is moved, the old header is deleted and OperaçaoVenda saves under the same
    ''' number.
    ''' </summary>
    Private Sub GravarPedidoTroca(ByVal XOperação As String, ByVal NumPedido As String, ByVal TotalDoPedido As Decimal)

        If Trim(NumPedido) = "" Then
            MsgBox("Favor Informar o Pedido para Troca.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim vSenhaDesconto As String
        vSenhaDesconto = Trim(Fu_le_Meuini("pedido", "SenhaDesconto", 50))

        Dim vDesconto As Decimal
        vDesconto = 0

        ListadePedidos = Opedidos.ConsultarPedidoItens(NumPedido)
        If ListadePedidos Is Nothing Then
            MsgBox("Pedido Não Encontrado.", MsgBoxStyle.OkOnly)
        Else
            For i = 0 To ListadePedidos.Count - 1
                ' Any value below 0.99 is summed as a discount, including -5.00 and also 0.50.
                If CDbl(ListadePedidos(i).valor) < 0.99 Then '' item de desconto
                    vDesconto = vDesconto + ListadePedidos(i).valor
                End If
            Next

            ' If the first entry's valor is 100 and one discount is -10, the limit is 90, so a
            ' total of 95 cancels the exchange.
            If TotalDoPedido > ListadePedidos(0).valor + vDesconto Then
                MsgBox("Atenção! Valor do Pedido Atual: " & VB6.Format(TotalDoPedido, "") & ", Não Pode Ser Maior Que Pedido Anterior: " & VB6.Format(ListadePedidos(0).valor, "0.00") & ", Operação Cancelada.", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Both flags are S, and UltimoPedido1 holds the old number, while
            ' GravarMovimentoBaixarEstoque runs.
            ws_VendedorTroca = "S"
            ws_troca = "S"
            UltimoPedido1 = NumPedido

            GravarMovimentoBaixarEstoque()
            Try
                ' If this delete fails, the method exits here with ws_VendedorTroca and ws_troca
                ' still at S.
                Sql = " delete * from pedidos where número = ?"
                cmd = New OleDb.OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("@numero", NumPedido)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro ao excluir pedido anterior. " & Err.Description, vbCritical, "ERRO")
                Exit Sub
            End Try
            ' The flags go back to N and UltimoPedido1 is set to NumPedido again before
            ' OperaçaoVenda saves the replacement.
            ws_VendedorTroca = "N"
            ws_troca = "N"
            UltimoPedido1 = NumPedido
            OperaçaoVenda()


        End If


    End Sub

End Class
