Namespace Model

    ''' <summary>
    ''' One company of the Empresa table in empresa.mdb.
    ''' </summary>
    Public Class Empresa

        ''' <summary>
        ''' Integer code; Fantasia and RazaoSocial are both kept as separate strings.
        ''' </summary>
        Public Property Código As Integer
        Public Property RazaoSocial As String
        Public Property Fantasia As String
        Public Property Endereço As String
        Public Property Numero As String
        Public Property Bairro As String
        Public Property Cidade As String
        Public Property Estado As String
        Public Property Cep As String
        Public Property Fone As String
        Public Property TipoBcoDados As String
        Public Property BancoDeDados As String
        Public Property Usuario As String
        Public Property Senha As String
        Public Property NomeDoBanco As String
        Public Property Servidor As String
        ''' <summary>
        ''' Typed Object, so it can hold any value, DBNull included, and callers must check its type
        ''' before using it.
        ''' </summary>
        Public Property EndEntrega As Object
        Public Property b As String

    End Class

End Namespace
