Imports System.IO

''' <summary>
''' The log of status changes: the lines the order search's status change (AlterarStatusDoPedido)
''' writes to LogPedidos.dat beside the program, oldest first.
''' </summary>
Public Class LogStatus

    Private Sub LogStatus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lstLog.Items.Clear()
        If Not File.Exists(App_Path() & "LogPedidos.dat") Then Exit Sub
        For Each Linha As String In File.ReadAllLines(App_Path() & "LogPedidos.dat")
            If InStr(Linha, "status em lote", CompareMethod.Text) > 0 Then
                lstLog.Items.Add(Linha)
            End If
        Next
    End Sub

    Private Sub BtnFechar_Click(sender As Object, e As EventArgs) Handles BtnFechar.Click
        Me.Close()
    End Sub

End Class
