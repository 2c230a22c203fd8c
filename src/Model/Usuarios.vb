Namespace Model

    ''' <summary>
    ''' One user of the usuario table.
    ''' </summary>
    Public Class Usuarios

        Public Property idUsuario As Integer
        Public Property Usuario As String
        Public Property Senha As String
        Public Property Ativo As Boolean
        Public Property Tipo As String
        Public Property Bloqueado As Boolean
        Public Property Data As Date

    End Class

End Namespace
