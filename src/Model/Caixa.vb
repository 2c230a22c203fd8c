Namespace Model

    ''' <summary>
    ''' One row of the Caixa table.
    ''' </summary>
    Public Class Caixa

        Public Property Data As Date
        Public Property Documento As String
        Public Property Lote As Date
        Public Property Recebimento As Date

    End Class

End Namespace
