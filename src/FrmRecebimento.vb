Public Class FrmRecebimento

    ''' <summary>
    ''' The callers fill the order number, its total and the cash (the total, until the user types
    ''' what was handed over); the change is the cash minus the total, e.g. 50,00 for 42,30 gives
    ''' R$ 7,70.
    ''' </summary>
    Private Sub TxtDinheiro_TextChanged(sender As Object, e As EventArgs) Handles TxtDinheiro.TextChanged, TxtTotal.TextChanged
        If IsNumeric(TxtDinheiro.Text) AndAlso IsNumeric(TxtTotal.Text) Then
            LblTroco.Text = FormatCurrency(CDbl(TxtDinheiro.Text) - CDbl(TxtTotal.Text), 2)
        Else
            LblTroco.Text = ""
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
