' Exports the orders selected in the search grid to a new Excel workbook, one block of rows per
' order, then saves it under the application folder and opens it. For each selected grid row, the
' code looks up the client and the order items and makes two passes over the items: the first
' finds the freight value and the second writes the item lines. Each order block ends with a
' freight line and a total line, and columns A and B are merged across the block to show the
' client and order. Excel is closed and the method returns early, with no file written, when a
' client, order or product lookup fails or the save fails.
Imports Excel = Microsoft.Office.Interop.Excel
Imports Pedidos.Model

Partial Public Class frmProcurarPedido
    Inherits System.Windows.Forms.Form

    ' exportar pedido do datagrid para o Excel
    Private Sub ExportarExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportarExcelToolStripMenuItem.Click
        ' Nothing is exported without a selection, so Excel is never started in that case.
        If DataGridProcuraPed.SelectedRows.Count = 0 Then
            MsgBox("Selecionar linhas para gerar cotação.", vbInformation)
            Exit Sub
        End If

        ' vai começar a usar a ampulheta do Windows
        Cursor = Cursors.WaitCursor

        ' Current worksheet row; every write below first advances it, so it always points at the
        ' last row written.
        Dim lnLinha As Integer

        ' cria as referências para excel
        ' abrir o excel
        Dim oApp As Excel.Application
        Dim oWkBk As Excel.Workbook
        Dim oWsht As Excel.Worksheet
        Dim oRange As Excel.Range

        ' cria novo excel
        oApp = New Excel.Application
        ' The workbook is built in a hidden Excel instance and only shown to the user through the
        ' saved file at the end.
        oApp.Visible = False
        oWkBk = oApp.Workbooks.Add

        oWsht = oWkBk.Sheets(1)
        oWsht.Name = "Pedidos"

        ' grava o cabeçalho do excel
        lnLinha = 1
        Dim lRow As Integer = 0
        Dim cPedido As String
        Dim mValorItem As Decimal
        Dim mValorFrete As Decimal
        Dim mValorPedidoS As Decimal
        ' Gray marks the header, green the item lines, and yellow the freight and total lines.
        Dim corAmarelo As Long = RGB(255, 194, 34)
        Dim corVerde As Long = RGB(147, 219, 112)
        Dim corLaranja As Long = RGB(255, 165, 0)
        Dim corCinza As Long = RGB(211, 211, 211)
        Dim cFrete As String

        With oWsht
            ' Row 1 holds the ten column titles A to J; the data columns below must keep this
            ' order.
            oWsht.Range("A" & lnLinha).Value = " Loja  "
            oWsht.Range("B" & lnLinha).Value = " Pedido "
            oWsht.Range("C" & lnLinha).Value = " Descrição "
            oWsht.Range("D" & lnLinha).Value = " Qtde "
            oWsht.Range("E" & lnLinha).Value = " Unitário Pedido "
            oWsht.Range("F" & lnLinha).Value = " Unitário Correto"
            oWsht.Range("G" & lnLinha).Value = " Valor Total "
            oWsht.Range("H" & lnLinha).Value = " Status "
            oWsht.Range("I" & lnLinha).Value = " % por item "
            oWsht.Range("J" & lnLinha).Value = " vr. frete por item "
            oWsht.Range("A" & lnLinha & ":J" & lnLinha).Interior.Color = corCinza
            .Rows(1).rowheight = 50
            oWsht.Range("A1:J1").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
            .Rows(1).VerticalAlignment = Excel.XlHAlign.xlHAlignCenter
            oWsht.Range("A1:J1").Borders.LineStyle = Excel.XlLineStyle.xlContinuous
            oWsht.Range("A1:J1").Borders.Weight = Excel.XlBorderWeight.xlThin
        End With

        ' With lnLinha at 2 and lnLinhaPedido at 3, row 2 stays blank, and the first item row of
        ' the first order lands on row 3, because that write advances lnLinha first.
        lnLinha = lnLinha + 1
        Dim lnLinhaPedido As Integer
        lnLinhaPedido = lnLinha + 1

        ' The loop walks every grid row and keeps the selected ones, so orders are exported in
        ' grid order rather than in the order they were clicked.
        For Each rowselect As DataGridViewRow In DataGridProcuraPed.Rows
            If DataGridProcuraPed.Rows(rowselect.Index).Selected = True Then
                ' cliente, Pedidos and Produtos are not local, so the values set here stay set
                ' after the export ends; the last client read also names the saved file.
                cliente = oCliente.ConsultarClientePorCódigo(DataGridProcuraPed.Rows(rowselect.Index).Cells("código").Value)
                ' The client's Sobrenome and CodigoCliente are written below, so a missing client
                ' ends the export, as a missing order or product does, and Excel with it.
                If cliente Is Nothing Then
                    MsgBox("Erro na leitura do cliente.", vbCritical)
                    oWkBk.Close(False)
                    oApp.Quit()
                    Cursor = Cursors.Default
                    Exit Sub
                End If


                ' Item 0 of the result is read for the order's client, SeuPedido and total value,
                ' and items from 1 on are written as lines.
                Pedidos = oPedidos.ConsultarPedidoItens(DataGridProcuraPed.Rows(rowselect.Index).Cells("pedido").Value)
                If Pedidos Is Nothing Then
                    MsgBox("Pedido não localizado: " & DataGridProcuraPed.Rows(rowselect.Index).Cells("pedido").Value,
                           vbCritical)
                    ' Leaving here skips the save, so no file is written.
                    oWkBk.Close(False)
                    oApp.Quit()
                    Cursor = Cursors.Default
                    Exit Sub
                Else
                    ' varre para verificar se existe frete, e somar os demais itens do pedido
                    For x = 1 To Pedidos.Count - 1
                        Produtos = oProdutos.ConsultarProdutoPorCódigo(Pedidos.Item(x).produto)
                        If Produtos Is Nothing Then
                            MsgBox("Produto: " & Pedidos.Item(x).produto & " não encontrado.", vbCritical)
                            oWkBk.Close(False)
                            oApp.Quit()
                            Cursor = Cursors.Default
                            Exit Sub
                        End If
                        If Produtos.estoque_descrição.ToUpper = "FRETE" Then
                            mValorFrete = Pedidos.Item(x).valor
                            mValorPedidoS = Pedidos.Item(0).valor - mValorFrete
                        End If
                    Next

                    ' Second pass writes one row per item, repeating the product lookup and its
                    ' failure exit.
                    For x = 1 To Pedidos.Count - 1
                        Produtos = oProdutos.ConsultarProdutoPorCódigo(Pedidos.Item(x).produto)
                        If Produtos Is Nothing Then
                            MsgBox("Produto: " & Pedidos.Item(x).produto & " não encontrado.", vbCritical)
                            oWkBk.Close(False)
                            oApp.Quit()
                            Cursor = Cursors.Default
                            Exit Sub
                        End If

                        ' Line value used for the share columns, e.g. unit 10 times quantity 3
                        ' gives 30.
                        mValorItem = Pedidos.Item(x).valor * Pedidos.Item(x).qte
                        With oWsht
                            ' cPedido starts as Nothing, which compares as an empty string, so the
                            ' first item of each new order takes this branch and writes the
                            ' order's client and SeuPedido in A and B.
                            If cPedido <> DataGridProcuraPed.Rows(rowselect.Index).Cells("pedido").Value Then
                                cPedido = DataGridProcuraPed.Rows(rowselect.Index).Cells("pedido").Value
                                lnLinha = lnLinha + 1
                                oWsht.Range("A" & lnLinha).Value = Pedidos.Item(0).cliente
                                oWsht.Range("B" & lnLinha).Value = Pedidos.Item(0).SeuPedido
                                oWsht.Range("C" & lnLinha).Value = Produtos.estoque_descrição
                                oWsht.Range("D" & lnLinha).Value = Pedidos.Item(x).qte
                                oWsht.Range("E" & lnLinha).Value = " "
                                oWsht.Range("F" & lnLinha).Value = FormatNumber(Pedidos.Item(x).valor, 2)
                                oWsht.Range("G" & lnLinha).Value =
                                    FormatNumber(Pedidos.Item(x).qte * Pedidos.Item(x).valor, 2)
                                oWsht.Range("H" & lnLinha).Value = " "
                                oWsht.Range("C" & lnLinha & ":J" & lnLinha).Interior.Color = corVerde
                                oWsht.Range("H" & lnLinha).Value = " "
                                ' Shares are only written when the order has freight. With 30 of
                                ' 120 they come to 25.00 percent and 2.50 of a freight of 10.
                                If mValorFrete > 0 Then
                                    oWsht.Range("I" & lnLinha).Value =
                                        FormatNumber(((mValorItem / mValorPedidoS) * 100), 2)
                                    oWsht.Range("J" & lnLinha).Value =
                                        FormatNumber(((mValorItem / mValorPedidoS) * mValorFrete), 2)
                                End If
                                oWsht.Range("E" & lnLinha).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                                oWsht.Range("F" & lnLinha).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                                oWsht.Range("G" & lnLinha).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                                oWsht.Range("I" & lnLinha).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                                oWsht.Range("J" & lnLinha).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                            Else
                                lnLinha = lnLinha + 1
                                oWsht.Range("A" & lnLinha).Value = ""
                                oWsht.Range("B" & lnLinha).Value = ""
                                ' Further items of the same order leave A and B blank. A freight
                                ' item is written as a yellow FRETE line without the share
                                ' columns, and the other items as green lines with them.
                                If Produtos.estoque_descrição.ToUpper = "FRETE" Then
                                    mValorFrete = Pedidos.Item(x).valor
                                    oWsht.Range("E" & lnLinha).Value = ""
                                    oWsht.Range("F" & lnLinha).Value = ""
                                    oWsht.Range("F" & lnLinha).Value = "FRETE"
                                    oWsht.Range("G" & lnLinha).Value =
                                        FormatNumber(Pedidos.Item(x).qte * Pedidos.Item(x).valor, 2)
                                    oWsht.Range("H" & lnLinha).Value = " "
                                    oWsht.Range("I" & lnLinha).Value = " "
                                    oWsht.Range("J" & lnLinha).Value = " "
                                    oWsht.Range("C" & lnLinha & ":J" & lnLinha).Interior.Color = corAmarelo
                                Else
                                    oWsht.Range("C" & lnLinha).Value = Produtos.estoque_descrição
                                    oWsht.Range("D" & lnLinha).Value = Pedidos.Item(x).qte
                                    oWsht.Range("E" & lnLinha).Value = " "
                                    oWsht.Range("F" & lnLinha).Value = FormatNumber(Pedidos.Item(x).valor, 2)
                                    oWsht.Range("G" & lnLinha).Value =
                                        FormatNumber(Pedidos.Item(x).qte * Pedidos.Item(x).valor, 2)
                                    oWsht.Range("H" & lnLinha).Value = " "
                                    If mValorFrete > 0 Then
                                        oWsht.Range("I" & lnLinha).Value =
                                            FormatNumber(((mValorItem / mValorPedidoS) * 100), 2)
                                        oWsht.Range("J" & lnLinha).Value =
                                            FormatNumber(((mValorItem / mValorPedidoS) * mValorFrete), 2)
                                    End If
                                    oWsht.Range("C" & lnLinha & ":J" & lnLinha).Interior.Color = corVerde
                                End If

                                oWsht.Range("E" & lnLinha).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                                oWsht.Range("F" & lnLinha).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                                oWsht.Range("G" & lnLinha).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                                oWsht.Range("I" & lnLinha).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                                oWsht.Range("J" & lnLinha).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                            End If
                            ' Only C to J get borders here; A and B are bordered when they are
                            ' merged after the order is done.
                            oRange = oWsht.Range("C" & lnLinha & ":J" & lnLinha)
                            oRange.Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                            oRange.Borders.Weight = Excel.XlBorderWeight.xlThin
                        End With
                    Next

                    ' The row after the last item holds the total, or the FRETE line when the
                    ' order has no freight.
                    lnLinha = lnLinha + 1

                    ' With freight, its line is already among the items, so this row is the total.
                    ' Without it, a yellow FRETE row with no amount is added and the total moves
                    ' to the next row, so each block ends with a FRETE line and a total line.
                    If mValorFrete > 0 Then

                        oWsht.Range("F" & lnLinha).Value = " TOTAL C/FRETE"
                    Else

                        With oWsht
                            oWsht.Range("E" & lnLinha).Value = ""
                            oWsht.Range("F" & lnLinha).Value = ""
                            oWsht.Range("F" & lnLinha).Value = "FRETE"
                            oWsht.Range("H" & lnLinha).Value = ""
                            If mValorFrete > 0 Then
                                oWsht.Range("I" & lnLinha).Value = FormatNumber(((mValorItem / mValorPedidoS) * 100), 2)
                                oWsht.Range("J" & lnLinha).Value = FormatNumber(((mValorItem / mValorPedidoS) * mValorFrete), 2)
                            End If
                            oWsht.Range("C" & lnLinha & ":J" & lnLinha).Interior.Color = corAmarelo
                            oWsht.Range("F" & lnLinha).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                            oWsht.Range("C" & lnLinha & ":J" & lnLinha).Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                            oWsht.Range("C" & lnLinha & ":J" & lnLinha).Borders.Weight = Excel.XlBorderWeight.xlThin
                            lnLinha = lnLinha + 1
                            oWsht.Range("F" & lnLinha).Value = " TOTAL C/FRETE"
                        End With
                    End If
                    ' The total row shows the value of item 0. Resetting mValorFrete here keeps
                    ' one order's freight from feeding the share columns of the next order.
                    oWsht.Range("C" & lnLinha & ":G" & lnLinha).Interior.Color = corAmarelo
                    mValorFrete = 0
                    oWsht.Range("G" & lnLinha).Value = FormatNumber(Pedidos.Item(0).valor, 2)
                    oWsht.Range("G" & lnLinha).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                    oRange = oWsht.Range("C" & lnLinha & ":G" & lnLinha)
                    oRange.Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                    oRange.Borders.Weight = Excel.XlBorderWeight.xlThin

                    With oWsht
                        ' A and B are merged from the order's first item row down to its total
                        ' row. After the merge only the top cell's value shows, and the next line
                        ' replaces the client code written earlier with the client's Sobrenome.
                        oWsht.Range("A" & lnLinhaPedido & ":A" & lnLinha).Merge()
                        oWsht.Range("A" & lnLinhaPedido).Value = cliente.Sobrenome
                        oWsht.Range("A" & lnLinhaPedido & ":A" & lnLinha).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                        oWsht.Range("A" & lnLinhaPedido & ":A" & lnLinha).VerticalAlignment = Excel.XlHAlign.xlHAlignCenter
                        oWsht.Range("A" & lnLinhaPedido & ":A" & lnLinha).Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                        oWsht.Range("A" & lnLinhaPedido & ":A" & lnLinha).Borders.Weight = Excel.XlBorderWeight.xlThin

                        oWsht.Range("B" & lnLinhaPedido & ":B" & lnLinha).Merge()
                        oWsht.Range("B" & lnLinhaPedido).Value = Pedidos.Item(0).SeuPedido
                        oWsht.Range("B" & lnLinhaPedido & ":B" & lnLinha).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                        oWsht.Range("B" & lnLinhaPedido & ":B" & lnLinha).VerticalAlignment = Excel.XlHAlign.xlHAlignCenter
                        oWsht.Range("B" & lnLinhaPedido & ":B" & lnLinha).Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                        oWsht.Range("B" & lnLinhaPedido & ":B" & lnLinha).Borders.Weight = Excel.XlBorderWeight.xlThin
                    End With

                    ' Autofit runs after each order, so the widths follow all rows written so far.
                    oWsht.Columns("A:J").AutoFit()

                    ' Leaves one blank row between orders. lnLinhaPedido is set one row further
                    ' because the next order's first item advances lnLinha before writing.
                    lnLinha = lnLinha + 1
                    lnLinhaPedido = lnLinha + 1
                End If
            End If
        Next

        Const pasta As String = "arquivos"
        ' App_Path is joined without a separator, so these paths rely on it ending with one; the
        ' nested folder is checked after its parent.
        If Not (System.IO.Directory.Exists((ModuloPedidos.App_Path() & pasta))) Then
            System.IO.Directory.CreateDirectory((ModuloPedidos.App_Path() & pasta))
        End If

        If Not (System.IO.Directory.Exists(ModuloPedidos.App_Path() & "arquivos\pedidos")) Then
            System.IO.Directory.CreateDirectory(ModuloPedidos.App_Path() & "arquivos\pedidos")
        End If

        ' Set inside the Try and read after it only on success, since the catch leaves the method.
        Dim cNomeCotaCliente As String

        Try

            ' The VersaoExcel setting picks the name. Blank gives a .xlsx in arquivos\pedidos,
            ' "2003" gives a -pedido.xls directly in arquivos, and any other value gives a
            ' -pedido.xlsx in arquivos\pedidos. Date and time are turned into text with slashes
            ' replaced and colons removed so they fit a file name.
            If Fu_le_Meuini("produtos", "VersaoExcel", 10).Trim = "" Then
                cNomeCotaCliente = ModuloPedidos.App_Path() & "arquivos\pedidos\pedidos-" & cliente.CodigoCliente & "-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"
            Else
                If Fu_le_Meuini("produtos", "VersaoExcel", 10).Trim = "2003" Then
                    cNomeCotaCliente = ModuloPedidos.App_Path() & "arquivos\pedidos-" & cliente.CodigoCliente & "-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & "-pedido.xls"
                Else
                    cNomeCotaCliente = ModuloPedidos.App_Path() & "arquivos\pedidos\pedidos-" & cliente.CodigoCliente & "-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & "-pedido.xlsx"
                End If
            End If
            ' The workbook is closed right after a successful save, but the Excel instance stays
            ' running until the end of the method.
            oWkBk.SaveAs(cNomeCotaCliente)
            oWkBk.Close()    'fecha
        Catch ex As Exception
            ' A failed save shows the error alone and ends Excel.
            MsgBox("Erro: " & Err.Description)
            oWkBk.Close(False)
            oApp.Quit()
            Cursor = Cursors.Default
            Exit Sub
        End Try

        ' The message comes before the file is opened, so the user confirms it first.
        MsgBox("Operação concluída.", MsgBoxStyle.Information)

        ' The file is handed to the shell to open with its associated program, and a failure only
        ' shows a message.
        If System.IO.File.Exists(cNomeCotaCliente) Then
            Try
                System.Diagnostics.Process.Start(cNomeCotaCliente)
            Catch ex As Exception
                MsgBox("Arquivo não localizado.", vbCritical)
            End Try
        End If

        ' The hidden Excel instance is quit and the references are cleared in every path that
        ' reaches here.
        oApp.Quit()
        oWkBk = Nothing
        oWsht = Nothing
        oApp = Nothing

        ' fim da operação libera ampulheta
        Cursor = Cursors.Default
    End Sub

End Class
