Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

#Region "Impressão"

    ''' <summary>
    ''' "&amp;Cupom": the receipt of the order on screen, on the generic printer when
    ''' [Pedido] ImpressoraGenerica is S, as the save prints it.
    ''' </summary>
    Private Sub cmdImprimirCupom_Click(sender As Object, e As EventArgs) Handles cmdImprimirCupom.Click
        If Trim(Fu_le_Meuini("Pedido", "ImpressoraGenerica", 5)) = "S" Then
            ImprimindoCupomGenerico()
        Else
            ImprimindoCupomPedido()
        End If
    End Sub

    ''' <summary>
    ''' "&amp;A4": saves the order on screen with BotaoA4 set, so the save neither prints it nor
    ''' clears the screen, then prints it as A4; a quote through ImprimindoOrçamentoA4.
    ''' </summary>
    Private Sub cmdImprimirA4_Click(sender As Object, e As EventArgs) Handles cmdImprimirA4.Click
        ' Read first: the save may set the operation back to Venda.
        Dim Orçamento As Boolean = (cboxOperacaoTB1.Text = "Orçamento")

        BotaoA4 = True
        btnSalvar_Click(sender, e)
        BotaoA4 = False
        If Orçamento Then
            ImprimindoOrçamentoA4()
        Else
            ImprimindoCupomPedidoA4()
        End If
    End Sub

    Private Sub Relatórios_Click(sender As Object, e As EventArgs) Handles Relatórios.Click
        ImprimindoCupomPedidoA4()
    End Sub

    Private Sub ImprimeCupomA4_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles ImprimeCupomA4.PrintPage

    End Sub

#End Region

End Class
