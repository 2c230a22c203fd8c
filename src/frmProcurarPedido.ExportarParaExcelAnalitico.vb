' Exports the orders selected in the search grid to a hidden Excel workbook, one sheet row per
' order item, then saves the workbook under the application folder and opens it. For each selected
' grid row, the handler looks up the client and the client's address by the row's client code. It
' also looks up the order's items by the order number, and a status by the code on the order's
' first item. It then writes columns A to M from those records. Every lookup failure closes the
' workbook without saving, quits Excel and restores the cursor, so no file is written for a
' partial export.
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class frmProcurarPedido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These are form-level lookups. Endereço is overwritten for each selected order, and only the
    ''' current order's state is written.
    ''' </summary>
    Private oEndereço As New BLL.Endereços
    Private Endereço As Model.Endereços
    Private oStatusPedido As New BLL.StatusPedido

    Private Sub ExportarParaExcelAnaliticoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportarParaExcelAnaliticoToolStripMenuItem.Click
        If DataGridProcuraPed.SelectedRows.Count = 0 Then
            MsgBox("Selecionar linhas para gerar arquivo.", MsgBoxStyle.Information)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim linha As Integer
        ' Excel runs hidden, and every exit path below closes the workbook and calls Quit on this
        ' instance.
        Dim xlApp As Excel.Application = New Excel.Application
        xlApp.Visible = False
        Dim xlWorkBook As Excel.Workbook = xlApp.Workbooks.Add()
        Dim xlWorkSheet As Excel.Worksheet = xlWorkBook.Sheets(1)
        xlWorkSheet.Name = "Pedidos"
        linha = 1

        Dim corCinza As Long = RGB(211, 211, 211)
        Dim status, arquivo As String

        With xlWorkSheet
            ' The header texts are padded with spaces. The gray fill spans A to M, while centering
            ' and borders cover only A to J.
            .Range("A" & linha).Value = " Pedido "
            .Range("B" & linha).Value = " Data "
            .Range("C" & linha).Value = " Material "
            .Range("D" & linha).Value = " Cod Cliente "
            .Range("E" & linha).Value = " Loja  "
            .Range("F" & linha).Value = " UF "
            .Range("G" & linha).Value = " NF-e "
            .Range("H" & linha).Value = " Qtde "
            .Range("I" & linha).Value = " R$ Unitário "
            .Range("J" & linha).Value = " R$ Total "
            .Range("K" & linha).Value = " Status "
            .Range("L" & linha).Value = " Entregue "
            .Range("M" & linha).Value = " Comprovante "
            .Range("A" & linha & ":M" & linha).Interior.Color = corCinza
            .Rows(1).rowheight = 50
            .Range("A1:J1").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
            .Rows(1).VerticalAlignment = Excel.XlHAlign.xlHAlignCenter
            .Range("A1:J1").Borders.LineStyle = Excel.XlLineStyle.xlContinuous
            .Range("A1:J1").Borders.Weight = Excel.XlBorderWeight.xlThin
        End With

        status = ""

        ' The loop walks every grid row and acts only on selected ones, so orders are written in
        ' grid order, not selection order. cliente is left holding the last processed client,
        ' whose code later names the file.
        For Each row As DataGridViewRow In DataGridProcuraPed.Rows
            If DataGridProcuraPed.Rows(row.Index).Selected Then
                cliente = oCliente.ConsultarClientePorCódigo(CStr(DataGridProcuraPed.Rows(row.Index).Cells("código").Value))
                ' The client's name and the address's state are written on every line, so either
                ' missing ends the export, as a missing order or product does, and Excel with it.
                If cliente Is Nothing Then
                    MsgBox("Erro na leitura do cliente.", MsgBoxStyle.Critical)
                    xlWorkBook.Close(False)
                    xlApp.Quit()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                Endereço = oEndereço.ConsultarEndereçoPorCódigo(CStr(DataGridProcuraPed.Rows(row.Index).Cells("código").Value), "1")
                If Endereço Is Nothing Then
                    MsgBox("Erro na leitura do endereço do cliente.", MsgBoxStyle.Critical)
                    xlWorkBook.Close(False)
                    xlApp.Quit()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                ' The lookup uses the grid's "pedido" cell. The returned list is indexed from 0,
                ' and item 0 is read only for its status code in the next step.
                Pedidos = Opedidos.ConsultarPedidoItens(CStr(DataGridProcuraPed.Rows(row.Index).Cells("pedido").Value))
                If Pedidos Is Nothing Then
                    MsgBox("Pedido não localizado: " & DataGridProcuraPed.Rows(row.Index).Cells("pedido").Value, MsgBoxStyle.Critical)
                    xlWorkBook.Close(False)
                    xlApp.Quit()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                ' A missing status does not stop the export; each line of this order gets "Não
                ' encontrado" instead.
                StatusPedido = oStatusPedido.ConsultarStatusPorCodigo(Pedidos(0).StatusPedido)
                If StatusPedido Is Nothing Then
                    status = "Não encontrado"
                Else
                    status = StatusPedido.Status
                End If

                ' This first pass checks every product of the order before any of its lines is
                ' written. Index 0 is skipped here as in the writing loop, so an order with Count
                ' 3 yields lines for items 1 and 2 only.
                For i As Integer = 1 To Pedidos.Count - 1
                    Produtos = OProdutos.ConsultarProdutoPorCódigo(Pedidos(i).produto)
                    If Produtos Is Nothing Then
                        MsgBox("Produto: " & Pedidos(i).produto & " não encontrado.", MsgBoxStyle.Critical)
                        xlWorkBook.Close(False)
                        xlApp.Quit()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next

                For i As Integer = 1 To Pedidos.Count - 1
                    Produtos = OProdutos.ConsultarProdutoPorCódigo(Pedidos(i).produto)
                    If Produtos Is Nothing Then
                        MsgBox("Produto: " & Pedidos(i).produto & " não encontrado.", MsgBoxStyle.Critical)
                        xlWorkBook.Close(False)
                        xlApp.Quit()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    With xlWorkSheet
                        ' linha starts at 1 for the header, so the first item lands on row 2, and
                        ' each item adds one row across all orders.
                        linha = linha + 1
                        .Range("A" & linha).Value = Pedidos(i).número
                        .Range("B" & linha).Value = Pedidos(i).data
                        .Range("C" & linha).Value = Produtos.estoque_descrição
                        .Range("D" & linha).Value = Pedidos(i).cliente
                        .Range("E" & linha).Value = cliente.RazaoSocial
                        .Range("F" & linha).Value = Endereço.Estado
                        .Range("G" & linha).Value = Pedidos(i).NotaFiscal
                        .Range("H" & linha).Value = Pedidos(i).qte
                        ' FormatNumber turns the prices into text with two decimals, and column J
                        ' holds qte times valor already rounded. For example, qte 3 and valor 2.5
                        ' give 7.50, with the decimal separator set by the system locale.
                        .Range("I" & linha).Value = FormatNumber(Pedidos(i).valor, 2)
                        .Range("J" & linha).Value = FormatNumber(Pedidos(i).qte * Pedidos(i).valor, 2)
                        .Range("K" & linha).Value = status
                        ' Entregue and Comprovante are written empty but still get the row's
                        ' borders.
                        .Range("L" & linha).Value = ""
                        .Range("M" & linha).Value = ""
                    End With

                    With xlWorkSheet.Range("A" & linha & ":M" & linha)
                        .Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                        .Borders.Weight = Excel.XlBorderWeight.xlThin
                    End With

                    xlWorkSheet.Range("D" & linha).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                    xlWorkSheet.Range("I" & linha).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                    xlWorkSheet.Range("J" & linha).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                Next

                ' AutoFit runs after each order's lines, so the widths reflect everything written
                ' so far; the last run covers the whole sheet.
                xlWorkSheet.Columns("A:M").AutoFit()
            End If
        Next

        ' Both folders are created parent first, before the path is built, though the "2003"
        ' branch saves into arquivos itself.
        If Not IO.Directory.Exists(App_Path() & "arquivos") Then
            IO.Directory.CreateDirectory(App_Path() & "arquivos")
        End If

        If Not IO.Directory.Exists(App_Path() & "arquivos\pedidos") Then
            IO.Directory.CreateDirectory(App_Path() & "arquivos\pedidos")
        End If

        Try
            ' A blank setting gives an .xlsx in arquivos\pedidos without the "-pedido" suffix.
            ' "2003" gives an .xls directly in arquivos, and any other value gives an .xlsx in
            ' arquivos\pedidos with the suffix. Slashes in the date become dashes and colons in
            ' the time are dropped, so a time of 14:05:09 appears as 140509.
            If Fu_le_Meuini("produtos", "VersaoExcel", 10).Trim = "" Then
                arquivo = App_Path() & "arquivos\pedidos\pedidos-" & cliente.CodigoCliente & "-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"
            ElseIf Fu_le_Meuini("produtos", "VersaoExcel", 10).Trim = "2003" Then
                arquivo = App_Path() & "arquivos\pedidos-" & cliente.CodigoCliente & "-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & "-pedido.xls"
            Else
                arquivo = App_Path() & "arquivos\pedidos\pedidos-" & cliente.CodigoCliente & "-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & "-pedido.xlsx"
            End If

            ' The workbook is closed right after the save, so the later Quit only ends the Excel
            ' process.
            xlWorkBook.SaveAs(arquivo, , , , , , Excel.XlSaveAsAccessMode.xlNoChange)
            xlWorkBook.Close()
        Catch ex As Exception
            ' A failed save shows the error alone and ends Excel.
            MsgBox("Erro: " & Err.Description, MsgBoxStyle.OkOnly)
            xlWorkBook.Close(False)
            xlApp.Quit()
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        MsgBox("Operação concluída.", MsgBoxStyle.Information)

        ' The file is opened with its associated application only if the save produced it. If
        ' starting it fails, a message is shown, and the method still goes on to quit Excel.
        If IO.File.Exists(arquivo) Then
            Try
                Process.Start(arquivo)
            Catch ex As Exception
                MsgBox("Arquivo não localizado.", MsgBoxStyle.Critical)
            End Try
        End If

        xlApp.Quit()
        ' References are cleared after Quit so the COM objects can be released. The cursor reset
        ' below runs only on this success path; each early exit resets the cursor itself.
        xlWorkBook = Nothing
        xlWorkSheet = Nothing
        xlApp = Nothing

        Me.Cursor = Cursors.Default
    End Sub

End Class
