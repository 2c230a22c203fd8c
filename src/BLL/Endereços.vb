' Looks up an address by customer code plus address code, passing both unchanged to DAO.Endereços.
Namespace BLL
Public Class Endereços
    Dim DAOEndereços As New Global.Pedidos.DAO.Endereços
    Public Function ConsultarEndereçoPorCódigo(CódigoDoCliente As String, código As String) As Object
        Return DAOEndereços.consultarEndereçoPorCódigo(CódigoDoCliente, código)
    End Function
End Class
End Namespace
