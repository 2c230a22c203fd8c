' Prints a non-fiscal order receipt through a PrintDocument. There are two paths: a first print
' and a second copy. Each entry method stores the order number in PedidosSelecionados and wires
' three handlers. BeginPrint opens Conexao and runs the item query into the shared reader MyDR.
' PrintPage draws the header and as many item rows from MyDR as fit, and on the last page adds the
' totals, customer and seller. EndPrint clears the item fields and closes the connection. MyDR,
' TCompra and TDesconto carry state from one page call to the next, so the handlers rely on
' PrintDocument calling them in that order.
Imports System.Drawing.Printing
Public Class cImpressao_Cupom_Nao_Fiscal
    Public NúmeroDoPedido As Double
    Dim Produto As String
    Dim Descrição As String
    Dim Qte As String
    Dim Unitário As String
    ''' <summary>
    ''' Data and Hora come from the order's header row. The first print shows only Hora next to
    ''' today's date, while the second copy shows both stored values.
    ''' </summary>
    Dim Data As String
    Dim Hora As String
    ''' <summary>
    ''' Desconto holds the current row's discount. TCompra and TDesconto are running totals that
    ''' persist across PrintPage calls and are zeroed only after the footer is drawn.
    ''' </summary>
    Dim Desconto As Double
    Dim TCompra As Double
    Dim TDesconto As Double
    ''' <summary>
    ''' Holds the order number as a string, assigned from a Double parameter. Every query converts
    ''' it back with CDbl, so 1234 becomes "1234" and then 1234.0.
    ''' </summary>
    Dim PedidosSelecionados As String

    ''' <summary>
    ''' Chooses the output from the Fu_le_Meuini results for section "Caixa". If VisualizarPedido is
    ''' "S", a preview dialog opens. Otherwise, if imprime is "S", the receipt prints directly,
    ''' after a Yes/No question when PerguntarImprimir is "S". With any other values nothing is
    ''' printed.
    ''' </summary>
    Public Sub ImprimiCupomPedido(ByVal NúmeroDoPedido As Double)
        PedidosSelecionados = NúmeroDoPedido

        VerificarIni = Fu_le_Meuini("Caixa", "SelecionarImpressora", 3)


        If VerificarIni = "S" Then

        End If

        ' BeginPrint runs before the first page and EndPrint after the last. The page handler
        ' depends on the reader and connection that BeginPrint leaves open.
        Dim CupomPedido As New PrintDocument
        AddHandler CupomPedido.BeginPrint, AddressOf Begin_Print
        AddHandler CupomPedido.PrintPage, AddressOf ImprimeCupom_PrintPage
        AddHandler CupomPedido.EndPrint, AddressOf End_Print

        Dim tela As New PrintPreviewDialog
        Dim doc As New PrintDocument
        Try
            VerificarIni = Fu_le_Meuini("Caixa", "VisualizarPedido", 3)
            If VerificarIni = "S" Then
                ' In preview the dialog renders through the same handlers. RefazerConsultaDoCupom
                ' is not set on this path, so pages read from the reader BeginPrint opened.
                tela.Document = CupomPedido
                tela.WindowState = FormWindowState.Maximized
                With tela
                    .PrintPreviewControl.Zoom = 1
                    .Text = "Compras"
                    .ShowDialog()

                End With
            Else
                VerificarIni = Fu_le_Meuini("Caixa", "imprime", 3)
                If VerificarIni = "S" Then
                    VerificarIni = Fu_le_Meuini("Caixa", "PerguntarImprimir", 3)
                    If VerificarIni = "S" Then
                        If MsgBox("Deseja Imprimir o Cupom de Compra?", vbYesNo + vbInformation, "NÃO-FISCAL") = vbYes Then
                            tela.Document = CupomPedido
                            With tela
                                ' The numeric 1 set here matches the page handler's check against
                                ' "1" because VB converts loosely between the two.
                                RefazerConsultaDoCupom = 1
                                .WindowState = FormWindowState.Maximized
                                .PrintPreviewControl.Zoom = 1
                                .Text = "Compras"
                                ' Print sends the document straight to the PrintDocument's printer
                                ' without showing the dialog.
                                CupomPedido.Print()

                            End With
                        End If
                    Else
                        tela.Document = CupomPedido

                        With tela
                            RefazerConsultaDoCupom = 1
                            .WindowState = FormWindowState.Maximized
                            .PrintPreviewControl.Zoom = 1
                            .Text = "Compras"
                            CupomPedido.Print()

                        End With


                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception from preview, printing or the handlers they call ends up here, and
            ' only its description is shown.
            MsgBox("Erro Imprindo Cupom Pedido. " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a new connection for each print run and leaves the item reader open. PrintPage
    ''' consumes its rows across pages, and each row pairs an order line with its product record
    ''' through produtos.estoque_codigo = pedidos.produto.
    ''' </summary>
    Public Sub Begin_Print(ByVal sender As Object, ByVal e As PrintEventArgs)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        MySql = "SELECT Produto, estoque_descrição, qte, valor, desconto,vendedor "
        MySql &= "FROM Pedidos, produtos "
        MySql &= "WHERE (pedidos.número = ?) And lançamento <> 0   And produtos.estoque_codigo = pedidos.produto"


        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        ' OleDb binds "?" placeholders by position; the parameter name is not used for matching.
        cmd.Parameters.AddWithValue("@número", CDbl(PedidosSelecionados))
        MyDR = cmd.ExecuteReader

        paginaAtual = 1

    End Sub

    ''' <summary>
    ''' Runs once per page. Each call redraws the whole header and prints item rows until the page
    ''' limit. It then either requests another page and returns before the footer, or draws the
    ''' footer and closes the connection.
    ''' </summary>
    Public Sub ImprimeCupom_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)

        'Código para dois pedidos no mesmo cupom
        If RefazerConsultaDoCupom = "1" Then
            ' When RefazerConsultaDoCupom is "1" (set just before a direct Print), the page handler
            ' closes the connection BeginPrint opened, opens a fresh one and reruns the item query
            ' itself. It then sets RefazerConsultaDoCupom back to "0" so this happens only once per print.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            MySql = "SELECT Produto, estoque_descrição, qte, valor, desconto,vendedor "
            MySql &= "FROM Pedidos, produtos "
            MySql &= "WHERE (pedidos.número = ?) And lançamento <> 0   And produtos.estoque_codigo = pedidos.produto"


            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("@número", CDbl(PedidosSelecionados))
            MyDR = cmd.ExecuteReader

            paginaAtual = 1
            RefazerConsultaDoCupom = "0"
        End If
        'FIM

        Dim numberOfLines As Single = 0
        Dim linesPerPage As Integer = 0
        Dim xPos As Single = e.MarginBounds.Left
        Dim yPos As Single = e.MarginBounds.Top
        Dim rightMargin As Single = e.MarginBounds.Right
        Dim bottomMargin As Single = e.MarginBounds.Bottom
        Dim centeredFormat As New StringFormat(StringFormat.GenericDefault)
        Dim LeftFormat As New StringFormat(StringFormat.GenericDefault)
        Dim RightFormat As New StringFormat(StringFormat.GenericDefault)
        centeredFormat.Alignment = StringAlignment.Center
        LeftFormat.Alignment = StringAlignment.Near
        RightFormat.Alignment = StringAlignment.Far
        Dim p As Pen = New Pen(Color.Black, 1)
        Dim fontCol As New Font("Arial", 7, FontStyle.Bold)
        Dim fontNomeEmp As New Font("Arial", 12, FontStyle.Bold)
        Dim fontRenavam As New Font("Arial", 10, FontStyle.Bold)
        'definição da fonte
        Dim fontMarcaVeic As New Font("Arial", 6)
        'Conteudo das definições
        Dim fontnormal As New Font("Arial", 7)

        ' This font draws the body and separators, and its height sets how many lines fit on the
        ' page.
        Dim font As Font = New Font("Lucida Sans Unicode", 8)
        Dim fontCab As Font = New Font("Lucida Sans Unicode", 10)
        Dim TracosSeparadores As String = "--------------------------------------------"

        ' Calculate the number of lines per page.
        linesPerPage = 9
        ' Header lines CabPed1 to CabPed4 are centred at x 145, 15 units apart from y 30. CabPed5
        ' sits between the two separators at y 106. Trim strips padding from each returned value.
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed1", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fontCab, Brushes.Black, 145, 30, centeredFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed2", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fontCab, Brushes.Black, 145, 45, centeredFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed3", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fontCab, Brushes.Black, 145, 60, centeredFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed4", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fontCab, Brushes.Black, 145, 75, centeredFormat)
        e.Graphics.DrawString(TracosSeparadores, font, Brushes.Black, 144, 95, centeredFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed5", 50)

        e.Graphics.DrawString(Trim(VerificarIni), fontCab, Brushes.Black, 145, 106, centeredFormat)

        e.Graphics.DrawString(TracosSeparadores, font, Brushes.Black, 144, 120, centeredFormat)

        ' Opens the order header row. ReaderPedido stays on this row so the item loop can read
        ' cliente from it, which needs the row to exist.
        Sql = "select * from Pedidos where número = ?  and lançamento <> 0"
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@número", CDbl(PedidosSelecionados))
        Dim ReaderPedido As OleDb.OleDbDataReader
        ReaderPedido = cmd.ExecuteReader()
        'Verifica Se Existe o Pedido
        If ReaderPedido.Read Then
            Data = ReaderPedido("Data")
            Hora = ReaderPedido("Hora")
        End If

        e.Graphics.DrawString("Pedido: " & PedidosSelecionados, font, Brushes.Black, xPos - 95, 132, New StringFormat())
        ' The date printed is the current date, not the stored Data.
        e.Graphics.DrawString("Data: " & Today, font, Brushes.Black, xPos + 0, 132, New StringFormat())
        e.Graphics.DrawString(Hora, font, Brushes.Black, xPos + 130, 132, New StringFormat())

        e.Graphics.DrawString(TracosSeparadores, font, Brushes.Black, 144, 144, centeredFormat)
        e.Graphics.DrawString("Produto", font, Brushes.Black, 5, 157, New StringFormat())
        e.Graphics.DrawString("Descrição", font, Brushes.Black, 65, 157, New StringFormat())
        e.Graphics.DrawString("Qte", font, Brushes.Black, 140, 157, New StringFormat())
        e.Graphics.DrawString("Unitário", font, Brushes.Black, 183, 157, New StringFormat())
        e.Graphics.DrawString("Valor", font, Brushes.Black, 250, 157, New StringFormat())
        e.Graphics.DrawString(TracosSeparadores, font, Brushes.Black, 144, 168, centeredFormat)

        ' For example, a margin height of 900 and a font height of 13 gives 900 / 13 ≈ 69.2, which
        ' CInt rounds to 69. With linesPerPage starting at 9 and adding 2 per item, 30 items fit
        ' before 9 + 60 reaches 69.
        numberOfLines = CInt(e.MarginBounds.Height / font.GetHeight(e.Graphics))
        PosicaoDaLinha = 180
        ' Items print while linesPerPage, which starts at 9 for the header, stays below
        ' numberOfLines. Each printed item adds 2. When the limit is reached, the rows still in
        ' MyDR go on the next page, and the footer with the totals on the last one.
        While linesPerPage < numberOfLines AndAlso MyDR.Read
            Produto = MyDR("produto")
            Descrição = MyDR("estoque_descrição")
            Qte = MyDR("qte")
            Unitário = MyDR("Valor")
            Desconto = MyDR("Desconto")
            Vendedor = MyDR("vendedor")
            ' Cliente is re-read on every row from the header reader, so it ends up holding the
            ' order's customer.
            Cliente = ReaderPedido("cliente")


            'Imprime os Produtos Exceto o que é desconto
            If Trim(Descrição) <> "DESCONTO" Then


                ' A description of 42 or more characters is split in two. The first 42 characters
                ' go on one line and the rest on the next, which moves PosicaoDaLinha 12 further
                ' down. A 50-character description prints as 42 and then 8 characters.
                Dim tamanho As Integer = Len(Descrição)
                If tamanho >= 42 Then
                    Dim sub1 As String
                    sub1 = Mid(Descrição, 1, 42)
                    Dim sub2 As String
                    sub2 = Mid(Descrição, 43, 84)
                    e.Graphics.DrawString(sub1, font, Brushes.Black, xPos - 95, PosicaoDaLinha, New StringFormat())
                    PosicaoDaLinha = PosicaoDaLinha + 12
                    e.Graphics.DrawString(sub2, font, Brushes.Black, xPos - 95, PosicaoDaLinha, New StringFormat())

                ElseIf tamanho >= 84 Then
                    Dim sub2 As String
                    sub2 = Mid(Descrição, 85, 126)
                    PosicaoDaLinha = PosicaoDaLinha + 12
                    e.Graphics.DrawString(sub2, font, Brushes.Black, xPos - 95, PosicaoDaLinha, New StringFormat())

                Else
                    e.Graphics.DrawString(Descrição, font, Brushes.Black, xPos - 95, PosicaoDaLinha, New StringFormat())
                End If
                ' Code, quantity, unit price and line value go on the line under the description.
                ' Quantity and the two prices are right-aligned at x 163, 230 and 283. The line
                ' value is Qte × Unitário, so 3 × 2,50 gives 7,50, with separators from the
                ' current culture.
                e.Graphics.DrawString(Produto, font, Brushes.Black, xPos - 95, PosicaoDaLinha + 12, New StringFormat())
                e.Graphics.DrawString(Qte, font, Brushes.Black, 163, PosicaoDaLinha + 12, RightFormat)
                e.Graphics.DrawString(Format(CDbl(Unitário), "###,##0.00"), font, Brushes.Black, 230, PosicaoDaLinha + 12, RightFormat)
                e.Graphics.DrawString(Format(CDbl(Qte) * CDbl(Unitário), "###,##0.00"), font, Brushes.Black, 283, PosicaoDaLinha + 12, RightFormat)


                ' The counter grows by 2 per drawn item even when the description wrapped; the
                ' wrap's extra 12 units come on top of the 24.
                linesPerPage = linesPerPage + 2
                PosicaoDaLinha = PosicaoDaLinha + 24
            End If

            'Totalizadores 
            TCompra += CDbl(Qte) * CDbl(Unitário) - Desconto
            TDesconto += Desconto

        End While
        ' HasMorePages makes PrintDocument call this handler again. The header is redrawn, MyDR
        ' resumes at the next row and the totals keep growing. If the last item lands exactly on
        ' the limit, the next page holds only the header and footer.
        If linesPerPage >= numberOfLines Then
            e.HasMorePages = True
            Exit Sub
        End If


        'Imprime linhas e Rodapé 
        e.Graphics.DrawString(TracosSeparadores, font, Brushes.Black, 144, PosicaoDaLinha + 5, centeredFormat)
        ' TDesconto is compared with the string "0,00", which VB converts to a number using the
        ' current culture. The subtotal is the gross value TCompra + TDesconto. For example, gross
        ' 20,00 with discount 1,50 prints Sub Total 20,00, Desconto -1,50 and TOTAL 18,50.
        If TDesconto <> "0,00" Then
            e.Graphics.DrawString("Sub Total", New Font("Lucida Sans Unicode", 10, FontStyle.Regular), Brushes.Black, 5, PosicaoDaLinha + 13, New StringFormat())
            e.Graphics.DrawString(Format(TCompra + TDesconto, "###,##0.00"), New Font("Lucida Sans Unicode", 9, FontStyle.Regular), Brushes.Black, 284, PosicaoDaLinha + 13, RightFormat)
            e.Graphics.DrawString("Desconto", New Font("Lucida Sans Unicode", 10, FontStyle.Regular), Brushes.Black, 5, PosicaoDaLinha + 28, New StringFormat())
            e.Graphics.DrawString(Format(-TDesconto, "###,##0.00"), New Font("Lucida Sans Unicode", 9, FontStyle.Regular), Brushes.Black, 284, PosicaoDaLinha + 28, RightFormat)
            ' A rule under the discount block, after which the TOTAL line drops 48 units. Without
            ' discounts it drops only 15.
            e.Graphics.DrawLine(p, xPos + 50, PosicaoDaLinha + 45, rightMargin + 93, PosicaoDaLinha + 45)
            PosicaoDaLinha = PosicaoDaLinha + 48
        Else
            PosicaoDaLinha = PosicaoDaLinha + 15
        End If

        e.Graphics.DrawString("TOTAL", New Font("Lucida Sans Unicode", 11, FontStyle.Regular), Brushes.Black, 5, PosicaoDaLinha, New StringFormat())
        e.Graphics.DrawString(Format(TCompra, "###,##0.00"), New Font("Lucida Sans Unicode", 11, FontStyle.Regular), Brushes.Black, 286, PosicaoDaLinha, RightFormat)
        TCompra = 0
        e.Graphics.DrawString(TracosSeparadores, font, Brushes.Black, 144, PosicaoDaLinha + 33, centeredFormat)
        e.Graphics.DrawString("Cliente:", font, Brushes.Black, 5, PosicaoDaLinha + 42, New StringFormat())
        e.Graphics.DrawString(Cliente, font, Brushes.Black, 52, PosicaoDaLinha + 42, LeftFormat)


        ' Looks up the seller by the vendedor code of the last item row read. Val turns a
        ' non-numeric code into 0. MyDR is reused for this query, which replaces the finished item
        ' reader, and the printed time is the current time.
        Sql = "Select nome from vendedores where código = ?"
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@código", Val(Vendedor))
        MyDR = cmd.ExecuteReader
        If MyDR.Read Then
            Dim subvendedor As String
            subvendedor = MyDR("nome")
            e.Graphics.DrawString("Vendedor(a):", font, Brushes.Black, 5, PosicaoDaLinha + 55, New StringFormat())
            e.Graphics.DrawString(subvendedor, font, Brushes.Black, 82, PosicaoDaLinha + 55, LeftFormat)
            e.Graphics.DrawString(TimeOfDay, font, Brushes.Black, 225, PosicaoDaLinha + 55, New StringFormat())
        End If

        TDesconto = 0
        TCompra = 0

        ' The connection closes after the footer. End_Print checks the state again, so closing
        ' twice is avoided.
        If Conexao.State = ConnectionState.Open Then
            Conexao.Close()
        End If
    End Sub

    ''' <summary>
    ''' Attached to EndPrint without the event's parameters, which VB's relaxed delegate conversion
    ''' allows. It clears the row fields so the next print starts empty.
    ''' </summary>
    Public Sub End_Print()

        Produto = ""
        Descrição = ""
        Qte = ""
        Unitário = ""
        Desconto = 0
        Vendedor = ""
        Cliente = ""
        ' Fecha Conexão e Objetos
        If Conexao.State = ConnectionState.Open Then
            Conexao.Close()
        End If
    End Sub

    ''' <summary>
    ''' The second copy is always shown in a preview dialog and uses its own set of handlers.
    ''' Printing happens from the dialog's print button.
    ''' </summary>
    Public Sub ImprimirSegundaVia(ByVal NúmeroDoPedido As Double)
        PedidosSelecionados = NúmeroDoPedido
        Dim impressora As Object


        Dim printDoc As New Printing.PrintDocument
        printDoc.PrinterSettings.PrinterName = impressora
        AddHandler printDoc.BeginPrint, AddressOf Begin_Print2Via
        AddHandler printDoc.PrintPage, AddressOf ImprimeCupom2Via_PrintPage
        AddHandler printDoc.EndPrint, AddressOf End_Print2Via

        Dim tela As New PrintPreviewDialog

        Try
            tela.Document = printDoc

            With tela
                .WindowState = FormWindowState.Maximized
                .PrintPreviewControl.Zoom = 1
                .Text = "Cupom 2° Via"
                .ShowDialog()
            End With

        Catch ex As Exception
            MsgBox("Erro Imprimir Segunda Via. " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Matches the first-print query but also requires status = '1' on the order rows.
    ''' </summary>
    Public Sub Begin_Print2Via(ByVal sender As Object, ByVal e As PrintEventArgs)

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        MySql = "SELECT Produto,estoque_descrição,qte,valor,desconto,vendedor  "
        MySql &= " FROM Pedidos, produtos  "
        MySql &= " WHERE pedidos.número = ? and status = '1' And produtos.estoque_codigo = pedidos.produto and lançamento <> 0"


        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@número", CDbl(PedidosSelecionados))
        MyDR = cmd.ExecuteReader
        paginaAtual = 1
    End Sub

    ''' <summary>
    ''' Same layout and paging as the first-print page handler, with these differences: no query
    ''' rerun, and a local PosicaoDaLinha. It also adds a "2° Via" header label, prints the stored
    ''' date, skips description wrapping, and uses a tighter footer at offsets 23, 32 and 45.
    ''' </summary>
    Public Sub ImprimeCupom2Via_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim numberOfLines As Single = 0
        Dim PosicaoDaLinha As Integer
        Dim linesPerPage As Integer = 0
        Dim xPos As Single = e.MarginBounds.Left
        Dim yPos As Single = e.MarginBounds.Top
        Dim rightMargin As Single = e.MarginBounds.Right
        Dim bottomMargin As Single = e.MarginBounds.Bottom
        Dim centeredFormat As New StringFormat(StringFormat.GenericDefault)
        Dim LeftFormat As New StringFormat(StringFormat.GenericDefault)
        Dim RightFormat As New StringFormat(StringFormat.GenericDefault)
        centeredFormat.Alignment = StringAlignment.Center
        LeftFormat.Alignment = StringAlignment.Near
        RightFormat.Alignment = StringAlignment.Far
        Dim p As Pen = New Pen(Color.Black, 1)
        Dim fontCol As New Font("Arial", 7, FontStyle.Bold)
        Dim fontNomeEmp As New Font("Arial", 12, FontStyle.Bold)
        Dim fontRenavam As New Font("Arial", 10, FontStyle.Bold)
        'definição da fonte
        Dim fontMarcaVeic As New Font("Arial", 6)
        'Conteudo das definições
        Dim fontnormal As New Font("Arial", 7)

        Dim fonte As Font = New Font("Lucida Sans Unicode", 8)
        Dim fontCab As Font = New Font("Lucida Sans Unicode", 10)
        Dim TracosSeparadores As String = "--------------------------------------------"

        ' Calculate the number of lines per page.
        linesPerPage = 9
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed1", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fontCab, Brushes.Black, 145, 30, centeredFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed2", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fontCab, Brushes.Black, 145, 45, centeredFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed3", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fontCab, Brushes.Black, 145, 60, centeredFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed4", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fontCab, Brushes.Black, 145, 75, centeredFormat)
        e.Graphics.DrawString(TracosSeparadores, fonte, Brushes.Black, 144, 95, centeredFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed5", 50)

        ' The text "2° Via" is appended to the CabPed5 line to mark the copy.
        e.Graphics.DrawString(Trim(VerificarIni) & "  2° Via", fontCab, Brushes.Black, 145, 106, centeredFormat)

        e.Graphics.DrawString(TracosSeparadores, fonte, Brushes.Black, 144, 120, centeredFormat)

        Sql = "select * from Pedidos where número = ?  and lançamento <> 0"
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@número", CDbl(PedidosSelecionados))
        Dim ReaderPedido As OleDb.OleDbDataReader
        ReaderPedido = cmd.ExecuteReader()
        'Verifica Se Existe o Pedido
        If ReaderPedido.Read Then
            Data = ReaderPedido("Data")
            Hora = ReaderPedido("Hora")
        End If

        e.Graphics.DrawString("Pedido: " & PedidosSelecionados, fonte, Brushes.Black, xPos - 95, 132, New StringFormat())
        ' Unlike the first print, this shows the order's stored Data.
        e.Graphics.DrawString("Data: " & Data, fonte, Brushes.Black, xPos + 0, 132, New StringFormat())
        e.Graphics.DrawString(Hora, fonte, Brushes.Black, xPos + 125, 132, New StringFormat())

        e.Graphics.DrawString(TracosSeparadores, fonte, Brushes.Black, 144, 144, centeredFormat)
        e.Graphics.DrawString("Produto", fonte, Brushes.Black, 5, 157, New StringFormat())
        e.Graphics.DrawString("Descrição", fonte, Brushes.Black, 65, 157, New StringFormat())
        e.Graphics.DrawString("Qte", fonte, Brushes.Black, 140, 157, New StringFormat())
        e.Graphics.DrawString("Unitário", fonte, Brushes.Black, 183, 157, New StringFormat())
        e.Graphics.DrawString("Valor", fonte, Brushes.Black, 250, 157, New StringFormat())
        e.Graphics.DrawString(TracosSeparadores, fonte, Brushes.Black, 144, 168, centeredFormat)

        numberOfLines = CInt(e.MarginBounds.Height / fonte.GetHeight(e.Graphics))

        PosicaoDaLinha = 180
        ' Paging works as in the first print: 9 header lines, 2 per drawn item, and a stop once
        ' numberOfLines is reached.
        While linesPerPage < numberOfLines AndAlso MyDR.Read

            Produto = MyDR("produto")
            Descrição = MyDR("estoque_descrição")
            Qte = MyDR("qte")
            Unitário = MyDR("Valor")
            Desconto = MyDR("Desconto")
            Vendedor = MyDR("vendedor")
            Cliente = ReaderPedido("cliente")

            'Imprime os Produtos Exceto o que é desconto
            If Trim(Descrição) <> "DESCONTO" Then


                ' Descriptions print on one line whatever their length.
                e.Graphics.DrawString(Descrição, fonte, Brushes.Black, xPos - 95, PosicaoDaLinha, New StringFormat())
                e.Graphics.DrawString(Produto, fonte, Brushes.Black, xPos - 95, PosicaoDaLinha + 12, New StringFormat())
                e.Graphics.DrawString(Qte, fonte, Brushes.Black, 163, PosicaoDaLinha + 12, RightFormat)
                e.Graphics.DrawString(Format(CDbl(Unitário), "###,##0.00"), fonte, Brushes.Black, 230, PosicaoDaLinha + 12, RightFormat)
                e.Graphics.DrawString(Format(CDbl(Qte) * CDbl(Unitário), "###,##0.00"), fonte, Brushes.Black, 283, PosicaoDaLinha + 12, RightFormat)

                linesPerPage = linesPerPage + 2
                PosicaoDaLinha = PosicaoDaLinha + 24
            End If

            'Totalizadores 
            TCompra += CDbl(Qte) * CDbl(Unitário) - Desconto
            TDesconto += Desconto

        End While
        ' Remaining rows stay in MyDR for the next page call, and the footer is drawn only when
        ' the loop ends below the limit.
        If linesPerPage >= numberOfLines Then
            e.HasMorePages = True
            Exit Sub
        End If


        'Imprime linhas e Rodapé 
        e.Graphics.DrawString(TracosSeparadores, fonte, Brushes.Black, 144, PosicaoDaLinha, centeredFormat)
        If TDesconto <> "0,00" Then
            e.Graphics.DrawString("Sub Total", New Font("Lucida Sans Unicode", 10, FontStyle.Regular), Brushes.Black, 5, PosicaoDaLinha + 13, New StringFormat())
            e.Graphics.DrawString(Format(TCompra + TDesconto, "###,##0.00"), New Font("Lucida Sans Unicode", 9, FontStyle.Regular), Brushes.Black, 284, PosicaoDaLinha + 13, RightFormat)
            e.Graphics.DrawString("Desconto", New Font("Lucida Sans Unicode", 10, FontStyle.Regular), Brushes.Black, 5, PosicaoDaLinha + 28, New StringFormat())
            e.Graphics.DrawString(Format(-TDesconto, "###,##0.00"), New Font("Lucida Sans Unicode", 9, FontStyle.Regular), Brushes.Black, 284, PosicaoDaLinha + 28, RightFormat)
            e.Graphics.DrawLine(p, xPos + 50, PosicaoDaLinha + 45, rightMargin + 93, PosicaoDaLinha + 45)
            PosicaoDaLinha = PosicaoDaLinha + 48
        Else
            PosicaoDaLinha = PosicaoDaLinha + 15
        End If

        e.Graphics.DrawString("TOTAL", New Font("Lucida Sans Unicode", 11, FontStyle.Regular), Brushes.Black, 5, PosicaoDaLinha, New StringFormat())
        e.Graphics.DrawString(Format(TCompra, "###,##0.00"), New Font("Lucida Sans Unicode", 11, FontStyle.Regular), Brushes.Black, 286, PosicaoDaLinha, RightFormat)
        TCompra = 0
        e.Graphics.DrawString(TracosSeparadores, fonte, Brushes.Black, 144, PosicaoDaLinha + 23, centeredFormat)
        e.Graphics.DrawString("Cliente:", fonte, Brushes.Black, 5, PosicaoDaLinha + 32, New StringFormat())
        e.Graphics.DrawString(Cliente, fonte, Brushes.Black, 52, PosicaoDaLinha + 32, LeftFormat)


        ' Same seller lookup as the first print, reading only nome from the returned row.
        Sql = "Select * from vendedores where código = ?"
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@código", Val(Vendedor))
        MyDR = cmd.ExecuteReader
        If MyDR.Read Then
            Dim subvendedor As String
            subvendedor = MyDR("nome")
            e.Graphics.DrawString("Vendedor(a):", fonte, Brushes.Black, 5, PosicaoDaLinha + 45, New StringFormat())
            e.Graphics.DrawString(subvendedor, fonte, Brushes.Black, 82, PosicaoDaLinha + 45, LeftFormat)
            e.Graphics.DrawString(TimeOfDay, fonte, Brushes.Black, 225, PosicaoDaLinha + 45, New StringFormat())
        End If

        TDesconto = 0
        TCompra = 0
        If Conexao.State = ConnectionState.Open Then
            Conexao.Close()
        End If

    End Sub

    ''' <summary>
    ''' Same cleanup as End_Print, with the standard EndPrint signature.
    ''' </summary>
    Private Sub End_Print2Via(ByVal sender As Object, ByVal e As PrintEventArgs)

        Produto = ""
        Descrição = ""
        Qte = ""
        Unitário = ""
        Desconto = 0
        Vendedor = ""
        Cliente = ""

        ' Fecha Conexão e Objetos
        If Conexao.State = ConnectionState.Open Then
            Conexao.Close()
        End If
    End Sub

End Class
