' Exports the order items behind the selected grid rows into a new Excel quotation workbook saved
' under the application folder. A click first calls VerificarCotação, which reads and advances the
' quotation counter in the status table and reports failure through ws_erro. Only then is a hidden
' Excel instance started. Each selected order's items and their products are looked up, and one
' sheet row is written per item, all tagged with the same quotation number, before the file is
' saved and opened.
Imports System.IO
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Math
Imports System.Net.Mail

Partial Public Class frmProcurarPedido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by VerificarCotação and written into column A and the file name; as a form field it
    ''' keeps its last value between clicks.
    ''' </summary>
    Dim NúmeroCotação As Double

    ''' <summary>
    ''' The selection is checked before VerificarCotação, so an empty selection does not advance the
    ''' counter.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If DataGridProcuraPed.SelectedRows.Count = 0 Then
            MsgBox("Selecionar linhas para gerar cotação.", vbInformation)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' The counter is read and advanced here, before any row is written, so every click uses a
        ' new quotation number even if the export stops later. Without a number nothing is written.
        VerificarCotação()
        ' VerificarCotação sets ws_erro to 0 after a successful update and to 1 on each failure it
        ' catches, so this test decides whether Excel is started at all.
        If ws_erro = "1" Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Each click starts its own hidden Excel instance, and every exit path below closes the
        ' workbook and calls Quit.
        Dim l_excel = New Microsoft.Office.Interop.Excel.Application
        l_excel.Visible = False
        Dim WB As Microsoft.Office.Interop.Excel.Workbook
        Dim WorkSheet As Microsoft.Office.Interop.Excel.Worksheet

        WB = l_excel.Workbooks.Add()
        ' The sheet is looked up by the name Plan1, so this depends on Excel giving a new
        ' workbook's sheet that name.
        WorkSheet = CType(WB.Sheets("Plan1"), Microsoft.Office.Interop.Excel.Worksheet)

        With WorkSheet
            'Celulas que terão as colunas nomeadas.
            .Range("A1").Value = "Quotation"
            .Range("B1").Value = "Items"
            .Range("C1").Value = "Ship Date"
            .Range("D1").Value = "Due Date"
            .Range("E1").Value = "Part Number"
            .Range("F1").Value = "Description"
            .Range("G1").Value = "Brand"
            .Range("H1").Value = "Package"
            .Range("I1").Value = "Packing"
            .Range("J1").Value = "Quantity"
            .Range("K1").Value = "Unit"
            .Range("L1").Value = "RMB"
            .Range("M1").Value = "USD"
            .Range("N1").Value = "Price US$"
            .Range("O1").Value = "Lead Time"
            .Range("P1").Value = "Sales Oerder"
            .Range("Q1").Value = "Client"
            .Range("R1").Value = "Salesperson"
            .Range("S1").Value = "Notes"
        End With

        ' Z is the last sheet row written: it starts at header row 1 and is raised before each
        ' item, so the first item lands on row 2 with item number Z - 1 = 1. Numbering runs on
        ' across orders: orders with 3 and 2 items fill rows 2 to 6 as items 1 to 5.
        Dim Z As Integer
        Z = 1
        Dim arquivo As String
        ' Rows are walked in grid order and filtered by Selected, so the sheet follows the grid's
        ' order, not the order of selection.
        For Each row As DataGridViewRow In DataGridProcuraPed.Rows
            If DataGridProcuraPed.Rows(row.Index).Selected = True Then
                Pedidos = Opedidos.ConsultarPedidoItens(DataGridProcuraPed.Rows(row.Index).Cells("pedido").Value)
                ' A missing order or product leaves the method before SaveAs, so no file is
                ' written for that click; Excel is ended first.
                If Pedidos Is Nothing Then
                    MsgBox("Pedido não localizado: " & DataGridProcuraPed.Rows(row.Index).Cells("pedido").Value, vbCritical)
                    WB.Close(False)
                    l_excel.Quit()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                For n = 1 To Pedidos.Count - 1

                    Produtos = OProdutos.ConsultarProdutoPorCódigo(Pedidos(n).produto)
                    If Produtos Is Nothing Then
                        MsgBox("Produto: " & Pedidos(n).produto & " não encontrado.", vbCritical)
                        WB.Close(False)
                        l_excel.Quit()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    Z = Z + 1

                    With WorkSheet
                        .Range("A" & Z).Value = NúmeroCotação
                        .Range("B" & Z).Value = Z - 1
                        .Range("C" & Z).Value = " "
                        .Range("D" & Z).Value = " "
                        .Range("E" & Z).Value = Produtos.estoque_referência
                        .Range("F" & Z).Value = Produtos.estoque_descrição
                        .Range("G" & Z).Value = Produtos.estoque_marca
                        .Range("H" & Z).Value = Produtos.estoque_linha
                        .Range("I" & Z).Value = Produtos.estoque_setor
                        .Range("J" & Z).Value = Pedidos(n).qte
                        .Range("K" & Z).Value = Produtos.estoque_unidade
                        .Range("L" & Z).Value = " "
                        .Range("M" & Z).Value = " "
                        .Range("N" & Z).Value = " "
                        .Range("O" & Z).Value = " "
                        .Range("P" & Z).Value = Pedidos(n).número
                        .Range("Q" & Z).Value = " "
                        .Range("R" & Z).Value = " "
                        .Range("S" & Z).Value = Produtos.composição

                    End With
                Next
            End If
        Next

        'Renomeando o arquivo a ser salvo ou salvando numa pasta específica no Windows.
        If Not Directory.Exists(App_Path() & "arquivos") Then
            Directory.CreateDirectory(App_Path() & "arquivos")
        End If

        ' The cotação subfolder is needed only when VersaoExcel is blank, but it is created in
        ' every case.
        If Not Directory.Exists(App_Path() & "arquivos\cotação") Then
            Directory.CreateDirectory(App_Path() & "arquivos\cotação")
        End If
        Try
            ' A blank VersaoExcel saves an .xlsx inside arquivos\cotação; "2003" saves an .xls
            ' directly in arquivos; any other value saves an .xlsx directly in arquivos. Date and
            ' time are turned into text with / and : replaced, so a time shown as 14:05:09 becomes
            ' 140509.
            If Fu_le_Meuini("produtos", "VersaoExcel", 10).Trim = "" Then
                arquivo = App_Path() & "arquivos\cotação\cotação-" & NúmeroCotação & "-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"
            Else
                If Fu_le_Meuini("produtos", "VersaoExcel", 10).Trim = "2003" Then
                    arquivo = App_Path() & "arquivos\cotação-" & NúmeroCotação & "-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & "-pedido.xls"
                Else
                    arquivo = App_Path() & "arquivos\cotação" & NúmeroCotação & "-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & "-pedido.xlsx"
                End If
            End If
            WB.SaveAs(arquivo)

            WB.Close()
        Catch ex As Exception
            ' A failed save shows the error alone and ends Excel.
            MsgBox("Erro: " & Err.Description, vbOKOnly)
            WB.Close(False)
            l_excel.Quit()
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        MsgBox("Operação concluída.", MsgBoxStyle.Information)

        ' The file is opened only if it exists on disk.
        If File.Exists(arquivo) Then
            Try
                ' Process.Start opens the file with the program associated with its extension; a
                ' failure shows its own message and the final Quit still runs.
                Process.Start(arquivo)
            Catch ex As Exception
                MsgBox("Arquivo não localizado.", MsgBoxStyle.Critical)
            End Try
        End If
        ' The workbook is already closed, so Quit ends the hidden Excel instance.
        l_excel.Quit()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Takes the checkout value from the first row of status, adds one, writes it back and keeps it
    ''' in NúmeroCotação.
    ''' </summary>
    Sub VerificarCotação()
        ' The shared connection is opened only when closed and is left open afterwards.
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        Sql = "Select checkout from status"
        cmd = New OleDbCommand(Sql, Conexao)
        MyDR = cmd.ExecuteReader
        Try
            If MyDR.Read Then
                ' A stored 41 yields 42, which is both written back and used for this quotation.
                NúmeroCotação = MyDR.Item("checkout") + 1
                Sql = "update status set checkout = ?"
                Try
                    cmd = New OleDbCommand(Sql, Conexao)
                    ' OleDb binds ? placeholders by position, so only the order in which
                    ' parameters are added matters, not their names.
                    cmd.Parameters.AddWithValue("@checkout", NúmeroCotação)
                    cmd.ExecuteNonQuery()
                    ws_erro = 0
                Catch ex As Exception
                    MsgBox("Erro ao verificar número da cotação. " & Err.Description, vbCritical)
                    ws_erro = 1
                    Exit Sub
                End Try
            Else
                ' With no status row no number can be derived, so the caller is told to stop.
                MsgBox("Erro Verificando Último número da cotação em Status. " & Err.Description, vbCritical)
                MeuLog.log(String.Format(Now & " - criando cotação - Erro Verificando Último número em Status. : " & Err.Description), App_Path() & "LogPedidos.dat")
                ws_erro = 1
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Erro Verificando número da cotação em Status: " & ex.Message, vbInformation)
            MeuLog.log(String.Format(Now & " - gerando cotação - Erro Verificando Último número em Status. : " & Err.Description), App_Path() & "LogPedidos.dat")
            ws_erro = 1
        End Try
        ' Reached after success and after the outer Catch, so a failure caught there is logged
        ' twice, with whatever number the field holds.
        MeuLog.log(String.Format(Now & " - gerando cotação(Status): " & NúmeroCotação & " " & Sql), App_Path() & "LogPedidos.dat")
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    ''' <summary>
    ''' Empty handler; the menu opens normally because the event is not cancelled.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

End Class
