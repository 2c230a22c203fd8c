Imports System.Data.OleDb
Imports Frete_Calcular

Imports System.Threading
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the order on screen. It reads the pending item rows from the Pedido1 work table over
    ''' ConexaoWped and gets an order number when the form has none. It then inserts one Pedidos row
    ''' per item and one header row, all in a single transaction on Conexao. After the commit it
    ''' runs the stock and retira steps that the operation requires. Last come printing, the
    ''' optional receipt form and the clearing of the screen.
    ''' </summary>
    Sub OperaçaoVenda()
        Dim TotalFaltas As Double, TotalDesconto As Double, TotalPedido As Double
        Dim Item As String, TabelaDePreço As String, ListaPedido As String
        Dim MyNota As String, MyEmissao As String, MyOrca As String

        ' Item numbers the item rows from 1 upward and is written as each row's Lançamento. The
        ' header row uses 0 instead.
        Item = 1
        ' MyNota starts empty so that the first non-null NotaFiscal found in the loop is captured
        ' and kept for the header row.
        MyNota = ""
        MyEmissao = " "
        MyOrca = " "

        ' Val reads only the leading two characters of the combo text. For example, "12 - text"
        ' gives 12 and "5 - text" gives 5, and text that does not start with a digit gives 0. The
        ' result is written unquoted into both the item and header inserts.
        FormaPagto = Val(Mid(ComboFormaPag.Text, 1, 2))
        ' A volumes entry longer than three characters, such as "1000", stops the save before any
        ' database work is done.
        If TxtVolumes.Text.Length > 3 Then
            MsgBox("Atenção! verificar volumes: " & TxtVolumes.Text, vbCritical)
            TxtVolumes.Focus()
            Exit Sub
        End If

        If txtPedNumTB1.Text.Trim <> "" Then
            UltimoPedido1 = txtPedNumTB1.Text
        End If

        Dim MyCliente As String = txtCodClienteTB1.Text
        Dim MyNomeCliente As String = txtNomeCliTB1.Text

        ' A blank cost is replaced with 0 because this text goes quoted into the header's
        ' CustoPedido column.
        If TxtCustoPedido.Text.Trim = "" Then
            TxtCustoPedido.Text = 0
        End If


        ' This first query only checks that the work table has rows. An empty table aborts the
        ' save. An exception is only reported, and execution carries on.
        Sql = "Select * from Pedido1"
        Try
            cmd = New OleDbCommand(Sql, ConexaoWped)
            MyDR = cmd.ExecuteReader
            If MyDR.HasRows = False Then
                MsgBox("Itens do Pedido Wpedido1, Não Encontrados.", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Erro Lendo WPedido1: " & Err.Description, MsgBoxStyle.OkOnly)
        End Try


        ' A blank or zero order number gets a new number from the status counter. If PedidoVenda
        ' holds 1520, the order becomes 1521 and the counter is set to 1521. The update runs
        ' outside the later transaction, so the number stays taken even when an insert is rolled
        ' back.
        If Val(txtPedNumTB1.Text) = 0 Then
            Sql = "Select PedidoVenda from status"
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader
            Try
                If MyDR.Read() Then

                    ' The incremented value is shown in the form right after the counter update
                    ' succeeds. A failed update exits before any item is written.
                    UltimoPedido1 = MyDR("PedidoVenda") + 1

                    Sql = "update status set PedidoVenda = " & UltimoPedido1
                    Try
                        cmd = New OleDbCommand(Sql, Conexao)
                        cmd.ExecuteNonQuery()

                        txtPedNumTB1.Text = UltimoPedido1
                    Catch ex As Exception
                        MsgBox("Erro Atualizando Último Pedido em Status. " & Err.Description, MsgBoxStyle.Critical)
                        Exit Sub
                    End Try

                Else
                    MsgBox("Erro Verificando Último Pedido em Status. " & Err.Description, MsgBoxStyle.Critical)
                    MeuLog.log(String.Format(Now() & " - " & "Erro Verificando Último Pedido em Status. : " & Err.Description), App_Path() & "LogPedidos.dat")
                End If
            Catch ex As Exception
                MsgBox("Erro Verificando Último Pedido em Status: " & ex.Message, MsgBoxStyle.Information)
                MeuLog.log(String.Format(Now() & " - " & "Erro Verificando Último Pedido em Status. : " & Err.Description), App_Path() & "LogPedidos.dat")
            End Try

            MeuLog.log(String.Format(Now() & " - " & "Pedido Gerado(Status): " & UltimoPedido1 & " " & Sql), App_Path() & "LogPedidos.dat")
        Else
            ' A typed number is reused as it is, so the rows are written under that existing
            ' number and no counter is touched.
            UltimoPedido1 = Val(txtPedNumTB1.Text)
        End If

        ' The reader is opened again because this is the one the item loop consumes. The earlier
        ' read only tested whether rows exist.
        Sql = "Select * from Pedido1"
        Try
            cmd = New OleDbCommand(Sql, ConexaoWped)
            MyDR = cmd.ExecuteReader
            If MyDR.HasRows = False Then
                MsgBox("Itens do Pedido Wpedido1, Não Encontrados.", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Erro Lendo WPedido1: " & Err.Description, MsgBoxStyle.OkOnly)
        End Try
        ' PesoProduto is reset here and written into each item's pesoproduto column. Nothing in
        ' this method changes it afterwards.
        TotalPeso = 0
        PesoProduto = 0

        ' A blank gross weight becomes 0 before the loop, because each item row copies this text
        ' into pesobruto.
        If TxtPesoBruto.Text = "" Then
            TxtPesoBruto.Text = 0
        End If
        ' Items and header are written in one transaction: when one insert fails, none is kept.
        Dim Transação = Conexao.BeginTransaction()
        ' Each work-table row becomes one Pedidos insert. The loop also collects the data that the
        ' header row needs after it ends.
        Do While MyDR.Read
            ' A row without a note number resets nota, emissão and orçamento to a single space.
            ' The next row that has a note number then captures it again, because " ".Trim is
            ' empty. Emissão and orçamento take the value from the latest row that has them.
            If IsDBNull(MyDR("NotaFiscal")) Then
                MyNota = " "
                MyEmissao = " "
                MyOrca = " "
            Else
                If MyNota.Trim = "" Then
                    MyNota = Trim(MyDR("NotaFiscal"))
                End If

                If IsDBNull(MyDR("Emissão")) = False Then
                    MyEmissao = Trim(MyDR("Emissão"))
                End If

                If IsDBNull(MyDR("Orçamento")) = False Then
                    MyOrca = Trim(MyDR("Orçamento"))
                End If


            End If

            ' TabelaDePreço keeps the last non-null price table seen. It is written into every
            ' later item row and into the header.
            If IsDBNull(MyDR("tabela")) = False Then
                TabelaDePreço = Trim(MyDR("tabela"))
            End If

            ' Blank commissions are set to 0 so that the quoted commission values in both inserts
            ' are never empty text.
            If Trim(txtComissaoVendedor.Text) = "" Then
                txtComissaoVendedor.Text = 0
            End If
            If Trim(txtComissaoRepresentante.Text) = "" Then
                txtComissaoRepresentante.Text = 0
            End If

            ' The column list and the values appended below must stay in the same order. Adding or
            ' moving a column means changing both sides.
            MySql = "Insert into Pedidos(número,Lançamento,Produto,Cliente,Vendedor,qte,valor,Desconto,Custo,Data,pagto,operação,status,hora,nome,transporte,condição,obs,SeuPedido,PerIcms,"
            MySql = MySql & "ValIcms,PerIpi,ValIpi,DataDeEntrega,Comissao,tabela,Representante,ComissRepres,statuspedido,tipoPedido,descrição,descrição2,acrescimo,faturar,faturado,faltas,"
            MySql = MySql & " pesoproduto,volume,numnota,emissão,orçamento,cancelado,DataCancelado,canceladoObs,Comanda,flag,cupom,CustoPedido,FormaPagto,itemCompra,pesobruto,OrdemDeCompra,OrdemServico)"

            ' Apostrophes in the product code are doubled, so a code such as A'1 is sent as 'A''1'
            ' inside the literal.
            MySql = MySql & " Values(" & UltimoPedido1 & ", " & Item & ", '" & Replace(Trim(MyDR("Produto")), "'", "''") & "', " & Val(MyCliente) & ", "
            MySql = MySql & Val(cboxVendedorTB1.SelectedValue) & ",'"
            ' The quantity is negated for a DEVOLUÇÃO operation. On the SQL backend, a value that
            ' already shows a comma, such as 2,5, is negated first and the comma is then replaced,
            ' giving -2.5. Other values pass through TrocaPontoVirgula before being negated.
            If TipoBcoDados = "SQL" Then
                If cboxOperacaoTB1.Text.ToUpper = "DEVOLUÇÃO" Then

                    If MyDR("qte").ToString.Contains(",") Then
                        MySql = MySql & CStr((MyDR("qte") * -1)).Replace(",", ".") & "',"
                    Else
                        MySql = MySql & TrocaPontoVirgula(CStr(MyDR("qte"))) * -1 & "',"
                    End If
                Else
                    MySql = MySql & TrocaPontoVirgula(CStr(MyDR("qte"))) & "',"
                End If
            Else
                If cboxOperacaoTB1.Text.ToUpper = "DEVOLUÇÃO" Then
                    MySql = MySql & MyDR("qte") * -1 & "',"
                Else
                    MySql = MySql & MyDR("qte") & "',"
                End If
            End If

            ' On the SQL backend, value, discount and cost are rounded to DecimalValor places and
            ' passed through TrocaPontoVirgula. The date goes through ConverteDataSQL. Other
            ' backends use VB6.Format with two decimals and the current culture's separators, plus
            ' the date control's own text.
            If TipoBcoDados = "SQL" Then
                MySql = MySql & "'" & TrocaPontoVirgula(FormatNumber(MyDR("valor"), DecimalValor)) & "',"
                MySql = MySql & "'" & TrocaPontoVirgula(FormatNumber(MyDR("Desconto"), DecimalValor)) & "',"
                ' A null cost is stored as '0' rather than NULL.
                If IsDBNull(MyDR("custo")) Then
                    MySql = MySql & "'0',"
                Else
                    MySql = MySql & "'" & TrocaPontoVirgula(FormatNumber(MyDR("Custo"), DecimalValor)) & "',"
                End If
                MySql = MySql & "'" & ConverteDataSQL(DataPedido.Value.ToShortDateString) & "',"

            Else
                MySql = MySql & "'" & VB6.Format(MyDR("valor"), "###,##0.00") & "',"
                MySql = MySql & "'" & VB6.Format(MyDR("Desconto"), "###,##0.00") & "',"
                If IsDBNull(MyDR("custo")) Then
                    MySql = MySql & "'0',"
                Else
                    MySql = MySql & "'" & VB6.Format(MyDR("Custo"), "###,##0.00") & "',"
                End If
                MySql = MySql & "'" & DataPedido.Value & "',"
            End If

            ' A null pagto is written as SQL null. Otherwise the value goes in unquoted, so it has
            ' to be numeric text.
            If IsDBNull(MyDR("pagto")) Then
                MySql = MySql & "null,"
            Else
                MySql = MySql & MyDR("pagto") & ","
            End If

            ' The item status comes from the work row, and hora is the current time of day when
            ' the row is built.
            MySql = MySql & Val(cboxOperacaoTB1.SelectedValue) & ",'" & MyDR("status") & "','" & TimeOfDay & "',"
            MySql = MySql & "'" & Replace(MyNomeCliente, "'", "''") & "'," & Val(cboxTransporteTB1.SelectedValue) & "," & Val(cboxCondPagtoTB1.SelectedValue) & ","

            MySql = MySql & "'" & Replace(Trim(txtObsTB1.Text), "'", "''") & "',"

            ' An empty customer order number is stored as null. The trailing quote that follows
            ' opens the PerIcms literal.
            If Trim(txtPedCliTB1.Text) = "" Then
                MySql = MySql & "null,'"
            Else
                MySql = MySql & "'" & Replace(Trim(txtPedCliTB1.Text), "'", "''") & "','"
            End If

            MySql = MySql & MyDR("PerIcms") & "','" & VB6.Format(MyDR("ValIcms"), "###,##0.00") & "',"
            MySql = MySql & "'" & MyDR("PerIpi") & "','" & VB6.Format(MyDR("ValIpi"), "###,##0.00") & "',"

            ' The stored delivery date is always the form's DataEntrega. The work row's
            ' datadeentrega only decides whether a date or null is written.
            If TipoBcoDados = "SQL" Then
                If Not IsDBNull(MyDR("datadeentrega")) Then
                    MySql = MySql & "'" & ConverteDataSQL(DataEntrega.Value.ToShortDateString) & "',"
                Else
                    MySql = MySql & "null,"
                End If
            Else
                If Not IsDBNull(MyDR("datadeentrega")) Then
                    MySql = MySql & "'" & DataEntrega.Value & "',"
                Else
                    MySql = MySql & "null,"
                End If
            End If

            MySql = MySql & "'" & Replace(txtComissaoVendedor.Text, "'", "''") & "','" & TabelaDePreço & "',"
            MySql = MySql & Val(cboxRepresentante.SelectedValue) & ",'"
            MySql = MySql & Replace(txtComissaoRepresentante.Text, "'", "''") & "','"

            ' With no status chosen, statuspedido is written as 00. The quote that closes this
            ' literal is added by the tipoPedido branch below.
            If ComboStatus1.Text = Nothing Then
                MySql = MySql & "00"
            Else
                MySql = MySql & ComboStatus1.SelectedValue
            End If

            ' The leading quote here closes the statuspedido literal. A blank order type then
            ' becomes null.
            If Trim(ComboTipoPedido.Text) = "" Then
                MySql = MySql & "',null,"
            Else
                MySql = MySql & "','" & ComboTipoPedido.SelectedValue & "',"
            End If

            ' A null description is stored as a single space, not null.
            If IsDBNull(MyDR("Descrição")) Then
                MySql = MySql & "' ',"
            Else
                MySql = MySql & "'" & Replace(Trim(MyDR("Descrição")), "'", "''") & "',"
            End If

            ' A null descrição2 is stored as a space and a blank one as null. Every branch then
            ' appends acrescimo as '0'.
            If IsDBNull(MyDR("Descrição2")) Then
                MySql = MySql & "' ',"
                MySql = MySql & "'0'"
            Else
                If Trim(MyDR("Descrição2")) = "" Then
                    MySql = MySql & "null,"
                    MySql = MySql & "'0'"
                Else
                    MySql = MySql & "'" & Replace(Trim(MyDR("Descrição2")), "'", "''") & "',"
                    MySql = MySql & "'0'"
                End If
            End If

            ' Null faturar, faturado and faltas values each default to '0'.
            If IsDBNull(MyDR("faturar")) Then
                MySql = MySql & ",'0'"
            Else
                MySql = MySql & ",'" & MyDR("faturar") & "'"
            End If

            If IsDBNull(MyDR("faturado")) Then
                MySql = MySql & ",'0'"
            Else
                MySql = MySql & ",'" & MyDR("faturado") & "'"
            End If

            If IsDBNull(MyDR("faltas")) Then
                MySql = MySql & ",'0'"
            Else
                MySql = MySql & ",'" & MyDR("faltas") & "'"
            End If

            ' On the SQL backend, the volumes text also goes through TrocaPontoVirgula.
            If TipoBcoDados = "SQL" Then
                MySql = MySql & ",'" & TrocaPontoVirgula(PesoProduto) & "'"
                MySql = MySql & ",'" & Replace(TrocaPontoVirgula(TxtVolumes.Text), "'", "''") & "' "
            Else
                MySql = MySql & ",'" & PesoProduto & "'"
                MySql = MySql & ",'" & Replace(TxtVolumes.Text, "'", "''") & "' "
            End If

            ' Each item row gets its own row's NotaFiscal. Emissão and orçamento, however, use the
            ' values accumulated so far in the loop.
            MySql = MySql & ",'" & MyDR("NotaFiscal") & "' "
            MySql = MySql & ",'" & MyEmissao & "' "
            MySql = MySql & ",'" & MyOrca & "'"
            ' A cancelado value of "0" writes flag 0, a null date and '0' for the note. Any other
            ' value writes '1' together with the row's own cancel date and trimmed note.
            If MyDR("cancelado") = "0" Then
                MySql = MySql & ",'0'"
                MySql = MySql & ",null"
                MySql = MySql & ",'0'"

            Else
                MySql = MySql & ",'1'"
                MySql = MySql & ",'" & MyDR("DataCancelado") & "'"
                MySql = MySql & ",'" & Replace(Trim(MyDR("canceladoObs")), "'", "''") & " '"

            End If

            ' The comanda number is followed by flag, cupom and CustoPedido, each as '0', and then
            ' the unquoted payment form code.
            MySql = MySql & ",'" & NumComanda & "'"
            MySql = MySql & ",'0','0','0'," & FormaPagto & ",'"

            ' ItemCompra falls back to the running Item number when it is null. It also falls back
            ' when it is "0" and a purchase order or customer order number is filled in. For
            ' example, the third row with "0" and a purchase order typed is stored as '3'.
            ' Otherwise the stored value is kept.
            If IsDBNull(MyDR("Itemcompra")) Then
                MySql = MySql & Item & "','"
            Else
                If (TxtOrdemDeCompra.Text.Trim <> "" Or txtPedCliTB1.Text <> "") And MyDR("Itemcompra").trim = "0" Then
                    MySql = MySql & Item & "','"
                Else
                    MySql = MySql & MyDR("Itemcompra") & "','"
                End If

            End If


            MySql = MySql & Replace(TxtPesoBruto.Text, "'", "''") & "','" & Replace(TxtOrdemDeCompra.Text.Trim, "'", "''") & "','" & Replace(txtOS.Text.Trim, "'", "''") & "'"
            MySql = MySql & ")"

            ' Each item insert is enlisted in the transaction. A failure rolls back every item
            ' already inserted and exits, so no header is written.
            Try
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.CommandText = MySql
                cmd.Transaction = Transação
                cmd.ExecuteNonQuery()
                MeuLog.log(String.Format(Now() & " - " & "Pedido alterado: " & UltimoPedido1 & " PC: " & Environment.MachineName & " Usuário: " & CódigoDoUsuário & " " & MySql), App_Path() & "LogPedidos.dat")
            Catch ex As Exception
                MsgBox("Erro Gravando Item do Pedido: " & Item & " " & Err.Description, MsgBoxStyle.OkOnly)
                Transação.Rollback()
                Exit Sub
            End Try

            ' TotalFaltas sums the quantities and becomes the header quantity. Each item's value
            ' times quantity is rounded to two decimals before it is added. For example, 10.333 ×
            ' 3 = 30.999 adds 31.00.
            TotalDesconto = TotalDesconto + MyDR("desconto")
            TotalFaltas = TotalFaltas + MyDR("qte")
            TotalPedido = TotalPedido + FormatNumber(MyDR("valor") * MyDR("qte"), 2)
            Item = Item + 1

        Loop

        ' The header is a Pedidos row with Lançamento 0 and product '00000'. It carries the
        ' totals, the delivery address and the order-level fields.
        MySql = "Insert into Pedidos(número,Lançamento,Produto,Cliente,Vendedor,qte,valor,Desconto,Data,DataDeEntrega,operação,status,hora,nome,transporte,condição,obs,SeuPedido,PerIcms,"
        MySql = MySql & "ValIcms,PerIpi,ValIpi,Comissao,tabela,Representante,ComissRepres,pagto,statuspedido,descrição2,tipopedido,acrescimo,faturar,faturado,faltas,volume,"
        MySql = MySql & "numnota,emissão,orçamento,pesobruto,comanda,flag,cupom,cancelado,CustoPedido,formapagto,alerta,impresso,OrdemDeCompra,OrdemServico,ocorrências,"
        MySql = MySql & "cep,rua,numero,complemento,bairro,cidade,estado,codmunicipio,comprador,OcDepartamento)"

        MySql = MySql & "Values(" & UltimoPedido1 & ", 0, '00000', " & Val(MyCliente) & ","
        MySql = MySql & Val(cboxVendedorTB1.SelectedValue) & ",'"

        ' The header value is the item total minus the summed discounts. For example, items 3 × 10
        ' and 2 × 5 with discounts 1 and 0.5 give 40 − 1.5 = 38.5. For DEVOLUÇÃO, both the
        ' quantity and this total are then negated.
        TotalPedido = TotalPedido - TotalDesconto

        If TipoBcoDados = "SQL" Then
            If cboxOperacaoTB1.Text.ToUpper = "DEVOLUÇÃO" Then
                MySql = MySql & TrocaPontoVirgula(TotalFaltas * -1)
                TotalPedido = TotalPedido * -1
            Else
                MySql = MySql & TrocaPontoVirgula(TotalFaltas)
            End If
        Else
            If cboxOperacaoTB1.Text.ToUpper = "DEVOLUÇÃO" Then
                MySql = MySql & TotalFaltas * -1
                TotalPedido = TotalPedido * -1
            Else
                MySql = MySql & TotalFaltas
            End If
        End If

        If TipoBcoDados = "SQL" Then
            MySql = MySql & "','" & TrocaPontoVirgula(VB6.Format(TotalPedido, "###,##0.00")) & "','" & TrocaPontoVirgula(VB6.Format(TotalDesconto, "###,##0.00")) & "','"
            MySql = MySql & ConverteDataSQL(DataPedido.Value) & "',"
        Else
            MySql = MySql & "','" & VB6.Format(TotalPedido, "###,##0.00") & "','" & VB6.Format(TotalDesconto, "###,##0.00") & "','"
            MySql = MySql & DataPedido.Value & "',"

        End If

        ' The header gets a delivery date only when the checkbox is ticked, whatever the item rows
        ' had.
        If CheckBoxDataEntrega.Checked = False Then
            MySql = MySql & "null,"
        Else
            MySql = MySql & "'" & If(TipoBcoDados = "SQL", ConverteDataSQL(DataEntrega.Value), CStr(DataEntrega.Value)) & "',"
        End If

        ' The header's status column is always '0'.
        MySql = MySql & Val(cboxOperacaoTB1.SelectedValue) & ",'0'"
        MySql = MySql & ",'" & TimeOfDay & "',"
        MySql = MySql & "'" & Replace(MyNomeCliente, "'", "''") & "'," & Val(cboxTransporteTB1.SelectedValue) & "," & Val(cboxCondPagtoTB1.SelectedValue) & ","

        ' The grouped order numbers are appended to the observation textbox itself, so the screen
        ' shows them too. For example, 101 and 102 add " pedidos agrupados: 101,102,".
        If ListaDePedidosSelecionados.Count > 0 Then
            For Each S As String In ListaDePedidosSelecionados
                ListaPedido = ListaPedido & S & ","
            Next

            txtObsTB1.Text = txtObsTB1.Text & " pedidos agrupados: " & ListaPedido
        End If

        ' A blank observation is stored as null in the header, while item rows store it as quoted
        ' text.
        If Trim(Trim(txtObsTB1.Text)) = "" Then
            MySql = MySql & "null,"
        Else
            MySql = MySql & "'" & Replace(Trim(txtObsTB1.Text), "'", "''") & "',"
        End If

        If Trim(txtPedCliTB1.Text) = "" Then
            MySql = MySql & "null,"
        Else
            MySql = MySql & "'" & Replace(Trim(txtPedCliTB1.Text), "'", "''") & "',"

        End If

        ' The header writes zero for the ICMS and IPI percentages and values.
        MySql = MySql & "0,0,"
        MySql = MySql & "0, 0,'" & Replace(txtComissaoVendedor.Text, "'", "''") & "','" & TabelaDePreço & "'," & Val(cboxRepresentante.SelectedValue) & ",'" & Replace(txtComissaoRepresentante.Text, "'", "''") & "',"
        ' The header's pagto is null.
        MySql = MySql & "null,"
        If ComboStatus1.Text = Nothing Then
            MySql = MySql & "'00'"
        Else
            MySql = MySql & "'" & ComboStatus1.SelectedValue & "'"
        End If

        ' The header's descrição2 is null, and acrescimo follows the order type as '0'.
        MySql = MySql & ",null"
        If Trim(ComboTipoPedido.Text) = "" Then
            MySql = MySql & ",null,'0'"
        Else
            MySql = MySql & ",'" & ComboTipoPedido.SelectedValue & "','0'"
        End If

        ' Faturar and faturado are '0'. Faltas takes the TotaldeFaltas value held outside this
        ' method, not the TotalFaltas summed in the loop.
        MySql = MySql & ",'0','0','" & TotaldeFaltas & "'"
        MySql = MySql & ",'" & Replace(TxtVolumes.Text, "'", "''") & "' "
        ' The header uses the first note number captured in the loop, plus the latest emissão and
        ' orçamento values.
        MySql = MySql & ",'" & MyNota & "' "
        MySql = MySql & ",'" & MyEmissao & "' "
        MySql = MySql & ",'" & MyOrca & " '"

        If Trim(TxtPesoBruto.Text) = "" Then
            TxtPesoBruto.Text = 0
        End If
        ' On the SQL backend, the gross weight goes through TrocaPontoVirgula.
        If TipoBcoDados = "SQL" Then
            MySql = MySql & ",'" & Replace(TrocaPontoVirgula(TxtPesoBruto.Text), "'", "''") & "' "
        Else
            MySql = MySql & ",'" & Replace(TxtPesoBruto.Text, "'", "''") & "' "
        End If

        MySql = MySql & ",'" & NumComanda & "'"
        ' Comanda is followed by flag, cupom and cancelado as '0', then the cost text and the
        ' payment form code. The alerta column comes from the reminder form's text.
        MySql = MySql & ",'0','0','0','" & Replace(TxtCustoPedido.Text, "'", "''") & "'," & FormaPagto & ",'" & Replace(FrmLembrete.txtLembrete.Text.Trim, "'", "''") & "'"

        ' The impresso column is set to 1 when ws_impresso is true and to 0 otherwise.
        If ws_impresso Then
            MySql = MySql & ",1,'" & Replace(TxtOrdemDeCompra.Text.Trim, "'", "''") & "','" & Replace(txtOS.Text.Trim, "'", "''") & "'"

        Else
            MySql = MySql & ",0,'" & Replace(TxtOrdemDeCompra.Text.Trim, "'", "''") & "','" & Replace(txtOS.Text.Trim, "'", "''") & "'"

        End If

        MySql = MySql & ",'" & Replace(Ocorrências.Trim, "'", "''") & "','"

        ' The delivery address comes from the Entrega_* variables shared with the rest of the
        ' form. They are cleared after saving when LimparTela is set.
        MySql = MySql & Replace(Entrega_cep, "'", "''") & "','" & Replace(Entrega_Rua, "'", "''") & "','" & Replace(Entrega_Numero, "'", "''") & "','" & Replace(Entrega_Complemento, "'", "''") & "','" & Replace(Entrega_Bairro, "'", "''") & "','" & Replace(Entrega_Cidade, "'", "''") & "','"
        MySql = MySql & Replace(Entrega_Estado, "'", "''") & "','" & Replace(Entrega_IBGE, "'", "''") & "','" & Replace(Me.TxtComprador.Text.Trim, "'", "''") & "','" & Replace(TxtOCDepartamento.Text.Trim, "'", "''") & "')"

        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If


        cmd = New OleDbCommand(MySql, Conexao)
        cmd.CommandText = MySql
        cmd.Transaction = Transação
        ' The commit happens only after the header insert succeeds, so the items and the header
        ' are kept or discarded together.
        Try
            cmd.ExecuteNonQuery()
            Transação.Commit()
        Catch ex As Exception
            MsgBox("Erro Gravando Header do Pedido1. " & Err.Description, MsgBoxStyle.OkOnly)
            MeuLog.log(String.Format(Now() & " - " & "Erro Gravando Header do Pedido1: " & UltimoPedido1 & " Erro: " & Err.Description & " " & MySql), App_Path() & "LogPedidos.dat")
            Transação.Rollback()
            Exit Sub
        End Try
        MeuLog.log(String.Format(Now() & " - " & "Pedido Gravado: " & UltimoPedido1 & " " & MySql), App_Path() & "LogPedidos.dat")
        ' The connection is closed and reopened once the commit is done, before the stock and
        ' retira routines run.
        Conexao.Close()
        Conexao.Open()

        ' TROCA and RETIRADA always record the stock movement. Other operations record it only
        ' when BaixarEstoquePedidoINI is "S".
        If cboxOperacaoTB1.Text.ToUpper = "TROCA" Or cboxOperacaoTB1.Text.ToUpper = "RETIRADA" Then
            GravarMovimentoBaixarEstoque()
        Else
            If BaixarEstoquePedidoINI = "S" Then
                GravarMovimentoBaixarEstoque()
            End If
        End If

        If UCase(cboxOperacaoTB1.Text) = "RETIRADA" Or UCase(cboxOperacaoTB1.Text) = "RETIRA" Then
            GravandoRetira()
        End If

        ' A return for a customer other than "Consumidor" asks whether it reverses a retira. A yes
        ' records the retira and the stock movement.
        If UCase(cboxOperacaoTB1.Text) = "DEVOLUÇÃO" And Not txtNomeCliTB1.Text = "Consumidor" Then
            If MsgBox("Esse pedido é devolução de retira?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                GravandoRetira()
                GravarMovimentoBaixarEstoque()
            End If
        End If

        ' The order number is written back into the form before printing, so the print routines
        ' and the later steps see it.
        txtPedNumTB1.Text = UltimoPedido1

        ' The first copy is printed ordered by product. The lines below switch later copies to
        ' stock location, then product.
        ws_ordemPedido = " produto,estoque_local "

        ' Printing, the number message, the receipt form and screen clearing are all skipped when
        ' BotaoA4 is set.
        If Not BotaoA4 Then

            ' Nothing is printed unless ImprimirINI is "S". A non-blank ImprimirA4 selects the A4
            ' routine, and the copy setting prints two copies with a two-second pause after each.
            If ImprimirINI = "S" Then
                If Trim(ImprimirA4) <> "" Then

                    If ImprimirCopiaINI = "S" Then
                        For i As Integer = 1 To 2
                            If PerguntarImprimirINI = "S" Then
                                ImprimindoCupomPedidoA4()
                            Else
                                ImprimindoCupomPedidoA4()
                            End If
                            System.Threading.Thread.Sleep(2000)
                            ws_ordemPedido = " estoque_local,produto "
                        Next
                    Else
                        If PerguntarImprimirINI = "S" Then
                            ImprimindoCupomPedidoA4()
                        Else
                            ImprimindoCupomPedidoA4()
                        End If
                    End If
                Else
                    ' On the standard printer, the copy setting prints two copies. When
                    ' PerguntarImprimirINI is "S", each copy is confirmed separately.
                    If ImprimirCopiaINI = "S" Then
                        For i As Integer = 1 To 2
                            If PerguntarImprimirINI = "S" Then
                                If MsgBox("Deseja Imprimir Pedido/Orçamento?", vbInformation + vbYesNo, "Garmevio") = vbYes Then
                                    ImprimindoCupomPedido()
                                End If
                            Else
                                ImprimindoCupomPedido()
                            End If
                            ws_ordemPedido = " estoque_local,produto "
                        Next
                    Else
                        ' When asking is on, retira operations get two separate prompts, one for
                        ' each copy. The ImpressoraGenerica setting chooses between the generic
                        ' and standard routines.
                        If PerguntarImprimirINI = "S" Then
                            If UCase(cboxOperacaoTB1.Text) = "RETIRADA" Or UCase(cboxOperacaoTB1.Text) = "RETIRA" Then
                                If MsgBox("Deseja Imprimir Pedido/Orçamento?", vbInformation + vbYesNo, "Garmevio") = vbYes Then
                                    If Trim(Fu_le_Meuini("Pedido", "ImpressoraGenerica", 5)) = "S" Then
                                        ImprimindoCupomGenerico()
                                    Else
                                        ImprimindoCupomPedido()
                                    End If
                                End If
                                If MsgBox("Deseja Imprimir Pedido/Orçamento?", vbInformation + vbYesNo, "Garmevio") = vbYes Then
                                    If Trim(Fu_le_Meuini("Pedido", "ImpressoraGenerica", 5)) = "S" Then
                                        ImprimindoCupomGenerico()
                                    Else
                                        ImprimindoCupomPedido()
                                    End If
                                End If
                            Else
                                If MsgBox("Deseja Imprimir Pedido/Orçamento?", vbInformation + vbYesNo, "Garmevio") = vbYes Then
                                    If Trim(Fu_le_Meuini("Pedido", "ImpressoraGenerica", 5)) = "S" Then
                                        ImprimindoCupomGenerico()
                                    Else
                                        ImprimindoCupomPedido()
                                    End If
                                End If
                            End If
                        Else
                            ' With no prompt and ImpressoraGenerica set, ExibirPedidoNaTela
                            ' decides whether to ask. A yes prints the generic format, while a no
                            ' prints the standard one.
                            If Trim(Fu_le_Meuini("Pedido", "ImpressoraGenerica", 5)) = "S" Then

                                If Trim(Fu_le_Meuini("Pedido", "ExibirPedidoNaTela", 5)) = "S" Then
                                    If MsgBox("Deseja Imprimir Pedido/Orçamento?", vbInformation + vbYesNo, "Garmevio") = vbYes Then
                                        ImprimindoCupomGenerico()
                                    Else
                                        ImprimindoCupomPedido()
                                    End If
                                Else
                                    ImprimindoCupomGenerico()
                                End If

                            Else
                                If UCase(cboxOperacaoTB1.Text) = "RETIRADA" Or UCase(cboxOperacaoTB1.Text) = "RETIRA" Then
                                    '' Para imprimir duas via de cupom porque é a via de entrega
                                    ImprimindoCupomPedido()
                                    ImprimindoCupomPedido()
                                Else
                                    ImprimindoCupomPedido()
                                End If

                            End If
                        End If

                        ws_ordemPedido = " estoque_local,produto "
                    End If

                End If

            End If

            ' An empty ExibirPedidoNaTela setting is written back to the ini file as "N".
            If ExibirPedidoNaTelaINI = "" Then
                WritePrivateProfileString("Pedido", "ExibirPedidoNaTela", "N", ArquivoIni)
            End If

            If ExibirNúmeroPedidoNaTelaINI = "S" Then
                MsgBox("Pedido Número: " & UltimoPedido1 & "", MsgBoxStyle.Information, "Garmevio")
            End If

            ' With Receber set, the receipt form opens with this order number. The on-screen total
            ' fills both the total and cash fields.
            If UCase$(Fu_le_Meuini("Pedido", "Receber", 3)) = "S" Then
                FrmRecebimento.TxtNumPedido.Text = UltimoPedido1
                FrmRecebimento.TxtTotal.Text = lblTotalPedido.Text
                FrmRecebimento.TxtDinheiro.Text = lblTotalPedido.Text
                FrmRecebimento.Show()
            End If

            ' With LimparTela set, the form and the delivery address variables are cleared for the
            ' next order. Otherwise the saved number stays on screen.
            If UCase$(Fu_le_Meuini("Pedido", "LimparTela", 3)) = "S" Then
                LimparTelaPedidos_TB1()
                txtPedNumTB1.Text = ""
                txtObsTB1.Text = ""
                TxtPesoBruto.Text = ""
                TxtVolumes.Text = ""
                txtPedCliTB1.Text = ""
                TxtComprador.Text = ""
                TxtOCDepartamento.Text = ""
                ComboFormaPag.SelectedIndex = -1

                Entrega_cep = ""
                Entrega_Rua = ""
                Entrega_Numero = ""
                Entrega_Complemento = ""
                Entrega_Bairro = ""
                Entrega_Cidade = ""
                Entrega_Estado = ""
                Entrega_IBGE = ""
            Else
                txtPedNumTB1.Text = UltimoPedido1
            End If

            ' The screen is refreshed last, after either clearing it or keeping the order number.
            AtualizaTela_TB1()

        End If

    End Sub

End Class
