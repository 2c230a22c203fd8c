''' <summary>
''' Pairs a description string with a Decimal price, which avoids binary floating-point rounding on
''' money.
''' </summary>
Public Class ProdutoInfo
    Public Property Descricao As String
    Public Property Preco As Decimal
End Class
