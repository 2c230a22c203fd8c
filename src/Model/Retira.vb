Namespace Model

    ''' <summary>
    ''' One row of the Retira table.
    ''' </summary>
    Public Class Retira

        Public Property Pedido As Double

    End Class

End Namespace
