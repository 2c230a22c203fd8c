Namespace Model

    ''' <summary>
    ''' One item of a product kit, from the kit table.
    ''' </summary>
    Public Class Kit

        Public Property Codpro As String
        Public Property Item As String
        Public Property Qtde As Decimal
        Public Property Valor As Decimal
        Public Property Referência As String

    End Class

End Namespace
