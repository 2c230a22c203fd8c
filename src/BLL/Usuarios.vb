' Fetches a user by code through DAO.Usuarios and returns its result as Object.
Namespace BLL
Public Class Usuarios
    Dim DAOUsuarios As New Global.Pedidos.DAO.Usuarios
    Public Function ConsultarUsuarioPorCódigo(CódigoDousuario As String) As Object
        Return DAOUsuarios.consultarUsuarioPorCódigo(CódigoDousuario)
    End Function
End Class
End Namespace
