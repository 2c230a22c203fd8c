''' <summary>
''' ControlBox is off, so these two buttons are the only way to close.
''' </summary>
Public Class CalculoFreteVolumes
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Confirms the measures: the caller reads TxtCubagem.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cubagem is Altura × Largura × Comprim. as typed, e.g. 0,5 × 0,4 × 0,3 = 0,06. Peso Cúbico
    ''' is not computed: the code gives no factor for it.
    ''' </summary>
    Private Sub Medidas_TextChanged(sender As Object, e As EventArgs) Handles txtAltura.TextChanged, txtLargura.TextChanged, txtcomprimento.TextChanged
        If IsNumeric(txtAltura.Text) AndAlso IsNumeric(txtLargura.Text) AndAlso IsNumeric(txtcomprimento.Text) Then
            TxtCubagem.Text = CDec(txtAltura.Text) * CDec(txtLargura.Text) * CDec(txtcomprimento.Text)
        End If
    End Sub
End Class
