' Stands in for Root.Reports (Report.NET, reports.dll), which frmTelaPedidos.ImprimindoCupomPedidoA4
' uses to write the A4 order as a PDF. Only the members that code calls; the PDF is written through
' PDFsharp. Measures are in millimetres (the ...MM members) and the page is A4 with its origin at
' the top left, as in Report.NET. Fonts are DejaVu (Debian package fonts-dejavu-core).
Imports System.Collections.Generic
Imports System.Drawing
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace Global.Root.Reports

    Public Class Report
        Friend ReadOnly Paginas As New List(Of Page)

        Shared Sub New()
            GlobalFontSettings.FontResolver = New ResolvedorDeFontes
        End Sub

        Public Sub New(formatter As PdfFormatter)
        End Sub

        Public Sub Save(sFileName As String)
            Using documento As New PdfDocument
                For Each pagina As Page In Paginas
                    Dim folha As PdfPage = documento.AddPage()
                    folha.Size = PageSize.A4
                    Using gfx As XGraphics = XGraphics.FromPdfPage(folha)
                        For Each item As Colocado In pagina.StaticContainer.Itens
                            item.Objeto.Desenhar(gfx, MM(item.X), MM(item.Y), item.AlinhaH, item.AlinhaV)
                        Next
                    End Using
                Next
                documento.Save(sFileName)
            End Using
        End Sub

        Friend Shared Function MM(valor As Double) As Double
            Return XUnit.FromMillimeter(valor).Point
        End Function
    End Class

    Public Class PdfFormatter
    End Class

    ''' <summary>A page of the report; it is added to the report when created.</summary>
    Public Class Page
        Public ReadOnly Property StaticContainer As New StaticContainer

        Public Sub New(report As Report)
            report.Paginas.Add(Me)
        End Sub

        ' L/C/R: the point is the object's left, centre or right; T/B: its top or its bottom
        ' (the baseline for a string).
        Public Sub AddLT_MM(rX As Double, rY As Double, repObj As RepObj)
            StaticContainer.Colocar(rX, rY, 0, 0, repObj)
        End Sub

        Public Sub AddRT_MM(rX As Double, rY As Double, repObj As RepObj)
            StaticContainer.Colocar(rX, rY, 1, 0, repObj)
        End Sub

        Public Sub AddCB_MM(rX As Double, rY As Double, repObj As RepObj)
            StaticContainer.Colocar(rX, rY, 0.5, 1, repObj)
        End Sub

        ''' <summary>Centred across the page width.</summary>
        Public Sub AddCB_MM(rY As Double, repObj As RepObj)
            StaticContainer.Colocar(210 / 2, rY, 0.5, 1, repObj)
        End Sub
    End Class

    Public Class StaticContainer
        Friend ReadOnly Itens As New List(Of Colocado)

        Public Sub AddRightMM(rX As Double, rY As Double, repObj As RepObj)
            Colocar(rX, rY, 1, 1, repObj)
        End Sub

        Friend Sub Colocar(rX As Double, rY As Double, alinhaH As Double, alinhaV As Double, repObj As RepObj)
            Itens.Add(New Colocado With {.X = rX, .Y = rY, .AlinhaH = alinhaH, .AlinhaV = alinhaV, .Objeto = repObj})
        End Sub
    End Class

    Friend Class Colocado
        Public X, Y, AlinhaH, AlinhaV As Double
        Public Objeto As RepObj
    End Class

    Public MustInherit Class RepObj
        ''' <summary>Draws the object with the point (x, y), in points, at its alignment.</summary>
        Friend MustOverride Sub Desenhar(gfx As XGraphics, x As Double, y As Double, alinhaH As Double, alinhaV As Double)
    End Class

    Public Class FontDef
        Friend ReadOnly Familia As String

        Public Enum StandardFont
            TimesRoman
        End Enum

        Public Sub New(report As Report, sFontName As String)
            Familia = sFontName
        End Sub

        Public Sub New(report As Report, standardFont As StandardFont)
            Familia = "Times New Roman"
        End Sub
    End Class

    Public Class FontPropMM
        Friend ReadOnly Fonte As FontDef
        Friend ReadOnly TamanhoMM As Double
        Public Property bBold As Boolean

        Public Sub New(fontDef As FontDef, rSizeMM As Double)
            Fonte = fontDef
            TamanhoMM = rSizeMM
        End Sub
    End Class

    Public Class PenPropMM
        Friend ReadOnly Caneta As XPen

        Public Sub New(report As Report, rWidthMM As Double, color As Color)
            Caneta = New XPen(XColor.FromArgb(color.ToArgb()), Report.MM(rWidthMM))
        End Sub
    End Class

    Public Class RepString
        Inherits RepObj
        Private ReadOnly Fonte As FontPropMM
        Private ReadOnly Texto As String

        Public Sub New(fontProp As FontPropMM, sText As String)
            Fonte = fontProp
            Texto = sText
        End Sub

        Friend Overrides Sub Desenhar(gfx As XGraphics, x As Double, y As Double, alinhaH As Double, alinhaV As Double)
            Dim fonte As New XFont(Me.Fonte.Fonte.Familia, Report.MM(Me.Fonte.TamanhoMM), If(Me.Fonte.bBold, XFontStyleEx.Bold, XFontStyleEx.Regular))
            Dim esquerda As Double = x - alinhaH * gfx.MeasureString(Texto, fonte).Width
            gfx.DrawString(Texto, fonte, XBrushes.Black, esquerda, y, If(alinhaV = 0, XStringFormats.TopLeft, XStringFormats.BaseLineLeft))
        End Sub
    End Class

    ''' <summary>A line from the placing point by (rDeltaX, rDeltaY) millimetres.</summary>
    Public Class RepLineMM
        Inherits RepObj
        Private ReadOnly Caneta As PenPropMM
        Private ReadOnly DX, DY As Double

        Public Sub New(penProp As PenPropMM, rDeltaX As Double, rDeltaY As Double)
            Caneta = penProp
            DX = Report.MM(rDeltaX)
            DY = Report.MM(rDeltaY)
        End Sub

        Friend Overrides Sub Desenhar(gfx As XGraphics, x As Double, y As Double, alinhaH As Double, alinhaV As Double)
            Dim x0 As Double = x - alinhaH * DX, y0 As Double = y - alinhaV * DY
            gfx.DrawLine(Caneta.Caneta, x0, y0, x0 + DX, y0 + DY)
        End Sub
    End Class

    Public Class RepImageMM
        Inherits RepObj
        Private ReadOnly Arquivo As String
        Private ReadOnly Largura, Altura As Double

        Public Sub New(sFileName As String, rWidthMM As Double, rHeightMM As Double)
            Arquivo = sFileName
            Largura = Report.MM(rWidthMM)
            Altura = Report.MM(rHeightMM)
        End Sub

        Friend Overrides Sub Desenhar(gfx As XGraphics, x As Double, y As Double, alinhaH As Double, alinhaV As Double)
            Using imagem As XImage = XImage.FromFile(Arquivo)
                gfx.DrawImage(imagem, x - alinhaH * Largura, y - alinhaV * Altura, Largura, Altura)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' PDFsharp finds no fonts by itself on Linux: the Arial of the code is drawn with DejaVu Sans
    ''' and Times with DejaVu Serif, from the files of fonts-dejavu-core.
    ''' </summary>
    Friend Class ResolvedorDeFontes
        Implements IFontResolver

        Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Dim face As String = If(familyName.StartsWith("Times"), "DejaVuSerif", "DejaVuSans")
            Return New FontResolverInfo(face & If(bold, "-Bold", ""))
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            Return Global.System.IO.File.ReadAllBytes("/usr/share/fonts/truetype/dejavu/" & faceName & ".ttf")
        End Function
    End Class

End Namespace
