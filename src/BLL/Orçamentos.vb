' Fetches a quote by its number, a Double passed unchanged to DAO.Orçamentos.
Namespace BLL
Public Class Orçamentos
    Dim DaoOrçamentos As New Global.Pedidos.DAO.Orçamentos
    Public Function ConsultarOrçamentoPorNúmero(Número As Double)
        Return DaoOrçamentos.ConsultarOrçamentoPorNúmero(Número)
    End Function
End Class
End Namespace
