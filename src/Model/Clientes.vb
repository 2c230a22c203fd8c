Namespace Model

    ''' <summary>
    ''' One customer of the clientes table.
    ''' </summary>
    Public Class Clientes

        ''' <summary>
        ''' Long, the same type as Orçamentos.Cliente and Pedidos.cliente.
        ''' </summary>
        Public Property CodigoCliente As Long
        Public Property RazaoSocial As String
        Public Property Alteração As Date
        Public Property Cadastro As Date
        Public Property anotações As String
        Public Property CgcCpf As String
        Public Property classificação As String
        Public Property correspondência As String
        Public Property Email As String
        Public Property emailNfe As String
        ''' <summary>
        ''' A flag; BloquearFrete is the other Boolean of the class.
        ''' </summary>
        Public Property ipisuspenso As Boolean
        ''' <summary>
        ''' Held as text, so any arithmetic on it needs a numeric conversion first.
        ''' </summary>
        Public Property LimiteCredito As String
        ''' <summary>
        ''' Every Date property defaults to Date.MinValue when it is never set.
        ''' </summary>
        Public Property nascto As Date
        Public Property Pessoa As String
        Public Property profissão As Integer
        Public Property Regiao As Integer
        Public Property Representante As Integer
        Public Property Rg_inscr As String
        Public Property seguimento As String
        Public Property sexo As String
        Public Property Situação As String
        Public Property Sobrenome As String
        Public Property suframa As String
        Public Property UltCompra As Date
        Public Property BloquearFrete As Boolean

    End Class

End Namespace
