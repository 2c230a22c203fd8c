Namespace Model

    ''' <summary>
    ''' One item of a quote, from the orça_itens table.
    ''' </summary>
    Public Class Orça_Itens

        Public Property Número As Double
        Public Property Lançamento As Integer
        Public Property Produto As String
        Public Property Descricao As String
        Public Property Qte As Decimal
        Public Property Valor As Decimal
        Public Property Descto As Decimal
        Public Property Pedido As String
        Public Property DataEntrega As Date
        Public Property Original As Decimal

    End Class

End Namespace
