Namespace Model

    ''' <summary>
    ''' One order status of the statusPedido table.
    ''' </summary>
    Public Class StatusPedido

        Public Property codigo As String
        Public Property Status As String

    End Class

End Namespace
