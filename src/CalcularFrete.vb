Public Class CalcularFrete

    ''' <summary>
    ''' Closing a dialog only hides it, so FrmSelecionaFrete still reads txtCep when it loads:
    ''' a CEP asks for a "Manual" quote to that CEP, a blank one for the "Pedido" quote.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
