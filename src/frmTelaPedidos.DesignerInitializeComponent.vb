Option Explicit On

Imports Frete_Calcular
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Math
Imports VB = Microsoft.VisualBasic

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

#Region " Código gerado pelo Windows Form Designer "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTelaPedidos))
        Me.tabelaPedidos = New System.Windows.Forms.TabControl()
        Me.tbPedido1 = New System.Windows.Forms.TabPage()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblICMSSTTotal = New System.Windows.Forms.Label()
        Me.txtTotalComImposto = New System.Windows.Forms.Label()
        Me.lblIcmsST = New System.Windows.Forms.Label()
        Me.txtIcmsST = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtPeso = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TxtCubagem = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TxtCustoPedido = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.LblClassificação = New System.Windows.Forms.Label()
        Me.CheckBoxDataEntrega = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.TxtDescrição2 = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.ComboStatus1 = New System.Windows.Forms.ComboBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.DataEntrega = New System.Windows.Forms.DateTimePicker()
        Me.DataPedido = New System.Windows.Forms.DateTimePicker()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.picbxQuadroImagemTB1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.BtnColetor = New System.Windows.Forms.Button()
        Me.gbSituação_TB1 = New System.Windows.Forms.GroupBox()
        Me.radioNão_Aprovado_TB1 = New System.Windows.Forms.RadioButton()
        Me.radioAtualizado_TB1 = New System.Windows.Forms.RadioButton()
        Me.radioAprovado_TB1 = New System.Windows.Forms.RadioButton()
        Me.radioEm_Aberto_TB1 = New System.Windows.Forms.RadioButton()
        Me.cboxRepresentante = New System.Windows.Forms.ComboBox()
        Me.txtComissaoRepresentante = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtComissaoVendedor = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmdImprimirCupom = New System.Windows.Forms.Button()
        Me.cmdImprimirA4 = New System.Windows.Forms.Button()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.btnLimpar = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboxVendedorTB1 = New System.Windows.Forms.ComboBox()
        Me.cboxOperacaoTB1 = New System.Windows.Forms.ComboBox()
        Me.Lbltotal = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblDescontoTB1 = New System.Windows.Forms.Label()
        Me.lblTotalItens = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblTotalPedido = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboTipoPedido = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboxValorTB1 = New System.Windows.Forms.ComboBox()
        Me.cboxTabelaTB1 = New System.Windows.Forms.ComboBox()
        Me.txtDescPercentualTB1 = New System.Windows.Forms.TextBox()
        Me.txtDescValorTB1 = New System.Windows.Forms.TextBox()
        Me.txtNomeCliTB1 = New System.Windows.Forms.TextBox()
        Me.txtDescriProdTB1 = New System.Windows.Forms.TextBox()
        Me.txtQteEstoqueTB1 = New System.Windows.Forms.TextBox()
        Me.txtCodClienteTB1 = New System.Windows.Forms.TextBox()
        Me.txtQteProdTB1 = New System.Windows.Forms.TextBox()
        Me.txtCodProdTB1 = New System.Windows.Forms.TextBox()
        Me.GroupBoxComplemento = New System.Windows.Forms.GroupBox()
        Me.CheckImpresso = New System.Windows.Forms.CheckBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TxtOCDepartamento = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TxtComprador = New System.Windows.Forms.TextBox()
        Me.txtOS = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtOrdemDeCompra = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ComboFormaPag = New System.Windows.Forms.ComboBox()
        Me.TxtVolumes = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtPesoBruto = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LimparCondições1 = New System.Windows.Forms.Label()
        Me.LimparTransporte1 = New System.Windows.Forms.Label()
        Me.txtObsTB1 = New System.Windows.Forms.RichTextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtCondPagtoTB1 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblNumPedTB1 = New System.Windows.Forms.Label()
        Me.txtPedCliTB1 = New System.Windows.Forms.TextBox()
        Me.txtPedNumTB1 = New System.Windows.Forms.TextBox()
        Me.cboxCondPagtoTB1 = New System.Windows.Forms.ComboBox()
        Me.cboxTransporteTB1 = New System.Windows.Forms.ComboBox()
        Me.DataGridviewPedido1 = New System.Windows.Forms.DataGridView()
        Me.MenuContextoPedidos = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExcluirItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FaturarItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbrirKitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtTESTE = New System.Windows.Forms.ComboBox()
        Me.tbPedido2 = New System.Windows.Forms.TabPage()
        Me.tbPedido3 = New System.Windows.Forms.TabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbxSelecionaEmpresa = New System.Windows.Forms.ComboBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ImprimeCupomDialog = New System.Windows.Forms.PrintDialog()
        Me.ImprimeCupom = New System.Drawing.Printing.PrintDocument()
        Me.ImprimeCupomA4 = New System.Drawing.Printing.PrintDocument()
        Me.ImprimeCupomA4Dialog = New System.Windows.Forms.PrintDialog()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.lblProcuraProdutos = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.lblProcuraCLientes = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.lblProcuraTransportadora = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.lblCaixa = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ProcurarPedidos = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ComboVolume = New System.Windows.Forms.ToolStripComboBox()
        Me.NovoPedido = New System.Windows.Forms.ToolStripButton()
        Me.IncluirVolumes = New System.Windows.Forms.ToolStripButton()
        Me.ExcluirVolumes = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtnCalcularFrete = New System.Windows.Forms.ToolStripButton()
        Me.FaturarTodos = New System.Windows.Forms.ToolStripButton()
        Me.Relatórios = New System.Windows.Forms.ToolStripButton()
        Me.balança = New System.Windows.Forms.ToolStripButton()
        Me.PedidosMac = New System.Windows.Forms.ToolStripButton()
        Me.Latam = New System.Windows.Forms.ToolStripButton()
        Me.ImportarExcel = New System.Windows.Forms.ToolStripButton()
        Me.Recuperar = New System.Windows.Forms.ToolStripButton()
        Me.Status = New System.Windows.Forms.ToolStripButton()
        Me.configuração = New System.Windows.Forms.ToolStripButton()
        Me.Sair = New System.Windows.Forms.ToolStripButton()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.tabelaPedidos.SuspendLayout()
        Me.tbPedido1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picbxQuadroImagemTB1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.gbSituação_TB1.SuspendLayout()
        Me.Lbltotal.SuspendLayout()
        Me.GroupBoxComplemento.SuspendLayout()
        CType(Me.DataGridviewPedido1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuContextoPedidos.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabelaPedidos
        '
        Me.tabelaPedidos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabelaPedidos.Controls.Add(Me.tbPedido1)
        Me.tabelaPedidos.Controls.Add(Me.tbPedido2)
        Me.tabelaPedidos.Controls.Add(Me.tbPedido3)
        Me.tabelaPedidos.ItemSize = New System.Drawing.Size(50, 20)
        Me.tabelaPedidos.Location = New System.Drawing.Point(-2, 1)
        Me.tabelaPedidos.Name = "tabelaPedidos"
        Me.tabelaPedidos.Padding = New System.Drawing.Point(187, 3)
        Me.tabelaPedidos.SelectedIndex = 0
        Me.tabelaPedidos.Size = New System.Drawing.Size(1113, 634)
        Me.tabelaPedidos.TabIndex = 0
        '
        'tbPedido1
        '
        Me.tbPedido1.BackColor = System.Drawing.Color.Transparent
        Me.tbPedido1.Controls.Add(Me.PictureBox1)
        Me.tbPedido1.Controls.Add(Me.lblICMSSTTotal)
        Me.tbPedido1.Controls.Add(Me.txtTotalComImposto)
        Me.tbPedido1.Controls.Add(Me.lblIcmsST)
        Me.tbPedido1.Controls.Add(Me.txtIcmsST)
        Me.tbPedido1.Controls.Add(Me.Label3)
        Me.tbPedido1.Controls.Add(Me.TxtPeso)
        Me.tbPedido1.Controls.Add(Me.Label25)
        Me.tbPedido1.Controls.Add(Me.TxtCubagem)
        Me.tbPedido1.Controls.Add(Me.Label24)
        Me.tbPedido1.Controls.Add(Me.TxtCustoPedido)
        Me.tbPedido1.Controls.Add(Me.Button2)
        Me.tbPedido1.Controls.Add(Me.LblClassificação)
        Me.tbPedido1.Controls.Add(Me.CheckBoxDataEntrega)
        Me.tbPedido1.Controls.Add(Me.Label2)
        Me.tbPedido1.Controls.Add(Me.Label79)
        Me.tbPedido1.Controls.Add(Me.TxtDescrição2)
        Me.tbPedido1.Controls.Add(Me.Label78)
        Me.tbPedido1.Controls.Add(Me.Label77)
        Me.tbPedido1.Controls.Add(Me.ComboStatus1)
        Me.tbPedido1.Controls.Add(Me.Label68)
        Me.tbPedido1.Controls.Add(Me.DataEntrega)
        Me.tbPedido1.Controls.Add(Me.DataPedido)
        Me.tbPedido1.Controls.Add(Me.Label73)
        Me.tbPedido1.Controls.Add(Me.picbxQuadroImagemTB1)
        Me.tbPedido1.Controls.Add(Me.GroupBox2)
        Me.tbPedido1.Controls.Add(Me.Lbltotal)
        Me.tbPedido1.Controls.Add(Me.Label4)
        Me.tbPedido1.Controls.Add(Me.Label1)
        Me.tbPedido1.Controls.Add(Me.ComboTipoPedido)
        Me.tbPedido1.Controls.Add(Me.Label12)
        Me.tbPedido1.Controls.Add(Me.Label11)
        Me.tbPedido1.Controls.Add(Me.Label8)
        Me.tbPedido1.Controls.Add(Me.Label7)
        Me.tbPedido1.Controls.Add(Me.Label6)
        Me.tbPedido1.Controls.Add(Me.Label5)
        Me.tbPedido1.Controls.Add(Me.cboxValorTB1)
        Me.tbPedido1.Controls.Add(Me.cboxTabelaTB1)
        Me.tbPedido1.Controls.Add(Me.txtDescPercentualTB1)
        Me.tbPedido1.Controls.Add(Me.txtDescValorTB1)
        Me.tbPedido1.Controls.Add(Me.txtNomeCliTB1)
        Me.tbPedido1.Controls.Add(Me.txtDescriProdTB1)
        Me.tbPedido1.Controls.Add(Me.txtQteEstoqueTB1)
        Me.tbPedido1.Controls.Add(Me.txtCodClienteTB1)
        Me.tbPedido1.Controls.Add(Me.txtQteProdTB1)
        Me.tbPedido1.Controls.Add(Me.txtCodProdTB1)
        Me.tbPedido1.Controls.Add(Me.GroupBoxComplemento)
        Me.tbPedido1.Controls.Add(Me.DataGridviewPedido1)
        Me.tbPedido1.Controls.Add(Me.txtTESTE)
        Me.tbPedido1.Location = New System.Drawing.Point(4, 24)
        Me.tbPedido1.Name = "tbPedido1"
        Me.tbPedido1.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPedido1.Size = New System.Drawing.Size(1105, 606)
        Me.tbPedido1.TabIndex = 0
        Me.tbPedido1.Text = "Pedido(1)"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(604, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'lblICMSSTTotal
        '
        Me.lblICMSSTTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblICMSSTTotal.AutoSize = True
        Me.lblICMSSTTotal.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblICMSSTTotal.ForeColor = System.Drawing.Color.Black
        Me.lblICMSSTTotal.Location = New System.Drawing.Point(861, 316)
        Me.lblICMSSTTotal.Name = "lblICMSSTTotal"
        Me.lblICMSSTTotal.Size = New System.Drawing.Size(108, 15)
        Me.lblICMSSTTotal.TabIndex = 1000000030
        Me.lblICMSSTTotal.Text = "Total com IcmsST"
        Me.lblICMSSTTotal.Visible = False
        '
        'txtTotalComImposto
        '
        Me.txtTotalComImposto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalComImposto.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalComImposto.ForeColor = System.Drawing.Color.Blue
        Me.txtTotalComImposto.Location = New System.Drawing.Point(984, 307)
        Me.txtTotalComImposto.Name = "txtTotalComImposto"
        Me.txtTotalComImposto.Size = New System.Drawing.Size(110, 29)
        Me.txtTotalComImposto.TabIndex = 1000000029
        Me.txtTotalComImposto.Text = "0,00"
        Me.txtTotalComImposto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTotalComImposto.UseCompatibleTextRendering = True
        Me.txtTotalComImposto.Visible = False
        '
        'lblIcmsST
        '
        Me.lblIcmsST.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIcmsST.AutoSize = True
        Me.lblIcmsST.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblIcmsST.ForeColor = System.Drawing.Color.Black
        Me.lblIcmsST.Location = New System.Drawing.Point(861, 290)
        Me.lblIcmsST.Name = "lblIcmsST"
        Me.lblIcmsST.Size = New System.Drawing.Size(53, 15)
        Me.lblIcmsST.TabIndex = 1000000028
        Me.lblIcmsST.Text = "Icms ST"
        Me.lblIcmsST.Visible = False
        '
        'txtIcmsST
        '
        Me.txtIcmsST.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIcmsST.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIcmsST.ForeColor = System.Drawing.Color.Blue
        Me.txtIcmsST.Location = New System.Drawing.Point(984, 281)
        Me.txtIcmsST.Name = "txtIcmsST"
        Me.txtIcmsST.Size = New System.Drawing.Size(110, 29)
        Me.txtIcmsST.TabIndex = 1000000027
        Me.txtIcmsST.Text = "0,00"
        Me.txtIcmsST.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.txtIcmsST.UseCompatibleTextRendering = True
        Me.txtIcmsST.Visible = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(6, 413)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 1000000026
        Me.Label3.Text = "Produto"
        '
        'TxtPeso
        '
        Me.TxtPeso.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtPeso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPeso.Location = New System.Drawing.Point(632, 463)
        Me.TxtPeso.Name = "TxtPeso"
        Me.TxtPeso.Size = New System.Drawing.Size(58, 20)
        Me.TxtPeso.TabIndex = 115
        Me.TxtPeso.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtPeso.Visible = False
        '
        'Label25
        '
        Me.Label25.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(551, 413)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(52, 13)
        Me.Label25.TabIndex = 1000000025
        Me.Label25.Text = "Cubagem"
        Me.Label25.Visible = False
        '
        'TxtCubagem
        '
        Me.TxtCubagem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtCubagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCubagem.Location = New System.Drawing.Point(554, 426)
        Me.TxtCubagem.Name = "TxtCubagem"
        Me.TxtCubagem.Size = New System.Drawing.Size(72, 20)
        Me.TxtCubagem.TabIndex = 1000000024
        Me.TxtCubagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtCubagem.Visible = False
        '
        'Label24
        '
        Me.Label24.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(551, 451)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(51, 13)
        Me.Label24.TabIndex = 1000000023
        Me.Label24.Text = "Custo R$"
        Me.Label24.Visible = False
        '
        'TxtCustoPedido
        '
        Me.TxtCustoPedido.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtCustoPedido.BackColor = System.Drawing.Color.White
        Me.TxtCustoPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCustoPedido.Location = New System.Drawing.Point(554, 465)
        Me.TxtCustoPedido.Name = "TxtCustoPedido"
        Me.TxtCustoPedido.Size = New System.Drawing.Size(72, 20)
        Me.TxtCustoPedido.TabIndex = 1000000022
        Me.TxtCustoPedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtCustoPedido.Visible = False
        '
        'Button2
        '
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Image = My.Resources.Resources.procura_peq2
        Me.Button2.Location = New System.Drawing.Point(530, 1)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(30, 29)
        Me.Button2.TabIndex = 1000000021
        Me.Button2.Text = "..."
        Me.ToolTip1.SetToolTip(Me.Button2, "Localizar Cliente")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'LblClassificação
        '
        Me.LblClassificação.AutoSize = True
        Me.LblClassificação.ForeColor = System.Drawing.Color.Red
        Me.LblClassificação.Location = New System.Drawing.Point(576, 13)
        Me.LblClassificação.Name = "LblClassificação"
        Me.LblClassificação.Size = New System.Drawing.Size(0, 13)
        Me.LblClassificação.TabIndex = 1000000013
        '
        'CheckBoxDataEntrega
        '
        Me.CheckBoxDataEntrega.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxDataEntrega.AutoSize = True
        Me.CheckBoxDataEntrega.ForeColor = System.Drawing.Color.Blue
        Me.CheckBoxDataEntrega.Location = New System.Drawing.Point(768, 446)
        Me.CheckBoxDataEntrega.Name = "CheckBoxDataEntrega"
        Me.CheckBoxDataEntrega.Size = New System.Drawing.Size(89, 17)
        Me.CheckBoxDataEntrega.TabIndex = 12
        Me.CheckBoxDataEntrega.Text = "Data Entrega"
        Me.CheckBoxDataEntrega.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Image = My.Resources.Resources.Excluir__2_
        Me.Label2.Location = New System.Drawing.Point(439, 465)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(10, 7)
        Me.Label2.TabIndex = 1000000011
        Me.Label2.Text = "X"
        '
        'Label79
        '
        Me.Label79.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.Blue
        Me.Label79.Location = New System.Drawing.Point(334, 413)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(71, 13)
        Me.Label79.TabIndex = 1000000010
        Me.Label79.Text = "Complemento"
        '
        'TxtDescrição2
        '
        Me.TxtDescrição2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtDescrição2.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDescrição2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDescrição2.Location = New System.Drawing.Point(337, 426)
        Me.TxtDescrição2.Name = "TxtDescrição2"
        Me.TxtDescrição2.Size = New System.Drawing.Size(199, 20)
        Me.TxtDescrição2.TabIndex = 2
        '
        'Label78
        '
        Me.Label78.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.Red
        Me.Label78.Image = My.Resources.Resources.Excluir__2_
        Me.Label78.Location = New System.Drawing.Point(538, 465)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(10, 7)
        Me.Label78.TabIndex = 109
        Me.Label78.Text = "X"
        '
        'Label77
        '
        Me.Label77.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.Blue
        Me.Label77.Location = New System.Drawing.Point(334, 450)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(43, 13)
        Me.Label77.TabIndex = 1000000008
        Me.Label77.Text = "Status :"
        '
        'ComboStatus1
        '
        Me.ComboStatus1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboStatus1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboStatus1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ComboStatus1.FormattingEnabled = True
        Me.ComboStatus1.Location = New System.Drawing.Point(337, 463)
        Me.ComboStatus1.Name = "ComboStatus1"
        Me.ComboStatus1.Size = New System.Drawing.Size(96, 21)
        Me.ComboStatus1.TabIndex = 9
        '
        'Label68
        '
        Me.Label68.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.Color.Blue
        Me.Label68.Location = New System.Drawing.Point(452, 450)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(34, 13)
        Me.Label68.TabIndex = 107
        Me.Label68.Text = "Tipo :"
        '
        'DataEntrega
        '
        Me.DataEntrega.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataEntrega.Enabled = False
        Me.DataEntrega.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataEntrega.Location = New System.Drawing.Point(768, 463)
        Me.DataEntrega.Name = "DataEntrega"
        Me.DataEntrega.Size = New System.Drawing.Size(83, 20)
        Me.DataEntrega.TabIndex = 13
        '
        'DataPedido
        '
        Me.DataPedido.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataPedido.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataPedido.Location = New System.Drawing.Point(674, 463)
        Me.DataPedido.Name = "DataPedido"
        Me.DataPedido.Size = New System.Drawing.Size(92, 20)
        Me.DataPedido.TabIndex = 11
        '
        'Label73
        '
        Me.Label73.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.Blue
        Me.Label73.Location = New System.Drawing.Point(671, 450)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(81, 13)
        Me.Label73.TabIndex = 1000000004
        Me.Label73.Text = "Data do Pedido"
        '
        'picbxQuadroImagemTB1
        '
        Me.picbxQuadroImagemTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picbxQuadroImagemTB1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picbxQuadroImagemTB1.Location = New System.Drawing.Point(859, 72)
        Me.picbxQuadroImagemTB1.Name = "picbxQuadroImagemTB1"
        Me.picbxQuadroImagemTB1.Size = New System.Drawing.Size(240, 181)
        Me.picbxQuadroImagemTB1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picbxQuadroImagemTB1.TabIndex = 89
        Me.picbxQuadroImagemTB1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.BtnColetor)
        Me.GroupBox2.Controls.Add(Me.gbSituação_TB1)
        Me.GroupBox2.Controls.Add(Me.cboxRepresentante)
        Me.GroupBox2.Controls.Add(Me.txtComissaoRepresentante)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.txtComissaoVendedor)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.cmdImprimirCupom)
        Me.GroupBox2.Controls.Add(Me.cmdImprimirA4)
        Me.GroupBox2.Controls.Add(Me.btnSalvar)
        Me.GroupBox2.Controls.Add(Me.btnLimpar)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.btnSair)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.cboxVendedorTB1)
        Me.GroupBox2.Controls.Add(Me.cboxOperacaoTB1)
        Me.GroupBox2.Location = New System.Drawing.Point(859, 339)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(241, 259)
        Me.GroupBox2.TabIndex = 96
        Me.GroupBox2.TabStop = False
        '
        'BtnColetor
        '
        Me.BtnColetor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnColetor.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BtnColetor.FlatAppearance.BorderSize = 0
        Me.BtnColetor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnColetor.Image = CType(resources.GetObject("BtnColetor.Image"), System.Drawing.Image)
        Me.BtnColetor.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnColetor.Location = New System.Drawing.Point(139, 200)
        Me.BtnColetor.Name = "BtnColetor"
        Me.BtnColetor.Size = New System.Drawing.Size(63, 53)
        Me.BtnColetor.TabIndex = 34
        Me.BtnColetor.Text = "&Coletor"
        Me.BtnColetor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BtnColetor, "Coletor de Dados")
        Me.BtnColetor.UseVisualStyleBackColor = False
        '
        'gbSituação_TB1
        '
        Me.gbSituação_TB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbSituação_TB1.Controls.Add(Me.radioNão_Aprovado_TB1)
        Me.gbSituação_TB1.Controls.Add(Me.radioAtualizado_TB1)
        Me.gbSituação_TB1.Controls.Add(Me.radioAprovado_TB1)
        Me.gbSituação_TB1.Controls.Add(Me.radioEm_Aberto_TB1)
        Me.gbSituação_TB1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbSituação_TB1.Location = New System.Drawing.Point(9, 68)
        Me.gbSituação_TB1.Name = "gbSituação_TB1"
        Me.gbSituação_TB1.Size = New System.Drawing.Size(226, 77)
        Me.gbSituação_TB1.TabIndex = 99
        Me.gbSituação_TB1.TabStop = False
        Me.gbSituação_TB1.Text = "Situação"
        '
        'radioNão_Aprovado_TB1
        '
        Me.radioNão_Aprovado_TB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.radioNão_Aprovado_TB1.AutoSize = True
        Me.radioNão_Aprovado_TB1.ForeColor = System.Drawing.Color.Blue
        Me.radioNão_Aprovado_TB1.Location = New System.Drawing.Point(67, 55)
        Me.radioNão_Aprovado_TB1.Name = "radioNão_Aprovado_TB1"
        Me.radioNão_Aprovado_TB1.Size = New System.Drawing.Size(94, 17)
        Me.radioNão_Aprovado_TB1.TabIndex = 28
        Me.radioNão_Aprovado_TB1.TabStop = True
        Me.radioNão_Aprovado_TB1.Text = "Não Aprovado"
        Me.radioNão_Aprovado_TB1.UseVisualStyleBackColor = True
        '
        'radioAtualizado_TB1
        '
        Me.radioAtualizado_TB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.radioAtualizado_TB1.AutoSize = True
        Me.radioAtualizado_TB1.ForeColor = System.Drawing.Color.Blue
        Me.radioAtualizado_TB1.Location = New System.Drawing.Point(67, 37)
        Me.radioAtualizado_TB1.Name = "radioAtualizado_TB1"
        Me.radioAtualizado_TB1.Size = New System.Drawing.Size(74, 17)
        Me.radioAtualizado_TB1.TabIndex = 27
        Me.radioAtualizado_TB1.TabStop = True
        Me.radioAtualizado_TB1.Text = "Atualizado"
        Me.radioAtualizado_TB1.UseVisualStyleBackColor = True
        '
        'radioAprovado_TB1
        '
        Me.radioAprovado_TB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.radioAprovado_TB1.AutoSize = True
        Me.radioAprovado_TB1.ForeColor = System.Drawing.Color.Blue
        Me.radioAprovado_TB1.Location = New System.Drawing.Point(67, 19)
        Me.radioAprovado_TB1.Name = "radioAprovado_TB1"
        Me.radioAprovado_TB1.Size = New System.Drawing.Size(71, 17)
        Me.radioAprovado_TB1.TabIndex = 26
        Me.radioAprovado_TB1.TabStop = True
        Me.radioAprovado_TB1.Text = "Aprovado"
        Me.radioAprovado_TB1.UseVisualStyleBackColor = True
        '
        'radioEm_Aberto_TB1
        '
        Me.radioEm_Aberto_TB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.radioEm_Aberto_TB1.AutoSize = True
        Me.radioEm_Aberto_TB1.ForeColor = System.Drawing.Color.Blue
        Me.radioEm_Aberto_TB1.Location = New System.Drawing.Point(67, 2)
        Me.radioEm_Aberto_TB1.Name = "radioEm_Aberto_TB1"
        Me.radioEm_Aberto_TB1.Size = New System.Drawing.Size(74, 17)
        Me.radioEm_Aberto_TB1.TabIndex = 25
        Me.radioEm_Aberto_TB1.TabStop = True
        Me.radioEm_Aberto_TB1.Text = "Em Aberto"
        Me.radioEm_Aberto_TB1.UseVisualStyleBackColor = True
        '
        'cboxRepresentante
        '
        Me.cboxRepresentante.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboxRepresentante.FormattingEnabled = True
        Me.cboxRepresentante.Location = New System.Drawing.Point(86, 91)
        Me.cboxRepresentante.Name = "cboxRepresentante"
        Me.cboxRepresentante.Size = New System.Drawing.Size(149, 21)
        Me.cboxRepresentante.TabIndex = 23
        '
        'txtComissaoRepresentante
        '
        Me.txtComissaoRepresentante.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComissaoRepresentante.Location = New System.Drawing.Point(152, 114)
        Me.txtComissaoRepresentante.Name = "txtComissaoRepresentante"
        Me.txtComissaoRepresentante.Size = New System.Drawing.Size(83, 20)
        Me.txtComissaoRepresentante.TabIndex = 24
        Me.txtComissaoRepresentante.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label21.Location = New System.Drawing.Point(6, 118)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(125, 13)
        Me.Label21.TabIndex = 97
        Me.Label21.Text = "Comissão Representante"
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(5, 99)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(77, 13)
        Me.Label22.TabIndex = 98
        Me.Label22.Text = "Representante"
        '
        'txtComissaoVendedor
        '
        Me.txtComissaoVendedor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComissaoVendedor.Location = New System.Drawing.Point(152, 67)
        Me.txtComissaoVendedor.Name = "txtComissaoVendedor"
        Me.txtComissaoVendedor.Size = New System.Drawing.Size(83, 20)
        Me.txtComissaoVendedor.TabIndex = 22
        Me.txtComissaoVendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label19.Location = New System.Drawing.Point(6, 74)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(101, 13)
        Me.Label19.TabIndex = 94
        Me.Label19.Text = "Comissão Vendedor"
        '
        'cmdImprimirCupom
        '
        Me.cmdImprimirCupom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImprimirCupom.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdImprimirCupom.FlatAppearance.BorderSize = 0
        Me.cmdImprimirCupom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImprimirCupom.Image = My.Resources.Resources.cupom__3_
        Me.cmdImprimirCupom.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdImprimirCupom.Location = New System.Drawing.Point(74, 201)
        Me.cmdImprimirCupom.Name = "cmdImprimirCupom"
        Me.cmdImprimirCupom.Size = New System.Drawing.Size(63, 52)
        Me.cmdImprimirCupom.TabIndex = 33
        Me.cmdImprimirCupom.Text = "&Cupom"
        Me.cmdImprimirCupom.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdImprimirCupom, "Imprime Pedido em Formato Cupom")
        Me.cmdImprimirCupom.UseVisualStyleBackColor = False
        '
        'cmdImprimirA4
        '
        Me.cmdImprimirA4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImprimirA4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdImprimirA4.FlatAppearance.BorderSize = 0
        Me.cmdImprimirA4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImprimirA4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimirA4.Image = My.Resources.Resources._2_Hot_Printer_icon
        Me.cmdImprimirA4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdImprimirA4.Location = New System.Drawing.Point(9, 201)
        Me.cmdImprimirA4.Name = "cmdImprimirA4"
        Me.cmdImprimirA4.Size = New System.Drawing.Size(63, 52)
        Me.cmdImprimirA4.TabIndex = 32
        Me.cmdImprimirA4.Text = "&A4"
        Me.cmdImprimirA4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdImprimirA4, "Imprime Pedido em Formato A4")
        Me.cmdImprimirA4.UseVisualStyleBackColor = False
        '
        'btnSalvar
        '
        Me.btnSalvar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSalvar.BackColor = System.Drawing.Color.AliceBlue
        Me.btnSalvar.FlatAppearance.BorderSize = 0
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvar.Image = My.Resources.Resources.Confirma__1_
        Me.btnSalvar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSalvar.Location = New System.Drawing.Point(9, 147)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(63, 52)
        Me.btnSalvar.TabIndex = 29
        Me.btnSalvar.Text = "&Gravar"
        Me.btnSalvar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSalvar.UseVisualStyleBackColor = False
        '
        'btnLimpar
        '
        Me.btnLimpar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLimpar.BackColor = System.Drawing.Color.Linen
        Me.btnLimpar.FlatAppearance.BorderSize = 0
        Me.btnLimpar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLimpar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLimpar.Image = CType(resources.GetObject("btnLimpar.Image"), System.Drawing.Image)
        Me.btnLimpar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnLimpar.Location = New System.Drawing.Point(74, 147)
        Me.btnLimpar.Name = "btnLimpar"
        Me.btnLimpar.Size = New System.Drawing.Size(63, 52)
        Me.btnLimpar.TabIndex = 30
        Me.btnLimpar.Text = "&Limpar"
        Me.btnLimpar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLimpar.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(6, 49)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 13)
        Me.Label10.TabIndex = 91
        Me.Label10.Text = "Vendedor"
        '
        'btnSair
        '
        Me.btnSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSair.BackColor = System.Drawing.Color.AliceBlue
        Me.btnSair.FlatAppearance.BorderSize = 0
        Me.btnSair.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSair.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSair.Image = CType(resources.GetObject("btnSair.Image"), System.Drawing.Image)
        Me.btnSair.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSair.Location = New System.Drawing.Point(140, 147)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(62, 52)
        Me.btnSair.TabIndex = 31
        Me.btnSair.Text = "&Sair"
        Me.btnSair.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSair.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(6, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 13)
        Me.Label9.TabIndex = 90
        Me.Label9.Text = "Operação "
        '
        'cboxVendedorTB1
        '
        Me.cboxVendedorTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboxVendedorTB1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxVendedorTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cboxVendedorTB1.FormattingEnabled = True
        Me.cboxVendedorTB1.Location = New System.Drawing.Point(86, 41)
        Me.cboxVendedorTB1.Name = "cboxVendedorTB1"
        Me.cboxVendedorTB1.Size = New System.Drawing.Size(149, 21)
        Me.cboxVendedorTB1.TabIndex = 21
        '
        'cboxOperacaoTB1
        '
        Me.cboxOperacaoTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboxOperacaoTB1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxOperacaoTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cboxOperacaoTB1.FormattingEnabled = True
        Me.cboxOperacaoTB1.Location = New System.Drawing.Point(86, 14)
        Me.cboxOperacaoTB1.Name = "cboxOperacaoTB1"
        Me.cboxOperacaoTB1.Size = New System.Drawing.Size(149, 21)
        Me.cboxOperacaoTB1.TabIndex = 20
        '
        'Lbltotal
        '
        Me.Lbltotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Lbltotal.BackColor = System.Drawing.Color.Transparent
        Me.Lbltotal.Controls.Add(Me.Button3)
        Me.Lbltotal.Controls.Add(Me.Label20)
        Me.Lbltotal.Controls.Add(Me.lblDescontoTB1)
        Me.Lbltotal.Controls.Add(Me.lblTotalItens)
        Me.Lbltotal.Controls.Add(Me.Label18)
        Me.Lbltotal.Controls.Add(Me.lblTotalPedido)
        Me.Lbltotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbltotal.ForeColor = System.Drawing.Color.Blue
        Me.Lbltotal.Location = New System.Drawing.Point(858, 0)
        Me.Lbltotal.Name = "Lbltotal"
        Me.Lbltotal.Size = New System.Drawing.Size(241, 71)
        Me.Lbltotal.TabIndex = 86
        Me.Lbltotal.TabStop = False
        Me.Lbltotal.Text = "TOTAL  R$"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(-23, 20)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(15, 23)
        Me.Button3.TabIndex = 1000000017
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(52, 52)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(61, 15)
        Me.Label20.TabIndex = 5
        Me.Label20.Text = "Desconto"
        '
        'lblDescontoTB1
        '
        Me.lblDescontoTB1.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDescontoTB1.ForeColor = System.Drawing.Color.Red
        Me.lblDescontoTB1.Location = New System.Drawing.Point(8, 54)
        Me.lblDescontoTB1.Name = "lblDescontoTB1"
        Me.lblDescontoTB1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblDescontoTB1.Size = New System.Drawing.Size(41, 13)
        Me.lblDescontoTB1.TabIndex = 5
        Me.lblDescontoTB1.Text = "0"
        '
        'lblTotalItens
        '
        Me.lblTotalItens.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalItens.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalItens.ForeColor = System.Drawing.Color.Red
        Me.lblTotalItens.Location = New System.Drawing.Point(149, 53)
        Me.lblTotalItens.Name = "lblTotalItens"
        Me.lblTotalItens.Size = New System.Drawing.Size(41, 13)
        Me.lblTotalItens.TabIndex = 4
        Me.lblTotalItens.Text = "0"
        Me.lblTotalItens.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(190, 51)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(35, 15)
        Me.Label18.TabIndex = 3
        Me.Label18.Text = "Itens"
        '
        'lblTotalPedido
        '
        Me.lblTotalPedido.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPedido.ForeColor = System.Drawing.Color.Red
        Me.lblTotalPedido.Location = New System.Drawing.Point(48, 22)
        Me.lblTotalPedido.Name = "lblTotalPedido"
        Me.lblTotalPedido.Size = New System.Drawing.Size(177, 40)
        Me.lblTotalPedido.TabIndex = 3
        Me.lblTotalPedido.Text = "0,00"
        Me.lblTotalPedido.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotalPedido.UseCompatibleTextRendering = True
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(107, 413)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 85
        Me.Label4.Text = "Descrição"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(4, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 17)
        Me.Label1.TabIndex = 84
        Me.Label1.Text = "Cliente"
        '
        'ComboTipoPedido
        '
        Me.ComboTipoPedido.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboTipoPedido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTipoPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ComboTipoPedido.FormattingEnabled = True
        Me.ComboTipoPedido.Location = New System.Drawing.Point(455, 463)
        Me.ComboTipoPedido.Name = "ComboTipoPedido"
        Me.ComboTipoPedido.Size = New System.Drawing.Size(81, 21)
        Me.ComboTipoPedido.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(188, 450)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 13)
        Me.Label12.TabIndex = 82
        Me.Label12.Text = "Tabela"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(270, 450)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 13)
        Me.Label11.TabIndex = 81
        Me.Label11.Text = "Estoque"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(765, 413)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 13)
        Me.Label8.TabIndex = 80
        Me.Label8.Text = "Descto Valor R$"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(671, 413)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 13)
        Me.Label7.TabIndex = 79
        Me.Label7.Text = "Descto Perct. %"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(107, 450)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 78
        Me.Label6.Text = "Valor R$"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(7, 450)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 77
        Me.Label5.Text = "Quantidade"
        '
        'cboxValorTB1
        '
        Me.cboxValorTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboxValorTB1.Enabled = False
        Me.cboxValorTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboxValorTB1.FormattingEnabled = True
        Me.cboxValorTB1.ItemHeight = 13
        Me.cboxValorTB1.Location = New System.Drawing.Point(110, 463)
        Me.cboxValorTB1.Name = "cboxValorTB1"
        Me.cboxValorTB1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cboxValorTB1.Size = New System.Drawing.Size(75, 21)
        Me.cboxValorTB1.TabIndex = 6
        '
        'cboxTabelaTB1
        '
        Me.cboxTabelaTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboxTabelaTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboxTabelaTB1.FormattingEnabled = True
        Me.cboxTabelaTB1.Location = New System.Drawing.Point(191, 463)
        Me.cboxTabelaTB1.Name = "cboxTabelaTB1"
        Me.cboxTabelaTB1.Size = New System.Drawing.Size(76, 21)
        Me.cboxTabelaTB1.TabIndex = 7
        '
        'txtDescPercentualTB1
        '
        Me.txtDescPercentualTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescPercentualTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescPercentualTB1.Location = New System.Drawing.Point(674, 426)
        Me.txtDescPercentualTB1.Name = "txtDescPercentualTB1"
        Me.txtDescPercentualTB1.Size = New System.Drawing.Size(92, 20)
        Me.txtDescPercentualTB1.TabIndex = 3
        Me.txtDescPercentualTB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDescValorTB1
        '
        Me.txtDescValorTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescValorTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescValorTB1.Location = New System.Drawing.Point(768, 426)
        Me.txtDescValorTB1.Name = "txtDescValorTB1"
        Me.txtDescValorTB1.Size = New System.Drawing.Size(82, 20)
        Me.txtDescValorTB1.TabIndex = 4
        Me.txtDescValorTB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNomeCliTB1
        '
        Me.txtNomeCliTB1.BackColor = System.Drawing.Color.White
        Me.txtNomeCliTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomeCliTB1.Location = New System.Drawing.Point(132, 10)
        Me.txtNomeCliTB1.Name = "txtNomeCliTB1"
        Me.txtNomeCliTB1.ReadOnly = True
        Me.txtNomeCliTB1.Size = New System.Drawing.Size(392, 20)
        Me.txtNomeCliTB1.TabIndex = 9999
        '
        'txtDescriProdTB1
        '
        Me.txtDescriProdTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtDescriProdTB1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescriProdTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescriProdTB1.Location = New System.Drawing.Point(109, 426)
        Me.txtDescriProdTB1.Name = "txtDescriProdTB1"
        Me.txtDescriProdTB1.Size = New System.Drawing.Size(222, 20)
        Me.txtDescriProdTB1.TabIndex = 1
        '
        'txtQteEstoqueTB1
        '
        Me.txtQteEstoqueTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtQteEstoqueTB1.BackColor = System.Drawing.Color.White
        Me.txtQteEstoqueTB1.Enabled = False
        Me.txtQteEstoqueTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQteEstoqueTB1.Location = New System.Drawing.Point(273, 464)
        Me.txtQteEstoqueTB1.Name = "txtQteEstoqueTB1"
        Me.txtQteEstoqueTB1.Size = New System.Drawing.Size(58, 20)
        Me.txtQteEstoqueTB1.TabIndex = 8
        Me.txtQteEstoqueTB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCodClienteTB1
        '
        Me.txtCodClienteTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodClienteTB1.Location = New System.Drawing.Point(64, 10)
        Me.txtCodClienteTB1.MaxLength = 5
        Me.txtCodClienteTB1.Name = "txtCodClienteTB1"
        Me.txtCodClienteTB1.Size = New System.Drawing.Size(62, 20)
        Me.txtCodClienteTB1.TabIndex = 30
        Me.txtCodClienteTB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtQteProdTB1
        '
        Me.txtQteProdTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtQteProdTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQteProdTB1.Location = New System.Drawing.Point(7, 464)
        Me.txtQteProdTB1.Name = "txtQteProdTB1"
        Me.txtQteProdTB1.Size = New System.Drawing.Size(94, 20)
        Me.txtQteProdTB1.TabIndex = 5
        Me.txtQteProdTB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCodProdTB1
        '
        Me.txtCodProdTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtCodProdTB1.BackColor = System.Drawing.SystemColors.Window
        Me.txtCodProdTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodProdTB1.Location = New System.Drawing.Point(7, 426)
        Me.txtCodProdTB1.Name = "txtCodProdTB1"
        Me.txtCodProdTB1.Size = New System.Drawing.Size(96, 20)
        Me.txtCodProdTB1.TabIndex = 0
        Me.txtCodProdTB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBoxComplemento
        '
        Me.GroupBoxComplemento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxComplemento.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxComplemento.Controls.Add(Me.CheckImpresso)
        Me.GroupBoxComplemento.Controls.Add(Me.Label39)
        Me.GroupBoxComplemento.Controls.Add(Me.TxtOCDepartamento)
        Me.GroupBoxComplemento.Controls.Add(Me.Label38)
        Me.GroupBoxComplemento.Controls.Add(Me.TxtComprador)
        Me.GroupBoxComplemento.Controls.Add(Me.txtOS)
        Me.GroupBoxComplemento.Controls.Add(Me.Label33)
        Me.GroupBoxComplemento.Controls.Add(Me.Label32)
        Me.GroupBoxComplemento.Controls.Add(Me.TxtOrdemDeCompra)
        Me.GroupBoxComplemento.Controls.Add(Me.Label26)
        Me.GroupBoxComplemento.Controls.Add(Me.Label27)
        Me.GroupBoxComplemento.Controls.Add(Me.ComboFormaPag)
        Me.GroupBoxComplemento.Controls.Add(Me.TxtVolumes)
        Me.GroupBoxComplemento.Controls.Add(Me.Label23)
        Me.GroupBoxComplemento.Controls.Add(Me.Label16)
        Me.GroupBoxComplemento.Controls.Add(Me.TxtPesoBruto)
        Me.GroupBoxComplemento.Controls.Add(Me.Button1)
        Me.GroupBoxComplemento.Controls.Add(Me.LimparCondições1)
        Me.GroupBoxComplemento.Controls.Add(Me.LimparTransporte1)
        Me.GroupBoxComplemento.Controls.Add(Me.txtObsTB1)
        Me.GroupBoxComplemento.Controls.Add(Me.Label17)
        Me.GroupBoxComplemento.Controls.Add(Me.txtCondPagtoTB1)
        Me.GroupBoxComplemento.Controls.Add(Me.Label15)
        Me.GroupBoxComplemento.Controls.Add(Me.Label14)
        Me.GroupBoxComplemento.Controls.Add(Me.lblNumPedTB1)
        Me.GroupBoxComplemento.Controls.Add(Me.txtPedCliTB1)
        Me.GroupBoxComplemento.Controls.Add(Me.txtPedNumTB1)
        Me.GroupBoxComplemento.Controls.Add(Me.cboxCondPagtoTB1)
        Me.GroupBoxComplemento.Controls.Add(Me.cboxTransporteTB1)
        Me.GroupBoxComplemento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxComplemento.ForeColor = System.Drawing.Color.White
        Me.GroupBoxComplemento.Location = New System.Drawing.Point(7, 491)
        Me.GroupBoxComplemento.Name = "GroupBoxComplemento"
        Me.GroupBoxComplemento.Size = New System.Drawing.Size(843, 107)
        Me.GroupBoxComplemento.TabIndex = 49
        Me.GroupBoxComplemento.TabStop = False
        Me.GroupBoxComplemento.Text = "Complemento"
        '
        'CheckImpresso
        '
        Me.CheckImpresso.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckImpresso.AutoSize = True
        Me.CheckImpresso.Enabled = False
        Me.CheckImpresso.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckImpresso.ForeColor = System.Drawing.Color.Black
        Me.CheckImpresso.Location = New System.Drawing.Point(761, 9)
        Me.CheckImpresso.Name = "CheckImpresso"
        Me.CheckImpresso.Size = New System.Drawing.Size(83, 20)
        Me.CheckImpresso.TabIndex = 126
        Me.CheckImpresso.Text = "Impresso"
        Me.CheckImpresso.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(207, 89)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(80, 13)
        Me.Label39.TabIndex = 125
        Me.Label39.Text = "Departamento :"
        '
        'TxtOCDepartamento
        '
        Me.TxtOCDepartamento.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtOCDepartamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOCDepartamento.Location = New System.Drawing.Point(292, 84)
        Me.TxtOCDepartamento.Name = "TxtOCDepartamento"
        Me.TxtOCDepartamento.Size = New System.Drawing.Size(187, 20)
        Me.TxtOCDepartamento.TabIndex = 124
        '
        'Label38
        '
        Me.Label38.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(0, 87)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(64, 13)
        Me.Label38.TabIndex = 123
        Me.Label38.Text = "Comprador :"
        '
        'TxtComprador
        '
        Me.TxtComprador.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtComprador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtComprador.Location = New System.Drawing.Point(93, 84)
        Me.TxtComprador.Name = "TxtComprador"
        Me.TxtComprador.Size = New System.Drawing.Size(108, 20)
        Me.TxtComprador.TabIndex = 122
        '
        'txtOS
        '
        Me.txtOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtOS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOS.Location = New System.Drawing.Point(561, 76)
        Me.txtOS.Name = "txtOS"
        Me.txtOS.Size = New System.Drawing.Size(58, 20)
        Me.txtOS.TabIndex = 121
        Me.txtOS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(500, 83)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(28, 13)
        Me.Label33.TabIndex = 120
        Me.Label33.Text = "O.S."
        '
        'Label32
        '
        Me.Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(-1, 66)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(83, 13)
        Me.Label32.TabIndex = 119
        Me.Label32.Text = "Ordem Compra :"
        '
        'TxtOrdemDeCompra
        '
        Me.TxtOrdemDeCompra.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtOrdemDeCompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOrdemDeCompra.Location = New System.Drawing.Point(92, 60)
        Me.TxtOrdemDeCompra.Name = "TxtOrdemDeCompra"
        Me.TxtOrdemDeCompra.Size = New System.Drawing.Size(109, 20)
        Me.TxtOrdemDeCompra.TabIndex = 118
        '
        'Label26
        '
        Me.Label26.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Red
        Me.Label26.Image = My.Resources.Resources.Excluir__2_
        Me.Label26.Location = New System.Drawing.Point(480, 66)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(10, 7)
        Me.Label26.TabIndex = 117
        Me.Label26.Tag = ""
        Me.Label26.Text = "X"
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(207, 67)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(67, 13)
        Me.Label27.TabIndex = 116
        Me.Label27.Text = "Forma Pagto"
        '
        'ComboFormaPag
        '
        Me.ComboFormaPag.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboFormaPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFormaPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ComboFormaPag.FormattingEnabled = True
        Me.ComboFormaPag.Items.AddRange(New Object() {"", "01=Dinheiro", "02=Cheque", "03=Cartão de Crédito", "04=Cartão de Débito", "05=Crédito Loja", "10=Vale Alimentação", "11=Vale Refeição", "12=Vale Presente", "13=Vale Combustível", "14=Duplicata Mercantil", "15=Boleto Bancário", "16=Depósito Bancário", "17=Pagamento Instantâneo (PIX)", "18=Transferência bancária, Carteira Digital", "19=Programa de fidelidade, Cashback, Crédito Virtual", "90=Sem Pagamento", "91=Pagamento Posterior", "99=Outros"})
        Me.ComboFormaPag.Location = New System.Drawing.Point(292, 60)
        Me.ComboFormaPag.Name = "ComboFormaPag"
        Me.ComboFormaPag.Size = New System.Drawing.Size(187, 21)
        Me.ComboFormaPag.TabIndex = 115
        '
        'TxtVolumes
        '
        Me.TxtVolumes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtVolumes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVolumes.Location = New System.Drawing.Point(561, 53)
        Me.TxtVolumes.Name = "TxtVolumes"
        Me.TxtVolumes.Size = New System.Drawing.Size(58, 20)
        Me.TxtVolumes.TabIndex = 114
        Me.TxtVolumes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(500, 60)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(47, 13)
        Me.Label23.TabIndex = 113
        Me.Label23.Text = "Volumes"
        '
        'Label16
        '
        Me.Label16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(500, 38)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 13)
        Me.Label16.TabIndex = 112
        Me.Label16.Text = "Peso Bruto"
        '
        'TxtPesoBruto
        '
        Me.TxtPesoBruto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtPesoBruto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPesoBruto.Location = New System.Drawing.Point(561, 30)
        Me.TxtPesoBruto.Name = "TxtPesoBruto"
        Me.TxtPesoBruto.Size = New System.Drawing.Size(58, 20)
        Me.TxtPesoBruto.TabIndex = 110
        Me.TxtPesoBruto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button1
        '
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = My.Resources.Resources.procura_peq2
        Me.Button1.Location = New System.Drawing.Point(174, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(30, 29)
        Me.Button1.TabIndex = 109
        Me.Button1.Text = "..."
        Me.ToolTip1.SetToolTip(Me.Button1, "Localizar Pedidos e Orçamentos")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LimparCondições1
        '
        Me.LimparCondições1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LimparCondições1.AutoSize = True
        Me.LimparCondições1.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LimparCondições1.ForeColor = System.Drawing.Color.Red
        Me.LimparCondições1.Image = My.Resources.Resources.Excluir__2_
        Me.LimparCondições1.Location = New System.Drawing.Point(480, 39)
        Me.LimparCondições1.Name = "LimparCondições1"
        Me.LimparCondições1.Size = New System.Drawing.Size(10, 7)
        Me.LimparCondições1.TabIndex = 108
        Me.LimparCondições1.Tag = ""
        Me.LimparCondições1.Text = "X"
        '
        'LimparTransporte1
        '
        Me.LimparTransporte1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LimparTransporte1.AutoSize = True
        Me.LimparTransporte1.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LimparTransporte1.ForeColor = System.Drawing.Color.Red
        Me.LimparTransporte1.Image = My.Resources.Resources.Excluir__2_
        Me.LimparTransporte1.Location = New System.Drawing.Point(480, 14)
        Me.LimparTransporte1.Name = "LimparTransporte1"
        Me.LimparTransporte1.Size = New System.Drawing.Size(10, 7)
        Me.LimparTransporte1.TabIndex = 107
        Me.LimparTransporte1.Text = "X"
        '
        'txtObsTB1
        '
        Me.txtObsTB1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObsTB1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtObsTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObsTB1.Location = New System.Drawing.Point(630, 29)
        Me.txtObsTB1.MaxLength = 600
        Me.txtObsTB1.Name = "txtObsTB1"
        Me.txtObsTB1.Size = New System.Drawing.Size(207, 72)
        Me.txtObsTB1.TabIndex = 19
        Me.txtObsTB1.Text = ""
        '
        'Label17
        '
        Me.Label17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(627, 13)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(97, 13)
        Me.Label17.TabIndex = 37
        Me.Label17.Text = "Observações (500)"
        '
        'txtCondPagtoTB1
        '
        Me.txtCondPagtoTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtCondPagtoTB1.AutoSize = True
        Me.txtCondPagtoTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCondPagtoTB1.ForeColor = System.Drawing.Color.Blue
        Me.txtCondPagtoTB1.Location = New System.Drawing.Point(207, 42)
        Me.txtCondPagtoTB1.Name = "txtCondPagtoTB1"
        Me.txtCondPagtoTB1.Size = New System.Drawing.Size(57, 13)
        Me.txtCondPagtoTB1.TabIndex = 36
        Me.txtCondPagtoTB1.Text = "Condições"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(207, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(79, 13)
        Me.Label15.TabIndex = 35
        Me.Label15.Text = "Transportadora"
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(-1, 43)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(81, 13)
        Me.Label14.TabIndex = 34
        Me.Label14.Text = "Pedido Cliente :"
        '
        'lblNumPedTB1
        '
        Me.lblNumPedTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNumPedTB1.AutoSize = True
        Me.lblNumPedTB1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNumPedTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumPedTB1.ForeColor = System.Drawing.Color.Blue
        Me.lblNumPedTB1.Location = New System.Drawing.Point(0, 20)
        Me.lblNumPedTB1.Name = "lblNumPedTB1"
        Me.lblNumPedTB1.Size = New System.Drawing.Size(86, 13)
        Me.lblNumPedTB1.TabIndex = 14
        Me.lblNumPedTB1.Text = "Pedido Numero :"
        '
        'txtPedCliTB1
        '
        Me.txtPedCliTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPedCliTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPedCliTB1.Location = New System.Drawing.Point(92, 35)
        Me.txtPedCliTB1.MaxLength = 15
        Me.txtPedCliTB1.Name = "txtPedCliTB1"
        Me.txtPedCliTB1.Size = New System.Drawing.Size(109, 20)
        Me.txtPedCliTB1.TabIndex = 17
        '
        'txtPedNumTB1
        '
        Me.txtPedNumTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPedNumTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPedNumTB1.Location = New System.Drawing.Point(92, 13)
        Me.txtPedNumTB1.Name = "txtPedNumTB1"
        Me.txtPedNumTB1.Size = New System.Drawing.Size(77, 20)
        Me.txtPedNumTB1.TabIndex = 15
        '
        'cboxCondPagtoTB1
        '
        Me.cboxCondPagtoTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboxCondPagtoTB1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxCondPagtoTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cboxCondPagtoTB1.FormattingEnabled = True
        Me.cboxCondPagtoTB1.Location = New System.Drawing.Point(292, 35)
        Me.cboxCondPagtoTB1.Name = "cboxCondPagtoTB1"
        Me.cboxCondPagtoTB1.Size = New System.Drawing.Size(187, 21)
        Me.cboxCondPagtoTB1.TabIndex = 18
        '
        'cboxTransporteTB1
        '
        Me.cboxTransporteTB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboxTransporteTB1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxTransporteTB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cboxTransporteTB1.FormattingEnabled = True
        Me.cboxTransporteTB1.Location = New System.Drawing.Point(292, 11)
        Me.cboxTransporteTB1.Name = "cboxTransporteTB1"
        Me.cboxTransporteTB1.Size = New System.Drawing.Size(187, 21)
        Me.cboxTransporteTB1.TabIndex = 16
        '
        'DataGridviewPedido1
        '
        Me.DataGridviewPedido1.AllowUserToAddRows = False
        Me.DataGridviewPedido1.AllowUserToDeleteRows = False
        Me.DataGridviewPedido1.AllowUserToResizeColumns = False
        Me.DataGridviewPedido1.AllowUserToResizeRows = False
        Me.DataGridviewPedido1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridviewPedido1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridviewPedido1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridviewPedido1.ContextMenuStrip = Me.MenuContextoPedidos
        Me.DataGridviewPedido1.Location = New System.Drawing.Point(6, 31)
        Me.DataGridviewPedido1.Name = "DataGridviewPedido1"
        Me.DataGridviewPedido1.ReadOnly = True
        Me.DataGridviewPedido1.RowHeadersVisible = False
        Me.DataGridviewPedido1.Size = New System.Drawing.Size(844, 379)
        Me.DataGridviewPedido1.TabIndex = 999999999
        '
        'MenuContextoPedidos
        '
        Me.MenuContextoPedidos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExcluirItem, Me.FaturarItem, Me.AbrirKitToolStripMenuItem})
        Me.MenuContextoPedidos.Name = "MenuContextoPedidos"
        Me.MenuContextoPedidos.Size = New System.Drawing.Size(139, 70)
        '
        'ExcluirItem
        '
        Me.ExcluirItem.Image = My.Resources.Resources.Excluir__1_
        Me.ExcluirItem.Name = "ExcluirItem"
        Me.ExcluirItem.Size = New System.Drawing.Size(138, 22)
        Me.ExcluirItem.Text = "Excluir Item"
        '
        'FaturarItem
        '
        Me.FaturarItem.Image = My.Resources.Resources.Confirma__1_
        Me.FaturarItem.Name = "FaturarItem"
        Me.FaturarItem.Size = New System.Drawing.Size(138, 22)
        Me.FaturarItem.Text = "Faturar Item"
        '
        'AbrirKitToolStripMenuItem
        '
        Me.AbrirKitToolStripMenuItem.Image = My.Resources.Resources.IR
        Me.AbrirKitToolStripMenuItem.Name = "AbrirKitToolStripMenuItem"
        Me.AbrirKitToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.AbrirKitToolStripMenuItem.Text = "Abrir Kit"
        '
        'txtTESTE
        '
        Me.txtTESTE.FormattingEnabled = True
        Me.txtTESTE.Location = New System.Drawing.Point(791, 22)
        Me.txtTESTE.Name = "txtTESTE"
        Me.txtTESTE.Size = New System.Drawing.Size(74, 21)
        Me.txtTESTE.TabIndex = 1000000001
        '
        'tbPedido2
        '
        Me.tbPedido2.BackColor = System.Drawing.Color.Transparent
        Me.tbPedido2.Location = New System.Drawing.Point(4, 24)
        Me.tbPedido2.Name = "tbPedido2"
        Me.tbPedido2.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPedido2.Size = New System.Drawing.Size(1105, 606)
        Me.tbPedido2.TabIndex = 1
        Me.tbPedido2.Text = "Pedido(2)"
        '
        'tbPedido3
        '
        Me.tbPedido3.BackColor = System.Drawing.Color.Transparent
        Me.tbPedido3.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.tbPedido3.Location = New System.Drawing.Point(4, 24)
        Me.tbPedido3.Name = "tbPedido3"
        Me.tbPedido3.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPedido3.Size = New System.Drawing.Size(1105, 606)
        Me.tbPedido3.TabIndex = 2
        Me.tbPedido3.Text = "Pedido(3)"
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(884, 638)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 13)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Empresa:"
        Me.Label13.Visible = False
        '
        'cbxSelecionaEmpresa
        '
        Me.cbxSelecionaEmpresa.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxSelecionaEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSelecionaEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxSelecionaEmpresa.FormattingEnabled = True
        Me.cbxSelecionaEmpresa.ItemHeight = 12
        Me.cbxSelecionaEmpresa.Location = New System.Drawing.Point(949, 634)
        Me.cbxSelecionaEmpresa.Name = "cbxSelecionaEmpresa"
        Me.cbxSelecionaEmpresa.Size = New System.Drawing.Size(162, 20)
        Me.cbxSelecionaEmpresa.TabIndex = 10
        Me.cbxSelecionaEmpresa.Visible = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrorProvider1.ContainerControl = Me
        '
        'ImprimeCupomDialog
        '
        Me.ImprimeCupomDialog.UseEXDialog = True
        '
        'ImprimeCupomA4Dialog
        '
        Me.ImprimeCupomA4Dialog.UseEXDialog = True
        '
        'Label50
        '
        Me.Label50.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label50.AutoSize = True
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Red
        Me.Label50.Location = New System.Drawing.Point(-1, 638)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(33, 13)
        Me.Label50.TabIndex = 12
        Me.Label50.Text = "F2 - "
        '
        'lblProcuraProdutos
        '
        Me.lblProcuraProdutos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblProcuraProdutos.AutoSize = True
        Me.lblProcuraProdutos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblProcuraProdutos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcuraProdutos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblProcuraProdutos.Location = New System.Drawing.Point(25, 638)
        Me.lblProcuraProdutos.Name = "lblProcuraProdutos"
        Me.lblProcuraProdutos.Size = New System.Drawing.Size(57, 13)
        Me.lblProcuraProdutos.TabIndex = 12
        Me.lblProcuraProdutos.Text = "Produtos"
        '
        'Label51
        '
        Me.Label51.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label51.AutoSize = True
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Red
        Me.Label51.Location = New System.Drawing.Point(85, 638)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(33, 13)
        Me.Label51.TabIndex = 12
        Me.Label51.Text = "F3 - "
        '
        'lblProcuraCLientes
        '
        Me.lblProcuraCLientes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblProcuraCLientes.AutoSize = True
        Me.lblProcuraCLientes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblProcuraCLientes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcuraCLientes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblProcuraCLientes.Location = New System.Drawing.Point(110, 638)
        Me.lblProcuraCLientes.Name = "lblProcuraCLientes"
        Me.lblProcuraCLientes.Size = New System.Drawing.Size(52, 13)
        Me.lblProcuraCLientes.TabIndex = 12
        Me.lblProcuraCLientes.Text = "Clientes"
        '
        'Label53
        '
        Me.Label53.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label53.AutoSize = True
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Red
        Me.Label53.Location = New System.Drawing.Point(161, 638)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(33, 13)
        Me.Label53.TabIndex = 12
        Me.Label53.Text = "F4 - "
        '
        'lblProcuraTransportadora
        '
        Me.lblProcuraTransportadora.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblProcuraTransportadora.AutoSize = True
        Me.lblProcuraTransportadora.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblProcuraTransportadora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcuraTransportadora.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblProcuraTransportadora.Location = New System.Drawing.Point(180, 638)
        Me.lblProcuraTransportadora.Name = "lblProcuraTransportadora"
        Me.lblProcuraTransportadora.Size = New System.Drawing.Size(93, 13)
        Me.lblProcuraTransportadora.TabIndex = 12
        Me.lblProcuraTransportadora.Text = "Transportadora"
        '
        'Label70
        '
        Me.Label70.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label70.AutoSize = True
        Me.Label70.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.Red
        Me.Label70.Location = New System.Drawing.Point(694, 638)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(40, 13)
        Me.Label70.TabIndex = 12
        Me.Label70.Text = "F10 - "
        '
        'Label71
        '
        Me.Label71.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label71.AutoSize = True
        Me.Label71.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label71.Location = New System.Drawing.Point(727, 638)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(41, 13)
        Me.Label71.TabIndex = 12
        Me.Label71.Text = "Grava"
        '
        'Label72
        '
        Me.Label72.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label72.AutoSize = True
        Me.Label72.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.Color.Red
        Me.Label72.Location = New System.Drawing.Point(847, 638)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(40, 13)
        Me.Label72.TabIndex = 12
        Me.Label72.Text = "F12 - "
        '
        'lblCaixa
        '
        Me.lblCaixa.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCaixa.AutoSize = True
        Me.lblCaixa.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCaixa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaixa.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCaixa.Location = New System.Drawing.Point(881, 638)
        Me.lblCaixa.Name = "lblCaixa"
        Me.lblCaixa.Size = New System.Drawing.Size(38, 13)
        Me.lblCaixa.TabIndex = 12
        Me.lblCaixa.Text = "Caixa"
        '
        'Label60
        '
        Me.Label60.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label60.AutoSize = True
        Me.Label60.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label60.Location = New System.Drawing.Point(540, 638)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(52, 13)
        Me.Label60.TabIndex = 13
        Me.Label60.Text = "Clientes"
        '
        'Label85
        '
        Me.Label85.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label85.AutoSize = True
        Me.Label85.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Red
        Me.Label85.Location = New System.Drawing.Point(522, 638)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(33, 13)
        Me.Label85.TabIndex = 14
        Me.Label85.Text = "F8 - "
        '
        'Label92
        '
        Me.Label92.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label92.AutoSize = True
        Me.Label92.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label92.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.ForeColor = System.Drawing.Color.Red
        Me.Label92.Location = New System.Drawing.Point(595, 638)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(33, 13)
        Me.Label92.TabIndex = 15
        Me.Label92.Text = "F9 - "
        '
        'Label93
        '
        Me.Label93.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label93.AutoSize = True
        Me.Label93.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label93.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label93.Location = New System.Drawing.Point(620, 638)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(68, 13)
        Me.Label93.TabIndex = 16
        Me.Label93.Text = "Editar Item"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProcurarPedidos, Me.ToolStripSeparator1, Me.ToolStripLabel1, Me.ComboVolume, Me.NovoPedido, Me.IncluirVolumes, Me.ExcluirVolumes, Me.ToolStripSeparator2, Me.BtnCalcularFrete, Me.FaturarTodos, Me.Relatórios, Me.balança, Me.PedidosMac, Me.Latam, Me.ImportarExcel, Me.Recuperar, Me.Status, Me.configuração, Me.Sair})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1123, 25)
        Me.ToolStrip1.TabIndex = 17
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ProcurarPedidos
        '
        Me.ProcurarPedidos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ProcurarPedidos.Image = CType(resources.GetObject("ProcurarPedidos.Image"), System.Drawing.Image)
        Me.ProcurarPedidos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ProcurarPedidos.Name = "ProcurarPedidos"
        Me.ProcurarPedidos.Size = New System.Drawing.Size(23, 22)
        Me.ProcurarPedidos.Text = "Procurar Pedidos"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(50, 22)
        Me.ToolStripLabel1.Text = "Volume:"
        '
        'ComboVolume
        '
        Me.ComboVolume.Name = "ComboVolume"
        Me.ComboVolume.Size = New System.Drawing.Size(75, 25)
        '
        'NovoPedido
        '
        Me.NovoPedido.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NovoPedido.Image = CType(resources.GetObject("NovoPedido.Image"), System.Drawing.Image)
        Me.NovoPedido.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NovoPedido.Name = "NovoPedido"
        Me.NovoPedido.Size = New System.Drawing.Size(23, 22)
        Me.NovoPedido.Text = "Novo pedido"
        Me.NovoPedido.ToolTipText = "Cria novo pedido (Clone)"
        '
        'IncluirVolumes
        '
        Me.IncluirVolumes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IncluirVolumes.Image = CType(resources.GetObject("IncluirVolumes.Image"), System.Drawing.Image)
        Me.IncluirVolumes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IncluirVolumes.Name = "IncluirVolumes"
        Me.IncluirVolumes.Size = New System.Drawing.Size(23, 22)
        Me.IncluirVolumes.Text = "Incuir Volumes"
        '
        'ExcluirVolumes
        '
        Me.ExcluirVolumes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExcluirVolumes.Image = CType(resources.GetObject("ExcluirVolumes.Image"), System.Drawing.Image)
        Me.ExcluirVolumes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExcluirVolumes.Name = "ExcluirVolumes"
        Me.ExcluirVolumes.Size = New System.Drawing.Size(23, 22)
        Me.ExcluirVolumes.Text = "Excluir Volumes"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'BtnCalcularFrete
        '
        Me.BtnCalcularFrete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnCalcularFrete.Image = CType(resources.GetObject("BtnCalcularFrete.Image"), System.Drawing.Image)
        Me.BtnCalcularFrete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnCalcularFrete.Name = "BtnCalcularFrete"
        Me.BtnCalcularFrete.Size = New System.Drawing.Size(23, 22)
        Me.BtnCalcularFrete.Text = "Calcular Frete"
        '
        'FaturarTodos
        '
        Me.FaturarTodos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FaturarTodos.Image = CType(resources.GetObject("FaturarTodos.Image"), System.Drawing.Image)
        Me.FaturarTodos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FaturarTodos.Name = "FaturarTodos"
        Me.FaturarTodos.Size = New System.Drawing.Size(23, 22)
        Me.FaturarTodos.Text = "Faturar Todos"
        '
        'Relatórios
        '
        Me.Relatórios.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Relatórios.Image = My.Resources.Resources._2_Hot_Printer_icon
        Me.Relatórios.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Relatórios.Name = "Relatórios"
        Me.Relatórios.Size = New System.Drawing.Size(23, 22)
        Me.Relatórios.Text = "Relatórios"
        '
        'balança
        '
        Me.balança.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.balança.Image = CType(resources.GetObject("balança.Image"), System.Drawing.Image)
        Me.balança.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.balança.Name = "balança"
        Me.balança.Size = New System.Drawing.Size(23, 22)
        Me.balança.Text = "Verificar balança"
        '
        'PedidosMac
        '
        Me.PedidosMac.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PedidosMac.Image = CType(resources.GetObject("PedidosMac.Image"), System.Drawing.Image)
        Me.PedidosMac.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PedidosMac.Name = "PedidosMac"
        Me.PedidosMac.Size = New System.Drawing.Size(23, 22)
        Me.PedidosMac.Text = "PedidosMac"
        '
        'Latam
        '
        Me.Latam.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Latam.Image = CType(resources.GetObject("Latam.Image"), System.Drawing.Image)
        Me.Latam.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Latam.Name = "Latam"
        Me.Latam.Size = New System.Drawing.Size(23, 22)
        Me.Latam.Text = "Latam"
        '
        'ImportarExcel
        '
        Me.ImportarExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ImportarExcel.Image = CType(resources.GetObject("ImportarExcel.Image"), System.Drawing.Image)
        Me.ImportarExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImportarExcel.Name = "ImportarExcel"
        Me.ImportarExcel.Size = New System.Drawing.Size(23, 22)
        Me.ImportarExcel.Text = "Importar Excel"
        '
        'Recuperar
        '
        Me.Recuperar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Recuperar.Image = CType(resources.GetObject("Recuperar.Image"), System.Drawing.Image)
        Me.Recuperar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Recuperar.Name = "Recuperar"
        Me.Recuperar.Size = New System.Drawing.Size(23, 22)
        Me.Recuperar.Text = "Recuperar"
        Me.Recuperar.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'Status
        '
        Me.Status.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Status.Image = CType(resources.GetObject("Status.Image"), System.Drawing.Image)
        Me.Status.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(23, 22)
        Me.Status.Text = "Status"
        '
        'configuração
        '
        Me.configuração.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.configuração.Image = CType(resources.GetObject("configuração.Image"), System.Drawing.Image)
        Me.configuração.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.configuração.Name = "configuração"
        Me.configuração.Size = New System.Drawing.Size(23, 22)
        Me.configuração.Text = "Configuração"
        '
        'Sair
        '
        Me.Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Sair.Image = CType(resources.GetObject("Sair.Image"), System.Drawing.Image)
        Me.Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Sair.Name = "Sair"
        Me.Sair.Size = New System.Drawing.Size(23, 22)
        Me.Sair.Text = "Sair"
        '
        'Label28
        '
        Me.Label28.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label28.AutoSize = True
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Red
        Me.Label28.Location = New System.Drawing.Point(431, 638)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(33, 13)
        Me.Label28.TabIndex = 18
        Me.Label28.Text = "F7 - "
        '
        'Label29
        '
        Me.Label29.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label29.AutoSize = True
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(457, 638)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(59, 13)
        Me.Label29.TabIndex = 19
        Me.Label29.Text = "Lembrete"
        '
        'Label30
        '
        Me.Label30.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label30.AutoSize = True
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(370, 638)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(55, 13)
        Me.Label30.TabIndex = 21
        Me.Label30.Text = "Receber"
        '
        'Label31
        '
        Me.Label31.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label31.AutoSize = True
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Red
        Me.Label31.Location = New System.Drawing.Point(350, 638)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(33, 13)
        Me.Label31.TabIndex = 20
        Me.Label31.Text = "F6 - "
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Label34
        '
        Me.Label34.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label34.AutoSize = True
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(295, 638)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(51, 13)
        Me.Label34.TabIndex = 23
        Me.Label34.Text = "Agrupar"
        '
        'Label35
        '
        Me.Label35.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label35.AutoSize = True
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Red
        Me.Label35.Location = New System.Drawing.Point(272, 638)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(33, 13)
        Me.Label35.TabIndex = 22
        Me.Label35.Text = "F5 - "
        '
        'Ofd1
        '
        Me.Ofd1.FileName = "OpenFileDialog1"
        '
        'Label36
        '
        Me.Label36.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label36.AutoSize = True
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label36.Location = New System.Drawing.Point(800, 638)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(43, 13)
        Me.Label36.TabIndex = 24
        Me.Label36.Text = "Clonar"
        '
        'Label37
        '
        Me.Label37.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label37.AutoSize = True
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Red
        Me.Label37.Location = New System.Drawing.Point(770, 638)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(40, 13)
        Me.Label37.TabIndex = 25
        Me.Label37.Text = "F11 - "
        '
        'frmTelaPedidos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(1123, 657)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label93)
        Me.Controls.Add(Me.Label92)
        Me.Controls.Add(Me.Label60)
        Me.Controls.Add(Me.Label85)
        Me.Controls.Add(Me.lblCaixa)
        Me.Controls.Add(Me.Label72)
        Me.Controls.Add(Me.Label71)
        Me.Controls.Add(Me.Label70)
        Me.Controls.Add(Me.lblProcuraTransportadora)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.lblProcuraCLientes)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.lblProcuraProdutos)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.tabelaPedidos)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cbxSelecionaEmpresa)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmTelaPedidos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pedidos"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tabelaPedidos.ResumeLayout(False)
        Me.tbPedido1.ResumeLayout(False)
        Me.tbPedido1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picbxQuadroImagemTB1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gbSituação_TB1.ResumeLayout(False)
        Me.gbSituação_TB1.PerformLayout()
        Me.Lbltotal.ResumeLayout(False)
        Me.Lbltotal.PerformLayout()
        Me.GroupBoxComplemento.ResumeLayout(False)
        Me.GroupBoxComplemento.PerformLayout()
        CType(Me.DataGridviewPedido1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuContextoPedidos.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region


End Class
