' Stands in for Microsoft.Office.Interop.Excel (Excel through COM, not here): only the members that
' frmProcurarPedido's exports call. The workbook is a real .xlsx written through EPPlus (NuGet
' EPPlus 4.5.3.3) when the code saves it. A new workbook has one sheet named "Plan1", as in the
' Portuguese Excel. Values are kept as the code gives them (a text stays a text).
Imports System.Collections.Generic
Imports OfficeOpenXml
Imports OfficeOpenXml.Style

Namespace Global.Microsoft.Office.Interop.Excel

    Public Enum XlHAlign
        xlHAlignCenter = -4108
        xlHAlignRight = -4152
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum

    Public Enum XlBorderWeight
        xlThin = 2
    End Enum

    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
    End Enum

    Public Class Application
        ''' <summary>The instances started and not ended (in Windows, an Excel process each).</summary>
        Friend Shared ReadOnly EmExecução As New List(Of Application)

        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks

        Public Sub New()
            EmExecução.Add(Me)
        End Sub

        ''' <summary>
        ''' Ends Excel. With a workbook still open and not saved, Excel first asks whether to save it,
        ''' in a window nobody sees when Excel is hidden, and goes on running.
        ''' </summary>
        Public Sub Quit()
            If Workbooks.Abertas.Exists(Function(pasta) Not pasta.Salva) Then Return
            For Each pasta As Workbook In Workbooks.Abertas.ToArray()
                pasta.Close()
            Next
            EmExecução.Remove(Me)
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Abertas As New List(Of Workbook)

        Public Function Add() As Workbook
            Dim pasta As New Workbook(Me)
            Abertas.Add(pasta)
            Return pasta
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly Pacote As New ExcelPackage
        Private ReadOnly Lista As Workbooks

        Friend Sub New(lista As Workbooks)
            Me.Lista = lista
            Pacote.Workbook.Worksheets.Add("Plan1")
        End Sub

        ''' <summary>A sheet by its number (from 1) or its name.</summary>
        Public ReadOnly Property Sheets(Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then Return New Worksheet(Pacote.Workbook.Worksheets(CStr(Index)))
                Return New Worksheet(Pacote.Workbook.Worksheets(CInt(Index)))
            End Get
        End Property

        Public Sub SaveAs(Filename As String, Optional FileFormat As Object = Nothing, Optional Password As Object = Nothing,
                          Optional WriteResPassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing,
                          Optional CreateBackup As Object = Nothing, Optional AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlNoChange)
            Pacote.SaveAs(New IO.FileInfo(Filename))
            Salva = True
        End Sub

        ''' <summary>Saved since it was made (SaveAs).</summary>
        Friend Salva As Boolean

        ''' <summary>False as SaveChanges closes it unsaved, with no question.</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
            Pacote.Dispose()
            Lista.Abertas.Remove(Me)
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly Folha As ExcelWorksheet

        Friend Sub New(folha As ExcelWorksheet)
            Me.Folha = folha
        End Sub

        Public Property Name As String
            Get
                Return Folha.Name
            End Get
            Set(value As String)
                Folha.Name = value
            End Set
        End Property

        ''' <summary>Cells by address: "A1", "C5:J5".</summary>
        Public ReadOnly Property Range(Cell1 As String) As Range
            Get
                Return New Range(Folha, Cell1)
            End Get
        End Property

        Public ReadOnly Property Rows(Row As Integer) As Range
            Get
                Return New Range(Folha, Row & ":" & Row)
            End Get
        End Property

        ''' <summary>Whole columns: "A:J".</summary>
        Public ReadOnly Property Columns(Cols As String) As Range
            Get
                Return New Range(Folha, Cols)
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly Folha As ExcelWorksheet
        Private ReadOnly Celulas As ExcelRange

        Friend Sub New(folha As ExcelWorksheet, endereço As String)
            Me.Folha = folha
            Celulas = folha.Cells(endereço)
        End Sub

        Public Property Value As Object
            Get
                Return Celulas.Value
            End Get
            Set(value As Object)
                Celulas.Value = value
                ' Excel shows a date it is given as a date.
                If TypeOf value Is Date Then Celulas.Style.Numberformat.Format = "dd/mm/yyyy"
            End Set
        End Property

        Public WriteOnly Property HorizontalAlignment As XlHAlign
            Set(value As XlHAlign)
                Celulas.Style.HorizontalAlignment = If(value = XlHAlign.xlHAlignCenter, ExcelHorizontalAlignment.Center, ExcelHorizontalAlignment.Right)
            End Set
        End Property

        ''' <summary>The code passes xlHAlignCenter, the same number (-4108) as Excel's xlVAlignCenter.</summary>
        Public WriteOnly Property VerticalAlignment As XlHAlign
            Set(value As XlHAlign)
                Celulas.Style.VerticalAlignment = ExcelVerticalAlignment.Center
            End Set
        End Property

        Public WriteOnly Property RowHeight As Double
            Set(value As Double)
                For linha As Integer = Celulas.Start.Row To Celulas.End.Row
                    Folha.Row(linha).Height = value
                Next
            End Set
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Celulas)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Celulas)
            End Get
        End Property

        Public Sub Merge()
            Celulas.Merge = True
        End Sub

        Public Sub AutoFit()
            Celulas.AutoFitColumns()
        End Sub
    End Class

    ''' <summary>The edges of every cell of the range; a continuous thin line is the only one the code draws.</summary>
    Public Class Borders
        Private ReadOnly Celulas As ExcelRange

        Friend Sub New(celulas As ExcelRange)
            Me.Celulas = celulas
        End Sub

        Public WriteOnly Property LineStyle As XlLineStyle
            Set(value As XlLineStyle)
                Fina()
            End Set
        End Property

        Public WriteOnly Property Weight As XlBorderWeight
            Set(value As XlBorderWeight)
                Fina()
            End Set
        End Property

        Private Sub Fina()
            With Celulas.Style.Border
                .Top.Style = ExcelBorderStyle.Thin
                .Bottom.Style = ExcelBorderStyle.Thin
                .Left.Style = ExcelBorderStyle.Thin
                .Right.Style = ExcelBorderStyle.Thin
            End With
        End Sub
    End Class

    Public Class Interior
        Private ReadOnly Celulas As ExcelRange

        Friend Sub New(celulas As ExcelRange)
            Me.Celulas = celulas
        End Sub

        ''' <summary>An OLE colour, as RGB() gives it.</summary>
        Public WriteOnly Property Color As Long
            Set(value As Long)
                Celulas.Style.Fill.PatternType = ExcelFillStyle.Solid
                Celulas.Style.Fill.BackgroundColor.SetColor(Global.System.Drawing.ColorTranslator.FromOle(CInt(value)))
            End Set
        End Property
    End Class

End Namespace
