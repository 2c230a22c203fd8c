' Designer-generated half of a partial Windows Forms class that only declares fields: the form's
' controls and components, and private or public working values kept for the form's lifetime. The
' controls are declared WithEvents so that event handlers in other parts of the partial class can
' bind to them with Handles clauses. None of the fields is given a value here.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared as the IContainer interface, so it can group the form's non-visual components and
    ''' dispose them together through that one reference.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets handlers in other parts of the class attach through Handles clauses.
    ''' Assigning a new instance to one of these fields moves those handlers from the old control to
    ''' the new one.
    ''' </summary>
    Friend WithEvents Label60 As Label
    Friend WithEvents Label85 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label93 As Label
    Friend WithEvents Label92 As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents ToolTip2 As ToolTip
    Friend WithEvents Label16 As Label
    Friend WithEvents TxtPesoBruto As TextBox
    Friend WithEvents TxtVolumes As TextBox
    Friend WithEvents Label23 As Label
    ''' <summary>
    ''' SerialPort raises DataReceived on a thread-pool thread rather than the UI thread. Any
    ''' handler for it that touches the form's controls must marshal back through Invoke or
    ''' BeginInvoke.
    ''' </summary>
    Friend WithEvents SerialPort1 As IO.Ports.SerialPort
    Friend WithEvents MenuContextoPedidos As ContextMenuStrip
    Friend WithEvents ExcluirItem As ToolStripMenuItem
    Friend WithEvents FaturarItem As ToolStripMenuItem
    Friend WithEvents Button2 As Button
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ProcurarPedidos As ToolStripButton
    Friend WithEvents IncluirVolumes As ToolStripButton
    Friend WithEvents ExcluirVolumes As ToolStripButton
    Friend WithEvents ComboVolume As ToolStripComboBox
    Friend WithEvents BtnCalcularFrete As ToolStripButton
    Friend WithEvents FaturarTodos As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents Sair As ToolStripButton
    Friend WithEvents AbrirKitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents configuração As ToolStripButton
    Friend WithEvents Relatórios As ToolStripButton
    Friend WithEvents Label24 As Label
    Friend WithEvents TxtCustoPedido As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents TxtCubagem As TextBox
    Friend WithEvents balança As ToolStripButton
    Friend WithEvents TxtPeso As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents ComboFormaPag As ComboBox
    ''' <summary>
    ''' PrintPage is raised once per page. Setting e.HasMorePages to True in the handler is what
    ''' requests another page.
    ''' </summary>
    Friend WithEvents PrintDocument1 As Drawing.Printing.PrintDocument
    Friend WithEvents lblIcmsST As Label
    Friend WithEvents txtIcmsST As Label
    Friend WithEvents lblICMSSTTotal As Label
    Friend WithEvents txtTotalComImposto As Label
    Friend WithEvents PedidosMac As ToolStripButton
    Friend WithEvents Latam As ToolStripButton
    Friend WithEvents Label29 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label32 As Label
    Friend WithEvents TxtOrdemDeCompra As TextBox
    Friend WithEvents ImportarExcel As ToolStripButton
    Friend WithEvents NovoPedido As ToolStripButton
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents txtOS As TextBox
    Friend WithEvents Label33 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Recuperar As ToolStripButton
    Friend WithEvents Ofd1 As OpenFileDialog
    Friend WithEvents Label36 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents TxtComprador As TextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents TxtOCDepartamento As TextBox
    Friend WithEvents CheckImpresso As CheckBox
    Friend WithEvents Status As ToolStripButton

    ''' <summary>
    ''' These fields have no initializers. Until assigned, the Decimal and Integer fields read 0,
    ''' the Strings read Nothing and the Booleans read False, so any code that reads them first must
    ''' handle those defaults.
    ''' </summary>
    Private CodigoEmpresa As String
    Private OlogGarmevio As BLL.Log
    Private LogGarmevio As Model.Log
    Private ws_preço As Decimal
    Private ws_valor As Decimal
    Private ws_qte As Decimal
    Private Tabela As String
    Private ws_pesototal As Decimal
    Private total As Decimal
    ''' <summary>
    ''' Unlike locals, fields keep their values between separate event calls, such as successive
    ''' PrintPage events. They are Public, so code outside the class can also read and change them.
    ''' </summary>
    Public LinhaAtual As Integer
    Public LinhasPorPagina As Integer
    Private strImpressao As String
    Private StatusAtual As Integer
    Private NovoStatus As Integer
    Private ContaItensDoPedido As Integer
    Private ContaItens As Integer
    Private espaço1 As Integer
    Private espaço2 As Integer
    Private espaço3 As Integer
    Private espaço4 As Integer
    Private ws_impresso As String
    Private ws_linha As String
    Private TotalPedido As Decimal
    Private totalQte As Decimal
    Private TipoPedido As String
    ''' <summary>
    ''' These Public fields can be set by any caller holding a reference to the form, so their
    ''' values are not controlled by this class alone.
    ''' </summary>
    Public ws_totitem As Decimal
    Public Agrupamento As Boolean
    Public Ocorrências As String
    Private ValidaDesconto As Boolean
    Public nPedido As String
    Public CodBarras As String
End Class
