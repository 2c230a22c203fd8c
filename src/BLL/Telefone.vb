' Fetches phone records for a customer code through a DAO.Telefone instance.
Namespace BLL
Public Class Telefone
    Dim DAOTelefone As New Global.Pedidos.DAO.Telefone
    Public Function ConsultarTelefonePorCódigo(CódigoDoCliente As String)
        Return DAOTelefone.consultarTelefonePorCódigo(CódigoDoCliente)
    End Function
End Class
End Namespace
