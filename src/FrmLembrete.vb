''' <summary>
''' Closes the form as soon as Button1 is clicked, with no confirmation step.
''' </summary>
Public Class FrmLembrete

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
