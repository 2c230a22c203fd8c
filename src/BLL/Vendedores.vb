' Fetches a salesperson by code through DAO.Vendedores; the parameter keeps the name
' CódigoDousuario.
Namespace BLL
Public Class vendedores
    Dim DAOvendedores As New Global.Pedidos.DAO.Vendedores
    Public Function ConsultarvendedorPorCódigo(CódigoDousuario As String)
        Return DAOvendedores.consultarVendedorPorCódigo(CódigoDousuario)
    End Function
End Class
End Namespace
