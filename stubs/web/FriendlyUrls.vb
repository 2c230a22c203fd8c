' Stands in for Microsoft.AspNet.FriendlyUrls (not served on NuGet): routes.EnableFriendlyUrls(settings)
' serves an address without extension, such as /Default, with its page Default.aspx. Addresses ending in
' .aspx are served as they are: the stand-in never redirects, which is what RedirectMode.Off asks for.
Imports System.Runtime.CompilerServices
Imports System.Web
Imports System.Web.Hosting
Imports System.Web.Routing

Namespace Global.Microsoft.AspNet.FriendlyUrls

    Public Enum RedirectMode
        Off
    End Enum

    Public Class FriendlyUrlSettings
        Public Property AutoRedirectMode As RedirectMode
    End Class

    Public Module RouteCollectionExtensions
        <Extension>
        Public Sub EnableFriendlyUrls(routes As RouteCollection, settings As FriendlyUrlSettings)
            routes.Add(New FriendlyUrlRoute)
        End Sub
    End Module

    Friend Class FriendlyUrlRoute
        Inherits RouteBase

        Public Overrides Function GetRouteData(httpContext As HttpContextBase) As RouteData
            Dim pagina = httpContext.Request.AppRelativeCurrentExecutionFilePath & ".aspx"
            If Not HostingEnvironment.VirtualPathProvider.FileExists(pagina) Then Return Nothing
            Return New RouteData(Me, New PageRouteHandler(pagina))
        End Function

        Public Overrides Function GetVirtualPath(requestContext As RequestContext, values As RouteValueDictionary) As VirtualPathData
            Return Nothing
        End Function
    End Class

End Namespace
