Namespace Model

    ''' <summary>
    ''' One raw material of a product, from the ProdutoMat table.
    ''' </summary>
    Public Class MateriaPrima

        Public Property Codpro As String
        Public Property MatPrima As String
        Public Property Qte As Decimal

    End Class

End Namespace
