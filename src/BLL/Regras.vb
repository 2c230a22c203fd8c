' Fetches a rule by nature and CST, both passed as text to DAO.Regras.ConsultarRegraPorNatureza.
Namespace BLL
Public Class Regras
    Dim DAORegras As New Global.Pedidos.DAO.Regras
    Public Function ConsultarRegrasPorNatureza(Natureza As String, cst As String) As Object
        Return DAORegras.ConsultarRegraPorNatureza(Natureza, cst)
    End Function
End Class
End Namespace
