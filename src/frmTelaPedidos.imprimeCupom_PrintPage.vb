' Draws a narrow receipt for an order or a quote, one page per call, through PrintPageEventArgs.
' Each call draws a header from the Pedido configuration keys, then optional customer, carrier,
' phone and address lines, the order number with the current date and time, and column titles. It
' then draws item rows read from MyDR, which is read here but never opened, so it must already be
' positioned on the order's items. Position, line-count and total state live in shared fields, so
' a following page resumes at the reader's current row. The grand total is drawn only on the page
' where the reader runs out.
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Windows.Forms.AxHost
Imports System.Math
Imports System.Drawing.Imaging
Imports System.Data.SqlClient
Imports Pedidos.ModuloPedidos
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    'IMPRESSAO DO CUPOM
    Private Sub imprimeCupom_PrintPage(sender As Object, e As Printing.PrintPageEventArgs)
        ' Only leftMargin is used below, as leftMargin - 95. With a left margin of 100 that gives
        ' x = 5, the same column as the other left-aligned text.
        Dim leftMargin As Single = e.MarginBounds.Left
        Dim topMargin As Single = e.MarginBounds.Top
        Dim rightMargin As Single = e.MarginBounds.Right
        Dim bottomMargin As Single = e.MarginBounds.Bottom

        '-----------------------------------------------
        Dim fmt As New StringFormat(StringFormat.GenericDefault)
        fmt.Alignment = StringAlignment.Center

        Dim Esquerda As New StringFormat(StringFormat.GenericDefault)
        Esquerda.Alignment = StringAlignment.Near

        Dim Direita As New StringFormat(StringFormat.GenericDefault)
        Direita.Alignment = StringAlignment.Far

        Dim forma As New Pen(Color.Black, 1.0F)

        'Definindo as fontes
        Dim fontNormalGaram As New Font("Arial", 7, FontStyle.Bold)
        Dim fontNegrito As New Font("Arial", 10, FontStyle.Bold)
        Dim fontNegritoGaram As New Font("Arial", 7, FontStyle.Bold)
        Dim fontMini As New Font("Arial", 6)
        Dim fontPequena As New Font("Arial", 7)
        Dim fontNormal As New Font("Lucida Sans Unicode", 8)
        Dim fontNormalF As New Font("Lucida Sans Unicode", 7)
        Dim fontPegaPrecoGaram As New Font("Arial", 8)
        Dim fontPegaPreco As New Font("Arial", 10)

        ' This divider is drawn centred, at x = 145 or 144, with fmt.
        Dim strLinha As String = "--------------------------------------------"

        'Cabeçalho do cupom
        LinhaAtual = 9
        ' Vertical position in page units. Header lines step 15 and body lines step 12.
        PosicaoDaLinha = 30

        ' The first header line is drawn even when blank. Its x position comes from the
        ' ColunaCabPed key, converted with Val.
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed1", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fontPegaPrecoGaram, Brushes.Black, Val(Fu_le_Meuini("Pedido", "ColunaCabPed", 5)), PosicaoDaLinha, Esquerda)

        If Fu_le_Meuini("Pedido", "CabPed2", 50).Trim <> "" Then
            PosicaoDaLinha += 15
            VerificarIni = Fu_le_Meuini("Pedido", "CabPed2", 50)
            e.Graphics.DrawString(Trim(VerificarIni), fontPegaPrecoGaram, Brushes.Black, Val(Fu_le_Meuini("Pedido", "ColunaCabPed", 5)), PosicaoDaLinha, Esquerda)
        End If
        If Fu_le_Meuini("Pedido", "CabPed3", 50).Trim <> "" Then
            PosicaoDaLinha += 15

            VerificarIni = Fu_le_Meuini("Pedido", "CabPed3", 50)
            e.Graphics.DrawString(Trim(VerificarIni), fontPegaPrecoGaram, Brushes.Black, Val(Fu_le_Meuini("Pedido", "ColunaCabPed", 5)), PosicaoDaLinha, Esquerda)
        End If
        If Fu_le_Meuini("Pedido", "CabPed4", 50).Trim <> "" Then
            PosicaoDaLinha += 15
            VerificarIni = Fu_le_Meuini("Pedido", "CabPed4", 50)
            e.Graphics.DrawString(Trim(VerificarIni), fontPegaPrecoGaram, Brushes.Black, Val(Fu_le_Meuini("Pedido", "ColunaCabPed", 5)), PosicaoDaLinha, Esquerda)
        End If
        If Fu_le_Meuini("Pedido", "CabPed5", 50).Trim <> "" Then
            PosicaoDaLinha += 15
            VerificarIni = Fu_le_Meuini("Pedido", "CabPed5", 50)
            e.Graphics.DrawString(Trim(VerificarIni), fontPegaPrecoGaram, Brushes.Black, Val(Fu_le_Meuini("Pedido", "ColunaCabPed", 5)), PosicaoDaLinha, Esquerda)
        End If
        PosicaoDaLinha += 15
        e.Graphics.DrawString(strLinha, fontNormal, Brushes.Black, 145, PosicaoDaLinha, fmt)
        'Pegando o Cliente. 
        If ImprimirClienteINI = "S" Then
            PosicaoDaLinha += 15
            ' The name is split at 35 characters. For a 50-character name, characters 1–35 go on
            ' this line and 36–50 on the next. Anything past 70 characters is not printed.
            e.Graphics.DrawString(txtCodClienteTB1.Text + " - " + Mid(txtNomeCliTB1.Text.Trim, 1, 35), fontNormal, Brushes.Black, 5, PosicaoDaLinha, Esquerda)
            If txtNomeCliTB1.Text.Trim.Length > 35 Then
                PosicaoDaLinha += 15
                e.Graphics.DrawString(Mid(txtNomeCliTB1.Text.Trim, 36, 35), fontNormal, Brushes.Black, 5, PosicaoDaLinha, Esquerda)
            End If
        End If
        'Pegando a Transportadora.
        If ImprimirTransportadora = "S" Then
            PosicaoDaLinha += 15
            e.Graphics.DrawString("Transporte: " & cboxTransporteTB1.Text, fontNormal, Brushes.Black, 5, PosicaoDaLinha, Esquerda)
        End If
        'pegando o fone do cliente. 
        If ImprimirTelefoneINI = "S" Then
            ' The phone and address lookups are skipped for the generic customer name CONSUMIDOR,
            ' compared in upper case.
            If txtNomeCliTB1.Text.Trim.ToUpper <> "CONSUMIDOR" Then
                ' The position advances here even if no phone row is found.
                PosicaoDaLinha += 15
                If cboxOperacaoTB1.Text.Trim.ToUpper = "ORÇAMENTO" Then
                    ' The operation text picks the table, quotes or orders, that links the order
                    ' number to the customer.
                    Sql = "Select Telefone,codcli,codigo from telefones where CodCli  in(select cliente from orçamentos where número =  ?)"
                Else
                    Sql = "Select Telefone,codcli,codigo from telefones where CodCli  in(select cliente from Pedidos where número =  ?)"
                End If
                cmd = New OleDbCommand(Sql, Conexao)
                ' OleDb parameters are positional. The single ? receives UltimoPedido1, the order
                ' number also printed below.
                cmd.Parameters.AddWithValue("?", UltimoPedido1)
                ' MyDr1 is a separate reader from MyDR, whose item rows stay pending. It is closed
                ' after each lookup so the phone and address queries can reuse it.
                MyDr1 = cmd.ExecuteReader
                ' Only the first matching row is used, even if the customer has several phones.
                If MyDr1.Read Then
                    If Not IsDBNull(MyDr1("Telefone")) Then
                        PosicaoDaLinha += 15
                        e.Graphics.DrawString("Fone: " & MyDr1("Telefone"), fontNormal, Brushes.Black, 5, PosicaoDaLinha, New StringFormat)
                    End If
                End If
                MyDr1.Close()
            End If
        End If
        If ImprimirEnderecoINI = "S" Then
            If txtNomeCliTB1.Text.Trim.ToUpper <> "CONSUMIDOR" Then
                If cboxOperacaoTB1.Text.Trim.ToUpper = "ORÇAMENTO" Then
                    Sql = "Select Rua, Numero, Bairro, CEP, Cidade, Estado,complemento from enderecos where CodCli in(select cliente from orçamentos where número =  ?)"
                Else
                    Sql = "Select Rua, Numero, Bairro, CEP, Cidade, Estado,complemento from enderecos where CodCli in(select cliente from Pedidos where número =  ?)"
                End If
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", UltimoPedido1)
                MyDr1 = cmd.ExecuteReader
                If MyDr1.Read Then
                    ' The address fields are joined with commas into one string, then cut into
                    ' four slices of up to 45 characters starting at 1, 46, 92 and 138. Blank
                    ' slices are not drawn.
                    Dim EndComp As String = MyDr1("Rua") & "," & MyDr1("Numero") & "," & MyDr1("Bairro") & "," & MyDr1("CEP") & "," & MyDr1("Cidade") & "," & MyDr1("Estado") & "," & MyDr1("complemento")
                    Dim EndLinha1 As String = Mid(EndComp, 1, 45)
                    Dim EndLinha2 As String = Mid(EndComp, 46, 45)
                    Dim EndLinha3 As String = Mid(EndComp, 92, 45)
                    Dim EndLinha4 As String = Mid(EndComp, 138, 45)
                    If EndLinha1.Trim <> "" Then
                        PosicaoDaLinha += 15
                        e.Graphics.DrawString(EndLinha1, fontNormal, Brushes.Black, 5, PosicaoDaLinha, Esquerda)
                    End If
                    If EndLinha2.Trim <> "" Then
                        PosicaoDaLinha += 15
                        e.Graphics.DrawString(EndLinha2, fontNormal, Brushes.Black, 5, PosicaoDaLinha, Esquerda)
                    End If
                    If EndLinha3.Trim <> "" Then
                        PosicaoDaLinha += 15
                        e.Graphics.DrawString(EndLinha3, fontNormal, Brushes.Black, 5, PosicaoDaLinha, Esquerda)
                    End If
                    If EndLinha4.Trim <> "" Then
                        PosicaoDaLinha += 15
                        e.Graphics.DrawString(EndLinha4, fontNormal, Brushes.Black, 5, PosicaoDaLinha, Esquerda)
                    End If
                End If
                MyDr1.Close()
            End If
        End If
        PosicaoDaLinha += 12
        e.Graphics.DrawString(strLinha, fontNormal, Brushes.Black, 145, PosicaoDaLinha, fmt)

        PosicaoDaLinha += 12
        ' Replace turns the operation Venda into "Pedido :" followed by the number. Other
        ' operation names print unchanged.
        e.Graphics.DrawString(Replace(cboxOperacaoTB1.Text, "Venda", "Pedido ") & ":" & UltimoPedido1, fontPegaPrecoGaram, Brushes.Black, leftMargin - 95, PosicaoDaLinha, New StringFormat)
        ' Today and TimeOfDay give the moment of printing, not a stored order time.
        e.Graphics.DrawString("     Data: " & Today, fontPegaPrecoGaram, Brushes.Black, 80, PosicaoDaLinha, New StringFormat)
        e.Graphics.DrawString(TimeOfDay, fontPegaPrecoGaram, Brushes.Black, 200, PosicaoDaLinha, New StringFormat)
        PosicaoDaLinha += 12
        e.Graphics.DrawString(strLinha, fontNormal, Brushes.Black, 144, PosicaoDaLinha, fmt)
        'cabeçalhos dos produtos 
        PosicaoDaLinha += 12
        e.Graphics.DrawString("Produto", fontPegaPrecoGaram, Brushes.Black, 5, PosicaoDaLinha, New StringFormat)
        e.Graphics.DrawString("Qte", fontPegaPrecoGaram, Brushes.Black, 105, PosicaoDaLinha, New StringFormat)
        e.Graphics.DrawString("Unitário", fontPegaPrecoGaram, Brushes.Black, 140, PosicaoDaLinha, New StringFormat)
        e.Graphics.DrawString("Desconto", fontPegaPrecoGaram, Brushes.Black, 190, PosicaoDaLinha, New StringFormat)
        e.Graphics.DrawString("Valor", fontPegaPrecoGaram, Brushes.Black, 260, PosicaoDaLinha, New StringFormat)
        PosicaoDaLinha += 12
        e.Graphics.DrawString(strLinha, fontNormal, Brushes.Black, 144, PosicaoDaLinha, fmt)

        'Corresponde a quantidade de items por página
        LinhasPorPagina = CInt(e.MarginBounds.Height / fontNormal.GetHeight(e.Graphics))
        ' The page budget is a fixed 88 line units. LinhaAtual starts at 10, and each item adds 2,
        ' or 3 when its description wraps. So 39 single-line items reach exactly 88.
        LinhasPorPagina = 88
        LinhaAtual = 10
        paginaAtual = 1
        ' TDesconto and totalQte restart on every page. TCompra is not reset here, so it runs
        ' across pages and the final Total covers all of them.
        TDesconto = 0

        Dim fontNegritoF As New Font("Arial", 7, FontStyle.Bold)
        Dim fontNegritoG As New Font("Arial", 10, FontStyle.Bold)
        Dim fontNegritoGF As New Font("Arial", 7, FontStyle.Bold)
        Dim fontMenor As New Font("Arial", 6)
        Dim fontPequena1 As New Font("Arial", 7)
        totalQte = 0
        ' AndAlso checks the line budget first, so a full page stops without calling Read and no
        ' row is consumed. The next call continues from that same row.
        While LinhaAtual < LinhasPorPagina AndAlso MyDR.Read
            ' Counts down for every row read, discount rows included.
            ContaItensDoPedido -= 1
            Produto = MyDR("produto")
            Referencia = MyDR("estoque_referência")
            If cboxOperacaoTB1.Text.Trim.ToUpper = "ORÇAMENTO" Then
                ' An empty or null quote or order description falls back to the product description.
                If MyDR("descriçãoOrçamento") & "" = "" Then
                    Descrição = MyDR("descriçãoProduto")
                Else
                    Descrição = MyDR("descriçãoOrçamento")
                End If
            Else
                If MyDR("descriçãoPedido") & "" = "" Then
                    Descrição = MyDR("descriçãoProduto")
                Else
                    Descrição = MyDR("descriçãoPedido")
                End If
            End If
            Qte = MyDR("qte")
            Unitário = MyDR("Valor")
            Desconto = MyDR("Desconto")
            Vendedor = MyDR("Vendedor")
            Cliente = MyDR("nome")

            ' The reference column shows estoque_referência only when enabled and not null.
            ' Otherwise it shows the product code.
            If ImprimirReferênciaINI = "S" Then
                If Referencia Is Nothing OrElse IsDBNull(Referencia) Then
                    Referencia = Produto
                End If
            Else
                Referencia = Produto
            End If

            ' Rows whose description is DESCONTO are not drawn. They only adjust the discount
            ' total and the item label.
            If Trim(Descrição).ToUpper <> "DESCONTO" Then
                ' Gift receipts print description, reference and quantity but no prices. They also
                ' leave totalQte, TCompra and TDesconto unchanged.
                If cboxOperacaoTB1.Text.ToUpper = "PRESENTE" Then
                    PosicaoDaLinha += 12
                    ' Descriptions wrap once at 38 characters. Characters past 76 are not printed.
                    e.Graphics.DrawString(Mid(Descrição, 1, 38), fontPegaPrecoGaram, Brushes.Black, leftMargin - 95, PosicaoDaLinha, New StringFormat)

                    If Mid(Descrição, 39, 38).Trim <> "" Then
                        PosicaoDaLinha += 12
                        LinhaAtual += 1
                        e.Graphics.DrawString(Mid(Descrição, 39, 38), fontPegaPrecoGaram, Brushes.Black, leftMargin - 95, PosicaoDaLinha, New StringFormat)
                    End If
                Else
                    PosicaoDaLinha += 12
                    e.Graphics.DrawString(Mid(Descrição, 1, 38), fontPegaPrecoGaram, Brushes.Black, leftMargin - 95, PosicaoDaLinha, New StringFormat)
                    If Mid(Descrição, 39, 38).Trim <> "" Then
                        PosicaoDaLinha += 12
                        LinhaAtual += 1
                        e.Graphics.DrawString(Mid(Descrição, 39, 38), fontPegaPrecoGaram, Brushes.Black, leftMargin - 95, PosicaoDaLinha, New StringFormat)
                    End If
                    ' NaoimprimirValor = S hides the three price columns, but the quantity is
                    ' still printed.
                    If Fu_le_Meuini("pedido", "NaoimprimirValor", 3).Trim.ToUpper <> "S" Then
                        ' Direita alignment makes x the right edge, so the numbers line up on
                        ' their last digit. The prices sit on the last description line.
                        e.Graphics.DrawString(VB6.Format(Unitário, "###,##0.00"), fontPegaPrecoGaram, Brushes.Black, 140, PosicaoDaLinha, Direita)
                        e.Graphics.DrawString(VB6.Format(Desconto, "###,##0.00"), fontPegaPrecoGaram, Brushes.Black, 195, PosicaoDaLinha, Direita)
                        ' Line value = quantity × unit price − discount. For example, 3 × 10.00 −
                        ' 2.00 prints 28.00.
                        e.Graphics.DrawString(VB6.Format(Qte * Unitário - Desconto, "###,##0.00"), fontPegaPrecoGaram, Brushes.Black, 245, PosicaoDaLinha, Direita)
                    End If
                    totalQte = totalQte + Qte
                    ' The total adds the row's stored total column, not the value drawn above, and
                    ' is rounded to two decimals each time.
                    TCompra = FormatNumber(TCompra + MyDR("total"), 2)
                    TDesconto = TDesconto + Desconto
                End If
                PosicaoDaLinha += 12
                e.Graphics.DrawString(Referencia.ToString, fontPegaPrecoGaram, Brushes.Black, leftMargin - 95, PosicaoDaLinha, New StringFormat)
                e.Graphics.DrawString(Qte.ToString, fontPegaPrecoGaram, Brushes.Black, 127, PosicaoDaLinha, Direita)
                ' The reference/quantity line plus the description line use 2 budget units. A
                ' wrapped description has already added 1.
                LinhaAtual += 2
            Else
                ' If the discount row has no unit value, its desconto column is used instead. For
                ' example, Valor 0 and desconto 5 lower TDesconto by 5.
                If Unitário = 0 Then
                    Unitário = MyDR("desconto")
                End If
                TDesconto = TDesconto - Unitário
                ' The label's text is converted to a number and reduced by one for each discount
                ' row met.
                lblTotalItens.Text = lblTotalItens.Text - 1
            End If
        End While

        paginaAtual += 1

        ' Reaching the budget asks for another page. The next call redraws the whole header before
        ' resuming the items. If the last row fills the page exactly, the following page carries
        ' only the header and the Total.
        If LinhaAtual >= LinhasPorPagina Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            ' The last page ends with the total of the printed items (TCompra, cleared by ImprimindoCupomPedido).
            PosicaoDaLinha += 12
            e.Graphics.DrawString(strLinha, fontNormal, Brushes.Black, 144, PosicaoDaLinha, fmt)
            PosicaoDaLinha += 12
            e.Graphics.DrawString("Total", fontPegaPrecoGaram, Brushes.Black, leftMargin - 95, PosicaoDaLinha, New StringFormat)
            e.Graphics.DrawString(VB6.Format(TCompra, "###,##0.00"), fontPegaPrecoGaram, Brushes.Black, 245, PosicaoDaLinha, Direita)
        End If
        ' The pen, formats and fonts serve this page alone.
        For Each objeto As IDisposable In New IDisposable() {forma, fmt, Esquerda, Direita, fontNormalGaram, fontNegrito, fontNegritoGaram, fontMini, fontPequena, fontNormal, fontNormalF, fontPegaPrecoGaram, fontPegaPreco, fontNegritoF, fontNegritoG, fontNegritoGF, fontMenor, fontPequena1}
            objeto.Dispose()
        Next
    End Sub
    ''' <summary>
    ''' Has the EndPrint handler signature. Its body is empty, so finishing a job does nothing here.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal e As PrintEventArgs)

    End Sub
End Class
