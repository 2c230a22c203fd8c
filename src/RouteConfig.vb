' Registers friendly URL routing so pages resolve without their extension, with automatic
' redirects to extensionless URLs turned off.
Imports Microsoft.AspNet.FriendlyUrls
Imports System.Web.Routing

Public Module RouteConfig
    Public Sub RegisterRoutes(ByVal routes As RouteCollection)
        Dim settings As FriendlyUrlSettings = New FriendlyUrlSettings()
        settings.AutoRedirectMode = RedirectMode.Off
        routes.EnableFriendlyUrls(settings)
    End Sub
End Module
