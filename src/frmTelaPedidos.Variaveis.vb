Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    ''' VARIAVEIS DOS RECEBIMENTOS 
    Public ORecebimento As New Pedidos.BLL.Recebimento
    Public Recebimento As New Pedidos.Model.Recebimento
    Public ListaRecebimento As New List(Of Pedidos.Model.Recebimento) ''' cadastro 

    Public EMpresas As New Pedidos.Model.Empresa 'classe de empresas para o combo box

    ''' VARIAVEIS DOS PEDIDOS 
    Private Opedidos As New Pedidos.BLL.Pedidos
    Private ListadePedidos As New List(Of Pedidos.Model.Pedidos)
    ''' VARIAVEIS DA retirada
    Private ORetira As New Pedidos.BLL.Retira
    Private ListaDeRetira As New List(Of Pedidos.Model.Retira)
    ''' VARIAVEL DO ORçamento itens 
    Private OOrça_Itens As New Pedidos.BLL.Orça_Itens
    Private ListaOrçaItens As New List(Of Pedidos.Model.Orça_Itens)

    ''' VARIAVEL DO ORCAMENTO  

    Private OOrçamento As New Pedidos.BLL.Orçamentos
    Private ListaOrçamento As New Pedidos.Model.Orçamentos
    ''' VARIAVEL DO CADASTRO WEB DE PEDIDOS(LISTA WEB )  
    Private OWpedidos As New Pedidos.BLL.WPedidos
    Private WListadePedidos As New List(Of Pedidos.Model.WPedidos)

    ''' VARIAVEIS DOS CLIENTES 
    Public OClientes As New Pedidos.BLL.Clientes
    Public Clientes As New Pedidos.Model.Clientes


    ''' VARIAVEIS DO ENDEREÇO DO CLIENTE 
    Public OEndereço As New Pedidos.BLL.Endereços
    Public Endereço As New Pedidos.Model.Endereços


    Public OProdutos As New Pedidos.BLL.Produtos
    Public Produtos As New Pedidos.Model.Produtos

    ''' VARIAVEIS PARA O PRODUTO GENERICO 
    Public OProd As New Pedidos.BLL.Produtos
    Public Prod As New Pedidos.Model.Produtos

    ''' VARIAVEIS PARA O TELEFON

    Private Otelefone As New Pedidos.BLL.Telefone
    Private Telefones As New Pedidos.Model.Telefone


    ''' VARIAVEIS PARA O emrpesa
    Public OEmpresas As New Pedidos.BLL.Empresa
    Public Empresa As New Pedidos.Model.Empresa


    ''' VARIAVEIS PARA O região 
    Private ORegião As New Pedidos.BLL.Região
    Private Região As New Pedidos.Model.Região


    ''' VARIAVEIS PARA O statusDoPedido 
    Private OStatusDoPedido As New Pedidos.BLL.StatusPedido
    Private StatusDoPedido As New Pedidos.Model.StatusPedido


    ' ''' VARIAVEIS PARA OS ESTADOS 
    Private Oestados As New Pedidos.BLL.Estados
    Private Estados As New Pedidos.Model.Estados

    ''' VARIAVEIS PARA OS endereços 
    Private Oendereços As New Pedidos.BLL.Endereços
    Private Endereços As New Pedidos.Model.Endereços

    ''' VARIAVEIS PARA OS vendedores
    Private OVendedores As New Pedidos.BLL.vendedores
    Private Vendedores As New Pedidos.Model.Vendedores

    Private OlogWalleg As New Pedidos.BLL.Log
    Private LogWalleg As New Pedidos.Model.Log

    ''VARIAVEIS CAIXA 
    Private oCaixa As New Pedidos.BLL.Caixa
    Private Caixa As New List(Of Pedidos.Model.Caixa)

    ' ''' VARIAVEIS PARA O TOTAL DA CUBAGEM
    Dim totalCubagem As Decimal = 0
    Dim TotalDesconto As Decimal = 0

    ''' <summary>
    ''' The preview dialog and pd are created along with the form and live as long as it does.
    ''' </summary>
    Dim printPreview As New PrintPreviewDialog
    Dim pd As New PrintDocument

#Region "VARIAVEIS DE IMPRESSAO"

    Public ws_hifem As String = "---------------------------------------------------------------------------------------------------------------------------" ''varivel da função imprimir 

    ''' <summary>
    ''' Shorter separator line than ws_hifem, for printed lines that need a narrower rule.
    ''' </summary>
    Public ws_hifem_Reduzido As String = "----------------------------------------------------------------------------------------------------------------------" ''varivel da função imprimir 
#End Region
#Region " Impressão_janelinhas"

    ''' <summary>
    ''' Starts empty and holds the selected orders as strings.
    ''' </summary>
    Dim ListaDePedidosSelecionados As New List(Of String)
#End Region

    ''' <summary>
    ''' InitializeComponent must run first, because the designer controls do not exist until it has
    ''' been called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are disposed only when disposing is True, so a finalizer call never
            ' touches other managed objects.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally so the base form is disposed even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

 End Class
