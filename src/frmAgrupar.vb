''' <summary>
''' Collects order numbers into a list box, checks that each exists, and warns when they belong to
''' different customers. It then passes the list to cProcessaPedidosSelecionados, which merges them
''' into one order. The first order accepted sets the customer code in codcli. Later entries are
''' compared against it, and only Button4 clears it. Button2 runs the merge, puts the resulting
''' order number into frmTelaPedidos.txtPedNumTB1 and closes the form. On load the form closes
''' itself if that field is not empty.
''' </summary>
Public Class FrmAgrupar

    Private oListaDePedidos As New Pedidos.BLL.Pedidos
    Private ListaPedidos As New List(Of Pedidos.Model.Pedidos)
    Private ListaDePedidosSelecionados As New List(Of String)
    ''' <summary>
    ''' Customer code of the first order added since the last clear, and Nothing until then.
    ''' </summary>
    Dim codcli As String

    Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click


        If (NúmeroPedido.Text.Trim <> "") Then

            ListaPedidos = oListaDePedidos.ConsultarPedidoItens(NúmeroPedido.Text.Trim)
            ' A Nothing result means the order was not found, so the typed number is discarded and
            ' nothing is added.
            If ListaPedidos Is Nothing Then
                MsgBox("Pedido não encontrado.", MsgBoxStyle.Critical)
                NúmeroPedido.Text = ""
                NúmeroPedido.Focus()
                Exit Sub
            End If

            If codcli Is Nothing Then
                codcli = ListaPedidos(0).cliente
            End If

            ' The codes are compared as numbers, so "007" and "7" count as the same customer. A
            ' mismatch only warns, and the order is still added below.
            If CDbl(codcli) <> CDbl(ListaPedidos(0).cliente) Then
                MsgBox("Atenção! Pedidos agrupados com clientes diferentes", MsgBoxStyle.Information)
            End If

            ListaDePedidos.Items.Add(NúmeroPedido.Text.Trim)
            NúmeroPedido.Text = ""
            NúmeroPedido.Focus()

        End If
    End Sub

    Private Sub NúmeroPedido_TextChanged(sender As Object, e As EventArgs) Handles NúmeroPedido.TextChanged

    End Sub

    Private Sub NúmeroPedido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NúmeroPedido.KeyPress

    End Sub

    Private Sub NúmeroPedido_KeyDown(sender As Object, e As KeyEventArgs) Handles NúmeroPedido.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Enter reuses the Button1 path, so typing a number and pressing Enter adds it to the
            ' list.
            Button1.PerformClick()
            NúmeroPedido.Text = ""
            NúmeroPedido.Focus()
        End If

    End Sub

    Private Sub ListaDePedidos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListaDePedidos.SelectedIndexChanged

    End Sub

    Private Sub ListaDePedidos_KeyDown(sender As Object, e As KeyEventArgs) Handles ListaDePedidos.KeyDown
        ' Removing an entry leaves codcli unchanged, so later entries are still compared with the
        ' first customer.
        If e.KeyCode = Keys.Delete AndAlso ListaDePedidos.SelectedIndex >= 0 Then
            ListaDePedidos.Items.RemoveAt(ListaDePedidos.SelectedIndex)
        End If


    End Sub

    Private Sub ListaDePedidos_DoubleClick(sender As Object, e As EventArgs) Handles ListaDePedidos.DoubleClick
        If ListaDePedidos.SelectedIndex >= 0 Then
            ListaDePedidos.Items.RemoveAt(ListaDePedidos.SelectedIndex)
        End If
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        AgruparPedidos()
        NúmeroPedido.Focus()
        frmTelaPedidos.txtPedNumTB1.Focus()
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
        NúmeroPedido.Focus()
    End Sub

    Private Sub FrmAgrupar_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'verificando se o pedido esta limpo
        If (frmTelaPedidos.txtPedNumTB1.Text.Trim) <> "" Then
            MsgBox("Atenção! Limpar tela de pedidos para agrupar.", MsgBoxStyle.Exclamation)
            Me.Close()
            Exit Sub
        End If


        NúmeroPedido.Focus()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ListaDePedidos.Items.Clear()
        codcli = Nothing
        NúmeroPedido.Focus()
    End Sub


    Private Sub AgruparPedidos()

        ' With an empty list nothing is merged, but Button2 still closes the form afterwards.
        If ListaDePedidos.Items.Count = 0 Then
            MsgBox("Informar pedidos para agrupar.", MsgBoxStyle.Information)
            Exit Sub
        End If

        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        Dim Pedidos As String

        ' The comma-joined text is used only for the log, for example "101,102,". The merge
        ' receives ListaDePedidosSelecionados.
        For Each item As String In ListaDePedidos.Items
            Pedidos &= item & ","
            ListaDePedidosSelecionados.Add(item)
        Next
        MeuLog.log(String.Format(Now & " - agrupando pedidos: " & Pedidos),
                  App_Path() & "LogPedidos.dat")

        Contador = 0 'ativador


        Dim cagruparpedidos As New cProcessaPedidosSelecionados
        Dim NovoPedido As String 'guarda o novo pedido para recuperar o cliente

        ' AgrupaPedido returns the number of the resulting order, which is shown to the user and
        ' copied to the order screen.
        NovoPedido = cagruparpedidos.AgrupaPedido(ListaDePedidosSelecionados)

        ' The count is read here, before the list is cleared below.
        MsgBox("Operação concluída, foram agrupados " & ListaDePedidos.Items.Count & " pedidos. Pedido atualizado: " & NovoPedido, MsgBoxStyle.Information)

        ListaDePedidosSelecionados.Clear()
        ListaDePedidos.Items.Clear()

        'foi o pedido original recuperado ou o novo criado
        frmTelaPedidos.txtPedNumTB1.Text = NovoPedido

        ' Button4 also resets codcli, so the next grouping starts without a customer.
        Button4.PerformClick() 'limpando o form


    End Sub




End Class
