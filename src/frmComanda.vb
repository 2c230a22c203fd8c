Public Class frmComanda

    ''' <summary>
    ''' The save clears NumComanda before this dialog and writes it into pedidos.Comanda after.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        NumComanda = TxtComanda.Text.Trim
        TxtComanda.Text = ""
        Me.Close()
    End Sub
End Class
