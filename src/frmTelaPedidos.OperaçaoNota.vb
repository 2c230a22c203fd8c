Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports BarcodeLib
Imports system.collections
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports System.Math
Imports Microsoft.Office.Interop
Imports Frete_Calcular

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

#Region "Metodos/Subs/Funções"


    ''' <summary>
    ''' Saves the order built in the temporary Pedido1 table, read through ConexaoWped, into Pedidos
    ''' through Conexao. Each item becomes one row, numbered 1, 2, 3 and so on in Lançamento. A
    ''' header row follows with Lançamento 0 and Produto '00000', and it carries the totals. All of
    ''' these rows go in one transaction. After the save, and only when BotaoA4 is False, the order
    ''' may be printed and the screen cleared or refreshed, depending on the ini settings.
    ''' </summary>
    Public Sub OperaçaoNota()
        Dim TotalDesconto As Double
        Dim Total As Double
        Dim TotalGeral As Double
        ' Item counter kept as a string. It starts at 1 so that 0 stays free for the header row.
        ' At the end of each pass it is turned into a number, increased by one and stored back as
        ' text.
        Dim MyUltimoItemLanc As String = 1
        Dim MyCodCliente As String
        Dim MyNomeCliente As String
        ' These three keep their values across loop passes. The header later writes whatever they
        ' hold after the last item.
        Dim MyNotaFiscal As String = ""
        Dim MyEmissão As String = " "
        Dim MyOrçamento As String = " "
        Dim TabelaPreco1 As String
        Dim strPedidosAgrupados As String
        ' Only the first two characters of the payment text are read as a number. A text starting
        ' with "03" gives 3, and a text starting with letters gives 0.
        FormaPagto = Val(Mid(ComboFormaPag.Text, 1, 2))

        'verifica volumes
        If TxtVolumes.Text.Length > 3 Then
            ' A volume text longer than three characters stops the save before anything is read or
            ' written. "999" passes and "1000" is refused.
            MsgBox("Atenção! verificar volumes: " & TxtVolumes.Text, MsgBoxStyle.Critical)
            TxtVolumes.Focus()
            Exit Sub
        End If
        If txtPedNumTB1.Text.Trim <> "" Then
            UltimoPedido1 = txtPedNumTB1.Text
        End If
        MyCodCliente = txtCodClienteTB1.Text
        MyNomeCliente = txtNomeCliTB1.Text
        ' A blank cost becomes 0, so the CustoPedido parameter of the header is never an empty
        ' string.
        If TxtCustoPedido.Text.Trim = "" Then TxtCustoPedido.Text = 0

        'pega items do pedido
        Sql = "Select * from Pedido1"
        ' This read only checks that Pedido1 has items. An empty table ends the method before an
        ' order number is taken.
        Try
            cmd = New OleDbCommand(Sql, ConexaoWped)
            MyDR = cmd.ExecuteReader
            If Not MyDR.HasRows Then
                MsgBox("Itens do Pedido Wpedido1, Não Encontrados.", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Erro Lendo WPedido1: " & Err.Description, MsgBoxStyle.OkOnly)
        End Try

        ' A zero or blank order number means a new order. The next number is the PedidoVenda in
        ' status plus one, and it is written back at once. With PedidoVenda at 1500, the order
        ' gets 1501 and status then holds 1501. This update runs outside the transaction opened
        ' further down, so a later rollback does not give the number back.
        If Val(txtPedNumTB1.Text) = 0 Then
            'valida ultimo pedido status 0
            Sql = "Select PedidoVenda from status"
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader
            Try
                If MyDR.Read Then
                    UltimoPedido1 = MyDR.Item("PedidoVenda") + 1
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
                    MeuLog.log(String.Format(Now & " - Erro Verificando Último Pedido em Status. : " & Err.Description), App_Path() & "LogPedidos.dat")
                End If
            Catch ex As Exception
                MsgBox("Erro Verificando Último Pedido em Status: " & ex.Message(), MsgBoxStyle.Information)
                MeuLog.log(String.Format(Now & " - Erro Verificando Último Pedido em Status. : " & Err.Description), App_Path() & "LogPedidos.dat")
            End Try
            ' The log records the order number together with the last statement held in Sql.
            MeuLog.log(String.Format(Now & " - Pedido Gerado(Status): " & UltimoPedido1 & " " & Sql), App_Path() & "LogPedidos.dat")
        Else
            ' With a number already typed in, that number is reused and status is left unchanged.
            UltimoPedido1 = Val(txtPedNumTB1.Text)
        End If

        'pega items do pedido
        Sql = "Select * from Pedido1"
        Try
            cmd = New OleDbCommand(Sql, ConexaoWped)
            ' This second reader over Pedido1 is the one the item loop below consumes.
            MyDR = cmd.ExecuteReader
            If Not MyDR.HasRows Then
                MsgBox("Itens do Pedido Wpedido1, Não Encontrados.", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Erro Lendo WPedido1: " & Err.Description, MsgBoxStyle.OkOnly)
        End Try

        ' PesoProduto is reset here and nothing in this method changes it afterwards, so every
        ' item row gets 0 in pesoproduto.
        TotalPeso = 0
        PesoProduto = 0
        If TxtPesoBruto.Text = "" Then TxtPesoBruto.Text = 0

        ' Items and header are written in one transaction: when one insert fails, none is kept.
        Dim Transação = Conexao.BeginTransaction()
        ' Each Pedido1 row becomes one Pedidos row. The ? placeholders are bound by position, so
        ' ItemParams must receive its values in the same order as the ? marks appear in MySql.
        While MyDR.Read
            Dim ItemParams As New ArrayList
            ' A null NotaFiscal resets all three carried values to a blank. Otherwise the first
            ' non-blank note is kept, while emissão and orçamento take each row's non-null value.
            ' With notes "10", null and "20" on three rows, the carried note goes "10", then
            ' blank, then "20", and the header gets "20".
            If IsDBNull(MyDR.Item("NotaFiscal")) Then
                MyNotaFiscal = " "
                MyEmissão = " "
                MyOrçamento = " "
            Else
                If MyNotaFiscal.Trim = "" Then MyNotaFiscal = Trim(MyDR.Item("NotaFiscal")) 'pegando 1° dado diferente de nulo
                If Not IsDBNull(MyDR.Item("Emissão")) Then MyEmissão = Trim(MyDR.Item("Emissão"))
                If Not IsDBNull(MyDR.Item("Orçamento")) Then MyOrçamento = Trim(MyDR.Item("Orçamento"))
            End If

            ' Overwritten on every item, so the header uses the tabela of the last item.
            TabelaPreco1 = Trim(MyDR.Item("tabela"))
            If Trim(txtComissaoVendedor.Text) = "" Then txtComissaoVendedor.Text = 0
            If Trim(txtComissaoRepresentante.Text) = "" Then txtComissaoRepresentante.Text = 0

            'Alterado - SQL
            MySql = "Insert into Pedidos(número,Lançamento,Produto,Cliente,Vendedor,qte,valor,Desconto,Custo,Data,pagto,operação,status,hora,nome,transporte,condição,obs,SeuPedido,PerIcms,"
            MySql = MySql & "ValIcms,PerIpi,ValIpi,DataDeEntrega,Comissao,tabela,Representante,ComissRepres,statuspedido,tipoPedido,descrição,descrição2,acrescimo,faturar,faturado,faltas,"
            MySql = MySql & " pesoproduto,volume,numnota,emissão,orçamento,cancelado,DataCancelado,canceladoObs,Comanda,flag,cupom,CustoPedido,FormaPagto,itemCompra,pesobruto,OrdemDeCompra)"
            ' Numeric values are written into the text as literals. Client, name, observation and
            ' other text go through parameters; the client code is the first of them.
            MySql = MySql & " Values(" & UltimoPedido1 & ", " & MyUltimoItemLanc & ", '" & Trim(MyDR.Item("Produto")) & "', ?, " & Val(cboxVendedorTB1.SelectedValue) & ",'"
            ItemParams.Add(MyCodCliente)
            ' Under SQL Server, decimal values pass through TrocaPontoVirgula and dates through
            ' ConverteDataSQL. The Access branch writes them as they come.
            If TipoBcoDados = "SQL" Then
                If cboxOperacaoTB1.Text.ToUpper = "DEVOLUÇÃO" Then
                    ' For a return the quantity is negated. When the quantity text contains a
                    ' comma, the negated value is converted to text and its comma is replaced by a
                    ' point, so 2,5 is written as -2.5.
                    If MyDR.Item("qte").ToString.Contains(",") Then
                        MySql = MySql & (MyDR.Item("qte") * -1).ToString.Replace(",", ".") & "',"
                    Else
                        MySql = MySql & TrocaPontoVirgula(MyDR.Item("qte")) * -1 & "',"
                    End If

                Else
                    MySql = MySql & TrocaPontoVirgula(MyDR.Item("qte")) & "',"
                End If
                ' The "###,##0.00" format always gives two decimals and groups thousands, so
                ' 1234.5 becomes 1234.50 with a group separator added.
                MySql = MySql & "'" & TrocaPontoVirgula(Format(MyDR.Item("valor"), "###,##0.00")) & "',"
                MySql = MySql & "'" & TrocaPontoVirgula(Format(MyDR.Item("Desconto"), "###,##0.00")) & "',"
                If IsDBNull(MyDR.Item("custo")) Then
                    MySql = MySql & "'0',"
                Else
                    MySql = MySql & "'" & TrocaPontoVirgula(Format(MyDR.Item("Custo"), "###,##0.00")) & "',"
                End If
                MySql = MySql & "'" & ConverteDataSQL(DataPedido.Value.ToShortDateString) & "',"
            Else
                If cboxOperacaoTB1.Text.ToUpper = "DEVOLUÇÃO" Then
                    MySql = MySql & MyDR.Item("qte") * -1 & "',"
                Else
                    MySql = MySql & MyDR.Item("qte") & "',"
                End If
                MySql = MySql & "'" & Format(MyDR.Item("valor"), "###,##0.00") & "',"
                MySql = MySql & "'" & Format(MyDR.Item("Desconto"), "###,##0.00") & "',"
                If IsDBNull(MyDR.Item("custo")) Then
                    MySql = MySql & "'0',"
                Else
                    MySql = MySql & "'" & Format(MyDR.Item("Custo"), "###,##0.00") & "',"
                End If
                MySql = MySql & "'" & DataPedido.Value & "',"
            End If
            ' A null pagto is written as SQL null rather than as a quoted blank.
            If IsDBNull(MyDR.Item("pagto")) Then
                MySql = MySql & "null,"
            Else
                MySql = MySql & MyDR.Item("pagto") & ","
            End If
            MySql = MySql & Val(cboxOperacaoTB1.SelectedValue) & ",'" & MyDR.Item("status") & "','" & TimeOfDay & "',"
            MySql = MySql & "?," & Val(cboxTransporteTB1.SelectedValue) & "," & Val(cboxCondPagtoTB1.SelectedValue) & ","
            ItemParams.Add(MyNomeCliente)
            MySql = MySql & "?,"
            ItemParams.Add(Trim(txtObsTB1.Text))
            ' With no client order reference, a literal null is written and no parameter is added.
            ' This keeps the count of values equal to the count of ? marks.
            If Trim(txtPedCliTB1.Text) = "" Then
                MySql = MySql + "null,'"
            Else
                MySql = MySql + "?,'"
                ItemParams.Add(Trim(txtPedCliTB1.Text))
            End If
            MySql = MySql & MyDR.Item("PerIcms") & "','" & Format(MyDR.Item("ValIcms"), "###,##0.00") & "',"
            MySql = MySql & "'" & MyDR.Item("PerIpi") & "','" & Format(MyDR.Item("ValIpi"), "###,##0.00") & "',"
            ' The delivery date is written only when the item row has one. Even then, the value
            ' written is the form's DataEntrega, not the date stored in the row.
            If TipoBcoDados = "SQL" Then 'se conectado banco sql server a data esta padrão a pegada do winhost
                If Not IsDBNull(MyDR.Item("datadeentrega")) Then
                    MySql = MySql & "'" & ConverteDataSQL(DataEntrega.Value.ToShortDateString) & "',"
                Else
                    MySql = MySql + "null,"
                End If
            Else 'se conectado banco access o outro padrão
                If Not IsDBNull(MyDR.Item("datadeentrega")) Then
                    MySql = MySql & "'" & DataEntrega.Value & "',"
                Else
                    MySql = MySql & "null,"
                End If
            End If
            MySql = MySql & "?,'" & TabelaPreco1 & "',"
            ItemParams.Add(txtComissaoVendedor.Text)
            MySql = MySql & Val(cboxRepresentante.SelectedValue) & ",?,'"
            ItemParams.Add(txtComissaoRepresentante.Text)
            ' With no status chosen, the item gets "00". The quote opened before this value is
            ' closed in the tipo branch that follows.
            If ComboStatus1.Text = Nothing Then
                MySql = MySql & "00"
            Else
                MySql = MySql & ComboStatus1.SelectedValue
            End If
            If Trim(ComboTipoPedido.Text) = "" Then
                MySql = MySql & "',null,"
            Else
                MySql = MySql & "','" & ComboTipoPedido.SelectedValue & "',"
            End If
            ' A null description is stored as a single space. Otherwise it goes as a parameter.
            If IsDBNull(MyDR.Item("Descrição")) Then
                MySql = MySql & "' ',"
            Else
                MySql = MySql & "?,"
                ItemParams.Add(Trim(MyDR.Item("Descrição")))
            End If
            ' Descrição2 is stored as a space when null, as SQL null when blank, and as a
            ' parameter otherwise. Every branch then writes '0' for the acrescimo column.
            If IsDBNull(MyDR.Item("Descrição2")) Then
                MySql = MySql & "' ',"
                MySql = MySql & "'0'"
            Else
                If Trim(MyDR.Item("Descrição2")) = "" Then
                    MySql = MySql & "null,"
                    MySql = MySql & "'0'"
                Else
                    MySql = MySql & "?,"
                    ItemParams.Add(Trim(MyDR.Item("Descrição2")))
                    MySql = MySql & "'0'"
                End If
            End If
            ' Each of faturar, faturado and faltas falls back to '0' when it is null in Pedido1.
            If IsDBNull(MyDR.Item("faturar")) Then
                MySql = MySql & ",'0'"
            Else
                MySql = MySql & ",'" & MyDR.Item("faturar") & "'"
            End If
            If IsDBNull(MyDR.Item("faturado")) Then
                MySql = MySql & ",'0'"
            Else
                MySql = MySql & ",'" & MyDR.Item("faturado") & "'"
            End If
            If IsDBNull(MyDR.Item("faltas")) Then
                MySql = MySql & ",'0'"
            Else
                MySql = MySql & ",'" & MyDR.Item("faltas") & "'"
            End If
            If TipoBcoDados = "SQL" Then
                MySql = MySql & ",'" & TrocaPontoVirgula(PesoProduto) & "'"
                MySql = MySql & ",? "
                ItemParams.Add(TrocaPontoVirgula(TxtVolumes.Text))
            Else
                MySql = MySql & ",'" & PesoProduto & "'"
                MySql = MySql & ",? "
                ItemParams.Add(TxtVolumes.Text)
            End If
            ' numnota takes this row's own NotaFiscal, while emissão and orçamento take the
            ' carried values.
            MySql = MySql & ",'" & MyDR.Item("NotaFiscal") & "' "
            MySql = MySql & ",'" & MyEmissão & "' "
            MySql = MySql & ",'" & MyOrçamento & "'"
            ' An item that is not cancelled gets '0', a null date and '0' as its note. A cancelled
            ' one gets '1', its own cancellation date and its note with a trailing space added.
            If MyDR.Item("cancelado") = "0" Then
                MySql = MySql & ",'0'"
                MySql = MySql & ",null"
                MySql = MySql & ",'0'"
            Else
                MySql = MySql & ",'1'"
                MySql = MySql & ",'" & MyDR.Item("DataCancelado") & "'"
                MySql = MySql & ",?"
                ItemParams.Add(Trim(MyDR.Item("canceladoObs")) & " ")
            End If
            MySql = MySql & ",'" & NumComanda & "'"
            ' The values written here fill flag, cupom and CustoPedido with '0', then FormaPagto,
            ' then itemCompra from the row.
            MySql = MySql & ",'0','0','0'," & FormaPagto & ",'" & MyDR.Item("Itemcompra") & "',"
            ' The last two placeholders take the gross weight and the purchase order, in that
            ' order.
            MySql = MySql & "?,?"
            ItemParams.Add(TxtPesoBruto.Text)
            ItemParams.Add(TxtOrdemDeCompra.Text.Trim)
            MySql = MySql & ")"
            Try
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.CommandText = MySql
                For Each valor As Object In ItemParams
                    cmd.Parameters.AddWithValue("?", valor)
                Next
                ' Every item insert joins the transaction, so nothing is kept until the header
                ' succeeds and the commit runs.
                cmd.Transaction = Transação
                cmd.ExecuteNonQuery()
                MeuLog.log(String.Format(Now & " - Pedido alterado: " & UltimoPedido1 & " PC: " & System.Environment.MachineName() & " Usuário: " & CódigoDoUsuário & " " & MySql), App_Path() & "LogPedidos.dat")
            Catch ex As Exception
                MsgBox("Erro Gravando Item do Pedido: " & MyUltimoItemLanc & " " & Err.Description)
                ' A failed item undoes the items already inserted for this order and ends the
                ' method.
                Transação.Rollback()
                Exit Sub
            End Try
            ' The totals feed the header. With qte 2 at valor 10 with discount 1, plus qte 1 at
            ' valor 5 with discount 0, Total is 25, TotalDesconto is 1 and TotalGeral is 3. The
            ' discount is added once per item and is not multiplied by the quantity.
            TotalDesconto = TotalDesconto + MyDR.Item("desconto")
            TotalGeral = TotalGeral + MyDR.Item("qte")
            Total = Total + MyDR.Item("valor") * MyDR.Item("qte")
            MyUltimoItemLanc = MyUltimoItemLanc + 1
        End While

        'Grava Header do pedido
        Dim HeaderParams As New ArrayList
        ' The header row uses the same order number, with Lançamento 0 and Produto '00000', so it
        ' can be told apart from the item rows.
        MySql = "Insert into Pedidos(número,Lançamento,Produto,Cliente,Vendedor,qte,valor,Desconto,Data,DataDeEntrega,operação,status,hora,nome,transporte,condição,obs,SeuPedido,PerIcms,"
        MySql = MySql & "ValIcms,PerIpi,ValIpi,Comissao,tabela,Representante,ComissRepres,pagto,statuspedido,descrição2,tipopedido,acrescimo,faturar,faturado,faltas,volume,"
        MySql = MySql & "numnota,emissão,orçamento,pesobruto,comanda,flag,cupom,cancelado,CustoPedido,formapagto,alerta,impresso,OrdemDeCompra)"
        MySql = MySql & "Values(" & UltimoPedido1 & ", 0, '00000', ?,"
        HeaderParams.Add(MyCodCliente)
        MySql = MySql & Val(cboxVendedorTB1.SelectedValue) & ",'"

        ' Continuing the example, Total becomes 25 - 1 = 24. For a return, the quantity and the
        ' total are negated, giving -3 and -24, while the discount stays at 1.
        Total = Total - TotalDesconto
        If TipoBcoDados = "SQL" Then
            If cboxOperacaoTB1.Text.ToUpper = "DEVOLUÇÃO" Then
                MySql = MySql & TrocaPontoVirgula(TotalGeral * -1)
                Total = Total * -1
            Else
                MySql = MySql & TrocaPontoVirgula(TotalGeral)
            End If
            MySql = MySql & "','" & TrocaPontoVirgula(Format(Total, "###,##0.00")) & "','" & TrocaPontoVirgula(Format(TotalDesconto, "###,##0.00")) & "','"
            MySql = MySql & ConverteDataSQL(DataPedido.Value) & "',"
        Else
            If cboxOperacaoTB1.Text.ToUpper = "DEVOLUÇÃO" Then
                MySql = MySql & TotalGeral * -1
                Total = Total * -1
            Else
                MySql = MySql & TotalGeral
            End If

            MySql = MySql & "','" & Format(Total, "###,##0.00") & "','" & Format(TotalDesconto, "###,##0.00") & "','"
            MySql = MySql & DataPedido.Value & "',"
        End If

        ' Unlike the items, the header's delivery date depends only on the checkbox.
        If CheckBoxDataEntrega.Checked = False Then
            MySql = MySql & "null,"
        Else
            MySql = MySql & "?,"
            HeaderParams.Add(DataEntrega.Value)
        End If
        MySql = MySql & Val(cboxOperacaoTB1.SelectedValue) & ",'0'"
        'pega data e hora do SO
        MySql = MySql & ",'" & TimeOfDay & "',"
        MySql = MySql & "?," & Val(cboxTransporteTB1.SelectedValue) & "," & Val(cboxCondPagtoTB1.SelectedValue) & ","
        HeaderParams.Add(MyNomeCliente)

        ' The grouped order numbers are appended to the observation box itself, so the change
        ' stays on screen. Orders 10 and 11 add " pedidos agrupados: 10,11,".
        If ListaDePedidosSelecionados.Count > 0 Then 'add obs com os pedidos qe foram agrupados
            Dim str As String
            For Each str In ListaDePedidosSelecionados
                strPedidosAgrupados = strPedidosAgrupados & str & ","
            Next str
            txtObsTB1.Text = txtObsTB1.Text & " pedidos agrupados: " & strPedidosAgrupados
        End If

        If Trim(Trim(txtObsTB1.Text)) = "" Then
            MySql = MySql & "null,"
        Else
            MySql = MySql & "?,"
            HeaderParams.Add(Trim(txtObsTB1.Text))
        End If
        If Trim(txtPedCliTB1.Text) = "" Then
            MySql = MySql + "null,"
        Else
            MySql = MySql & "?,"
            HeaderParams.Add(Trim(txtPedCliTB1.Text))
        End If

        ' These literals fill PerIcms, ValIcms, PerIpi and ValIpi with 0. Commission and tabela
        ' come next.
        MySql = MySql + "0,0,"
        MySql = MySql & "0, 0,?,'" & TabelaPreco1 & "'," & Val(cboxRepresentante.SelectedValue) & ",?,"
        HeaderParams.Add(txtComissaoVendedor.Text)
        HeaderParams.Add(txtComissaoRepresentante.Text)
        ' pagto is null in the header. The status value follows, with "00" when nothing is
        ' selected.
        MySql = MySql & "null,"
        If ComboStatus1.Text = Nothing Then
            MySql = MySql & "'00'"
        Else
            MySql = MySql & "'" & ComboStatus1.SelectedValue & "'"
        End If
        MySql = MySql & ",null"
        If Trim(ComboTipoPedido.Text) = "" Then
            MySql = MySql & ",null,'0'"
        Else
            MySql = MySql & ",'" & ComboTipoPedido.SelectedValue & "','0'"
        End If
        ' The third literal is faltas, taken from TotaldeFaltas rather than from the items.
        MySql = MySql & ",'0','0','" & TotaldeFaltas & "'"
        MySql = MySql & ",? "
        HeaderParams.Add(TxtVolumes.Text)
        MySql = MySql & ",'" & MyNotaFiscal & "' "
        MySql = MySql & ",'" & MyEmissão & "' "
        MySql = MySql & ",'" & MyOrçamento & " '"
        If Trim(TxtPesoBruto.Text) = "" Then TxtPesoBruto.Text = 0
        If TipoBcoDados = "SQL" Then
            MySql = MySql & ",? "
            HeaderParams.Add(TrocaPontoVirgula(TxtPesoBruto.Text))
        Else
            MySql = MySql & ",? "
            HeaderParams.Add(TxtPesoBruto.Text)
        End If
        MySql = MySql & ",'" & NumComanda & "'"

        ' flag, cupom and cancelado get '0'. The ? marks then take CustoPedido and alerta, with
        ' alerta coming from the reminder text on FrmLembrete.
        MySql = MySql & ",'0','0','0',?," & FormaPagto & ",?"
        HeaderParams.Add(TxtCustoPedido.Text)
        HeaderParams.Add(FrmLembrete.txtLembrete.Text.Trim)
        ' impresso is written as 1 or 0 from ws_impresso. The final ? takes the purchase order.
        If ws_impresso Then
            MySql = MySql & ",1,?"
        Else
            MySql = MySql & ",0,?"
        End If
        HeaderParams.Add(TxtOrdemDeCompra.Text.Trim)
        MySql = MySql & ")"
        Try
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.CommandText = MySql
            For Each valor As Object In HeaderParams
                cmd.Parameters.AddWithValue("?", valor)
            Next
            cmd.Transaction = Transação
            cmd.ExecuteNonQuery()
            ' The commit runs only after the header insert succeeds, so items and header are kept
            ' together or not at all.
            Transação.Commit()
        Catch ex As Exception
            MsgBox("Erro Gravando Header do Pedido1. " & Err.Description)
            MeuLog.log(String.Format(Now & " - Erro Gravando Header do Pedido1: " & UltimoPedido1 & " Erro: " & Err.Description & " " & MySql), App_Path() & "LogPedidos.dat")
            ' Rolling back here also removes every item row inserted in the loop.
            Transação.Rollback()
            Exit Sub
        End Try
        MeuLog.log(String.Format(Now & " - Pedido Gravado: " & UltimoPedido1 & " " & MySql), App_Path() & "LogPedidos.dat")
        ' The connection is closed and opened again, so it is left open for later calls.
        Conexao.Close()
        Conexao.Open()
        txtPedNumTB1.Text = UltimoPedido1
        'verifica se é impressao automática
        ws_ordemPedido = " produto,estoque_local "

        ' Printing, the number message and the screen reset all happen only when BotaoA4 is False.
        ' Otherwise the method ends with the number shown in the box.
        If BotaoA4 = False Then
            If ImprimirINI = "S" Then 'Se Imprimir antomaticamente está marcado no ini 
                If Trim(ImprimirA4) <> "" Then 'SE TEM UMA IMPRESSORA MARCADA
                    If ImprimirCopiaINI = "S" Then 'Se Imprimir copia do cupom antomaticamente está marcado no ini
                        ' Two copies are printed with a two-second pause between them. The first
                        ' copy sees ws_ordemPedido as produto,estoque_local and the second as
                        ' estoque_local,produto. Either value of PerguntarImprimirINI leads to the
                        ' same call.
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
                    ' With no A4 printer set, the copies go to the receipt printer, and the
                    ' ordering changes after the first copy as above.
                    If ImprimirCopiaINI = "S" Then 'Se Imprimir copia do cupom antomaticamente está marcado no ini
                        For i As Integer = 1 To 2
                            ImprimindoCupomPedido()
                            ws_ordemPedido = " estoque_local,produto "
                        Next
                    Else
                        If PerguntarImprimirINI = "S" Then
                            ' With asking on and an operation of RETIRADA or RETIRA, the question
                            ' is asked twice, and each Yes prints once. Other operations are asked
                            ' once. ImpressoraGenerica picks the generic print over the receipt.
                            If UCase(cboxOperacaoTB1.Text) = "RETIRADA" Or UCase(cboxOperacaoTB1.Text) = "RETIRA" Then
                                If MsgBox("Deseja Imprimir Pedido/Orçamento?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.Yes Then
                                    If Trim(Fu_le_Meuini("Pedido", "ImpressoraGenerica", 5)) = "S" Then
                                        ImprimindoCupomGenerico()
                                    Else
                                        ImprimindoCupomPedido()
                                    End If
                                End If


                                If MsgBox("Deseja Imprimir Pedido/Orçamento?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.Yes Then
                                    If Trim(Fu_le_Meuini("Pedido", "ImpressoraGenerica", 5)) = "S" Then
                                        ImprimindoCupomGenerico()
                                    Else
                                        ImprimindoCupomPedido()
                                    End If
                                End If
                            Else
                                If MsgBox("Deseja Imprimir Pedido/Orçamento?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.Yes Then
                                    If Trim(Fu_le_Meuini("Pedido", "ImpressoraGenerica", 5)) = "S" Then
                                        ImprimindoCupomGenerico()
                                    Else
                                        ImprimindoCupomPedido()
                                    End If
                                End If
                            End If
                        Else
                            ' With asking off and the generic printer set, ExibirPedidoNaTela set
                            ' to S turns the question into a choice: Yes prints generic and No
                            ' prints receipt. Otherwise the generic print runs without asking.
                            If Trim(Fu_le_Meuini("Pedido", "ImpressoraGenerica", 5)) = "S" Then
                                If Trim(Fu_le_Meuini("Pedido", "ExibirPedidoNaTela", 5)) = "S" Then
                                    If MsgBox("Deseja Imprimir Pedido/Orçamento?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.Yes Then
                                        ImprimindoCupomGenerico()
                                    Else
                                        ImprimindoCupomPedido()
                                    End If
                                Else
                                    ImprimindoCupomGenerico()
                                End If
                            Else
                                ImprimindoCupomPedido()
                            End If

                        End If
                        ws_ordemPedido = " estoque_local,produto "
                    End If
                End If
            End If

            ' A blank ExibirPedidoNaTela setting is written to the ini file as N.
            If ExibirPedidoNaTelaINI = "" Then WritePrivateProfileString("Pedido", "ExibirPedidoNaTela", "N", ArquivoIni)
            If ExibirNúmeroPedidoNaTelaINI = "S" Then MsgBox("Pedido Número: " & UltimoPedido1 & "", MsgBoxStyle.Information, "Garmevio")

            ' LimparTela set to S clears the form and the fields the clearing routine does not
            ' reset. Otherwise the saved number stays in the box.
            If UCase(Fu_le_Meuini("Pedido", "LimparTela", 3)) = "S" Then
                LimparTelaPedidos_TB1()
                txtPedNumTB1.Text = ""
                txtObsTB1.Text = ""
                TxtPesoBruto.Text = ""
                TxtVolumes.Text = ""
                txtPedCliTB1.Text = ""
                ComboFormaPag.SelectedIndex = -1
            Else
                txtPedNumTB1.Text = UltimoPedido1
            End If
            AtualizaTela_TB1()
        End If

    End Sub

#End Region


End Class
