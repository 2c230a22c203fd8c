Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

#Region "Frete e volumes"

    ''' <summary>
    ''' CalcularFrete takes the CEP of a "Manual" quote (blank for the order's own), then
    ''' FrmSelecionaFrete quotes the order on screen per carrier.
    ''' </summary>
    Private Sub BtnCalcularFrete_Click(sender As Object, e As EventArgs) Handles BtnCalcularFrete.Click
        CalcularFrete.ShowDialog()
        FrmSelecionaFrete.ShowDialog()
    End Sub

    ''' <summary>
    ''' Adds the number of ComboVolume to the order's volumes, then takes the measures of one of
    ''' those volumes in CalculoFreteVolumes: confirmed, its cubage times the volumes added goes
    ''' into the order's total cubage (TxtCubagem). A new instance each time, as a dialog shown
    ''' again keeps the DialogResult of its last confirmation under Mono.
    ''' </summary>
    Private Sub IncluirVolumes_Click(sender As Object, e As EventArgs) Handles IncluirVolumes.Click
        TxtVolumes.Text = Val(TxtVolumes.Text) + Val(ComboVolume.Text)
        CalculoFreteVolumes.TxtPeso.Text = TxtPesoBruto.Text
        If CalculoFreteVolumes.ShowDialog() = DialogResult.OK AndAlso IsNumeric(CalculoFreteVolumes.TxtCubagem.Text) Then
            totalCubagem += CDec(CalculoFreteVolumes.TxtCubagem.Text) * Val(ComboVolume.Text)
            TxtCubagem.Text = totalCubagem
        End If
        CalculoFreteVolumes.Dispose()
    End Sub

    ''' <summary>
    ''' Takes the number of ComboVolume from the order's volumes.
    ''' </summary>
    Private Sub ExcluirVolumes_Click(sender As Object, e As EventArgs) Handles ExcluirVolumes.Click
        TxtVolumes.Text = Val(TxtVolumes.Text) - Val(ComboVolume.Text)
    End Sub

#End Region

End Class
