' Stands in for Microsoft.VisualBasic.Compatibility (the VB6 compatibility library, not on Mono):
' only VB6.Format, which the code calls as VB6.Format(valor, "###,##0.00"). Its Support module
' hands on to Strings.Format, in the current culture.
Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    <HideModuleName>
    Public Module Support

        Public Function Format(Expression As Object, Optional Style As String = "") As String
            Return Global.Microsoft.VisualBasic.Strings.Format(Expression, Style)
        End Function

    End Module

End Namespace
