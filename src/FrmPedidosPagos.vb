''' <summary>
''' The payments of one order: the order search (F11) fills txtnúmeropedido and TxtValorPedido
''' and shows this screen, which lists the cash entries (table Caixa) whose documento is that
''' order number.
''' </summary>
Public Class FrmPedidosPagos

    Private oCaixa As New BLL.Caixa

    ' Shown with ShowDialog on the same instance each time, so the list is read whenever the
    ' screen is shown rather than once in Load.
    Private Sub FrmPedidosPagos_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        Dim Pagamentos As List(Of Model.Caixa) = oCaixa.ConsultarcaixaPorDocumento(txtnúmeropedido.Text.Trim)
        DataGridView1.DataSource = Pagamentos
        If Pagamentos Is Nothing Then
            lblSituação.Text = "Nenhum pagamento registrado para o pedido."
        Else
            lblSituação.Text = "Pedido pago."
        End If
    End Sub

    Private Sub BtnFechar_Click(sender As Object, e As EventArgs) Handles BtnFechar.Click
        Me.Close()
    End Sub

End Class
