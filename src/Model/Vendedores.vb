Namespace Model

    ''' <summary>
    ''' One seller of the vendedores table.
    ''' </summary>
    Public Class Vendedores

        Public Property Código As Integer
        Public Property Nome As String

    End Class

End Namespace
