' Fetches quote items by quote number, a Double passed unchanged to DAO.orça_itens.
Namespace BLL
Public Class Orça_Itens
    Dim DaoOrça_Itens As New Global.Pedidos.DAO.orça_itens
    Public Function ConsultarOrçamentoPorNúmero(Número As Double)
        Return DaoOrça_Itens.ConsultarOrçamentoPorNúmero(Número)
    End Function
End Class
End Namespace
