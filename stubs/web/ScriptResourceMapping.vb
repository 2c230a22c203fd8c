' Stands in for ScriptManager.ScriptResourceMapping and ScriptResourceDefinition of System.Web.Extensions:
' the reference assemblies have them, Mono's runtime does not (BundleConfig.vb would fail at run time).
' The mapping keeps each definition under its name; no ScriptManager on Mono reads it.
Namespace Global.System.Web.UI

    Public Class ScriptManager
        Public Shared ReadOnly Property ScriptResourceMapping As New ScriptResourceMapping
    End Class

    Public Class ScriptResourceMapping
        Private ReadOnly Definicoes As New Dictionary(Of String, ScriptResourceDefinition)

        Public Sub AddDefinition(name As String, definition As ScriptResourceDefinition)
            Definicoes(name) = definition
        End Sub
    End Class

    Public Class ScriptResourceDefinition
        Public Property Path As String
        Public Property DebugPath As String
        Public Property CdnPath As String
        Public Property CdnDebugPath As String
    End Class

End Namespace
