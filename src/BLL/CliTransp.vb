' Passes a customer code unchanged to DAO.CliTransp and returns its result as Object.
Namespace BLL
Public Class clitransp
    Dim DaoClitransp As New Global.Pedidos.DAO.CliTransp
    Public Function ConsultarPorCliente(Códigocliente As String)
        Return DaoClitransp.ConsultarPorCliente(Códigocliente)
    End Function
End Class
End Namespace
