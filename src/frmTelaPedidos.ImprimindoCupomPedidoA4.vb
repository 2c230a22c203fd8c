' Builds an A4 PDF of a sales order with Root.Reports and opens it in the system's default viewer.
' The work is one method that writes everything to fixed millimetre positions on a Page. It first
' reads the company record and the order's item list, then runs a chain of OleDb queries on
' Conexao for the salesperson, representative, order type, client, classification, phone, address,
' payment condition, operation and carrier to fill the header. The item rows follow in entry
' order, starting new pages by vertical position, and a totals block, a signature area and a
' footer end the last page. Results pass through form-level fields such as MyDR, cmd, Sql and the
' client values rather than through return values.
Imports BarcodeLib
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Net.Mail
Imports Root.Reports
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmTelaPedidos
    Inherits Form

#Region "Impressão"

    ''' <summary>
    ''' The order number comes from txtPedNumTB1, or from UltimoPedido1 when that box is empty, and
    ''' only when tbPedido1 can take focus. Nothing is returned: the PDF is saved under App_Path()
    ''' and opened.
    ''' </summary>
    Public Sub ImprimindoCupomPedidoA4()
        Dim Texto As String = ""
        ' A fresh, closed ConexaoGarmevio is created on each call. It is opened later, and only
        ' when item locations are printed.
        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        ' The dialog appears only when SelecionarImpressora is "S". Its result is not read here,
        ' and the PDF is produced either way.
        If SelecionarImpressora = "S" Then ImprimeCupomDialog.ShowDialog()
        Me.Cursor = Cursors.WaitCursor

        ' With an empty order grid no report is built and nothing is saved.
        If DataGridviewPedido1.Rows.Count <> 0 Then
            'Instancia do PDF
            Dim rptPDF As New Report(New PdfFormatter)
            ' RPage is the page being filled. When items overflow, it is replaced by a new Page of
            ' the same rptPDF, and the pages already filled stay in the report.
            Dim RPage As New Page(rptPDF)

            'define as fontes do arquivo impresso
            Dim FontPDF As New FontDef(rptPDF, "Arial")
            Dim FontDados As New FontDef(rptPDF, Root.Reports.FontDef.StandardFont.TimesRoman)
            ' The second argument is the font height in millimetres, so these Arial fonts are 2, 4
            ' and 2 mm high, whatever the variable names say.
            Dim FontTamanho3mm As New FontPropMM(FontPDF, 2)
            Dim FontTamanho7mm As New FontPropMM(FontPDF, 4)
            FontTamanho7mm.bBold = True
            Dim FontTamanho3mmNegrito As New FontPropMM(FontPDF, 2)
            FontTamanho3mmNegrito.bBold = True
            ' Pen widths are in millimetres: 0.2 for the thin rules and 0.4 for the medium one.
            Dim LinhaFino As New PenPropMM(rptPDF, 0.2, Color.Black)
            Dim LinhaMédia As New PenPropMM(rptPDF, 0.4, Color.Black)
            ' These Times Roman fonts are 1.8, 2.5 and 3.2 mm high. They serve the column
            ' headings, the item and total rows, and the title.
            Dim FontTamanho5_5mmNegrito As New FontPropMM(FontDados, 1.8)
            Dim FontTamanho5mmNegrito As New FontPropMM(FontDados, 2.5)
            Dim FontTamanho8mmNegrito As New FontPropMM(FontDados, 3.2)
            Dim Pag As Integer = 0
            Dim i As Integer
            ' i holds the current vertical position in millimetres. It is reset before the item
            ' rows.
            i = 41
            'imprime o titulo do relatório
            'se arquivo caminho+logo existir imprimir.
            If ConexaoEmpresa.State = ConnectionState.Closed Then
                ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
                ConexaoEmpresa.Open()
            End If

            ' The logo is drawn only when Imagens\Logo.jpg exists under App_Path(), scaled to 50
            ' by 20 mm.
            If Dir(App_Path() & "\Imagens\" & "Logo" & ".jpg") <> "" Then
                Dim caminho As String = App_Path() & "\Imagens\Logo.jpg"
                RPage.AddCB_MM(30, 20, New RepImageMM(caminho, 50, 20))
            End If

            ' Without a company record for CódigoDaEmpresa the whole print stops with a message.
            Empresa = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
            If Empresa Is Nothing Then
                MsgBox("Empresa não catalogada.", vbCritical)
                Exit Sub
            End If

            ' The company name is trimmed and padded with spaces, or cut, to exactly 50 characters.
            ' For example, "ACME" becomes "ACME" followed by 46 spaces.
            CodEmpresa = LSet(Trim(Empresa.RazaoSocial), 50)
            i = 10
            ' A single-value AddCB_MM centres the text across the page at that vertical position
            ' in millimetres.
            RPage.AddCB_MM(5, New RepString(FontTamanho7mm, Empresa.RazaoSocial))
            ' The pieces are trimmed and joined with a comma and dashes. For example, street "Rua
            ' A", number "10", district "Centro" gives "Rua A,10 - Centro - " and so on, ending in
            ' " CEP:" and the postal code.
            Dim EnderecoEmpresa = Trim(Empresa.Endereço) & "," & Trim(Empresa.Numero) & " - " & Trim(Empresa.Bairro) & " - " & Trim(Empresa.Cidade) & " - " _
                & Trim(Empresa.Estado) & " CEP:" & Trim(Empresa.Cep)
            RPage.AddCB_MM(9, New RepString(FontTamanho3mm, EnderecoEmpresa))

            Dim TelefoneEmpresa As String = "Fone: " & Trim(Empresa.Fone)
            ' The EndEntrega field is what prints after "e-mail:", and it is added only when it is
            ' not DBNull.
            If Not IsDBNull(Empresa.EndEntrega) Then TelefoneEmpresa = TelefoneEmpresa & " e-mail: " & Trim(Empresa.EndEntrega)
            RPage.AddCB_MM(12, New RepString(FontTamanho3mm, TelefoneEmpresa))
            RPage.AddCB_MM(18, New RepString(FontTamanho8mmNegrito, "Pedido de Venda"))
            ' Time and date sit at the top right, anchored by their left-top corner at x 190 mm.
            RPage.AddLT_MM(190, 7, New RepString(FontTamanho3mm, TimeOfDay))
            RPage.AddLT_MM(190, 4, New RepString(FontTamanho3mm, Today))
            ' Each RepLineMM here is a 200 mm horizontal rule starting at x 5.
            RPage.AddLT_MM(5, 20, New RepLineMM(LinhaFino, 200, 0))
            ' These are only the labels. The values are added further down at the same heights,
            ' shifted right, for example the Pedido value at x 21.
            RPage.AddLT_MM(5, 22, New RepString(FontTamanho3mm, "Pedido:"))
            RPage.AddLT_MM(110, 22, New RepString(FontTamanho3mm, "Vendedor:"))
            RPage.AddLT_MM(150, 22, New RepString(FontTamanho3mm, "Data:"))
            RPage.AddLT_MM(5, 26, New RepString(FontTamanho3mm, "Cliente:"))
            RPage.AddLT_MM(110, 26, New RepString(FontTamanho3mm, "Fone:"))
            RPage.AddLT_MM(150, 26, New RepString(FontTamanho3mm, "Contato:"))
            RPage.AddLT_MM(5, 30, New RepString(FontTamanho3mm, "Endereço:"))
            RPage.AddLT_MM(110, 30, New RepString(FontTamanho3mm, "Cep:"))
            RPage.AddLT_MM(150, 30, New RepString(FontTamanho3mm, "Estado:"))
            RPage.AddLT_MM(5, 34, New RepString(FontTamanho3mm, "Bairro:"))
            RPage.AddLT_MM(110, 34, New RepString(FontTamanho3mm, "Cidade:"))
            RPage.AddLT_MM(5, 38, New RepString(FontTamanho3mm, "CNPJ:"))
            RPage.AddLT_MM(110, 38, New RepString(FontTamanho3mm, "Inscr.Est:"))
            RPage.AddLT_MM(150, 38, New RepString(FontTamanho3mm, "Representante:"))

            Dim ws_PedidoConsulta As String
            If tbPedido1.CanFocus Then
                If txtPedNumTB1.Text = "" Then
                    ws_PedidoConsulta = UltimoPedido1
                Else
                    ws_PedidoConsulta = txtPedNumTB1.Text
                End If
            End If

            'Colocar PEDIDO aqui para Imprimir
            System.Threading.Thread.Sleep(2000) 'Thread indo dormir por 2 seg.
            ' An order the query does not find stops the print with a message. All header fields
            ' below come from the first entry of the list.
            ListadePedidos = Opedidos.ConsultarPedidoItens(ws_PedidoConsulta)
            If ListadePedidos Is Nothing Then
                MsgBox("Pedido Não Encontrado. " & Err.Description)
                Exit Sub
            End If
            iData = ListadePedidos(0).data
            iCvendedor = CStr(ListadePedidos(0).vendedor)
            iCodCliente = CStr(ListadePedidos(0).cliente)
            IcodRepresentante = ListadePedidos(0).Representante
            PedidoCliente = ListadePedidos(0).SeuPedido
            ObsPedido = ListadePedidos(0).obs
            StatusPedido = ListadePedidos(0).TipoPedido
            'Pegar nome do Vendedor
            Sql = "Select Nome from vendedores where código = ?"
            ' The salesperson code goes through Val into the positional "?" parameter. A code with
            ' no vendedores row prints "Não Catalogado".
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", Val(iCvendedor))
            If Conexao.State = ConnectionState.Closed Then
                ' The connection is opened through the command only when it is closed, so a
                ' connection left open is reused.
                cmd.Connection.Open()
            End If
            MyDR = cmd.ExecuteReader()
            If MyDR.Read() = True Then
                iVendedorNome = MyDR("nome")
            Else
                iVendedorNome = "Não Catalogado"
            End If
            'Pegar nome do representante
            Sql = "Select Nome from vendedores where código = ?"
            ' The representative is looked up in the same vendedores table, with the
            ' representative code.
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", Val(IcodRepresentante))
            If Conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If
            MyDR = cmd.ExecuteReader()
            If MyDR.Read() = True Then
                NomeRepresentante = MyDR("Nome")
            Else
                NomeRepresentante = "Não Catalogado"
            End If
            'Pegar os dados do Tipo de Pedido, Venda, Orçamento, etc....
            Sql = "Select codigo,tipo from tipopedido where codigo = ?"
            cmd = New OleDbCommand(Sql, Conexao)
            ' A Nothing order type is sent as an empty string. The code in StatusPedido is then
            ' replaced by its tipo description, or by "Não Catalogado".
            cmd.Parameters.AddWithValue("?", If(StatusPedido, ""))
            If Conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If
            MyDR = cmd.ExecuteReader()
            If MyDR.Read() = True Then
                StatusPedido = Trim(MyDR("tipo"))
            Else
                StatusPedido = "Não Catalogado"
            End If
            'Pegar nome do cliente
            Sql = "Select codigocliente,RazaoSocial,CgcCpf,Rg_inscr,Email,classificação from clientes where CodigoCliente = ?"
            ' Client values are kept as objects, so DBNull reaches the printing step, where it
            ' selects the placeholders.
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", Val(iCodCliente))
            If Conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If
            MyDR = cmd.ExecuteReader()
            If MyDR.Read() = True Then
                iRazaoSocial = MyDR("RazaoSocial")
                iCgcCpf = MyDR("CgcCpf")
                iRgInscr = MyDR("rg_inscr")
                iEmail = MyDR("email")
                CódigoCliente = MyDR("codigocliente")
            Else
                ' A client code not in clientes prints with no name and the placeholders below.
                CódigoCliente = Val(iCodCliente)
                iRazaoSocial = ""
                iCgcCpf = DBNull.Value
                iRgInscr = DBNull.Value
                iEmail = DBNull.Value
            End If
            ' A client without a classification, or not in clientes, is treated as code 0.
            If Not MyDR.HasRows OrElse IsDBNull(MyDR("classificação")) Then
                ws_Classificação = "0"
            Else
                ' Val keeps the leading number, so "12A" becomes 12 and text with no leading
                ' digits becomes 0.
                ws_Classificação = Val(MyDR("classificação"))
            End If

            '2007-outubro-18----------------------------------------------
            Sql = "SELECT class_codigo,class_descrição FROM classificação WHERE class_codigo=" & Val(ws_Classificação)
            ' The classification code is put into the SQL text through Val instead of a parameter.
            ' CloseConnection ties Conexao to this reader, and the later queries reopen Conexao
            ' whenever they find it closed.
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Try
                If MyDR.Read = True Then
                    ' The description replaces the numeric code. When there is no match, a single
                    ' space prints after the order number.
                    ws_Classificação = Trim(MyDR("class_descrição"))
                Else
                    ws_Classificação = " "
                End If
            Catch ex As Exception
                ' An error is shown and printing goes on with whatever ws_Classificação holds at
                ' that point.
                MsgBox(Err.Description, vbCritical, "Erro")
            End Try
            '-------------------------------------------------------------

            'Pegar telefone e Contato do Cliente
            Sql = "Select Telefone, Contato from telefones where codcli = ?"
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", Val(iCodCliente))
            If Conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If
            MyDR = cmd.ExecuteReader()
            ' Only the first phone row is used. When the client has no row, iTelefone and iContato
            ' are DBNull, so the placeholders print.
            If MyDR.Read() = True Then
                iTelefone = MyDR("Telefone")
                iContato = MyDR("Contato")
            Else
                iTelefone = DBNull.Value
                iContato = DBNull.Value
            End If
            'Pegar endereço Cliente
            Sql = "Select Rua, Numero, CEP, Estado, Bairro, Cidade,complemento from enderecos where codcli = ?"
            ' Only the first address row of the client is used.
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", Val(iCodCliente))
            If Conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If
            MyDR = cmd.ExecuteReader()
            ' Null address columns are replaced by " " or 0. The placeholders printed further down
            ' therefore appear only when the client has no address row, which leaves them DBNull.
            If MyDR.Read() = True Then
                If IsDBNull(MyDR("rua")) Then
                    iRua = " "
                Else
                    iRua = MyDR("Rua")
                End If
                If IsDBNull(MyDR("numero")) Then
                    iNumero = 0
                Else
                    iNumero = MyDR("numero")
                End If
                If IsDBNull(MyDR("CEP")) Then
                    iCEP = " "
                Else
                    iCEP = MyDR("CEP")
                End If
                If IsDBNull(MyDR("Estado")) Then
                    iEstado = " "
                Else
                    iEstado = MyDR("Estado")
                End If
                If IsDBNull(MyDR("Bairro")) Then
                    iBairro = " "
                Else
                    iBairro = MyDR("Bairro")
                End If
                If IsDBNull(MyDR("cidade")) Then
                    iCidade = " "
                Else
                    iCidade = MyDR("cidade")
                End If
                If IsDBNull(MyDR("complemento")) Then
                    iComplemento = " "
                Else
                    iComplemento = MyDR("complemento")
                End If
            Else
                iRua = DBNull.Value
                iNumero = DBNull.Value
                iCEP = DBNull.Value
                iEstado = DBNull.Value
                iBairro = DBNull.Value
                iCidade = DBNull.Value
            End If
            ' For example, order 1234 with classification "VAREJO" prints "1234 - VAREJO".
            RPage.AddLT_MM(21, 22, New RepString(FontTamanho3mm, ws_PedidoConsulta & " - " & ws_Classificação))
            RPage.AddLT_MM(123, 22, New RepString(FontTamanho3mm, iVendedorNome))
            RPage.AddLT_MM(163, 22, New RepString(FontTamanho3mm, iData))
            ' Mid keeps at most the first 50 characters of the client name.
            RPage.AddLT_MM(21, 26, New RepString(FontTamanho3mm, CódigoCliente & " - " & Mid(iRazaoSocial, 1, 50)))
            If IsDBNull(iTelefone) Then
                RPage.AddLT_MM(120, 26, New RepString(FontTamanho3mm, "(xxx)xxxx-xxxx"))
            Else
                RPage.AddLT_MM(120, 26, New RepString(FontTamanho3mm, iTelefone))
            End If
            If IsDBNull(iContato) Then
                RPage.AddLT_MM(162.5, 26, New RepString(FontTamanho3mm, ""))
            Else
                RPage.AddLT_MM(162.5, 26, New RepString(FontTamanho3mm, iContato))
            End If
            ' "XXX" prints only when both street and number are DBNull. Otherwise street, number
            ' and complement are joined as "street, number complement".
            If IsDBNull(iRua) = True And IsDBNull(iNumero) = True Then
                RPage.AddLT_MM(21, 30, New RepString(FontTamanho3mm, "XXX"))
            Else
                RPage.AddLT_MM(21, 30, New RepString(FontTamanho3mm, Trim(iRua) & ", " & Trim(iNumero) & " " & Trim(iComplemento)))
            End If
            If IsDBNull(iCEP) Then
                RPage.AddLT_MM(120, 30, New RepString(FontTamanho3mm, "_____-___"))
            Else
                RPage.AddLT_MM(120, 30, New RepString(FontTamanho3mm, iCEP))
            End If
            If IsDBNull(iEstado) Then
                RPage.AddLT_MM(163, 30, New RepString(FontTamanho3mm, "XX"))
            Else
                RPage.AddLT_MM(163, 30, New RepString(FontTamanho3mm, iEstado))
            End If

            If IsDBNull(iBairro) Then
                RPage.AddLT_MM(21, 34, New RepString(FontTamanho3mm, "XXX"))
            Else
                RPage.AddLT_MM(21, 34, New RepString(FontTamanho3mm, iBairro))
            End If

            If IsDBNull(iCidade) Then
                RPage.AddLT_MM(120, 34, New RepString(FontTamanho3mm, "XXX"))
            Else
                RPage.AddLT_MM(120, 34, New RepString(FontTamanho3mm, iCidade))
            End If
            ' A DBNull CNPJ prints as an empty string, while a DBNull state registration prints a
            ' pattern placeholder.
            If IsDBNull(iCgcCpf) Then
                RPage.AddLT_MM(21, 38, New RepString(FontTamanho3mm, ""))
            Else
                RPage.AddLT_MM(21, 38, New RepString(FontTamanho3mm, iCgcCpf))
            End If
            If IsDBNull(iRgInscr) Then
                RPage.AddLT_MM(122, 38, New RepString(FontTamanho3mm, "xx.xxx.xxx-x"))
            Else
                RPage.AddLT_MM(122, 38, New RepString(FontTamanho3mm, iRgInscr))
            End If
            RPage.AddLT_MM(173, 38, New RepString(FontTamanho3mm, NomeRepresentante))
            ' The order type at x 149 is added only in the branch where the client has an e-mail
            ' value.
            If IsDBNull(iEmail) Then
                RPage.AddLT_MM(5, 41, New RepString(FontTamanho3mm, "e-mail           "))
                RPage.AddLT_MM(110, 41, New RepString(FontTamanho3mm, "Pedido Cliente: " & PedidoCliente))
            Else
                RPage.AddLT_MM(5, 41, New RepString(FontTamanho3mm, "e-mail           " & iEmail))
                RPage.AddLT_MM(110, 41, New RepString(FontTamanho3mm, "Pedido Cliente: " & PedidoCliente))
                RPage.AddLT_MM(149, 41, New RepString(FontTamanho3mm, " Tipo: " & StatusPedido))
            End If
            RPage.AddLT_MM(5, 45, New RepString(FontTamanho3mm, "Obs: " & ObsPedido))
            RPage.AddLT_MM(5, 48, New RepLineMM(LinhaFino, 200, 0))

            RPage.AddLT_MM(4, 51, New RepString(FontTamanho3mm, "Condição Pagto:"))
            RPage.AddLT_MM(4, 56, New RepString(FontTamanho3mm, "Tipo de Operação:"))
            RPage.AddLT_MM(4, 61, New RepString(FontTamanho3mm, "Transportadora:"))
            RPage.AddLT_MM(150, 61, New RepString(FontTamanho3mm, "Fone:"))
            'Pegar condição de Pagamento

            Sql = "SELECT DISTINCt condições.descrição, pedidos.Condição FROM condições, pedidos  "
            ' The join matches the order's condition code to condições. DISTINCT folds the order's
            ' rows into one description, and with no match the field stays blank.
            Sql = Sql & "WHERE  pedidos.condição = condições.código And Pedidos.número = ?"
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", Val(ws_PedidoConsulta))
            MyDR = cmd.ExecuteReader()
            If MyDR.Read() = True Then
                RPage.AddLT_MM(30, 51, New RepString(FontTamanho3mm, MyDR("descrição")))
            End If
            ' The operation description uses the same pattern and is left blank when nothing
            ' matches.
            Sql = "SELECT DISTINCT operação.descroperação, pedidos.operação FROM operação, pedidos  "
            Sql = Sql & "WHERE  pedidos.operação = operação.códigooperação And Pedidos.número = ?"
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", Val(ws_PedidoConsulta))
            MyDR = cmd.ExecuteReader()
            If MyDR.Read() = True Then
                RPage.AddLT_MM(31, 56, New RepString(FontTamanho3mm, MyDR("DescrOperação")))
            End If

            ' A missing carrier prints placeholders for both name and phone. A carrier with a null
            ' fone1 prints its name only.
            Sql = "SELECT DISTINCT transportadora.empresa, transportadora.fone1, pedidos.transporte FROM transportadora, pedidos "
            Sql = Sql & "WHERE pedidos.transporte = transportadora.código And Pedidos.número = ?"
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", Val(ws_PedidoConsulta))
            MyDR = cmd.ExecuteReader()
            If MyDR.Read() = True Then
                RPage.AddLT_MM(29, 61, New RepString(FontTamanho3mm, MyDR("empresa")))
                If Not IsDBNull(MyDR("fone1")) Then
                    RPage.AddLT_MM(161, 61, New RepString(FontTamanho3mm, MyDR("fone1")))
                End If
            Else
                RPage.AddLT_MM(29, 61, New RepString(FontTamanho3mm, "xxxxxx"))
                RPage.AddLT_MM(161, 61, New RepString(FontTamanho3mm, "(xxx)xxxx-xxxx"))
            End If
            ' Two rules 1 mm apart frame the column headings. The heading row and the two rules
            ' under it repeat that layout.
            RPage.AddLT_MM(5, 66, New RepLineMM(LinhaFino, 200, 0))
            RPage.AddLT_MM(5, 67, New RepLineMM(LinhaFino, 200, 0))

            RPage.AddLT_MM(5, 69, New RepString(FontTamanho5_5mmNegrito, "Qtde"))
            RPage.AddLT_MM(18, 69, New RepString(FontTamanho5_5mmNegrito, "Código"))
            RPage.AddLT_MM(40, 69, New RepString(FontTamanho5_5mmNegrito, "Descrição"))
            ' A setting of "S" in any letter case switches the column to the location, otherwise
            ' NCM is shown. The same setting is read again for each item row.
            If UCase(Fu_le_Meuini("Pedido", "ImprimirLocal", 3)) = "S" Then
                RPage.AddLT_MM(140, 69, New RepString(FontTamanho5_5mmNegrito, "Local"))
            Else
                RPage.AddLT_MM(140, 69, New RepString(FontTamanho5_5mmNegrito, "NCM"))
            End If
            RPage.AddLT_MM(150, 69, New RepString(FontTamanho5_5mmNegrito, " "))
            RPage.AddLT_MM(156, 69, New RepString(FontTamanho5_5mmNegrito, " Valor Unitário"))
            RPage.AddLT_MM(176, 69, New RepString(FontTamanho5_5mmNegrito, "Desconto"))
            RPage.AddLT_MM(199, 69, New RepString(FontTamanho5_5mmNegrito, "Total"))

            RPage.AddLT_MM(5, 73, New RepLineMM(LinhaFino, 200, 0))
            RPage.AddLT_MM(5, 74, New RepLineMM(LinhaFino, 200, 0))

            'Imprimir Items do pedido.
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            If ws_ordemPedido Is Nothing Then ws_ordemPedido = " produto,estoque_local "

            ' Items join pedidos to produtos on the product code. Total is computed per row as
            ' qte*valor-desconto, so 3 units at 10.00 with 5.00 off give 25.00.
            Sql = "SELECT estoque_descrição,descrição,produto,estoque_codbarras,estoque_tabela,valor,qte,desconto, qte*valor-desconto As Total,estoque_local,ncm,estoque_descrição2 as complemento,cor,tamanho,modelo,descrição2 " & _
                         " FROM"
            Sql = Sql & " pedidos,produtos WHERE número = ?  And produto = estoque_codigo  order by lançamento "


            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", Val(ws_PedidoConsulta))
            MyDR = cmd.ExecuteReader()
            ' The first item row starts at 76 mm, under the heading rules.
            i = 76
            ' TotalItens adds quantities, not rows, so items of 3 and 2 units count as 5. As a
            ' Decimal it starts at 0.
            Dim TotalItens As Decimal
            ' DescontoTotal is reset here, and each row with a positive discount adds to it.
            DescontoTotal = 0 'Variavel Geral!!!!!!!!
            While MyDR.Read() = True
                'Incluido para imprimir cupom ser item descontinuado------------------
                If MyDR("desconto") > 0 And MyDR("valor") = 0 Then
                    DescontoTotal = DescontoTotal + MyDR("desconto")
                    GoTo SaltaLeitura
                ElseIf MyDR("desconto") > 0 And MyDR("valor") > 0 Then
                    DescontoTotal = DescontoTotal + MyDR("desconto")
                End If
                '----------------------------------------------------------------------

                TotalItens = TotalItens + MyDR("qte")
                ' A non-blank description from pedidos is used with cor, tamanho and modelo
                ' appended. Otherwise the product's estoque_descrição is used.
                If IsDBNull(MyDR("descrição")) Then
                    Texto = MyDR("estoque_descrição")
                Else
                    If MyDR("descrição").trim() = "" Then
                        Texto = MyDR("estoque_descrição")
                    Else
                        Texto = MyDR("descrição") & " " & MyDR("cor") & " " & MyDR("tamanho") & " " & MyDR("modelo")
                    End If
                End If

                'Imprime codigo de barras da peça
                Dim CodProduto As String = MyDR("Produto")
                If IsDBNull(MyDR("estoque_codbarras")) Then
                    CodBarras = ""
                Else
                    ' The barcode is trimmed and gets one trailing space, so the Trim test below
                    ' sees an empty barcode as blank.
                    CodBarras = Trim(MyDR("estoque_codbarras")) & " "
                End If

                ' The quantity is right-aligned so that it ends at x 13.
                RPage.AddRT_MM(13, i, New RepString(FontTamanho5mmNegrito, MyDR("QTE")))
                If UCase(Fu_le_Meuini("Pedido", "imprimirbarras", 3)) = "S" Then
                    If Trim(CodBarras) <> "" Then
                        'Imprime CodigoBarras menos os 8 primeiros digitos.
                        RPage.AddLT_MM(18, i, New RepString(FontTamanho5mmNegrito, Mid(CodBarras, 9, 5)))
                    Else
                        RPage.AddLT_MM(18, i, New RepString(FontTamanho5mmNegrito, CodProduto))
                    End If
                Else
                    RPage.AddLT_MM(18, i, New RepString(FontTamanho5mmNegrito, CodProduto))
                End If

                ' The description is cut to its first 60 characters.
                RPage.AddLT_MM(40, i, New RepString(FontTamanho5mmNegrito, Mid(Texto, 1, 60)))
                If UCase(Fu_le_Meuini("Pedido", "ImprimirLocal", 3)) = "S" Then
                    ' Locations are looked up on ConexaoGarmevio so the item reader on Conexao
                    ' stays in use while the loop runs.
                    If ConexaoGarmevio.State = ConnectionState.Closed Then ConexaoGarmevio.Open()
                    Sql = "SELECT código,descrição FROM localização WHERE código = ?"
                    cmd = New OleDbCommand(Sql, ConexaoGarmevio)
                    cmd.Parameters.AddWithValue("?", MyDR("estoque_local"))
                    ' A new reader is opened for each item. The location is printed only when the
                    ' code exists in localização.
                    MydrLocal = cmd.ExecuteReader()
                    If MydrLocal.Read() = True Then
                        RPage.StaticContainer.AddRightMM(148, i + 2, New RepString(FontTamanho5mmNegrito, MydrLocal("descrição")))
                    End If
                Else
                    ' The right-aligned values sit at i + 2, while the left-aligned texts of the
                    ' same row sit at i.
                    RPage.StaticContainer.AddRightMM(148, i + 2, New RepString(FontTamanho5mmNegrito, MyDR("ncm")))
                End If
                ' The pattern gives two decimals and grouping, so 1234.5 prints as 1,234.50, with
                ' separators taken from the current culture.
                RPage.StaticContainer.AddRightMM(173, i + 2, New RepString(FontTamanho5mmNegrito, VB6.Format(MyDR("valor"), "###,##0.00")))
                RPage.StaticContainer.AddRightMM(187, i + 2, New RepString(FontTamanho5mmNegrito, VB6.Format(MyDR("desconto"), "###,##0.00")))
                RPage.StaticContainer.AddRightMM(205, i + 2, New RepString(FontTamanho5mmNegrito, VB6.Format(MyDR("Total"), "###,##0.00")))
                ' Each item takes 5 mm, and a second description line takes another 5.
                i = i + 5
                If IsDBNull(MyDR("descrição2")) Then
                Else
                    RPage.AddLT_MM(40, i, New RepString(FontTamanho5mmNegrito, Mid(MyDR("descrição2"), 1, 60)))
                    i = i + 5
                End If
                ' With single-line items the first page breaks after 42 rows (76 + 42 × 5 = 286)
                ' and later pages after 56 rows (6 + 56 × 5).
                If i = 286 Then
                    RPage.AddLT_MM(5, 289, New RepLineMM(LinhaFino, 200, 0))
                    Pag = Pag + 1
                    ' The footer sits at 292 mm, holding the running page number and the order
                    ' number.
                    RPage.AddCB_MM(197, i + 6, New RepString(FontTamanho3mm, "Página. " & Pag))
                    RPage.AddCB_MM(18, i + 6, New RepString(FontTamanho3mm, "Pedido: " & ws_PedidoConsulta))
                    RPage = New Page(rptPDF)
                    i = 6
                    ' ConexaoGarmevio is replaced by a new, closed connection for each page. It is
                    ' opened again when the next location is looked up.
                    If ConexaoGarmevio.State = ConnectionState.Open Then ConexaoGarmevio.Close()
                    ConexaoGarmevio = Nothing
                    ConexaoGarmevio = New OleDbConnection(ConnectionString)
                End If
SaltaLeitura:
            End While
            ' Closing Conexao here also ends the item reader.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
            ' A last row past 280 mm leaves no room for the totals, so the page gets its footer
            ' and the totals start on a new page at 6 mm.
            If i > 280 Then
                RPage.AddLT_MM(5, 289, New RepLineMM(LinhaFino, 200, 0))
                Pag = Pag + 1
                RPage.AddCB_MM(197, i + 6, New RepString(FontTamanho3mm, "Página. " & Pag))
                RPage.AddCB_MM(18, i + 6, New RepString(FontTamanho3mm, "Pedido: " & ws_PedidoConsulta))
                RPage = New Page(rptPDF)
                i = 6
            End If


            'Após os itens digitar Totais
            RPage.AddLT_MM(5, i + 5, New RepLineMM(LinhaFino, 200, 0))


            ' The totals come from the order's row with lançamento = 0. An order without that row,
            ' or a read that fails, ends the loop with no totals printed.
            Do
                ' Loop While False runs the body once. Exit Do only leaves early, which skips the
                ' Close below, so Conexao is closed at the end of the method instead.
                Sql = "Select Qte, valor, desconto from pedidos where número = ? and  lançamento = 0 "
                If Conexao.State = ConnectionState.Closed Then
                    Conexao.Open()
                End If
                Try
                    cmd = New OleDbCommand(Sql, Conexao)
                    cmd.Parameters.AddWithValue("?", Val(ws_PedidoConsulta))
                    MyDR = cmd.ExecuteReader
                    If MyDR.Read() = True Then
                        RPage.StaticContainer.AddRightMM(188, i + 9, New RepString(FontTamanho5mmNegrito, "SubTotal    R$ "))
                        RPage.StaticContainer.AddRightMM(188, i + 13, New RepString(FontTamanho5mmNegrito, "Descontos    R$ "))
                        RPage.StaticContainer.AddRightMM(188, i + 17, New RepString(FontTamanho5mmNegrito, "Total     R$ "))
                        ' The subtotal is the row's valor plus DescontoTotal, so 93.00 and 7.00
                        ' show 100.00. Descontos shows that row's own desconto and Total shows
                        ' valor.
                        RPage.StaticContainer.AddRightMM(205, i + 9, New RepString(FontTamanho5mmNegrito, VB6.Format(MyDR("valor") + DescontoTotal, "###,##0.00")))
                        RPage.StaticContainer.AddRightMM(205, i + 13, New RepString(FontTamanho5mmNegrito, VB6.Format(MyDR("desconto"), "###,##0.00")))
                        RPage.StaticContainer.AddRightMM(205, i + 17, New RepString(FontTamanho5mmNegrito, VB6.Format(MyDR("valor"), "###,##0.00")))
                        ' The count is TotalItens, the sum of printed quantities.
                        RPage.StaticContainer.AddRightMM(156, i + 9, New RepString(FontTamanho5mmNegrito, TotalItens & " Itens"))
                        Exit Do
                    End If
                Catch ex As Exception
                    ' On a failed read the message is shown, no totals are printed, and the
                    ' document is still saved.
                    MsgBox("Erro Na Leitura do Total do Pedido. " & Err.Description)
                End Try
                Conexao.Close()
            Loop While False


            RPage.AddLT_MM(5, i + 20, New RepLineMM(LinhaFino, 200, 0))
            ' The client name here comes from the form's text box, not from the clientes row read
            ' above.
            RPage.AddLT_MM(5, i + 22, New RepString(FontTamanho5mmNegrito, "Cliente: " & txtNomeCliTB1.Text))
            RPage.AddLT_MM(5, i + 27, New RepString(FontTamanho5mmNegrito, "RG: " & iRgInscr))

            ' An 80 mm rule is the signature line, 45 mm below the totals rule.
            RPage.AddLT_MM(5, i + 45, New RepLineMM(LinhaFino, 80, 0))
            RPage.AddLT_MM(5, i + 50, New RepString(FontTamanho5mmNegrito, "ASSINATURA E NOME LEGÍVEL DO CLIENTE"))
            ' The last page's footer is placed at the fixed 292 mm and not relative to i.
            RPage.AddLT_MM(5, 289, New RepLineMM(LinhaFino, 200, 0))
            Pag = Pag + 1
            RPage.AddCB_MM(197, 292, New RepString(FontTamanho3mm, "Página. " & Pag))
            RPage.AddCB_MM(18, 292, New RepString(FontTamanho3mm, "Pedido: " & ws_PedidoConsulta))

            Try
                ' The file name joins the machine name and the order number, for example
                ' pedidos-PC01-1234.pdf under App_Path().
                Dim caminho As String = App_Path() & "\pedidos-" & Environment.MachineName & "-" & ws_PedidoConsulta & ".pdf"

                rptPDF.Save(caminho)
                ' Process.Start opens the saved file with whatever application the system
                ' associates with PDF.
                System.Diagnostics.Process.Start(caminho)

            Catch ex As Exception
                ' A failure either saving or opening the file ends up in this message.
                MsgBox("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description)
            End Try
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
            ' The default cursor is restored only on this path, after the report was built.
            Me.Cursor = Cursors.Default
        End If
    End Sub
#End Region


End Class
