Namespace BLL
Public Class Kit
    ''' <summary>
    ''' Each Kit object creates one DAO kit instance and reuses it.
    ''' </summary>
    Dim DAOKit As New Global.Pedidos.DAO.kit
    ''' <summary>
    ''' Passes the product code unchanged to the DAO and returns its result untyped.
    ''' </summary>
    Public Function ConsultarKitPorCódigo(CódigoProduto As String)
        Return DAOKit.ConsultarKitPorCódigo(CódigoProduto)
    End Function
End Class
End Namespace
