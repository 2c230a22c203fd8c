' Stands in for ACBrMonitor (ACBrMonitorPLUS), the Windows program that drives the scale, the ESC/POS
' printer and the SAT for Pedidos. Like it, it watches the command file ent.txt in its own folder (the
' folder [Pedido] PathAcBrNfeMonitor of estoque.ini names), carries out each command line, deletes
' ent.txt and writes sai.txt with one reply per command in ACBr's form "OK: ..." or "ERRO: ...".
' The scale: it answers only while the file balanca.txt is in that folder (take it away and BAL.Ativar
' replies "ERRO: Balança não responde"). ESC/POS: the text of each EscPos.imprimir / imprimirlinha is
' added to impressora.txt in that folder. It runs until it is ended.
Imports System.IO
Imports System.Threading

Module ACBrMonitor
    ' Pedidos starts it as "<folder>\ACBrMonitor.exe": the backslash is read as a separator here too.
    Dim Pasta As String = Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location.Replace("\", "/"))
    Dim BalancaAtiva As Boolean
    Dim Trava As FileStream

    Sub Main()
        ' Under Mono the program does not see this process by the name ACBrMonitor and starts it again
        ' each time: a second one finds the folder's lock taken and ends at once.
        Try
            Trava = New FileStream(Path.Combine(Pasta, "ACBrMonitor.lock"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
            Trava.Lock(0, 1)
        Catch ex As IOException
            Return
        End Try
        Dim Entrada As String = Path.Combine(Pasta, "ent.txt")
        Do
            Thread.Sleep(200)
            If Not File.Exists(Entrada) Then Continue Do
            ' The program writes ent.txt in several steps: it is read once its size stops changing.
            Dim Tamanho As Long = -1
            Do While Tamanho <> New FileInfo(Entrada).Length
                Tamanho = New FileInfo(Entrada).Length
                Thread.Sleep(200)
            Loop
            Dim Comandos() As String = File.ReadAllLines(Entrada)
            File.Delete(Entrada)

            Dim Respostas As New List(Of String)
            For Each Comando As String In Comandos
                If Comando.Trim <> "" Then Respostas.Add(Responder(Comando.Trim))
            Next
            ' Written aside and then renamed, so sai.txt appears whole.
            File.WriteAllLines(Path.Combine(Pasta, "sai.tmp"), Respostas)
            File.Delete(Path.Combine(Pasta, "sai.txt"))
            File.Move(Path.Combine(Pasta, "sai.tmp"), Path.Combine(Pasta, "sai.txt"))
        Loop
    End Sub

    Function Responder(Comando As String) As String
        Dim Nome As String = Comando.Split("("c)(0).Trim.ToUpper
        Dim Texto As String = ""
        If Comando.EndsWith(")") Then Texto = Comando.Substring(Comando.IndexOf("(") + 1, Comando.Length - Comando.IndexOf("(") - 2)

        Select Case Nome
            Case "BAL.ATIVAR"
                If Not File.Exists(Path.Combine(Pasta, "balanca.txt")) Then Return "ERRO: Balança não responde"
                BalancaAtiva = True
                Return "OK: Balança ativada"
            Case "BAL.ATIVO"
                If BalancaAtiva Then Return "OK: Balança ativa"
                Return "ERRO: Balança não está ativa"
            Case "ESCPOS.ATIVAR"
                Return "OK:"
            Case "ESCPOS.IMPRIMIRLINHA"
                File.AppendAllText(Path.Combine(Pasta, "impressora.txt"), Texto & vbLf)
                Return "OK:"
            Case "ESCPOS.IMPRIMIR"
                File.AppendAllText(Path.Combine(Pasta, "impressora.txt"), Texto)
                Return "OK:"
        End Select
        Return "ERRO: Comando não reconhecido: " & Comando
    End Function
End Module
