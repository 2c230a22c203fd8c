' Search form for orders and quotes: keyboard shortcuts are routed to its buttons or to other
' forms, and Load fills the filter combos and binds the status combo from the StatusPedido table
' through OleDb. Load also hides the grouping menu item depending on an ini setting. Sql, Conexao,
' cmd and carregaCombo are not local to Load, so the values it assigns stay set after it returns.
Imports System.Data.OleDb
Imports Pedidos.Model

Partial Public Class frmProcurarPedido
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridProcuraPed As DataGridView
    Friend WithEvents cboxFiltroClass As ComboBox
    Friend WithEvents txtFiltroProcura As TextBox
    Friend WithEvents lblFiltro As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cmdConfirmaPedido As Button
    Friend WithEvents cmdSair As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents checkbxMostraConsumidor As CheckBox
    Friend WithEvents txtTESTEE As TextBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents radioOrçamento As RadioButton
    Friend WithEvents radioPedidos As RadioButton
    Friend WithEvents dtDataFinalFiltro As DateTimePicker
    Friend WithEvents dtDataInicialFiltro As DateTimePicker
    Friend WithEvents Label3 As Label
    Friend WithEvents BotãoFiltrar As Button
    Friend WithEvents ComboFiltro As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents BtEnviarEmail As Button
    Friend WithEvents ComboProcura As ComboBox
    Friend WithEvents Button2 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents ComboStatus As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Friend WithEvents Label9 As Label
    Friend WithEvents BtnLog As Button
    Friend WithEvents dgvProdutos As DataGridView
    Friend WithEvents Button1 As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents AlterarStatusDoPedidoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IncluirFreteEVolumeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AlterarTransportadoraToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AgruparPedidos As ToolStripMenuItem
    Friend WithEvents ExportarExcelToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportarParaExcelAnaliticoToolStripMenuItem As ToolStripMenuItem

    Dim StatusPedido As StatusPedido
    Dim _Pedidos As List(Of Pedidos.Model.Pedidos)
    ''' <summary>
    ''' Plain wrapper over _Pedidos with no checks; it returns Nothing until something assigns it.
    ''' </summary>
    Private Property Pedidos As List(Of Pedidos.Model.Pedidos)
        Get
            Return _Pedidos
        End Get
        Set(value As List(Of Pedidos.Model.Pedidos))
            _Pedidos = value
        End Set
    End Property

    ''' <summary>
    ''' Each key is tested on its own rather than with ElseIf, so only the first match matters in
    ''' practice, and Escape closes the form without exiting the Sub.
    ''' </summary>
    Private Sub frmProcurarPedido_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'Deleta Pedido
        If radioPedidos.Checked = True Then
            ' Delete removes an order only in orders mode; in quote mode the key is ignored.
            If e.KeyCode = Keys.Delete Then
                DeletarPedido()
            End If
        End If
        'Saida
        If (e.KeyCode = Keys.Escape) Then Close()
        'Tela Faturamento
        If (e.KeyCode = Keys.F3) Then
            ' PerformClick runs the button's own Click handler, so the shortcut follows the same
            ' path as a mouse click, and it does nothing while the button is disabled or hidden.
            Button2.PerformClick()
        End If
        'Log
        If e.KeyCode = Keys.F4 Then
            BtnLog.PerformClick()
        End If
        'Cpf/Cnpj
        If e.KeyCode = Keys.F5 Then
            BotãoFiltrar.PerformClick()
        End If
        'Open FRMTransportadora
        If e.KeyCode = Keys.F9 Then
            ' Show is modeless, so this form stays usable while the transport form is open.
            FrmTransporte.Show()
        End If
        'Pedidos Pagos
        If e.KeyCode = Keys.F11 Then
            ' An empty grid makes F11 do nothing silently; a grid with rows but no current row
            ' shows a message instead.
            If DataGridProcuraPed.Rows.Count <> 0 Then
                If DataGridProcuraPed.CurrentRow Is Nothing Then
                    MsgBox("Selecionar Pedido.")
                    Exit Sub
                End If

                ' The Pedido and valor cells of the current row are copied into the default
                ' instance before ShowDialog, so that form must read these text boxes when it
                ' opens.
                FrmPedidosPagos.txtnúmeropedido.Text = DataGridProcuraPed.CurrentRow.Cells("Pedido").Value
                FrmPedidosPagos.TxtValorPedido.Text = DataGridProcuraPed.CurrentRow.Cells("valor").Value
                FrmPedidosPagos.ShowDialog()
            End If
        End If
    End Sub

    Private Sub ProcurarPedido_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The leading empty item lets the user pick "no filter class".
        cboxFiltroClass.Items.Add("")
        cboxFiltroClass.Items.Add("Pedido")
        cboxFiltroClass.Items.Add("Nome Cliente")
        cboxFiltroClass.Items.Add("Código Cliente")
        cboxFiltroClass.Items.Add("Vendedor")
        cboxFiltroClass.Items.Add("Tipo")
        cboxFiltroClass.Items.Add("Faturados")
        cboxFiltroClass.Items.Add("Não Faturados")
        cboxFiltroClass.Items.Add("Roteiro")
        cboxFiltroClass.Items.Add("Transporte")
        cboxFiltroClass.Items.Add("Faturamento Mínimo")
        cboxFiltroClass.Items.Add("Pedido do Cliente")
        cboxFiltroClass.Items.Add("Ordem de Compra")
        cboxFiltroClass.Items.Add("Nota Fiscal")
        cboxFiltroClass.Items.Add("Rastreio")
        cboxFiltroClass.Items.Add("Orçamento")
        cboxFiltroClass.Items.Add("Valor")
        cboxFiltroClass.Items.Add("Pedidos sem lançamento zero")
        ' "Data" is not in the list, so it only sets the initial text shown.
        cboxFiltroClass.Text = "Data"
        ComboFiltro.Items.Add("500")
        ComboFiltro.Items.Add("1000")
        ComboFiltro.Items.Add("3000")
        ComboFiltro.Items.Add("5000")
        ComboFiltro.Items.Add(" ")
        ' The limit combo starts at 500.
        ComboFiltro.Text = "500"
        Sql = "Select codigo,Status from StatusPedido order by Status asc"
        Try
            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(Sql, Conexao)
            ' Fill opens and closes the connection itself.
            Dim dta As New OleDbDataAdapter(Sql, Conexao)
            Dim dt As New DataTable
            dta.Fill(dt)
            ' carregaCombo is False only while DataSource, DisplayMember and ValueMember are
            ' assigned, so code reading the flag can tell selection changes raised by binding
            ' apart. The reset to -1 below runs after it is True again.
            carregaCombo = False
            ' Clearing DataSource first drops any earlier binding before the new table is
            ' attached.
            ComboStatus.DataSource = Nothing
            ComboStatus.DataSource = dt
            ComboStatus.DisplayMember = "Status"
            ComboStatus.ValueMember = "codigo"
            carregaCombo = True
            ComboStatus.SelectedIndex = -1
        Catch ex As Exception
            ' On failure the combo stays unbound, but Load continues with the remaining setup.
            MsgBox("Erro na Busca de Status(Combo). " & Err.Description, MsgBoxStyle.OkOnly, "ERRO")
        End Try
        lblFiltro.Text = ""
        ' Trim and ToUpper make values such as " n" match "N".
        Dim varAcumular As String = Fu_le_Meuini("pedido", "Acumular", 3).Trim.ToUpper

        ' Only an exact "N" hides grouping; any other value, including an empty one, keeps it
        ' visible.
        If varAcumular = "N" Then
            Me.ContextMenuStrip1.Items("AgruparPedidos").Visible = False
        End If
        ' These are set last, so any CheckedChanged handlers see the combos already filled.
        radioPedidos.Checked = True
        checkbxMostraConsumidor.Checked = True
    End Sub

End Class
