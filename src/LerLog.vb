Imports System.IO

''' <summary>
''' Reads the reply file of ACBrMonitor (sai.txt). Its first line starts with "OK:" or "ERRO:";
''' ws_ok tells which, and Xmotivo holds the reply without that prefix, e.g. "ERRO: Balança não
''' responde" gives ws_ok False and Xmotivo "Balança não responde". The callers pass msg as "".
''' </summary>
Public Class LerLog
    Public Shared Sub log(msg As String, nomearquivo As String)
        Dim Resposta As String = File.ReadAllText(nomearquivo).Trim
        ws_ok = Resposta.ToUpper.StartsWith("OK")
        Xmotivo = Resposta.Substring(Resposta.IndexOf(":") + 1).Trim
    End Sub
End Class
