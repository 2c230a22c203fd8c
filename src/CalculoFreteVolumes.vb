''' <summary>
''' ControlBox is off, so these two buttons are the only way to close.
''' </summary>
Public Class CalculoFreteVolumes
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
