Namespace Model

    ''' <summary>
    ''' One address of a customer, from the Enderecos table.
    ''' </summary>
    Public Class Endereços

        ''' <summary>
        ''' Every field here is a String, Numero and CEP included.
        ''' </summary>
        Public Property Bairro As String
        Public Property CEP As String
        Public Property Cidade As String
        ''' <summary>
        ''' String, while Clientes.CodigoCliente is a Long, so matching the two needs a conversion.
        ''' </summary>
        Public Property CodCli As String
        Public Property Codigo As String
        Public Property CodMunicípio As String
        Public Property Complemento As String
        Public Property Descricao As String
        Public Property Estado As String
        Public Property Numero As String
        Public Property Rua As String

    End Class

End Namespace
