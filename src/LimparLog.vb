''' <summary>
''' Deletes a file when it exists and ignores any failure; both methods do exactly the same thing.
''' </summary>
Public Class LimparLog
    Public Shared Sub log(NomeArquivo As String)
        Try
            If IO.File.Exists(NomeArquivo) Then IO.File.Delete(NomeArquivo)
        Catch ex As Exception
        End Try
    End Sub
    Public Shared Sub logEvento(NomeArquivo As String)
        Try
            If IO.File.Exists(NomeArquivo) Then IO.File.Delete(NomeArquivo)
        Catch ex As Exception
        End Try
    End Sub
End Class
