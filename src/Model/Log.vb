Namespace Model

    ''' <summary>
    ''' One row of the Log table in log.mdb.
    ''' </summary>
    Public Class Log

        Public Property Usuario As String
        Public Property Registro As String

    End Class

End Namespace
