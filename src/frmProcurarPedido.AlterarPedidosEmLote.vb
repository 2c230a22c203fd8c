' Applies bulk changes to the orders selected in DataGridProcuraPed: a new status, new volume,
' weight and quoted freight plus an optional freight line item, a new carrier, or merging several
' orders of one customer into one. Each bulk handler first checks that the grid has rows and gets
' the new value from a combo box or a modal dialog. It then loops over the selected rows and runs
' one or two parameterized OleDb commands per order, logging each step to LogPedidos.dat and
' counting in Contador. A failing order shows a message and is logged, and the loop goes on with
' the next row. The freight handler calls VerificarLançamento, which swaps the shared Conexao for
' a new connection, so the commands after it run on that connection.
Imports System.Data.OleDb

Partial Public Class frmProcurarPedido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order number shown after a merge: the value returned by AgrupaPedido, or the current row's
    ''' order number when the merge branch is not taken.
    ''' </summary>
    Dim UltimoPedido As Double
    ''' <summary>
    ''' Order numbers from column 0 of the selected rows, passed to AgrupaPedido. It is cleared at
    ''' the start of each multi-row merge and when the customer check fails.
    ''' </summary>
    Public ListaDePedidosSelecionados As New List(Of String)
    ''' <summary>
    ''' Filled with the same numbers in the same loop as ListaDePedidosSelecionados; this file only
    ''' fills and clears it.
    ''' </summary>
    Public ListaDePedidosAgrupados As New List(Of String)
    Private Sub AlterarStatusDoPedidoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AlterarStatusDoPedidoToolStripMenuItem.Click
        If DataGridProcuraPed.RowCount = 0 Then
            MsgBox("Selecionar registros.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If ComboStatus.Text.Trim = "" Then
            MsgBox("Selecionar Status para atualização.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The test is "<> No", so only a No answer cancels the update.
        If MsgBox("Confirma atualização de status dos pedidos selecionados para: " & ComboStatus.Text & " ?", MsgBoxStyle.YesNo) <> MsgBoxResult.No Then
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            MeuLog.log(String.Format(Now & " - " & "Alterando status em lote: " & ComboStatus.SelectedValue), App_Path() & "LogPedidos.dat")
            ' Contador counts only the updates that raised no exception. The number of rows
            ' affected is not checked, so an order number that matches no row still counts.
            Contador = 0
            For Each Item In DataGridProcuraPed.Rows
                If Item.Selected = True Then
                    Try
                        ' OleDb binds "?" markers by position, so the parameters must be added in
                        ' query order: status first, then order number.
                        Sql = "update pedidos set  statuspedido = ? where número = ?"
                        cmd = New OleDb.OleDbCommand(Sql, Conexao)
                        cmd.Parameters.AddWithValue("?", Convert.ToString(ComboStatus.SelectedValue))
                        ' The order cell text is converted to Double. A non-numeric cell throws
                        ' inside the Try and is reported for that row only.
                        cmd.Parameters.AddWithValue("?", CDbl(Item.Cells("Pedido").Value.ToString.Trim))
                        cmd.ExecuteNonQuery()
                        MeuLog.log(String.Format(Now & " - " & "Alterando status em lote, pedido: " & Item.Cells("Pedido").Value.ToString.Trim), App_Path() & "LogPedidos.dat")
                        Contador = Contador + 1
                    Catch ex As Exception
                        MsgBox("Erro alterando status do pedido: " & Err.Description)
                        MeuLog.log(String.Format(Now & " - " & "Erro alterando status em lote, pedido: " & Item.Cells("Pedido").Value.ToString.Trim & " erro: " & Err.Description), App_Path() & "LogPedidos.dat")
                    End Try


                End If
            Next
            MsgBox("Operação concluída, foram atualizados " & Contador & " registros.", MsgBoxStyle.Information)

        End If
    End Sub
    Private Sub IncluirFreteEVolumeToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles IncluirFreteEVolumeToolStripMenuItem.Click
        If DataGridProcuraPed.RowCount = 0 Then
            MsgBox("Selecionar registros.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' FrmFrete is shown modally; its text boxes are read after it closes, and ws_opção "Sair"
        ' means the user cancelled.
        FrmFrete.ShowDialog()
        If ws_opção <> "Sair" Then
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            MeuLog.log(String.Format(Now & " - " & "Alterando frete: " & FrmFrete.txtFrete.Text & ",peso: " & FrmFrete.txtPeso.Text & " e volume: " & FrmFrete.txtVolume.Text & " em lote."), App_Path() & "LogPedidos.dat")
            Contador = 0
            For Each Item In DataGridProcuraPed.Rows
                If Item.Selected = True Then
                    Try
                        ' FreteCobrado is added only when quoted freight is filled in, so an empty
                        ' box leaves the stored value as it is.
                        Sql = "update pedidos set  volume = ?,PesoBruto= ? "
                        If FrmFrete.txtFreteCotado.Text.Trim <> "" Then ' Atualiza frete cotado
                            Sql = Sql & ",FreteCobrado= ? "
                        End If
                        Sql = Sql & " where número = ?"
                        cmd = New OleDb.OleDbCommand(Sql, Conexao)
                        ' Decimal commas become points and the values are passed as strings; for
                        ' example "12,5" is sent as "12.5".
                        cmd.Parameters.AddWithValue("?", FrmFrete.txtVolume.Text.Replace(",", "."))
                        cmd.Parameters.AddWithValue("?", FrmFrete.txtPeso.Text.Replace(",", "."))
                        If FrmFrete.txtFreteCotado.Text.Trim <> "" Then
                            cmd.Parameters.AddWithValue("?", FrmFrete.txtFreteCotado.Text.Replace(",", "."))
                        End If
                        ' The order number is added last because its marker follows the optional
                        ' FreteCobrado marker in the query.
                        cmd.Parameters.AddWithValue("?", CDbl(Item.Cells("Pedido").Value.ToString.Trim))
                        cmd.ExecuteNonQuery()
                        MeuLog.log(String.Format(Now & " - " & "Alterando Frete, peso e volume em lote, pedido:  " & Item.Cells("Pedido").Value.ToString.Trim), App_Path() & "LogPedidos.dat")
                    Catch ex As Exception
                        MsgBox("Erro alterando frete em lote do pedido: " & Err.Description)
                        MeuLog.log(String.Format(Now & " - " & "Erro alterando frete em lote, pedido: " & Item.Cells("Pedido").Value.ToString.Trim & " erro: " & Err.Description), App_Path() & "LogPedidos.dat")
                    End Try
                    ' When freight is filled in, a freight line item is inserted for each order,
                    ' even if the update above failed for that order.
                    If FrmFrete.txtFrete.Text.Trim <> "" Then ' Inclui frete
                        ' A missing freight code in the configuration only triggers a warning; the
                        ' insert still runs with the empty code as produto.
                        If Fu_le_Meuini("pedido", "codigofrete", 10).Trim = "" Then
                            MsgBox("Atenção! verificar código do frete na configuração.", MsgBoxStyle.Critical)
                        End If

                        Try
                            Lançamento = VerificarLançamento(Lançamento, "pedidos", Item.Cells("Pedido").Value.ToString.Trim)
                            ' The freight line is stored with cupom and cancelado '0', quantity
                            ' '1' and the freight text as valor.
                            Sql = " insert into pedidos(número,lançamento,produto,cupom,cancelado,qte,valor) values(" &
                            "?," &
                            "?,?," &
                            "'0','0','1',?)"

                            cmd = New OleDb.OleDbCommand(Sql, Conexao)
                            cmd.Parameters.AddWithValue("?", CDbl(Item.Cells("Pedido").Value.ToString.Trim))
                            cmd.Parameters.AddWithValue("?", Lançamento)
                            cmd.Parameters.AddWithValue("?", Fu_le_Meuini("pedido", "codigofrete", 10).Trim)
                            cmd.Parameters.AddWithValue("?", FrmFrete.txtFrete.Text.Trim.Replace(",", "."))

                            cmd.ExecuteNonQuery()
                            MeuLog.log(String.Format(Now & " - " & "Alterando Frete,peso e volume em lote, pedido: " & Item.Cells("Pedido").Value.ToString.Trim), App_Path() & "LogPedidos.dat")
                        Catch ex As Exception
                            MsgBox("Erro alterando frete em lote do pedido: " & Err.Description)
                            MeuLog.log(String.Format(Now & " - " & "Erro alterando frete em lote, pedido: " & Item.Cells("Pedido").Value.ToString.Trim & " erro: " & Err.Description), App_Path() & "LogPedidos.dat")
                        End Try
                    End If

                    ' Unlike the status and carrier handlers, this count grows for every selected
                    ' row reached, whether or not its commands succeeded.
                    Contador = Contador + 1
                End If
            Next
            MsgBox("Operação concluída, foram atualizados " & Contador & " registros.", MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Builds the query by concatenating tabela and Número, and always reads the lançamento column.
    ''' The result is the largest lançamento plus 1, or 1 when the reader returns no row.
    ''' </summary>
    Function VerificarLançamento(campo As String, tabela As String, Número As Double) As Integer
        Sql = "Select max(lançamento) as lançamento from " & tabela & " where número = " & Número
        ' This replaces the shared Conexao, so later commands in the caller run on this new
        ' connection. The reader closes it when the reader is closed; the connection replaced (with
        ' the reader of the previous call) is closed first.
        Conexao.Close()
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        Try
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return MyDR("lançamento") + 1
            Else
                Return 1
            End If
        Catch EX As Exception
            ' The caller reports the error and inserts no line with lançamento 0.
            Throw
        End Try
    End Function

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub AlterarTransportadoraToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AlterarTransportadoraToolStripMenuItem.Click
        If DataGridProcuraPed.RowCount = 0 Then
            MsgBox("Selecionar registros.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' ws_opção tells frmProcuraTransportadora which caller is picking. The chosen carrier
        ' comes back in CodigoTransportadoraTB1, the value written, and CodigoTransportadoraTB2,
        ' the text shown and logged. ws_opção is cleared at the end.
        ws_opção = "PedidosTransporte"
        frmProcuraTransportadora.ShowDialog()

        If MsgBox("Confirma alteração para transpoortadora? " & vbCrLf & CodigoTransportadoraTB2, vbYesNo + vbQuestion) = vbNo Then Exit Sub
        ' Nothing means no carrier was chosen in the dialog, so nothing is changed.
        If CodigoTransportadoraTB1 Is Nothing Then Exit Sub
        ' A new connection is opened for this batch instead of reusing whatever state Conexao is
        ' in.
        Conexao = New OleDbConnection(ConnectionString)

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        MeuLog.log(String.Format(Now & " - " & "Alterando Transportadora em lote: " & CodigoTransportadoraTB2), App_Path() & "LogPedidos.dat")
        Contador = 0
        For Each Item In DataGridProcuraPed.Rows
            If Item.Selected = True Then
                Try
                    Sql = "update pedidos set  transporte = ?  where número = ?"
                    cmd = New OleDb.OleDbCommand(Sql, Conexao)
                    cmd.Parameters.AddWithValue("?", Convert.ToString(CodigoTransportadoraTB1))
                    cmd.Parameters.AddWithValue("?", CDbl(Item.Cells("Pedido").Value.ToString.Trim))
                    cmd.ExecuteNonQuery()
                    MeuLog.log(String.Format(Now & " - " & "Alterando transporte em lote, pedido: " & Item.Cells("Pedido").Value.ToString.Trim), App_Path() & "LogPedidos.dat")
                    Contador = Contador + 1
                Catch ex As Exception
                    MsgBox("Erro alterando transportadora em lote do pedido: " & Err.Description)
                    MeuLog.log(String.Format(Now & " - " & "Erro alterando transportadora em lote, pedido: " & Item.Cells("Pedido").Value.ToString.Trim & " erro: " & Err.Description), App_Path() & "LogPedidos.dat")
                End Try
            End If
        Next
        MsgBox("Operação concluída, foram atualizados " & Contador & " registros.", MsgBoxStyle.Information)
        ws_opção = ""
    End Sub

    Private Sub AgruparPedidosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AgruparPedidos.Click
        ' Setting Acumular to "N" in the "pedido" section of the configuration turns merging off;
        ' any other value allows it.
        If Fu_le_Meuini("pedido", "Acumular", 3).Trim.ToUpper = "N" Then
            MsgBox("Agrupamento de pedidos não permitido.", MsgBoxStyle.Exclamation, "ATENÇÃO!")
            Exit Sub
        End If
        If DataGridProcuraPed.RowCount = 0 Then
            MsgBox("Selecionar pedidos para agrupar.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If DataGridProcuraPed.RowCount = 1 Then
            MsgBox("Selecionar pedidos para agrupar.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If MsgBox("Atenção! esta função agrupa todos os pedidos selecionados utilizando o maior número e excluindo os demais, confirma?", MsgBoxStyle.Question + vbYesNo) = vbNo Then Exit Sub
        MeuLog.log(String.Format(Now & " - " & "agrupando pedidos em lote."), App_Path() & "LogPedidos.dat")
        Contador = 0

        If DataGridProcuraPed.SelectedRows.Count > 1 Then
            For Each Linha As DataGridViewRow In DataGridProcuraPed.SelectedRows
                ' If any selected order has a NFe value, the whole merge is refused before any
                ' list is filled or any order is changed.
                If Linha.Cells("NFe").Value.trim <> "" Then
                    MsgBox("Pedido " & Linha.Cells("pedido").Value & " possui Nota Fiscal, não pode ser agrupado.", MsgBoxStyle.Exclamation, "ATENÇÃO!")
                    Exit Sub
                End If
            Next
            ListaDePedidosSelecionados.Clear()
            ListaDePedidosAgrupados.Clear()
            If DataGridProcuraPed.SelectedRows.Count > 1 Then
                Dim ClienteUnico As String
                ' Column 1 of the current row is the reference value. Every selected row must
                ' match it, or the merge stops with both lists cleared.
                ClienteUnico = DataGridProcuraPed.CurrentRow.Cells(1).Value
                For Each linha As DataGridViewRow In DataGridProcuraPed.SelectedRows
                    If ClienteUnico <> linha.Cells(1).Value Then
                        MsgBox("Não é possível imprimir pedidos de clientes diferentes!", vbExclamation, "ATENÇÃO!")
                        ListaDePedidosSelecionados.Clear()
                        Exit Sub
                    End If
                    Contador = Contador + 1
                    ListaDePedidosSelecionados.Add(linha.Cells(0).Value)
                    ListaDePedidosAgrupados.Add(linha.Cells(0).Value)
                Next
                Dim Agrupa As New cProcessaPedidosSelecionados
                ' The merge itself is done in AgrupaPedido, and the value it returns is shown as
                ' the resulting order number.
                UltimoPedido = Agrupa.AgrupaPedido(ListaDePedidosSelecionados)
            Else
                ListaDePedidosSelecionados.Add(DataGridProcuraPed.CurrentRow.Cells(0).Value)
                UltimoPedido = ListaDePedidosSelecionados(0)
            End If
        Else
            ListaDePedidosSelecionados.Add(DataGridProcuraPed.CurrentRow.Cells(0).Value)
            UltimoPedido = DataGridProcuraPed.CurrentRow.Cells(0).Value
        End If
        MsgBox("Operação concluída, foram agrupados " & Contador & " pedidos, para o pedido Nº " & UltimoPedido, MsgBoxStyle.Information)
        ' Re-runs the filter so the grid reflects the merged and removed orders.
        BotãoFiltrar.PerformClick()
    End Sub
End Class
