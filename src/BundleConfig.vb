Imports System.Web
Imports System.Web.Optimization
Imports System.Web.UI
Public Class BundleConfig
    ' Cómo agrupar varios archivos para obtener acceso más rápido
    ' para obtener más información.
    Public Shared Sub RegisterBundles(bundles As BundleCollection)
        ' The "jquery" name must be mapped before any ScriptManager on a page asks for it, so
        ' this runs ahead of the bundles.
        RegisterJQueryScriptManager()

        ' Each bundle is requested by its virtual path, so renaming one means changing every
        ' page that renders it.
        bundles.Add(New ScriptBundle("~/bundles/WebFormsJs").Include(
                            New String() {"~/Scripts/WebForms/WebForms.js",
                            "~/Scripts/WebForms/WebUIValidation.js",
                            "~/Scripts/WebForms/MenuStandards.js",
                            "~/Scripts/WebForms/Focus.js",
                            "~/Scripts/WebForms/GridView.js",
                            "~/Scripts/WebForms/DetailsView.js",
                            "~/Scripts/WebForms/TreeView.js",
                            "~/Scripts/WebForms/WebParts.js"}))

        ' MSAJAX incluye el lenguaje JavaScript, la biblioteca de Sys, la funcionalidad de compilación en ScriptManager y Ajax remoto con WebForms.
        ' Los archivos individuales se ofrecen para que se incluyan solo lo que necesite.
        ' Quítelos si no necesita MSAJAX y continúe utilizando las bibliotecas principales descritas anteriormente.
        bundles.Add(New ScriptBundle("~/bundles/MsAjaxJs").Include(
                            "~/Scripts/WebForms/MsAjax/MicrosoftAjax.js",
                            "~/Scripts/WebForms/MsAjax/MicrosoftAjaxApplicationServices.js",
                            "~/Scripts/WebForms/MsAjax/MicrosoftAjaxTimer.js",
                            "~/Scripts/WebForms/MsAjax/MicrosoftAjaxWebForms.js"))

        ' Use el proceso de desarrollo en Modernizr para modificar el lenguaje JavaScript según sea necesario. Probablemente solo
        ' use los detectores que necesite.
        bundles.Add(New ScriptBundle("~/bundles/modernizr").Include(
                    "~/Scripts/modernizr-*"))
    End Sub

    Public Shared Sub RegisterJQueryScriptManager()
        Dim jQueryScriptResource As New System.Web.UI.ScriptResourceDefinition()
        ' Path and DebugPath are chosen by the debug setting; the CDN paths are used only when
        ' the ScriptManager has its CDN option on.
        With jQueryScriptResource
            .Path = "~/scripts/jquery-3.7.0.min.js"
            .DebugPath = "~/scripts/jquery-3.7.0.js"
            .CdnPath = "http://ajax.aspnetcdn.com/ajax/jQuery/jquery-3.7.0.min.js"
            .CdnDebugPath = "http://ajax.aspnetcdn.com/ajax/jQuery/jquery-3.7.0.js"
        End With
        ' Script references named "jquery" resolve to these files.
        ScriptManager.ScriptResourceMapping.AddDefinition("jquery", jQueryScriptResource)


    End Sub
End Class
