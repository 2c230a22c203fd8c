Imports System
Imports System.Web.UI

Public Partial Class Site_Mobile
    Inherits MasterPage

    ''' <summary>
    ''' The Load handler is empty, so this mobile master adds no per-request work.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

    End Sub

End Class
