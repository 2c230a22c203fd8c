' Forwards a raw-material lookup by product code to a DAO.MateriaPrima instance and returns its
' result.
Namespace BLL
Public Class MateriaPrima
    Dim DAOMatériaPrima As New Global.Pedidos.DAO.MateriaPrima
    Public Function ConsultarMatériaPrimaPorCódigo(CódigoProduto As String)
        Return DAOMatériaPrima.ConsultarMatériaPrimaPorCódigo(CódigoProduto)
    End Function
End Class
End Namespace
