' Each method makes one call on a DAO.Pedidos instance created with the object, covering single
' orders, their items, lists by date or number range, and updates. Only ConsultarPedido returns a
' typed list; the rest return Object.
Imports Pedidos.Model

Namespace BLL
Public Class Pedidos
    ''' <summary>
    ''' Global.Pedidos is required because inside this class the bare name Pedidos resolves to
    ''' BLL.Pedidos itself, not to the root namespace.
    ''' </summary>
    Dim DAOPedidos As New Global.Pedidos.DAO.Pedidos
    ''' <summary>
    ''' The BLL name differs from the DAO method it calls, ConsultarPedidoItensLançamento.
    ''' </summary>
    Public Function ConsultarItensdoPedidolançamento(NúmeroDoPedido As String) As Object
        Return DAOPedidos.ConsultarPedidoItensLançamento(NúmeroDoPedido)
    End Function
    Public Function ConsultarPedido(NúmeroDoPedido As String) As List(Of Global.Pedidos.Model.Pedidos)
        Return DAOPedidos.ConsultarPedido(NúmeroDoPedido)
    End Function
    Public Function ConsultarPedidoItens(NúmeroDoPedido As String) As Object
        Return DAOPedidos.ConsultarPedidoItens(NúmeroDoPedido)
    End Function
    Public Function ConsultarPedidoItensPorProduto(NúmeroDoPedido As String, produto As String) As Object
        Return DAOPedidos.ConsultarPedidoItensPorProduto(NúmeroDoPedido, produto)
    End Function
    Public Function ConsultarPedidoSeuPedido(NúmeroDoPedido As String) As Object
        Return DAOPedidos.ConsultarPedidoseupedido(NúmeroDoPedido)
    End Function
    Public Function ConsultarPedidoordemCompra(NúmeroDoPedido As String) As Object
        Return DAOPedidos.ConsultarPedidoOrdemCompra(NúmeroDoPedido)
    End Function
    Public Function ConsultarPedidoComanda(NumComanda As String) As Object
        Return DAOPedidos.ConsultarPedidoComanda(NumComanda)
    End Function
    ''' <summary>
    ''' This method and ConsultarListaDePedidos take identical arguments but reach separate DAO
    ''' methods, so changing one does not affect the other.
    ''' </summary>
    Public Function ConsultarListaDePedidosPorData(DataInicial As String, DataFinal As String, filtro As String) As Object
        Return DAOPedidos.ConsultarListaDePedidosPorData(DataInicial, DataFinal, filtro)
    End Function

    Public Function ConsultarListaDePedidos(DataInicial As String, DataFinal As String, filtro As String) As Object
        Return DAOPedidos.ConsultarListaDePedidos(DataInicial, DataFinal, filtro)
    End Function
    Public Function ConsultarListaDePedidosPorNúmero(PedidoInicial As String, PedidoFinal As String, filtro As String) As Object
        Return DAOPedidos.ConsultarListaDePedidosPorNúmero(PedidoInicial, PedidoFinal, filtro)
    End Function
    ''' <summary>
    ''' The argument is a complete SQL statement built by the caller, forwarded without change to
    ''' DAO.Pedidos.AtualizarPedido.
    ''' </summary>
    Public Function AtualizarPedido(Mysql As String) As Object
        Return DAOPedidos.AtualizarPedido(Mysql)
    End Function
End Class
End Namespace
