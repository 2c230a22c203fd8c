Namespace Model

    ''' <summary>
    ''' One receivable (título) of the Recebimento table.
    ''' </summary>
    Public Class Recebimento

        Public Property Cliente As Integer
        Public Property Número As String
        Public Property NúmeroOrigem As String
        Public Property Data As Date
        Public Property Aberto As Boolean

    End Class

End Namespace
