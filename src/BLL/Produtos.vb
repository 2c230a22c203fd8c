' Looks up products by code, description, reference, SKU or barcode, each passing its text key
' unchanged to the same DAO.Produtos instance, which lasts as long as the object.
Namespace BLL
Public Class Produtos
    Dim DAOProdutos As New Global.Pedidos.DAO.Produtos
    Public Function ConsultarProdutoPorCódigo(CódigoProduto As String) As Object
        Return DAOProdutos.ConsultarProdutoPorCódigo(CódigoProduto)
    End Function
    Public Function ConsultarProdutoPorDescrição(DescriçãoDoProduto As String) As Object
        Return DAOProdutos.ConsultarProdutoPorDescrição(DescriçãoDoProduto)
    End Function
    Public Function ConsultarProdutoPorReferência(Referência As String) As Object
        Return DAOProdutos.ConsultarProdutoPorReferência(Referência)
    End Function
    Public Function ConsultarProdutoPorSKU(SKU As String) As Object
        Return DAOProdutos.ConsultarProdutoPorSKU(SKU)
    End Function
    ''' <summary>
    ''' All five lookups return Object, so callers cast to the DAO's result type.
    ''' </summary>
    Public Function ConsultarProdutoPorCódigoBarras(CódigoDeBarras As String) As Object
        Return DAOProdutos.ConsultarProdutoPorCódigoBarras(CódigoDeBarras)
    End Function
End Class
End Namespace
