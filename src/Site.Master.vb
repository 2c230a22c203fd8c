Imports System.Web.UI

Public Class SiteMaster
    Inherits MasterPage

    ''' <summary>
    ''' The Load handler is empty, so the master adds no per-request work.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

    End Sub

End Class
