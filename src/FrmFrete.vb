''' <summary>
''' Collects freight, weight and volume for the selected orders, then closes with the user's choice
''' left in ws_opção: "Sair" on cancel, "OK" after a confirmed update. Pressing Enter in a field
''' fixes a numeric entry's decimals and moves focus on.
''' </summary>
Public Class FrmFrete

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ws_opção = "Sair"
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' One non-blank field is enough; the others may stay blank, and nothing here checks that
        ' the text is numeric.
        If txtFrete.Text.Trim <> "" Or txtPeso.Text.Trim <> "" Or txtVolume.Text.Trim <> "" Then
            ' Answering No keeps the form open and leaves ws_opção unchanged.
            If MsgBox("Confirma atualização de Frete, Peso e Volume para os pedidos selecionados ? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ws_opção = "OK"
                Me.Close()
            End If
        Else
            MsgBox("Preencher campos.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub txtFrete_TextChanged(sender As Object, e As EventArgs) Handles txtFrete.TextChanged
    End Sub
    Private Sub txtFrete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFrete.KeyPress
    End Sub

    Private Sub txtFrete_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFrete.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Freight gets two decimals, weight three and volume none, with separators from the
            ' current culture.
            If IsNumeric(txtFrete.Text) Then txtFrete.Text = FormatNumber(txtFrete.Text, 2)
            ' Tab is sent even for non-numeric text, so invalid input still passes focus onward.
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtPeso_TextChanged(sender As Object, e As EventArgs) Handles txtPeso.TextChanged
    End Sub
    Private Sub txtPeso_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPeso.KeyDown
        If e.KeyCode = Keys.Enter Then
            If IsNumeric(txtPeso.Text) Then txtPeso.Text = FormatNumber(txtPeso.Text, 3)
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtVolume_TextChanged(sender As Object, e As EventArgs) Handles txtVolume.TextChanged
    End Sub

    Private Sub txtVolume_KeyDown(sender As Object, e As KeyEventArgs) Handles txtVolume.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Zero decimals rounds a fractional volume to a whole number.
            If IsNumeric(txtVolume.Text) Then txtVolume.Text = FormatNumber(txtVolume.Text, 0)
            SendKeys.Send("{TAB}")
        End If
    End Sub

End Class
