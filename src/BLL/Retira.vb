' Fetches pickup records for an order number through DAO.Retira.consultarPorPedido.
Namespace BLL
Public Class Retira
    Dim DAORetira As New Global.Pedidos.DAO.Retira
    Public Function ConsultarRetiraPorPedido(NumPedido As String) As Object
        Return DAORetira.consultarPorPedido(NumPedido)
    End Function
End Class
End Namespace
