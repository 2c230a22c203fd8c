Namespace Model

    ''' <summary>
    ''' One quote header of the orçamentos table.
    ''' </summary>
    Public Class Orçamentos

        ''' <summary>
        ''' Double, the same type as Orça_Itens.Número, which links the items to this header.
        ''' </summary>
        Public Property Número As Double
        Public Property Data As Date
        ''' <summary>
        ''' Long, like Clientes.CodigoCliente.
        ''' </summary>
        Public Property Cliente As Long
        Public Property Obs As String
        Public Property Vendedor As String
        Public Property Prazo As Date
        Public Property Condições As Integer
        ''' <summary>
        ''' Integer, while Anotação2 and Anotação3 are String.
        ''' </summary>
        Public Property Anotação1 As Integer
        Public Property Label14 As Integer
        Public Property Label15 As Integer
        Public Property Label22 As String
        Public Property Anotação2 As String
        Public Property Anotação3 As String

    End Class

End Namespace
