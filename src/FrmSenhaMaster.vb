Public Class FrmSenhaMaster

    ''' <summary>
    ''' SenhaDesconto answers the discount routines: True only when the typed password is the one
    ''' of [Pedido] SenhaDesconto in the ini (SenhaDescontoINI, read by LendoEstoqueINI).
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        SenhaDesconto = (TxtSenha.Text = SenhaDescontoINI)
        TxtSenha.Text = ""
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        SenhaDesconto = False
        TxtSenha.Text = ""
        Me.Close()
    End Sub
End Class
