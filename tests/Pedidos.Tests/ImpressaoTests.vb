Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Printing a saved order or quote (issue 6): the receipt and the generic receipt on the CUPS-PDF
''' queue (each job a PDF in ~/PDF), the A4 order and quote as PDFs beside the program, and the
''' ESC/POS command file for ACBrMonitor.
''' </summary>
Public Class ImpressaoTests
    Implements IDisposable

    ''' <summary>
    ''' CUPS-PDF writes each job as a new PDF in this folder; a job's output is found by listing the
    ''' folder before and after printing.
    ''' </summary>
    Private Shared ReadOnly PastaCupsPdf As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    ''' <summary>
    ''' The main screen with the [Pedido] settings given and an order of two items (3 × 12,50 and
    ''' 2 × 4,20 = 45,90) for customer 7, Ana Souza (with phone and address), not yet saved.
    ''' </summary>
    Private Function TelaComPedido(operação As String, ParamArray ini()() As String) As frmTelaPedidos
        Dim tela = AbrirTelaPedidos()
        Gravar("INSERT INTO produtos (estoque_codigo, estoque_referência, estoque_descrição, ncm) VALUES ('00010', 'R10', 'Café 500g', '0901')")
        Gravar("INSERT INTO produtos (estoque_codigo, estoque_referência, estoque_descrição, ncm) VALUES ('00020', 'R20', 'Açúcar 1kg', '1701')")
        Gravar("INSERT INTO clientes (codigocliente, razaosocial, cgccpf, rg_inscr, email) VALUES (7, 'Ana Souza', '', '', '')")
        Gravar("INSERT INTO telefones (codcli, codigo, Telefone, Contato) VALUES (7, 1, '(11) 5555-0101', 'Ana')")
        Gravar("INSERT INTO enderecos (codcli, codigo, rua, numero, complemento, bairro, cidade, estado, cep) VALUES (7, 1, 'Rua das Flores', '12', '', 'Centro', 'Campinas', 'SP', '13010-000')")
        ' Each {key, value} pair goes into [Pedido] of the fresh estoque.ini, and LendoEstoqueINI
        ' is called only after all writes, so the screen works with these settings.
        For Each chave In ini
            WritePrivateProfileString("Pedido", chave(0), chave(1), ArquivoIni)
        Next
        CodigosUtilitarios.LendoEstoqueINI()

        tela.cboxOperacaoTB1.Text = operação
        tela.cboxVendedorTB1.SelectedIndex = 0
        ' The customer code is typed padded to five digits, and the receipts print it that way, as
        ' "00007".
        tela.txtCodClienteTB1.Text = "00007"
        tela.txtNomeCliTB1.Text = "Ana Souza"
        ' 3 × 12,50 = 37,50 and 2 × 4,20 = 8,40, total 45,90, the figures the print tests look
        ' for.
        Item(tela, "00010", "Café 500g", "3", "12,50")
        Item(tela, "00020", "Açúcar 1kg", "2", "4,20")
        Return tela
    End Function

    ''' <summary>
    ''' Fills the item boxes as a user types them, with a comma as decimal separator, then calls
    ''' AdicionaProdWped01_TB1 to add the item to the order on screen.
    ''' </summary>
    Private Sub Item(tela As frmTelaPedidos, código As String, descrição As String, qte As String, valor As String)
        tela.txtCodProdTB1.Text = código
        tela.txtDescriProdTB1.Text = descrição
        tela.txtQteProdTB1.Text = qte
        tela.cboxValorTB1.Text = valor
        tela.AdicionaProdWped01_TB1()
    End Sub

    Private Function PdfsDaFila() As String()
        ' An empty array when the folder does not exist yet, so the very first job's PDF still
        ' counts as new.
        Return If(Directory.Exists(PastaCupsPdf), Directory.GetFiles(PastaCupsPdf, "*.pdf"), {})
    End Function

    ''' <summary>The text of the first PDF that the CUPS-PDF queue writes after "antes".</summary>
    Private Function PdfNovoDaFila(antes As String()) As String
        ' Polls every 500 ms, 60 times, so up to 30 s. A new PDF can appear before its text is
        ' readable, so empty text means wait again rather than fail.
        For i As Integer = 1 To 60
            Threading.Thread.Sleep(500)
            Dim novo = PdfsDaFila().Except(antes).FirstOrDefault
            If novo IsNot Nothing Then
                Dim texto = TextoDoPdf(novo)
                If texto <> "" Then Return texto
            End If
        Next
        ' On timeout a marker text is returned instead of an exception, so a failing assert shows
        ' that message among the lines.
        Return "(a fila CUPS-PDF não escreveu PDF)"
    End Function

    Private Function TextoDoPdf(arquivo As String) As String
        ' -layout keeps each printed line's columns on one text line, and "-" sends the text to
        ' standard output. The output is read as UTF-8 so accented words compare.
        Dim pdftotext = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & arquivo & """ -") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8})
        ' The output is read to the end before WaitForExit, so a full pipe cannot keep pdftotext
        ' waiting.
        Dim texto = pdftotext.StandardOutput.ReadToEnd()
        pdftotext.WaitForExit()
        Return texto
    End Function

    ''' <summary>Collapses runs of spaces, so a layout line can be compared as words.</summary>
    Private Function Linhas(texto As String) As String()
        ' Drops empty lines, trims and collapses spaces: "Total      45,90" becomes "Total 45,90".
        Return texto.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) Text.RegularExpressions.Regex.Replace(l.Trim, " +", " ")).ToArray
    End Function

    <Fact>
    Public Sub SalvarComImprimirImprimeOCupomNaImpressora()
        ' Imprimir=S makes the save itself print the receipt; the order is number 1 because the
        ' databases are fresh.
        Dim tela = TelaComPedido("Venda", {"Imprimir", "S"})
        ' Taken before the click, so only the job this save produces is read.
        Dim antes = PdfsDaFila()

        tela.btnSalvar.PerformClick()

        Dim cupom = Linhas(PdfNovoDaFila(antes))
        Assert.Contains(cupom, Function(l) l.StartsWith("Pedido :1 Data: " & Today))
        Assert.Contains("00007 - Ana Souza", cupom)
        ' An item prints its description, unit price, discount and line total on one line, and its
        ' code and quantity on the next.
        Assert.Contains("Café 500g 12,50 0,00 37,50", cupom)
        Assert.Contains("00010 3", cupom)
        Assert.Contains("Açúcar 1kg 4,20 0,00 8,40", cupom)
        Assert.Contains("00020 2", cupom)
        Assert.Contains("Total 45,90", cupom)
    End Sub

    <Fact>
    Public Sub BotaoCupomComImpressoraGenericaImprimeOTextoDoPedido()
        ' LimparTela=N keeps the saved order on screen for the receipt button.
        ' ImpressoraGenerica=S with ImpressoraCupom=PDF sends the text receipt to the PDF queue.
        Dim tela = TelaComPedido("Venda", {"LimparTela", "N"}, {"ImpressoraGenerica", "S"}, {"ImpressoraCupom", "PDF"})
        tela.btnSalvar.PerformClick()
        ' Listed after the save, so only the job made by the receipt button is counted.
        Dim antes = PdfsDaFila()

        tela.cmdImprimirCupom.PerformClick()

        Dim cupom = Linhas(PdfNovoDaFila(antes))
        Assert.Contains(cupom, Function(l) l.StartsWith("Pedido: 1 " & Today))
        Assert.Contains("Cliente: 00007 - Ana Souza", cupom)
        Assert.Contains("00010 3 x 12,50 = 37,50", cupom)
        Assert.Contains("00020 2 x 4,20 = 8,40", cupom)
        Assert.Contains("Total: 45,90", cupom)
    End Sub

    <Fact>
    Public Sub BotaoCupomDePedidoInexistenteAvisa()
        Dim tela = AbrirTelaPedidos()
        tela.txtPedNumTB1.Text = "999"

        tela.cmdImprimirCupom.PerformClick()

        ' The one recorded message is the not-found warning; no order 999 was ever saved.
        Assert.Equal({"Pedido não encontrado."}, Mensagens)
    End Sub

    <Fact>
    Public Sub BotaoA4SalvaEGeraOPdfDoPedido()
        ' With Imprimir on, BotaoA4 keeps the save from printing and clearing the screen.
        Dim tela = TelaComPedido("Venda", {"Imprimir", "S"}, {"PedidoA4", "PDF"})
        ' The A4 PDF is written beside the program, named with the machine name and the order
        ' number. The old file is deleted so the text read is from this click.
        Dim pdf = App_Path() & "pedidos-" & Environment.MachineName & "-1.pdf"
        File.Delete(pdf)

        tela.cmdImprimirA4.PerformClick()

        ' Read without waiting: the PDF is complete by the time the click returns.
        Dim a4 = Linhas(TextoDoPdf(pdf))
        Assert.Contains("Pedido de Venda", a4)
        Assert.Contains("Cliente: 7 - Ana Souza Fone: (11) 5555-0101 Contato: Ana", a4)
        Assert.Contains("Endereço: Rua das Flores, 12 Cep: 13010-000 Estado: SP", a4)
        Assert.Contains("3 00010 Café 500g 0901 12,50 0,00 37,50", a4)
        Assert.Contains("2 00020 Açúcar 1kg 1701 4,20 0,00 8,40", a4)
        ' "5 Itens" is the sum of quantities, 3 + 2, not the two rows.
        Assert.Contains("5 Itens SubTotal R$ 45,90", a4)
        Assert.Contains("Total R$ 45,90", a4)
        Assert.Contains("Cliente: Ana Souza", a4)
        Assert.Contains("Pedido: 1 Página. 1", a4)
        ' The order number is still on screen, so this save did not clear it.
        Assert.Equal("1", tela.txtPedNumTB1.Text)
    End Sub

    <Fact>
    Public Sub BotaoA4DeOrcamentoGeraOPdfDoOrcamento()
        Dim tela = TelaComPedido("Orçamento")
        ' The quote's file name and header carry number 3 although it is the first quote in fresh
        ' databases.
        Dim pdf = App_Path() & "orcamento-" & Environment.MachineName & "-3.pdf"
        File.Delete(pdf)

        tela.cmdImprimirA4.PerformClick()

        Dim a4 = Linhas(TextoDoPdf(pdf))
        ' VENDEDOR is the seller chosen at index 0 in TelaComPedido.
        Assert.Contains("Orçamento: 3 Vendedor: VENDEDOR Data: " & Today, a4)
        Assert.Contains(a4, Function(l) l.StartsWith("Cliente: 7 - Ana Souza Prazo: "))
        Assert.Contains("3 00010 Café 500g 12,50 0,00 37,50", a4)
        Assert.Contains("2 00020 Açúcar 1kg 4,20 0,00 8,40", a4)
        Assert.Contains("Total R$ 45,90", a4)
    End Sub

    <Fact>
    Public Sub CupomEscPosEscreveOsComandosNaPastaDoAcbr()
        ' A new temporary folder given as PathAcBrMonitorPlus, so ent.txt holds only this
        ' receipt's commands.
        Dim pasta = Path.Combine(Path.GetTempPath(), "acbr-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(pasta)
        Dim tela = TelaComPedido("Venda", {"LimparTela", "N"}, {"PathAcBrMonitorPlus", pasta})
        tela.btnSalvar.PerformClick()

        tela.ImprimirCupomEscPos()

        Dim comandos = File.ReadAllLines(Path.Combine(pasta, "ent.txt"))
        Assert.Equal("EscPos.Ativar", comandos.First)
        Assert.Contains("EscPos.imprimirlinha(<e><n></ce>EMPRESA MODELO)", comandos)
        Assert.Contains("EscPos.imprimirlinha(<n>Cliente: 7 Ana Souza</N>)", comandos)
        ' Six commands per item: description line, code, quantity, price, total and an empty line.
        ' Numbers are right-aligned and lose a trailing zero: 12,5 and 37,5.
        Assert.Equal({"EscPos.imprimirlinha(<ae>Café 500g</ae>)", "EscPos.imprimir(<ae>00010</ae>)", "EscPos.imprimir(<ad>     3</ad>)",
                      "EscPos.imprimir(<ad>     12,5</ad>)", "EscPos.imprimir(<ad>     37,5</ad>)", "EscPos.imprimirlinha()"},
                     comandos.SkipWhile(Function(c) Not c.Contains("Café")).Take(6))
        Assert.Contains("EscPos.imprimirlinha(5 item(s)        Total  45,90)", comandos)
        ' The last command, written in capitals, cuts the paper.
        Assert.Equal("ESCPOS.imprimirlinha(</corte_total>)", comandos.Last)
    End Sub

    ''' <summary>
    ''' The A4 order again, now for a customer code that clientes lacks, from a company whose name
    ''' passes 50 characters: the placeholders print, not the earlier customer's phone and address.
    ''' </summary>
    <Fact>
    Public Sub A4DeClienteNaoCadastradoNaoLevaOsDadosDoAnterior()
        ' The first print saves order 1 and writes its PDF. The order then gets customer 9, which
        ' has no row, and the company a name longer than 50 characters. Relatórios prints the
        ' saved order again to the same file.
        Dim tela = TelaComPedido("Venda", {"Imprimir", "S"}, {"PedidoA4", "PDF"})
        Dim pdf = App_Path() & "pedidos-" & Environment.MachineName & "-1.pdf"
        tela.cmdImprimirA4.PerformClick()
        Gravar("UPDATE pedidos SET cliente = 9 WHERE número = 1")
        GravarEm("empresa", "UPDATE Empresa SET RazaoSocial = 'COMERCIO DE ALIMENTOS E BEBIDAS DO INTERIOR PAULISTA LTDA'")

        tela.Relatórios.PerformClick()

        Dim a4 = Linhas(TextoDoPdf(pdf))
        Assert.Contains(a4, Function(l) l.StartsWith("COMERCIO DE ALIMENTOS E BEBIDAS DO INTERIOR PAULISTA LTDA"))
        ' Placeholders replace customer 7's phone and address from the print before.
        Assert.Contains("Cliente: 9- Fone: (xxx)xxxx-xxxx Contato:", a4)
        Assert.Contains("Endereço: XXX Cep: _____-___ Estado: XX", a4)
        Assert.Contains("Total R$ 45,90", a4)
    End Sub

    <Fact>
    Public Sub A4DePedidoSemLancamentoZeroTerminaSemTotais()
        Dim tela = TelaComPedido("Venda", {"LimparTela", "N"})
        tela.btnSalvar.PerformClick()
        ' Removes the header row, lançamento 0, so only item rows remain for order 1.
        Gravar("DELETE FROM pedidos WHERE número = 1 AND lançamento = 0")
        Dim pdf = App_Path() & "pedidos-" & Environment.MachineName & "-1.pdf"
        File.Delete(pdf)

        ' Should the print wait for the row, it comes after 20 s, and with it the totals.
        Using volta As New Threading.Timer(Sub(s) Gravar("INSERT INTO pedidos (número, lançamento, valor, desconto) VALUES (1, 0, 45.9, 0)"), Nothing, 20000, Threading.Timeout.Infinite)
            ' The timer puts a header back after 20 s. A print that waited for it would show
            ' totals, so the missing "Total R$" line shows it finished without the header. Leaving
            ' the Using disposes the timer if it has not fired.
            tela.Relatórios.PerformClick()
        End Using

        Dim a4 = Linhas(TextoDoPdf(pdf))
        Assert.Contains("3 00010 Café 500g 0901 12,50 0,00 37,50", a4)
        Assert.DoesNotContain(a4, Function(l) l.StartsWith("Total R$"))
    End Sub

    ''' <summary>
    ''' The order of TelaComPedido saved with 38 more rows of its first item: 40 items, 1.470,90,
    ''' more than one page holds.
    ''' </summary>
    Private Function PedidoLongo(ParamArray ini()() As String) As frmTelaPedidos
        ' LimparTela=N is appended to the caller's settings so the order stays on screen; the save
        ' writes lançamentos 0, 1 and 2.
        Dim tela = TelaComPedido("Venda", ini.Append({"LimparTela", "N"}).ToArray)
        tela.btnSalvar.PerformClick()
        ' The recursive CTE yields i = 3 to 40, 38 copies of item 1 (3 × 12,50 = 37,50): 45,90 +
        ' 38 × 37,50 = 1.470,90. The header's valor is left at 45,90, so a printed 1.470,90 comes
        ' from the items.
        Gravar("WITH RECURSIVE n(i) AS (SELECT 3 UNION ALL SELECT i + 1 FROM n WHERE i < 40) INSERT INTO pedidos (número, lançamento, produto, cliente, vendedor, qte, valor, desconto, data, hora, status, descrição) " &
               "SELECT número, i, produto, cliente, vendedor, qte, valor, desconto, data, hora, status, descrição FROM pedidos, n WHERE número = 1 AND lançamento = 1")
        Return tela
    End Function

    Private Function Páginas(texto As String) As Integer
        ' pdftotext ends each page with a form feed, so the count is the number of pages.
        Return texto.Count(Function(c) c = vbFormFeed)
    End Function

    <Fact>
    Public Sub CupomNaoFiscalLongoSegueNaPaginaSeguinteComOTotalDeTodosOsItens()
        PedidoLongo()
        WritePrivateProfileString("Caixa", "imprime", "S", ArquivoIni)
        Dim antes = PdfsDaFila()

        ' Call is needed to run a method on a new instance as a statement.
        Call New cImpressao_Cupom_Nao_Fiscal().ImprimiCupomPedido(1)

        Dim cupom = PdfNovoDaFila(antes)
        Assert.Equal(2, Páginas(cupom))
        Assert.Contains("TOTAL 1.470,90", Linhas(cupom))
    End Sub

    <Fact>
    Public Sub CupomGenericoImpressoDuasVezesTemAsMesmasPaginas()
        ' Printing the long receipt twice must give two pages each time; nothing from the first
        ' print may change the second.
        Dim tela = PedidoLongo({"ImpressoraGenerica", "S"}, {"ImpressoraCupom", "PDF"})
        Dim antes = PdfsDaFila()
        tela.cmdImprimirCupom.PerformClick()
        Dim primeiro = PdfNovoDaFila(antes)
        antes = PdfsDaFila()

        tela.cmdImprimirCupom.PerformClick()

        Dim segundo = PdfNovoDaFila(antes)
        Assert.Equal(2, Páginas(primeiro))
        Assert.Equal(2, Páginas(segundo))
        Assert.Contains("Total: 1.470,90", Linhas(segundo))
    End Sub

    <Fact>
    Public Sub CupomDeItemSemDescricaoNoPedidoImprimeADoProduto()
        Dim tela = TelaComPedido("Venda", {"LimparTela", "N"})
        tela.btnSalvar.PerformClick()
        ' Clears descrição on every row of order 1, header included. The receipt must then print
        ' the product's own description, with no message shown.
        Gravar("UPDATE pedidos SET descrição = NULL WHERE número = 1")
        Dim antes = PdfsDaFila()

        tela.cmdImprimirCupom.PerformClick()

        Dim cupom = Linhas(PdfNovoDaFila(antes))
        Assert.Contains("Café 500g 12,50 0,00 37,50", cupom)
        Assert.Contains("Total 45,90", cupom)
        Assert.Empty(Mensagens)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SoltarTelas()
    End Sub

End Class
