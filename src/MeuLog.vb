' Appends one line to a text log, creating the file when its folder exists and otherwise writing
' to LogPedidos.dat in the current directory.
Imports System.IO

Public Class MeuLog
    Private Const Defaultlogfile As String = "LogPedidos.dat"
    Public Shared Sub log(msg As String, nomearquivo As String)
        Dim arq As StreamWriter
        If File.Exists(nomearquivo) Then
            arq = File.AppendText(nomearquivo)
        Else
            If Directory.Exists(Path.GetDirectoryName(Path.GetFullPath(nomearquivo))) Then
                arq = File.CreateText(nomearquivo)
            Else
                arq = File.AppendText(Defaultlogfile)

            End If
        End If

        ' The writer is flushed and closed on every call, so each message reaches disk and the
        ' file is not held open between calls.
        arq.WriteLine(msg)
        arq.Flush()
        arq.Close()
    End Sub
End Class
