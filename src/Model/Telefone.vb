Namespace Model

    ''' <summary>
    ''' One phone of a customer, from the telefones table.
    ''' </summary>
    Public Class Telefone

        Public Property CodCli As String
        Public Property Codigo As String
        Public Property Telefone As String
        Public Property Contato As String

    End Class

End Namespace
