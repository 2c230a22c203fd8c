Namespace Model

    ''' <summary>
    ''' One row of the pedidos table: the order header (lançamento 0) or one of its items (1..n).
    ''' </summary>
    Public Class Pedidos

        ''' <summary>
        ''' Model.WPedidos inherits this class, so a property added here also appears on every
        ''' web-order row that DAO.WPedidos builds through Pedidos.AtualizaCampos.
        ''' </summary>
        Public Property número As Double
        Public Property lançamento As Integer
        Public Property produto As String
        ''' <summary>
        ''' Long, like Clientes.CodigoCliente; vendedor is an Integer, like Vendedores.Código.
        ''' </summary>
        Public Property cliente As Long
        Public Property vendedor As Integer
        ''' <summary>
        ''' Quantities, prices, discounts and cost are Decimal, so line totals avoid floating-point
        ''' rounding.
        ''' </summary>
        Public Property qte As Decimal
        Public Property valor As Decimal
        Public Property desconto As Decimal
        Public Property custo As Decimal
        Public Property data As Date
        ''' <summary>
        ''' hora is text, kept apart from the Date in data.
        ''' </summary>
        Public Property hora As String
        Public Property Pagto As Integer
        Public Property Operação As Integer
        Public Property status As String
        Public Property nome As String
        Public Property Transporte As Integer
        Public Property Condição As Integer
        Public Property obs As String
        Public Property SeuPedido As String
        Public Property flag As String
        Public Property PerIcms As Decimal
        Public Property ValIcms As Decimal
        Public Property PerIpi As Decimal
        Public Property ValIpi As Decimal
        Public Property tabela As String
        Public Property Representante As Integer
        Public Property TipoPedido As String
        Public Property StatusPedido As String
        Public Property NumNota As String
        Public Property NotaFiscal As String
        Public Property Volume As String
        Public Property Descrição As String
        Public Property Descrição2 As String
        ''' <summary>
        ''' Faturado and Impresso are Integer counters or flags, not Boolean.
        ''' </summary>
        Public Property Faturado As Integer
        Public Property Impresso As Integer

    End Class

End Namespace
