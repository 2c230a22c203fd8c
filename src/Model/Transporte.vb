Namespace Model

    ''' <summary>
    ''' One carrier of the transportadora table.
    ''' </summary>
    Public Class Transporte

        ''' <summary>
        ''' Código, Empresa, Fantasia, Cidade, Estado, Fone1, Contato and Situação match the columns
        ''' that FrmTransporte and frmProcuraTransportadora select from transportadora.
        ''' </summary>
        Public Property Código As Integer
        Public Property Empresa As String
        Public Property Fantasia As String
        Public Property Endereço As String
        Public Property Cidade As String
        Public Property Bairro As String
        Public Property Estado As String
        Public Property Cep As String
        Public Property Cgc As String
        Public Property Inscrição As String
        Public Property Fone1 As String
        Public Property Ramal1 As String
        Public Property Fone2 As String
        Public Property Ramal2 As String
        Public Property Fax As String
        Public Property Contato As String
        Public Property Email As String
        Public Property Site As String
        ''' <summary>
        ''' Text, not Boolean, matching the situação column that FrmTransporte lists.
        ''' </summary>
        Public Property Situação As String
        Public Property Atividade As Integer

    End Class

End Namespace
