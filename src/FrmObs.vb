''' <summary>
''' Closes the form when the Return key is pressed in txtObs. The handler checks only for Return, so
''' any other key leaves the form open.
''' </summary>
Public Class FrmObs

    Private Sub txtObs_TextChanged(sender As Object, e As EventArgs) Handles txtObs.TextChanged

    End Sub

    Private Sub txtObs_MouseDown(sender As Object, e As MouseEventArgs) Handles txtObs.MouseDown


    End Sub

    Private Sub txtObs_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObs.KeyDown

        If e.KeyCode = Keys.Return Then
            Me.Close()
        End If
    End Sub
End Class
