<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmProcurarPedido
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    ' The controls are declared in frmProcurarPedido.vb; only their layout is here.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.radioOrçamento = New System.Windows.Forms.RadioButton()
        Me.radioPedidos = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblFiltro = New System.Windows.Forms.Label()
        Me.BotãoFiltrar = New System.Windows.Forms.Button()
        Me.checkbxMostraConsumidor = New System.Windows.Forms.CheckBox()
        Me.ComboFiltro = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ComboStatus = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dtDataFinalFiltro = New System.Windows.Forms.DateTimePicker()
        Me.dtDataInicialFiltro = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboProcura = New System.Windows.Forms.ComboBox()
        Me.txtFiltroProcura = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboxFiltroClass = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridProcuraPed = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AlterarStatusDoPedidoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncluirFreteEVolumeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlterarTransportadoraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgruparPedidos = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarParaExcelAnaliticoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgvProdutos = New System.Windows.Forms.DataGridView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdConfirmaPedido = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.BtnLog = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BtEnviarEmail = New System.Windows.Forms.Button()
        Me.cmdSair = New System.Windows.Forms.Button()
        Me.txtTESTEE = New System.Windows.Forms.TextBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridProcuraPed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.dgvProdutos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.radioOrçamento)
        Me.GroupBox2.Controls.Add(Me.radioPedidos)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(150, 88)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Consultar"
        '
        'radioOrçamento
        '
        Me.radioOrçamento.AutoSize = True
        Me.radioOrçamento.Location = New System.Drawing.Point(12, 52)
        Me.radioOrçamento.Name = "radioOrçamento"
        Me.radioOrçamento.Size = New System.Drawing.Size(82, 17)
        Me.radioOrçamento.TabIndex = 1
        Me.radioOrçamento.Text = "Orçamentos"
        Me.radioOrçamento.UseVisualStyleBackColor = True
        '
        'radioPedidos
        '
        Me.radioPedidos.AutoSize = True
        Me.radioPedidos.Location = New System.Drawing.Point(12, 26)
        Me.radioPedidos.Name = "radioPedidos"
        Me.radioPedidos.Size = New System.Drawing.Size(63, 17)
        Me.radioPedidos.TabIndex = 0
        Me.radioPedidos.Text = "Pedidos"
        Me.radioPedidos.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.lblFiltro)
        Me.GroupBox1.Controls.Add(Me.BotãoFiltrar)
        Me.GroupBox1.Controls.Add(Me.checkbxMostraConsumidor)
        Me.GroupBox1.Controls.Add(Me.ComboFiltro)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.ComboStatus)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.dtDataFinalFiltro)
        Me.GroupBox1.Controls.Add(Me.dtDataInicialFiltro)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.ComboProcura)
        Me.GroupBox1.Controls.Add(Me.txtFiltroProcura)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboxFiltroClass)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(170, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(938, 88)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filtros"
        '
        'lblFiltro
        '
        Me.lblFiltro.AutoSize = True
        Me.lblFiltro.Location = New System.Drawing.Point(380, 62)
        Me.lblFiltro.Name = "lblFiltro"
        Me.lblFiltro.Size = New System.Drawing.Size(0, 13)
        Me.lblFiltro.TabIndex = 14
        '
        'BotãoFiltrar
        '
        Me.BotãoFiltrar.Location = New System.Drawing.Point(820, 24)
        Me.BotãoFiltrar.Name = "BotãoFiltrar"
        Me.BotãoFiltrar.Size = New System.Drawing.Size(108, 52)
        Me.BotãoFiltrar.TabIndex = 13
        Me.BotãoFiltrar.Text = "F5 - Filtrar"
        Me.BotãoFiltrar.UseVisualStyleBackColor = True
        '
        'checkbxMostraConsumidor
        '
        Me.checkbxMostraConsumidor.AutoSize = True
        Me.checkbxMostraConsumidor.Location = New System.Drawing.Point(10, 62)
        Me.checkbxMostraConsumidor.Name = "checkbxMostraConsumidor"
        Me.checkbxMostraConsumidor.Size = New System.Drawing.Size(118, 17)
        Me.checkbxMostraConsumidor.TabIndex = 2
        Me.checkbxMostraConsumidor.Text = "Mostrar Consumidor"
        Me.checkbxMostraConsumidor.UseVisualStyleBackColor = True
        '
        'ComboFiltro
        '
        Me.ComboFiltro.FormattingEnabled = True
        Me.ComboFiltro.Location = New System.Drawing.Point(735, 32)
        Me.ComboFiltro.Name = "ComboFiltro"
        Me.ComboFiltro.Size = New System.Drawing.Size(75, 21)
        Me.ComboFiltro.TabIndex = 12
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(735, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(82, 13)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Máx. Registros:"
        '
        'ComboStatus
        '
        Me.ComboStatus.FormattingEnabled = True
        Me.ComboStatus.Location = New System.Drawing.Point(585, 32)
        Me.ComboStatus.Name = "ComboStatus"
        Me.ComboStatus.Size = New System.Drawing.Size(140, 21)
        Me.ComboStatus.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(585, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Status:"
        '
        'dtDataFinalFiltro
        '
        Me.dtDataFinalFiltro.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataFinalFiltro.Location = New System.Drawing.Point(480, 32)
        Me.dtDataFinalFiltro.Name = "dtDataFinalFiltro"
        Me.dtDataFinalFiltro.Size = New System.Drawing.Size(95, 20)
        Me.dtDataFinalFiltro.TabIndex = 8
        '
        'dtDataInicialFiltro
        '
        Me.dtDataInicialFiltro.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataInicialFiltro.Location = New System.Drawing.Point(380, 32)
        Me.dtDataInicialFiltro.Name = "dtDataInicialFiltro"
        Me.dtDataInicialFiltro.Size = New System.Drawing.Size(95, 20)
        Me.dtDataInicialFiltro.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(380, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Período:"
        '
        'ComboProcura
        '
        Me.ComboProcura.FormattingEnabled = True
        Me.ComboProcura.Location = New System.Drawing.Point(180, 58)
        Me.ComboProcura.Name = "ComboProcura"
        Me.ComboProcura.Size = New System.Drawing.Size(190, 21)
        Me.ComboProcura.TabIndex = 5
        '
        'txtFiltroProcura
        '
        Me.txtFiltroProcura.Location = New System.Drawing.Point(180, 32)
        Me.txtFiltroProcura.Name = "txtFiltroProcura"
        Me.txtFiltroProcura.Size = New System.Drawing.Size(190, 20)
        Me.txtFiltroProcura.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(180, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Procurar:"
        '
        'cboxFiltroClass
        '
        Me.cboxFiltroClass.FormattingEnabled = True
        Me.cboxFiltroClass.Location = New System.Drawing.Point(10, 32)
        Me.cboxFiltroClass.Name = "cboxFiltroClass"
        Me.cboxFiltroClass.Size = New System.Drawing.Size(160, 21)
        Me.cboxFiltroClass.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Filtrar por:"
        '
        'DataGridProcuraPed
        '
        Me.DataGridProcuraPed.AllowUserToAddRows = False
        Me.DataGridProcuraPed.AllowUserToDeleteRows = False
        Me.DataGridProcuraPed.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridProcuraPed.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridProcuraPed.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridProcuraPed.Location = New System.Drawing.Point(12, 100)
        Me.DataGridProcuraPed.MultiSelect = True
        Me.DataGridProcuraPed.Name = "DataGridProcuraPed"
        Me.DataGridProcuraPed.ReadOnly = True
        Me.DataGridProcuraPed.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridProcuraPed.Size = New System.Drawing.Size(1096, 330)
        Me.DataGridProcuraPed.TabIndex = 2
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlterarStatusDoPedidoToolStripMenuItem, Me.IncluirFreteEVolumeToolStripMenuItem, Me.AlterarTransportadoraToolStripMenuItem, Me.AgruparPedidos, Me.ExportarExcelToolStripMenuItem, Me.ExportarParaExcelAnaliticoToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(238, 136)
        '
        'AlterarStatusDoPedidoToolStripMenuItem
        '
        Me.AlterarStatusDoPedidoToolStripMenuItem.Name = "AlterarStatusDoPedidoToolStripMenuItem"
        Me.AlterarStatusDoPedidoToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.AlterarStatusDoPedidoToolStripMenuItem.Text = "Alterar Status do Pedido"
        '
        'IncluirFreteEVolumeToolStripMenuItem
        '
        Me.IncluirFreteEVolumeToolStripMenuItem.Name = "IncluirFreteEVolumeToolStripMenuItem"
        Me.IncluirFreteEVolumeToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.IncluirFreteEVolumeToolStripMenuItem.Text = "Incluir Frete e Volume"
        '
        'AlterarTransportadoraToolStripMenuItem
        '
        Me.AlterarTransportadoraToolStripMenuItem.Name = "AlterarTransportadoraToolStripMenuItem"
        Me.AlterarTransportadoraToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.AlterarTransportadoraToolStripMenuItem.Text = "Alterar Transportadora"
        '
        'AgruparPedidos
        '
        Me.AgruparPedidos.Name = "AgruparPedidos"
        Me.AgruparPedidos.Size = New System.Drawing.Size(237, 22)
        Me.AgruparPedidos.Text = "Agrupar Pedidos"
        '
        'ExportarExcelToolStripMenuItem
        '
        Me.ExportarExcelToolStripMenuItem.Name = "ExportarExcelToolStripMenuItem"
        Me.ExportarExcelToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.ExportarExcelToolStripMenuItem.Text = "Exportar Excel"
        '
        'ExportarParaExcelAnaliticoToolStripMenuItem
        '
        Me.ExportarParaExcelAnaliticoToolStripMenuItem.Name = "ExportarParaExcelAnaliticoToolStripMenuItem"
        Me.ExportarParaExcelAnaliticoToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.ExportarParaExcelAnaliticoToolStripMenuItem.Text = "Exportar para Excel Analítico"
        '
        'dgvProdutos
        '
        Me.dgvProdutos.AllowUserToAddRows = False
        Me.dgvProdutos.AllowUserToDeleteRows = False
        Me.dgvProdutos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvProdutos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProdutos.Location = New System.Drawing.Point(12, 436)
        Me.dgvProdutos.Name = "dgvProdutos"
        Me.dgvProdutos.ReadOnly = True
        Me.dgvProdutos.Size = New System.Drawing.Size(1096, 160)
        Me.dgvProdutos.TabIndex = 3
        Me.dgvProdutos.TabStop = False
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 604)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(0, 16)
        Me.Label8.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(12, 630)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(124, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Del - Excluir Pedido"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(150, 630)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(130, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "F9 - Transportadoras"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(294, 630)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(125, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "F11 - Pedidos Pagos"
        '
        'cmdConfirmaPedido
        '
        Me.cmdConfirmaPedido.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConfirmaPedido.Location = New System.Drawing.Point(430, 600)
        Me.cmdConfirmaPedido.Name = "cmdConfirmaPedido"
        Me.cmdConfirmaPedido.Size = New System.Drawing.Size(115, 44)
        Me.cmdConfirmaPedido.TabIndex = 8
        Me.cmdConfirmaPedido.Text = "Enter - Abrir Pedido"
        Me.cmdConfirmaPedido.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(551, 600)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(110, 44)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = "F3 - Tela Faturamento"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'BtnLog
        '
        Me.BtnLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnLog.Location = New System.Drawing.Point(667, 600)
        Me.BtnLog.Name = "BtnLog"
        Me.BtnLog.Size = New System.Drawing.Size(100, 44)
        Me.BtnLog.TabIndex = 10
        Me.BtnLog.Text = "F4 - Log de Status"
        Me.BtnLog.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(773, 600)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(105, 44)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Gerar Cotação (Excel)"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'BtEnviarEmail
        '
        Me.BtEnviarEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtEnviarEmail.Location = New System.Drawing.Point(884, 600)
        Me.BtEnviarEmail.Name = "BtEnviarEmail"
        Me.BtEnviarEmail.Size = New System.Drawing.Size(110, 44)
        Me.BtEnviarEmail.TabIndex = 12
        Me.BtEnviarEmail.Text = "Enviar E-mail de Status"
        Me.BtEnviarEmail.UseVisualStyleBackColor = True
        '
        'cmdSair
        '
        Me.cmdSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSair.Location = New System.Drawing.Point(1000, 600)
        Me.cmdSair.Name = "cmdSair"
        Me.cmdSair.Size = New System.Drawing.Size(108, 44)
        Me.cmdSair.TabIndex = 13
        Me.cmdSair.Text = "Esc - Sair"
        Me.cmdSair.UseVisualStyleBackColor = True
        '
        'txtTESTEE
        '
        Me.txtTESTEE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtTESTEE.Location = New System.Drawing.Point(400, 627)
        Me.txtTESTEE.Name = "txtTESTEE"
        Me.txtTESTEE.Size = New System.Drawing.Size(20, 20)
        Me.txtTESTEE.TabIndex = 14
        Me.txtTESTEE.TabStop = False
        Me.txtTESTEE.Visible = False
        '
        'frmProcurarPedido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1120, 652)
        Me.Controls.Add(Me.txtTESTEE)
        Me.Controls.Add(Me.cmdSair)
        Me.Controls.Add(Me.BtEnviarEmail)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.BtnLog)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.cmdConfirmaPedido)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.dgvProdutos)
        Me.Controls.Add(Me.DataGridProcuraPed)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.KeyPreview = True
        Me.Name = "frmProcurarPedido"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Procurar Pedidos e Orçamentos"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridProcuraPed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.dgvProdutos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
