Imports System.Data.OleDb

Partial Public Class frmProcurarPedido
    Inherits System.Windows.Forms.Form

    Private Sub BotãoFiltrar_Click(sender As Object, e As EventArgs) Handles BotãoFiltrar.Click
        If radioPedidos.Checked = True Then
            chamaDataGridViewPedidos()
        Else
            chamaDataGridViewOrçamentos()
        End If
    End Sub

    Private Sub txtFiltroProcura_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFiltroProcura.KeyDown
        If e.KeyCode = Keys.Enter Then
            BotãoFiltrar_Click(sender, e)
        End If
    End Sub

    Private Sub ComboProcura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboProcura.KeyPress
        If e.KeyChar = Chr(13) Then
            BotãoFiltrar_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Opens the current row on the main screen: its number (the first column of every query)
    ''' goes into txtPedNumTB1 and LocalizarPedido loads it there, as a quote when the operation
    ''' is Orçamento (an order gets its own operation back when it is loaded).
    ''' </summary>
    Private Sub cmdConfirmaPedido_Click(sender As Object, e As EventArgs) Handles cmdConfirmaPedido.Click
        If DataGridProcuraPed.Rows.Count = 0 Then
            MsgBox("Nenhum pedido selecionado.", MsgBoxStyle.Information)
            Exit Sub
        End If
        frmTelaPedidos.cboxOperacaoTB1.Text = If(radioOrçamento.Checked, "Orçamento", "Venda")
        frmTelaPedidos.txtPedNumTB1.Text = DataGridProcuraPed.CurrentRow.Cells(0).Value
        frmTelaPedidos.LocalizarPedido()
        Close()
    End Sub

    ' Billing is done on the main screen, so F3 opens the order there.
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        cmdConfirmaPedido_Click(sender, e)
    End Sub

    Private Sub cmdSair_Click(sender As Object, e As EventArgs) Handles cmdSair.Click
        Close()
    End Sub

    ' The order filters as Load fills the list, kept at the first switch.
    Private FiltrosPedidos As Object()

    ''' <summary>
    ''' Switches the filter list between orders (the list Load fills) and quotes (the filters
    ''' ChamaFiltroOrçamento knows) and clears both grids.
    ''' </summary>
    Private Sub radioPedidos_Click(sender As Object, e As EventArgs) Handles radioPedidos.Click, radioOrçamento.Click
        If FiltrosPedidos Is Nothing Then FiltrosPedidos = cboxFiltroClass.Items.Cast(Of Object).ToArray()
        cboxFiltroClass.Items.Clear()
        If radioPedidos.Checked = True Then
            cboxFiltroClass.Items.AddRange(FiltrosPedidos)
        Else
            cboxFiltroClass.Items.Add("")
            cboxFiltroClass.Items.Add("Número Orçamento")
            cboxFiltroClass.Items.Add("Nome Cliente")
            cboxFiltroClass.Items.Add("Data")
        End If
        cboxFiltroClass.Text = "Data"
        DataGridProcuraPed.DataSource = Nothing
        dgvProdutos.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Fills ComboProcura for the filters that read it (ChamaFiltro): order types for "Tipo"
    ''' (by its text), regions for "Roteiro" and carriers for "Transporte" (by their codes).
    ''' </summary>
    Private Sub cboxFiltroClass_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboxFiltroClass.SelectedIndexChanged
        Select Case cboxFiltroClass.SelectedItem
            Case "Tipo"
                Sql = "Select codigo,tipo from tipopedido order by tipo"
            Case "Roteiro"
                Sql = "Select codigo,descricao from Regiao order by descricao"
            Case "Transporte"
                Sql = "Select código,empresa from transportadora order by empresa"
            Case Else
                Exit Sub
        End Select
        Try
            Conexao = New OleDbConnection(ConnectionString)
            Dim dta As New OleDbDataAdapter(Sql, Conexao)
            Dim dt As New DataTable
            dta.Fill(dt)
            carregaCombo = False
            ComboProcura.DataSource = Nothing
            ComboProcura.DataSource = dt
            ComboProcura.DisplayMember = dt.Columns(1).ColumnName
            ComboProcura.ValueMember = dt.Columns(0).ColumnName
            carregaCombo = True
        Catch ex As Exception
            MsgBox("Erro na Busca de " & cboxFiltroClass.Text & "(Combo). " & Err.Description, MsgBoxStyle.OkOnly, "ERRO")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current order, its header and its items (all rows of pedidos with its
    ''' number), after a confirmation, then runs the search again.
    ''' </summary>
    Private Sub DeletarPedido()
        If DataGridProcuraPed.Rows.Count = 0 Then Exit Sub
        Dim Pedido As Double = CDbl(DataGridProcuraPed.CurrentRow.Cells(0).Value)
        If MsgBox("Confirma exclusão do pedido " & Pedido & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Try
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
            Sql = "delete from pedidos where número = ?"
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", Pedido)
            cmd.ExecuteNonQuery()
            Conexao.Close()
            MeuLog.log(String.Format(Now & " - " & "Pedido excluído: " & Pedido), App_Path() & "LogPedidos.dat")
        Catch ex As Exception
            MsgBox("Erro excluindo pedido: " & Err.Description, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        dgvProdutos.DataSource = Nothing
        chamaDataGridViewPedidos()
    End Sub

    Private Sub ComboProcura_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboProcura.SelectedIndexChanged

    End Sub

    Private Sub ComboFiltro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboFiltro.SelectedIndexChanged

    End Sub

    Private Sub txtFiltroProcura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFiltroProcura.KeyPress

    End Sub

    Private Sub txtFiltroProcura_TextChanged(sender As Object, e As EventArgs) Handles txtFiltroProcura.TextChanged

    End Sub

    Private Sub txtTESTEE_TextChanged(sender As Object, e As EventArgs) Handles txtTESTEE.TextChanged

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click
        frmProcurarPedido_KeyDown(sender, New KeyEventArgs(Keys.F9))
    End Sub

    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click
        frmProcurarPedido_KeyDown(sender, New KeyEventArgs(Keys.F11))
    End Sub

    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click
        frmProcurarPedido_KeyDown(sender, New KeyEventArgs(Keys.Delete))
    End Sub

End Class
