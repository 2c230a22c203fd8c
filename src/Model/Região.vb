Namespace Model

    ''' <summary>
    ''' One sales region of the Regiao table.
    ''' </summary>
    Public Class Região

        Public Property codigo As Integer
        Public Property Descricao As String

    End Class

End Namespace
