Namespace BLL
Public Class Kit
    Dim DAOKit As New Global.Pedidos.DAO.kit
    Public Function ConsultarKitPorCódigo(CódigoProduto As String)
        ' Calls ConsultarKitPorCóodigo; renaming either side breaks this call.
        Return DAOKit.ConsultarKitPorCóodigo(CódigoProduto)
    End Function
End Class
End Namespace
