' Looks up orders, their items and items by product, mirroring BLL.Pedidos but calling
' DAO.WPedidos and returning Model.WPedidos lists.
Imports Pedidos.Model

Namespace BLL
Public Class WPedidos
    ''' <summary>
    ''' The field is named DAOPedidos but holds a DAO.WPedidos, not a DAO.Pedidos.
    ''' </summary>
    Dim DAOPedidos As New Global.Pedidos.DAO.WPedidos
    Public Function ConsultarPedido(NúmeroDoPedido As String) As List(Of Global.Pedidos.Model.WPedidos)
        Return DAOPedidos.ConsultarPedido(NúmeroDoPedido)
    End Function
    Public Function ConsultarPedidoItens(NúmeroDoPedido As String) As Object
        Return DAOPedidos.ConsultarPedidoItens(NúmeroDoPedido)
    End Function
    Public Function ConsultarPedidoItensporProduto(NúmeroDoPedido As String, produto As String) As Object
        Return DAOPedidos.ConsultarPedidoItensPorProduto(NúmeroDoPedido, produto)
    End Function
End Class
End Namespace
