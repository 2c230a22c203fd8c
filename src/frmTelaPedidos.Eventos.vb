Imports System.Data.OleDb

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

#Region "Cliente"

    ''' <summary>
    ''' Enter looks the customer up: name, representative, situation (the price table), class,
    ''' carrier and payment terms of the customer, then the product code. An unknown code is
    ''' refused and the consumer default comes back.
    ''' </summary>
    Private Sub txtCodClienteTB1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodClienteTB1.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub

        Clientes = OClientes.ConsultarClientePorCódigo(txtCodClienteTB1.Text.Trim)
        If Clientes Is Nothing Then
            MsgBox("Cliente Não Localizado: " & txtCodClienteTB1.Text, MsgBoxStyle.Critical)
            txtCodClienteTB1.Text = "00000"
            txtNomeCliTB1.Text = "Consumidor"
            Exit Sub
        End If

        txtCodClienteTB1.Text = Format(Clientes.CodigoCliente, "00000")
        txtNomeCliTB1.Text = Clientes.RazaoSocial
        cboxRepresentante.SelectedValue = Clientes.Representante

        ' VerificaSituacaoCliente reads the situation from Situação; a blocked customer is put back
        ' to the consumer there.
        ws_erro = 0
        Situação = Val(Clientes.Situação)
        CodigosUtilitarios.VerificaSituacaoCliente(txtCodClienteTB1.Text)
        CodigosUtilitarios.VerificaClassificaçãoCliente(Clientes.classificação)
        CodigosUtilitarios.VerificaTransportadora(txtCodClienteTB1.Text)
        CodigosUtilitarios.VerificaCondicao(txtCodClienteTB1.Text)
        If ws_erro = "0" AndAlso SitCliente <> "BLOQUEADO" Then cboxTabelaTB1.Text = SitCliente

        txtCodProdTB1.Select()
    End Sub

    Private Sub txtCodClienteTB1_MouseDown(sender As Object, e As MouseEventArgs) Handles txtCodClienteTB1.MouseDown

    End Sub

    Private Sub txtCodClienteTB1_TextChanged(sender As Object, e As EventArgs) Handles txtCodClienteTB1.TextChanged

    End Sub

    ''' <summary>
    ''' The customer search by name (F3); the chosen code is looked up as if typed.
    ''' </summary>
    Private Sub lblProcuraCLientes_Click(sender As Object, e As EventArgs) Handles lblProcuraCLientes.Click, Button2.Click
        If FrmProcuraCliente.ShowDialog() = DialogResult.OK Then
            txtCodClienteTB1.Text = FrmProcuraCliente.DataGridViewProcuraCliente.SelectedRows(0).Cells(0).Value
            txtCodClienteTB1_KeyDown(txtCodClienteTB1, New KeyEventArgs(Keys.Enter))
        End If
    End Sub

    Private Sub cboxRepresentante_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboxRepresentante.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Enter goes to the representative's commission when [Pedido] ComissaoNoPedido is "S", else
    ''' to the save button.
    ''' </summary>
    Private Sub cboxRepresentante_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboxRepresentante.KeyPress
        If e.KeyChar <> ControlChars.Cr Then Exit Sub
        If ComissaoNoPedidoINI.Trim.ToUpper = "S" Then
            txtComissaoRepresentante.Select()
        Else
            btnSalvar.Select()
        End If
    End Sub

    ''' <summary>
    ''' The global Vendedor follows the chosen seller, also the one chosen when CarregarCombos binds
    ''' the list (before ValueMember is set, hence the row's código). ChamaPedido_TB1 chooses it
    ''' while it reads the order through MyDR, which the lookup uses too, so MyDR is given back.
    ''' </summary>
    Private Sub cboxVendedorTB1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboxVendedorTB1.SelectedIndexChanged
        If cboxVendedorTB1.SelectedIndex < 0 Then Exit Sub
        Dim Leitura As OleDbDataReader = MyDR
        Vendedor = OVendedores.ConsultarvendedorPorCódigo(cboxVendedorTB1.SelectedItem("código"))
        MyDR = Leitura
    End Sub

    ''' <summary>
    ''' Enter goes to the seller's commission when [Pedido] ComissaoNoPedido is "S", else to the
    ''' representative.
    ''' </summary>
    Private Sub cboxVendedorTB1_KeyDown(sender As Object, e As KeyEventArgs) Handles cboxVendedorTB1.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If ComissaoNoPedidoINI.Trim.ToUpper = "S" Then
            txtComissaoVendedor.Select()
        Else
            cboxRepresentante.Select()
        End If
    End Sub

    Private Sub cboxVendedorTB1_Click(sender As Object, e As EventArgs) Handles cboxVendedorTB1.Click

    End Sub

#End Region

#Region "Itens"

    ''' <summary>
    ''' Enter looks the product up: description, stock (previous + in - out), the price of the
    ''' chosen table, then the quantity. An unknown code is refused.
    ''' </summary>
    Private Sub txtCodProdTB1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodProdTB1.KeyDown
        If e.KeyCode <> Keys.Enter OrElse txtCodProdTB1.Text.Trim = "" Then Exit Sub

        Produtos = OProdutos.ConsultarProdutoPorCódigo(txtCodProdTB1.Text.Trim)
        If Produtos Is Nothing Then
            MsgBox("Produto Não Localizado: " & txtCodProdTB1.Text, MsgBoxStyle.Critical)
            Exit Sub
        End If

        txtCodProdTB1.Text = Produtos.estoque_codigo
        txtDescriProdTB1.Text = Produtos.estoque_descrição
        txtQteEstoqueTB1.Text = Produtos.Estoque_Anterior + Produtos.entradas - Produtos.Saídas
        TipoDeVenda_TB1()
        ' [Pedido] DigitarValor "S" lets the price be typed.
        If DigitarValorINI.Trim.ToUpper = "S" Then cboxValorTB1.Enabled = True
        txtQteProdTB1.Select()
    End Sub

    Private Sub txtCodProdTB1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodProdTB1.KeyPress

    End Sub

    Private Sub txtCodProdTB1_TextChanged(sender As Object, e As EventArgs) Handles txtCodProdTB1.TextChanged

    End Sub

    ''' <summary>
    ''' The product search (F2); the chosen code is looked up as if typed.
    ''' </summary>
    Private Sub lblProcuraProdutos_Click(sender As Object, e As EventArgs) Handles lblProcuraProdutos.Click
        If PROCURAPRODUTOS.ShowDialog() = DialogResult.OK Then
            txtCodProdTB1.Text = PROCURAPRODUTOS.DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value
            txtCodProdTB1_KeyDown(txtCodProdTB1, New KeyEventArgs(Keys.Enter))
        End If
    End Sub

    ''' <summary>
    ''' Another price table prices the current product again.
    ''' </summary>
    Private Sub cboxTabelaTB1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboxTabelaTB1.SelectedIndexChanged, cboxTabelaTB1.Leave
        If txtCodProdTB1.Text.Trim <> "" Then TipoDeVenda_TB1()
    End Sub

    ''' <summary>
    ''' The list of tables is fixed (CarregarCombos), so nothing can be typed.
    ''' </summary>
    Private Sub cboxTabelaTB1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboxTabelaTB1.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtDescriProdTB1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDescriProdTB1.KeyDown
        If e.KeyCode = Keys.Enter Then TxtDescrição2.Select()
    End Sub

    Private Sub TxtDescrição2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtDescrição2.KeyDown
        If e.KeyCode = Keys.Enter Then txtQteProdTB1.Select()
    End Sub

    ''' <summary>
    ''' Enter goes to the price when it may be typed, else adds the item.
    ''' </summary>
    Private Sub txtQteProdTB1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtQteProdTB1.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If cboxValorTB1.Enabled Then
            cboxValorTB1.Select()
        Else
            cboxValorTB1_KeyDown(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Enter at the end of the line adds the item to Pedido1 and clears the line for the next one;
    ''' a quantity or price that is not a number is refused by AdicionaProdWped01_TB1 and stays for
    ''' correction.
    ''' </summary>
    Private Sub cboxValorTB1_KeyDown(sender As Object, e As KeyEventArgs) Handles cboxValorTB1.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        AdicionaProdWped01_TB1()
        If Not IsNumeric(txtQteProdTB1.Text) OrElse Not IsNumeric(cboxValorTB1.Text) Then Exit Sub
        TxtDescrição2.Text = ""
        AtualizaTela_TB1()
    End Sub

    Private Sub cboxValorTB1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboxValorTB1.KeyPress

    End Sub

    Private Sub cboxValorTB1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboxValorTB1.SelectedIndexChanged

    End Sub

    Private Sub txtDescriProdTB1_TextChanged(sender As Object, e As EventArgs) Handles txtDescriProdTB1.TextChanged

    End Sub

    Private Sub TxtDescrição2_TextChanged(sender As Object, e As EventArgs) Handles TxtDescrição2.TextChanged

    End Sub

    Private Sub txtQteEstoqueTB1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQteEstoqueTB1.KeyPress

    End Sub

    Private Sub txtQteProdTB1_TextChanged(sender As Object, e As EventArgs) Handles txtQteProdTB1.TextChanged

    End Sub

    ''' <summary>
    ''' Enter gives the order a discount of this value, as a discount line (above [Pedido]
    ''' DescontoMaximo only with the supervisor's password).
    ''' </summary>
    Private Sub txtDescValorTB1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDescValorTB1.KeyDown
        If e.KeyCode <> Keys.Enter OrElse Not IsNumeric(txtDescValorTB1.Text) Then Exit Sub
        CalcularDescontoEmValor()
        If ws_erro = "0" Then AdicionaProdWped01_TB1(True)
        AtualizaTela_TB1()
    End Sub

    ''' <summary>
    ''' Enter gives the order a discount of this percentage of its total, as a discount line.
    ''' </summary>
    Private Sub txtDescPercentualTB1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDescPercentualTB1.KeyDown
        If e.KeyCode <> Keys.Enter OrElse Not IsNumeric(txtDescPercentualTB1.Text) Then Exit Sub
        CalcularDescontoEmPercentual()
        If ws_erro = "0" Then AdicionaProdWped01_TB1(True)
        AtualizaTela_TB1()
    End Sub

    Private Sub txtDescValorTB1_TextChanged(sender As Object, e As EventArgs) Handles txtDescValorTB1.TextChanged

    End Sub

    Private Sub txtDescPercentualTB1_TextChanged(sender As Object, e As EventArgs) Handles txtDescPercentualTB1.TextChanged

    End Sub

    Private Sub DataGridviewPedido1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridviewPedido1.KeyDown
        If e.KeyCode = Keys.Delete Then ExcluirItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Deletes the current item from Pedido1 and shows the order again.
    ''' </summary>
    Private Sub ExcluirItem_Click(sender As Object, e As EventArgs) Handles ExcluirItem.Click
        If DataGridviewPedido1.CurrentRow Is Nothing Then Exit Sub
        DeletaProdutoDGV(DataGridviewPedido1.CurrentRow.Cells("Lançamento").Value)
        AtualizaTela_TB1()
        ValorLabel_TB1()
    End Sub

    ''' <summary>
    ''' Marks the current item (Faturar Item) or every item (Faturar Todos) of Pedido1 to be billed;
    ''' OperaçaoVenda carries faturar into pedidos.
    ''' </summary>
    Private Sub FaturarItem_Click(sender As Object, e As EventArgs) Handles FaturarItem.Click, FaturarTodos.Click
        If DataGridviewPedido1.CurrentRow Is Nothing Then Exit Sub
        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If

        Try
            If sender Is FaturarItem Then
                cmd = New OleDbCommand("update Pedido1 set faturar = 1 where Lançamento = ?", ConexaoWped)
                cmd.Parameters.AddWithValue("?", DataGridviewPedido1.CurrentRow.Cells("Lançamento").Value)
            Else
                cmd = New OleDbCommand("update Pedido1 set faturar = 1", ConexaoWped)
            End If
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Faturando Itens do Pedido1: " & ex.Message, MsgBoxStyle.Critical, "Garmevio")
        End Try
        ConexaoWped.Close()
        CarregaDataGridviewPedido1_TB1()
    End Sub

    ''' <summary>
    ''' The item menu only opens on an order with items.
    ''' </summary>
    Private Sub MenuContextoPedidos_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MenuContextoPedidos.Opening
        e.Cancel = (DataGridviewPedido1.Rows.Count = 0)
    End Sub

    ''' <summary>
    ''' Shows the items of the kit of the current product.
    ''' </summary>
    Private Sub AbrirKitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AbrirKitToolStripMenuItem.Click
        If DataGridviewPedido1.CurrentRow Is Nothing Then Exit Sub
        Dim Produto As String = DataGridviewPedido1.CurrentRow.Cells("Produto").Value & ""
        Dim Itens As List(Of Model.Kit) = New Pedidos.BLL.Kit().ConsultarKitPorCódigo(Produto)
        If Itens Is Nothing Then
            MsgBox("Produto " & Produto & " não é kit.", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim Texto As String = "Kit do produto " & Produto & ":" & vbCrLf
        For Each Item As Model.Kit In Itens
            Texto &= Item.Item & "   " & Item.Qtde & " x " & FormatNumber(Item.Valor, 2) & vbCrLf
        Next
        MsgBox(Texto, MsgBoxStyle.Information, "Kit")
    End Sub

    Private Sub DataGridviewPedido1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridviewPedido1.CellDoubleClick
        If e.RowIndex >= 0 Then Label93_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Editar Item (F9): the current item leaves Pedido1 and goes back into the entry fields, to
    ''' be added again once changed.
    ''' </summary>
    Private Sub Label93_Click(sender As Object, e As EventArgs) Handles Label93.Click
        If DataGridviewPedido1.CurrentRow Is Nothing Then Exit Sub
        ' The row of the grid's table stays readable after the grid is loaded again.
        Dim Item As DataRow = DirectCast(DataGridviewPedido1.CurrentRow.DataBoundItem, DataRowView).Row
        DeletaProdutoDGV(Item("Lançamento"))
        AtualizaTela_TB1()
        ValorLabel_TB1()

        txtCodProdTB1.Text = Item("Produto") & ""
        txtDescriProdTB1.Text = Item("Descrição") & ""
        TxtDescrição2.Text = Item("Descrição2") & ""
        txtQteProdTB1.Text = Item("Qte") & ""
        cboxValorTB1.Text = Item("valor") & ""
        txtQteProdTB1.Select()
    End Sub

    Private Sub DataGridviewPedido1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridviewPedido1.CellContentClick

    End Sub

#End Region

#Region "Pedido"

    Private Sub txtPedNumTB1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPedNumTB1.KeyDown
        If e.KeyCode = Keys.Enter AndAlso txtPedNumTB1.Text.Trim <> "" Then LocalizarPedido()
    End Sub

    Private Sub txtPedNumTB1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPedNumTB1.KeyPress
        If Sonada(Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

    Private Sub txtPedNumTB1_MouseDown(sender As Object, e As MouseEventArgs) Handles txtPedNumTB1.MouseDown

    End Sub

    Private Sub txtPedNumTB1_TextChanged(sender As Object, e As EventArgs) Handles txtPedNumTB1.TextChanged

    End Sub

    ''' <summary>
    ''' Enter opens the order that has this customer's order number (the first one found).
    ''' </summary>
    Private Sub txtPedCliTB1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPedCliTB1.KeyDown
        If e.KeyCode <> Keys.Enter OrElse Me.txtPedCliTB1.Text.Trim = "" Then Exit Sub

        ListadePedidos = Opedidos.ConsultarPedidoSeuPedido(Me.txtPedCliTB1.Text.Trim)
        If ListadePedidos Is Nothing Then
            MsgBox("Pedido do Cliente Não Localizado.", MsgBoxStyle.Critical)
            Me.txtPedCliTB1.Focus()
            Exit Sub
        End If
        txtPedNumTB1.Text = ListadePedidos.Item(0).número
        LocalizarPedido()
    End Sub

    Private Sub txtPedCliTB1_TextChanged(sender As Object, e As EventArgs) Handles txtPedCliTB1.TextChanged

    End Sub

    Private Sub lblNumPedTB1_Click(sender As Object, e As EventArgs) Handles lblNumPedTB1.Click
        If Me.txtPedNumTB1.Text.Trim <> "" Then
            My.Computer.Clipboard.SetText(Me.txtPedNumTB1.Text)
            MsgBox("Número do pedido copiado para área de transferência.", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' A quote shows its situation (open, approved ...), which OperaçaoOrçamento saves.
    ''' </summary>
    Private Sub cboxOperacaoTB1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboxOperacaoTB1.SelectedIndexChanged
        gbSituação_TB1.Visible = (cboxOperacaoTB1.Text = "Orçamento")
    End Sub

    Private Sub cboxOperacaoTB1_KeyDown(sender As Object, e As KeyEventArgs) Handles cboxOperacaoTB1.KeyDown
        If e.KeyCode = Keys.Enter Then cboxVendedorTB1.Select()
    End Sub

    Private Sub ComboStatus1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboStatus1.SelectedIndexChanged
        If carregaCombo Then StatusAlterado = True
    End Sub

    Private Sub cboxTransporteTB1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboxTransporteTB1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The X beside each list clears it, twice since under Mono the first -1 only takes a bound
    ''' list back to its first row.
    ''' </summary>
    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
        ComboStatus1.SelectedIndex = -1
        ComboStatus1.SelectedIndex = -1
    End Sub

    Private Sub Label78_Click(sender As Object, e As EventArgs) Handles Label78.Click
        ComboTipoPedido.SelectedIndex = -1
        ComboTipoPedido.SelectedIndex = -1
    End Sub

    Private Sub LimparTransporte1_Click(sender As Object, e As EventArgs) Handles LimparTransporte1.Click
        cboxTransporteTB1.SelectedIndex = -1
        cboxTransporteTB1.SelectedIndex = -1
    End Sub

    Private Sub LimparCondições1_Click(sender As Object, e As EventArgs) Handles LimparCondições1.Click
        cboxCondPagtoTB1.SelectedIndex = -1
        cboxCondPagtoTB1.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' The carrier search (F4), which puts the chosen carrier into cboxTransporteTB1.
    ''' </summary>
    Private Sub lblProcuraTransportadora_Click(sender As Object, e As EventArgs) Handles lblProcuraTransportadora.Click
        ws_opção = ""
        frmProcuraTransportadora.ShowDialog()
    End Sub

    ''' <summary>
    ''' The order and quote search, whose confirmation opens the chosen one here.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, ProcurarPedidos.Click
        frmProcurarPedido.ShowDialog()
    End Sub

    ''' <summary>
    ''' Lembrete (F7): its text is saved with the order (alerta).
    ''' </summary>
    Private Sub Label29_Click(sender As Object, e As EventArgs) Handles Label29.Click
        FrmLembrete.ShowDialog()
    End Sub

    Private Sub Label71_Click(sender As Object, e As EventArgs) Handles Label71.Click
        Me.btnSalvar.PerformClick()
    End Sub

    ''' <summary>
    ''' Caixa (F12): the payment of the order on screen, as the save opens it with [Pedido] Receber.
    ''' </summary>
    Private Sub lblCaixa_Click(sender As Object, e As EventArgs) Handles lblCaixa.Click
        FrmRecebimento.TxtNumPedido.Text = txtPedNumTB1.Text
        FrmRecebimento.TxtTotal.Text = lblTotalPedido.Text
        FrmRecebimento.TxtDinheiro.Text = lblTotalPedido.Text
        FrmRecebimento.Show()
    End Sub

    ''' <summary>
    ''' Clientes (F8): the customer search, as F3.
    ''' </summary>
    Private Sub Label60_Click(sender As Object, e As EventArgs) Handles Label60.Click
        lblProcuraCLientes_Click(sender, e)
    End Sub

    Private Sub tabelaPedidos_Click(sender As Object, e As EventArgs) Handles tabelaPedidos.Click

    End Sub

    ''' <summary>
    ''' The keys of the status bar: F2 Produtos, F3 Clientes, F4 Transportadora, F5 Agrupar,
    ''' F6 Receber and F12 Caixa (the payment), F7 Lembrete, F8 Clientes, F9 Editar Item, F10 Grava, F11 Clonar.
    ''' </summary>
    Private Sub frmTelaPedidos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2 : lblProcuraProdutos_Click(sender, e)
            Case Keys.F3 : lblProcuraCLientes_Click(sender, e)
            Case Keys.F4 : lblProcuraTransportadora_Click(sender, e)
            Case Keys.F5 : Label34_Click(sender, e)
            Case Keys.F6, Keys.F12 : lblCaixa_Click(sender, e)
            Case Keys.F7 : Label29_Click(sender, e)
            Case Keys.F8 : Label60_Click(sender, e)
            Case Keys.F9 : Label93_Click(sender, e)
            Case Keys.F10 : Label71_Click(sender, e)
            Case Keys.F11 : NovoPedido_Click(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' Closing runs EncerrandoProcesso (FormClosing).
    ''' </summary>
    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click, Sair.Click
        Me.Close()
    End Sub

    Private Sub PedidosMac_Click(sender As Object, e As EventArgs) Handles PedidosMac.Click

    End Sub

    Private Sub Latam_Click(sender As Object, e As EventArgs) Handles Latam.Click

    End Sub

    Private Sub configuração_Click(sender As Object, e As EventArgs) Handles configuração.Click

    End Sub

    Private Sub BtnColetor_Click(sender As Object, e As EventArgs) Handles BtnColetor.Click

    End Sub

#End Region

End Class
