' Builds an order receipt as a script of ESC/POS commands and writes it to an ent.txt file in a
' folder read from the INI settings. It also prints any text file through the PrintDocument pd,
' one page at a time. ImprimirCupomEscPos looks up the order typed in txtPedNumTB1 and writes the
' header, the order identification, the optional seller, client, address and phone, the item lines
' with running totals, the totals, the note, the footer and a cut command. Imprime_Cupom loads
' NomeArquivoImp into strImpressao and hooks pd_PrintPage before calling pd.Print. pd_PrintPage
' then uses up strImpressao page by page, so strImpressao must be filled before printing starts.
Imports System.Drawing.Printing
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

#Region "Constantes"
#End Region

    Public Sub ImprimirCupomEscPos()
        Dim wsCód_Produto As String
        Dim wsCliente As String = ""

        ' The whole receipt goes to this path, which is the Pedido/PathAcBrMonitorPlus setting
        ' plus "\ent.txt". The StreamWriter below overwrites any existing file rather than
        ' appending to it.
        Dim ArqEntrada As String = Fu_le_Meuini("Pedido", "PathAcBrMonitorPlus", 200).Trim & "\ent.txt"
        ' Each entry is one order line. Entry 0 supplies the header fields: number, date, time,
        ' seller, client and note.
        ListadePedidos = Opedidos.ConsultarPedido(txtPedNumTB1.Text)

        If ListadePedidos Is Nothing Then
            MsgBox("Pedido não encontrado.", vbCritical)
            Exit Sub
        End If

        ' Removes a pedido.txt left in the application folder, apart from the ent.txt that is
        ' written below.
        If System.IO.File.Exists(App_Path() & "\pedido.txt") = True Then
            System.IO.File.Delete(App_Path() & "\pedido.txt")

        End If
        Using gera_arquivo As New System.IO.StreamWriter(ArqEntrada)

        ' Every command sits on its own line of the file. Activation and a printer reset come
        ' before any content.
        gera_arquivo.WriteLine("EscPos.Ativar")
        ' Resetar impressora
        gera_arquivo.WriteLine("EscPos.imprimirlinha(</zera>)")

        '################################   cabalho
        If Fu_le_Meuini("pedido", "cabped1", 50).Trim.Length > 0 Then
            gera_arquivo.WriteLine("EscPos.imprimirlinha(<e><n></ce>" & Fu_le_Meuini("pedido", "cabped1", 50).Trim & ")")
        End If
        If Fu_le_Meuini("pedido", "cabped2", 50).Trim.Length > 0 Then
            gera_arquivo.WriteLine("EscPos.imprimirlinha(</fn></ce>" & Fu_le_Meuini("pedido", "cabped2", 50).Trim & ")")
        End If
        If Fu_le_Meuini("pedido", "cabped3", 50).Trim.Length > 0 Then
            gera_arquivo.WriteLine("EscPos.imprimirlinha(</fn></ce>" & Fu_le_Meuini("pedido", "cabped3", 50).Trim & ")")
        End If
        If Fu_le_Meuini("pedido", "cabped4", 50).Trim.Length > 0 Then
            gera_arquivo.WriteLine("EscPos.imprimirlinha(</fn></ce>" & Fu_le_Meuini("pedido", "cabped4", 50).Trim & ")")
        End If
        If Fu_le_Meuini("pedido", "cabped5", 50).Trim.Length > 0 Then
            gera_arquivo.WriteLine("EscPos.imprimirlinha(</fn></ce>" & Fu_le_Meuini("pedido", "cabped5", 50).Trim & ")")
        End If
        gera_arquivo.WriteLine("EscPos.imprimirlinha(</linha_dupla>)")
        ' Bold, centered identification line: the operation chosen in the combo, then the order
        ' number, date and time.
        gera_arquivo.WriteLine("EscPos.imprimirlinha(<n></ce>" & cboxOperacaoTB1.Text & " : " & ListadePedidos(0).número _
            & "   " & ListadePedidos(0).data & "   " & ListadePedidos(0).hora & "</N>)")
        ' Yes/no settings are trimmed and uppercased before the comparison with "S", so " s " also
        ' turns the option on. Any other value, including empty, turns it off.
        If Fu_le_Meuini("pedido", "ImprimeVendedor", 3).Trim.ToUpper = "S" Then
            Vendedores = OVendedores.ConsultarvendedorPorCódigo(ListadePedidos(0).vendedor)
            If Vendedores Is Nothing = False Then
                gera_arquivo.WriteLine("EscPos.imprimirlinha(<n>" & "Vendedor: " & ListadePedidos(0).vendedor & " " _
                                       & Vendedores.Nome & "</N>)")
            End If
        End If
        gera_arquivo.WriteLine("EscPos.imprimirlinha(</linha_dupla>)")
        ' The client is looked up even when ImprimirCliente is off. Address and phone are nested
        ' inside the client block, so they print only when the client exists and ImprimirCliente
        ' is "S".
        Cliente = OClientes.ConsultarClientePorCódigo(ListadePedidos(0).cliente)
        If Cliente Is Nothing = False Then
            If Fu_le_Meuini("pedido", "ImprimirCliente", 3).Trim.ToUpper = "S" Then
                wsCliente = "Cliente: " & ListadePedidos(0).cliente & " " & Cliente.RazaoSocial
                ' Splits the text into 45-character chunks with the 1-based Mid. A 60-character
                ' text prints as 45 + 15, and anything past 90 characters is not printed.
                gera_arquivo.WriteLine("EscPos.imprimirlinha(<n>" & Mid(wsCliente, 1, 45) & "</N>)")
                If wsCliente.Length > 45 Then
                    gera_arquivo.WriteLine("EscPos.imprimirlinha(<n>" & Mid(wsCliente, 46, 45) & "</N>)")
                End If
                If Fu_le_Meuini("pedido", "ImprimirEndereco", 3).Trim.ToUpper = "S" Then
                    ' Reads the address stored under code "1" for the client.
                    Endereço = OEndereço.ConsultarEndereçoPorCódigo(ListadePedidos(0).cliente, "1")
                    If Endereço Is Nothing = False Then
                        ' Street, number and district are wrapped at 40 columns. A 52-character
                        ' line prints as 40 + 12, and characters past 80 are dropped. In the short
                        ' case, Mid(…, 1, 40) is the whole string.
                        ws_linha = Endereço.Rua & " " & Endereço.Numero & " " & Endereço.Bairro
                        If ws_linha.Length > 40 Then
                            gera_arquivo.WriteLine("EscPos.imprimirlinha(<n>" & Mid(ws_linha, 1, 40) & "</N>)")
                            gera_arquivo.WriteLine("EscPos.imprimirlinha(<n>" & Mid(ws_linha, 41, 40) & "</N>)")
                        Else
                            gera_arquivo.WriteLine("EscPos.imprimirlinha(<n>" & Mid(ws_linha, 1, 40) & "</N>)")
                        End If
                        ws_linha = Endereço.CEP & " " & Endereço.Cidade & " " & Endereço.Estado
                        If ws_linha.Length > 40 Then
                            gera_arquivo.WriteLine("EscPos.imprimirlinha(<n>" & Mid(ws_linha, 1, 40) & "</N>)")
                            gera_arquivo.WriteLine("EscPos.imprimirlinha(<n>" & Mid(ws_linha, 41, 40) & "</N>)")
                        Else
                            gera_arquivo.WriteLine("EscPos.imprimirlinha(<n>" & Mid(ws_linha, 1, 40) & "</N>)")
                        End If
                    End If
                End If
                If Fu_le_Meuini("pedido", "ImprimirTelefone", 3).Trim.ToUpper = "S" Then
                    Telefones = Otelefone.ConsultarTelefonePorCódigo(ListadePedidos(0).cliente)
                    If Telefones Is Nothing = False Then
                        gera_arquivo.WriteLine("EscPos.imprimirlinha(<n>" & "Fone: " & Telefones.Telefone & "</N>)")
                    End If
                End If
            End If
        End If

        gera_arquivo.WriteLine("EscPos.imprimirlinha(</linha_dupla>)")
        gera_arquivo.WriteLine("EscPos.imprimirlinha(<n>Transporte: " _
                               & cboxTransporteTB1.Text & "</N>)")
        gera_arquivo.WriteLine("EscPos.imprimirlinha(</linha_dupla>)")

        ' When naoimprimirvalor is "S", prices are left out everywhere. The column header, the
        ' item lines and the closing total all show only codes, quantities and the item count.
        If (Fu_le_Meuini("pedido", "naoimprimirvalor", 3).Trim.ToUpper = "S") Then
            gera_arquivo.WriteLine("EscPos.imprimirlinha(Produto/Código   Qtde )")
        Else
            gera_arquivo.WriteLine("EscPos.imprimirlinha(Produto/Código   Qtde     Unitário       Total)")
        End If
        gera_arquivo.WriteLine("EscPos.imprimirlinha(</linha_dupla>)")

        ' These form-level accumulators are reset here, so a repeated call does not carry over
        ' totals from a previous receipt.
        TotalPedido = 0
        totalQte = 0
        TotalDesconto = 0
        For ws_cont As Integer = 0 To ListadePedidos.Count - 1
            ' Lines whose lançamento is zero or negative are skipped entirely and do not count
            ' toward any total.
            If ListadePedidos(ws_cont).lançamento > 0 Then
            Else
                Continue For
            End If

            ' A line whose description contains "DESCONTO", in any case, is treated as a discount.
            ' It prints the subtotal reached so far, then applies desconto when that is nonzero,
            ' otherwise valor. Either sign lowers the total. With TotalPedido at 100, a desconto
            ' of -10 or of 10 both leave TotalPedido at 90 and add 10 to TotalDesconto.
            ' FormatNumber returns a two-decimal string, which is converted back to a number for
            ' the arithmetic.
            If ListadePedidos(ws_cont).Descrição.Trim.ToUpper.Contains("DESCONTO") Then
                gera_arquivo.WriteLine("EscPos.imprimirlinha(Sub Total " & VB6.Format(TotalPedido, "Standard") & ")")
                If ListadePedidos(ws_cont).desconto <> 0 Then
                    If ListadePedidos(ws_cont).desconto < 0 Then
                        TotalDesconto += (ListadePedidos(ws_cont).desconto * -1)
                        gera_arquivo.WriteLine("EscPos.imprimirlinha(Desconto" & VB6.Format((ListadePedidos(ws_cont).desconto * -1), "Standard") & ")")
                        TotalPedido += FormatNumber(ListadePedidos(ws_cont).desconto, 2)
                    Else
                        TotalPedido = TotalPedido - FormatNumber(ListadePedidos(ws_cont).desconto, 2)
                        TotalDesconto += ListadePedidos(ws_cont).desconto
                        gera_arquivo.WriteLine("EscPos.imprimirlinha(Desconto" & VB6.Format(ListadePedidos(ws_cont).desconto, "Standard") & ")")
                    End If
                ElseIf ListadePedidos(ws_cont).valor < 0 Then
                    TotalDesconto += (ListadePedidos(ws_cont).valor * -1)
                    gera_arquivo.WriteLine("EscPos.imprimirlinha(Desconto" & VB6.Format(ListadePedidos(ws_cont).valor, "Standard") & ")")
                    TotalPedido += FormatNumber(ListadePedidos(ws_cont).valor, 2)
                Else
                    TotalDesconto += ListadePedidos(ws_cont).valor
                    gera_arquivo.WriteLine("EscPos.imprimirlinha(Desconto" & VB6.Format(ListadePedidos(ws_cont).valor, "Standard") & ")")
                    TotalPedido = TotalPedido - FormatNumber(ListadePedidos(ws_cont).valor, 2)
                End If
            Else
                ' Item descriptions are left-aligned and wrapped at 40 characters. Text beyond 80
                ' characters is not printed.
                If Len(ListadePedidos(ws_cont).Descrição) > 40 Then
                    gera_arquivo.WriteLine("EscPos.imprimirlinha(<ae>" & Mid(ListadePedidos(ws_cont).Descrição, 1, 40) & "</ae>)")
                    gera_arquivo.WriteLine("EscPos.imprimirlinha(<ae>" & Mid(ListadePedidos(ws_cont).Descrição, 41, 40) & "</ae>)")

                Else
                    gera_arquivo.WriteLine("EscPos.imprimirlinha(<ae>" & Mid(ListadePedidos(ws_cont).Descrição, 1, 40) & "</ae>)")
                End If

                ' The product code is "00000" when the product is not found. Otherwise it is the
                ' reference or the stock code, depending on the imprimirreferencia setting.
                Produtos = OProdutos.ConsultarProdutoPorCódigo(ListadePedidos(ws_cont).produto)
                If Produtos Is Nothing Then
                    wsCód_Produto = "00000"
                Else
                    If Fu_le_Meuini("pedido", "imprimirreferencia", 3).Trim.ToUpper = "S" Then
                        wsCód_Produto = Produtos.estoque_referência
                    Else
                        wsCód_Produto = Produtos.estoque_codigo
                    End If
                End If

                If (Fu_le_Meuini("pedido", "naoimprimirvalor", 3).Trim.ToUpper = "S") Then
                    gera_arquivo.WriteLine("EscPos.imprimirlinha(" & wsCód_Produto _
                                                    & ListadePedidos(ws_cont).qte & ")")
                Else
                    ' The line total qte × valor is rounded to two decimals before it is added.
                    ' For example, 3 × 1.5 adds 4.50. In no-value mode this never runs, so
                    ' TotalPedido then changes only through discount lines.
                    TotalPedido += FormatNumber(ListadePedidos(ws_cont).qte * ListadePedidos(ws_cont).valor, 2)
                    ' These four imprimir calls build one row: the code on the left, then
                    ' quantity, unit price and line total right-aligned. The empty imprimirlinha
                    ' after them ends the row.
                    gera_arquivo.WriteLine("EscPos.imprimir(<ae>" & wsCód_Produto _
                                                    & "</ae>)")
                    gera_arquivo.WriteLine("EscPos.imprimir(<ad>     " & ListadePedidos(ws_cont).qte _
                                           & "</ad>)")
                    gera_arquivo.WriteLine("EscPos.imprimir(<ad>     " & ListadePedidos(ws_cont).valor _
                                           & "</ad>)")
                    gera_arquivo.WriteLine("EscPos.imprimir(<ad>     " & (ListadePedidos(ws_cont).qte _
                                                                          * ListadePedidos(ws_cont).valor) & "</ad>)")
                    gera_arquivo.WriteLine("EscPos.imprimirlinha()")
                End If

                ' Counts quantities from product lines only. Discount lines never reach this
                ' point.
                totalQte = totalQte + ListadePedidos(ws_cont).qte
            End If

        Next
        gera_arquivo.WriteLine("EscPos.imprimirlinha(</linha_dupla>)")
        If (Fu_le_Meuini("pedido", "naoimprimirvalor", 3).Trim.ToUpper = "S") Then
            gera_arquivo.WriteLine("EscPos.imprimirlinha(" & totalQte & " item(s))")
        Else
            ' FormatNumber with no digit count uses its default number of decimals.
            gera_arquivo.WriteLine("EscPos.imprimirlinha(" & totalQte _
                     & " item(s)        Total  " & FormatNumber(TotalPedido) & ")")
        End If
        gera_arquivo.WriteLine("EscPos.imprimirlinha(</linha_dupla>)")

        If (Fu_le_Meuini("pedido", "ImprimirObsdopedido", 3).Trim.ToUpper = "S") Then
            ' The note comes from the first order line and is wrapped at 40 characters. Anything
            ' past 80 characters is not printed.
            ws_linha = ListadePedidos(0).obs
            If ws_linha.Length > 40 Then
                gera_arquivo.WriteLine("EscPos.imprimirlinha(" & Mid(ws_linha, 1, 40) & ")")
                gera_arquivo.WriteLine("EscPos.imprimirlinha(" & Mid(ws_linha, 41, 40) & ")")
            Else
                gera_arquivo.WriteLine("EscPos.imprimirlinha(" & Mid(ws_linha, 1, 40) & ")")
            End If
        End If

        ' Footer lines cabrod1 to cabrod5 are printed as plain text, and only when non-blank.
        If Fu_le_Meuini("pedido", "cabrod1", 50).Trim.Length > 0 Then
            gera_arquivo.WriteLine("EscPos.imprimirlinha(" & Fu_le_Meuini("pedido", "cabrod1", 50).Trim & ")")
        End If
        If Fu_le_Meuini("pedido", "cabrod2", 50).Trim.Length > 0 Then
            gera_arquivo.WriteLine("EscPos.imprimirlinha(" & Fu_le_Meuini("pedido", "cabrod2", 50).Trim & ")")
        End If
        If Fu_le_Meuini("pedido", "cabrod3", 50).Trim.Length > 0 Then
            gera_arquivo.WriteLine("EscPos.imprimirlinha(" & Fu_le_Meuini("pedido", "cabrod3", 50).Trim & ")")
        End If
        If Fu_le_Meuini("pedido", "cabrod4", 50).Trim.Length > 0 Then
            gera_arquivo.WriteLine("EscPos.imprimirlinha(" & Fu_le_Meuini("pedido", "cabrod4", 50).Trim & ")")
        End If
        If Fu_le_Meuini("pedido", "cabrod5", 50).Trim.Length > 0 Then
            gera_arquivo.WriteLine("EscPos.imprimirlinha(" & Fu_le_Meuini("pedido", "cabrod5", 50).Trim & ")")
        End If

        ' The cut command is the last line written. The End Using right after it closes the file,
        ' so its contents are complete from that point on.
        gera_arquivo.WriteLine("ESCPOS.imprimirlinha(</corte_total>)")
        End Using

        ' Checks for an ent.txt in the folder held by PathAcBrNfeMonitor and removes it if
        ' present. This path is built from a different variable than ArqEntrada.
        If System.IO.File.Exists(PathAcBrNfeMonitor & "\ent.txt") = True Then
            System.IO.File.Delete(PathAcBrNfeMonitor & "\ent.txt")

        End If

    End Sub

    ''' <summary>
    ''' Prints the text file named by NomeArquivoImp on the printer set in Pedido/ImpressoraCupom,
    ''' or on the default printer when that setting is blank.
    ''' </summary>
    Private Sub Imprime_Cupom()

        Dim arquivo As New TextBox

        ' A missing file shows an error and stops the method before pd is touched. The contents
        ' read into the TextBox are not used afterward.
        If System.IO.File.Exists(NomeArquivoImp) = True Then

            Dim StreamReader As System.IO.StreamReader = System.IO.File.OpenText(NomeArquivoImp)
            Dim ConteudoArquivo As String
            ConteudoArquivo = StreamReader.ReadToEnd

            arquivo.Text = ConteudoArquivo
            StreamReader.Close()
        Else
            MsgBox("Arquivo não existe: " & NomeArquivoImp, vbCritical)
            Exit Sub
        End If

        Dim strNomeImpresora As String
        pd.DocumentName = NomeArquivoImp
        ' Removing the handler before adding it keeps a single subscription across repeated calls.
        ' Without this, each page would be drawn once per earlier call.
        RemoveHandler pd.PrintPage, AddressOf pd_PrintPage
        AddHandler pd.PrintPage, AddressOf pd_PrintPage

        ' Loads the full text that pd_PrintPage draws. It must be set before pd.Print, because the
        ' handler takes characters from it page by page.
        Using stream As New System.IO.FileStream(pd.DocumentName, IO.FileMode.Open)
            Using reader As New IO.StreamReader(stream)
                Me.strImpressao = reader.ReadToEnd()
            End Using
        End Using

        ' Sets the preview dialog to show pd maximized at 100% zoom. This method itself sends pd
        ' straight to the printer.
        With printPreview
            .Document = pd
            .WindowState = FormWindowState.Maximized
            .PrintPreviewControl.Zoom = 1
            .Text = ""
        End With

        strNomeImpresora = Fu_le_Meuini("Pedido", "ImpressoraCupom", 100).Trim

        ' A blank setting leaves pd on the printer it already has.
        If strNomeImpresora <> "" Then pd.PrinterSettings.PrinterName = strNomeImpresora
        pd.Print()
    End Sub


    ''' <summary>
    ''' Draws as much of strImpressao as fits inside the margins in the form's Font, then removes
    ''' those characters. If text remains, HasMorePages makes the event fire again. For example,
    ''' 5000 characters with 3000 fitting on a page leaves 2000 for a second page.
    ''' </summary>
    Private Sub pd_PrintPage(sender As Object, e As PrintPageEventArgs)
        Dim chars As Integer = 0
        Dim lines As Integer = 0
        'The MeasureString method returns two values
        ' set by Reference.
        e.Graphics.MeasureString(strImpressao, Font, e.MarginBounds.Size _
                                    , StringFormat.GenericTypographic _
                                    , chars, lines)
        e.Graphics.DrawString(strImpressao, Font, Brushes.Black, e.MarginBounds _
                                    , StringFormat.GenericTypographic)
        strImpressao = strImpressao.Substring(chars)
        If strImpressao.Length > 0 Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub

End Class
