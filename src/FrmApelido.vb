Public Class FrmApelido

    ''' <summary>
    ''' Closing a dialog only hides it, so frmTelaPedidos_Load still reads TxtApelidoTela after
    ''' ShowDialog returns.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
