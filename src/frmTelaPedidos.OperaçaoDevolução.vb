Imports System.Math
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO.File
Imports System.IO.StreamWriter
Imports System.Drawing.Printing
Imports System.Linq
Imports System.ComponentModel.ToolboxItemAttribute
Imports System.Windows.Forms.ToolBarButton
Imports System.Windows.Forms.Form
Imports System.Windows.Forms.Control.ControlCollection
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    Sub OperaçaoDevolução()
        Dim Vencimento As String
        Dim TotalQte, TotalDesconto, TotalValor As Double ' variavel para somar total de items no pedido
        Dim DevouRetirou As String


        ' Reserves the next order number by reading PedidoVenda from status, adding one and
        ' writing it back. For example, a stored 150 becomes 151, and 151 numbers this return.
        Sql = "Select PedidoVenda from status"
        cmd = New OleDbCommand(Sql, Conexao)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try
            If MyDR.Read() Then
                UltimoPedido1 = MyDR("PedidoVenda") + 1
                Sql = "update status set PedidoVenda = " & UltimoPedido1
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.ExecuteNonQuery()
            End If
        Catch erro As Exception
            MsgBox("Erro: " & erro.Message, MsgBoxStyle.Information)
            Exit Sub
        End Try

        ' Only the summary row below reads ComissaoVendedor and ComissaRepresetante. The item rows
        ' take the commission text boxes directly. When a box is not empty, its variable keeps
        ' whatever value it already held.
        If txtComissaoVendedor.Text = "" Then
            ComissaoVendedor = "0"
        End If

        If txtComissaoRepresentante.Text = "" Then
            ComissaRepresetante = "0"
        End If

        ' The text "Null" is concatenated into the insert statements, so it becomes an SQL null
        ' for Representante.
        If cboxRepresentante.Text = "" Then
            CodigoDoRepresetante = "Null"
        Else
            Sql = "Select código from vendedores where nome = ?"
            Try
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", cboxRepresentante.Text)
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read() Then
                    CodigoDoRepresetante = MyDR("código")
                End If

            Catch erro As Exception
                MsgBox("Erro: " & erro.Message, MsgBoxStyle.Information)
            End Try
        End If

        ' An empty box gives code 0. When the name matches no row, CodigoTransportadoraTB1 keeps
        ' its previous value. The payment-condition and seller lookups below follow the same rule.
        If cboxTransporteTB1.Text <> "" Then
            Sql = "Select código from transportadora where empresa = ?"
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", cboxTransporteTB1.Text)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read() Then
                CodigoTransportadoraTB1 = MyDR("código")
            End If
        Else
            CodigoTransportadoraTB1 = 0
        End If

        If cboxCondPagtoTB1.Text <> "" Then
            Sql = "Select código from condições where descrição = ?"
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", cboxCondPagtoTB1.Text)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read() Then
                CondigoCondicaoPagtoTB1 = MyDR("código")
            End If
        Else
            CondigoCondicaoPagtoTB1 = 0
        End If

        Sql = "Select código from vendedores where nome = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", cboxVendedorTB1.Text)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read() Then
            CodigoVendedorTB1 = MyDR("código")
        End If

        ' Reads the items of the order being edited from the order work file, not from the main
        ' database.
        Sql = "Select * from Pedido1"
        cmd = New OleDbCommand(Sql, ConexaoWped)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        ' Vencimento is never assigned before this test, so it is Nothing. VB compares Nothing
        ' equal to "", so DataDeEntrega is written as the SQL literal Null.
        If Vencimento = "  /  /" Or Vencimento = "" Then
            Vencimento = "Null"
        Else
            Vencimento = Vencimento
        End If

        ' A number already typed in the order field replaces the number just reserved. The counter
        ' in status stays advanced either way.
        If txtPedNumTB1.Text <> "" Then
            UltimoPedido1 = txtPedNumTB1.Text
        End If

        Dim Cliente, NomeCli As String, Linha As Decimal ' função receber o codigo e nome do cliente 
        Cliente = txtCodClienteTB1.Text
        NomeCli = txtNomeCliTB1.Text
        Linha = 1 ' contador de linha para numerar itens do pedido


        ' The default consumer is never asked, so DevouRetirou stays Nothing and the stock step
        ' takes the non-retira branch. For other customers, Cancel leaves before any row is
        ' inserted.
        If txtNomeCliTB1.Text = "Consumidor" Then
        Else
            Dim Result As Integer
            Result = MessageBox.Show("Esse Pedido É Devolução De Retira?", "ATENÇÃO!", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            If Result = DialogResult.Yes Then
                DevouRetirou = "Sim"
            ElseIf Result = DialogResult.No Then
                DevouRetirou = "Nao"
            ElseIf Result = DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' Each item row in Pedido1 becomes one Pedidos row. Lançamento numbers these rows 1, 2, 3…
        ' in read order.
        Do While MyDR.Read()
            MySql = "Insert into Pedidos(número,Lançamento,Produto,Cliente,Vendedor,qte,valor,Desconto,Custo,Data,pagto,operação,status,"
            MySql += "Hora, nome, transporte, condição, obs, SeuPedido, PerIcms, ValIcms,PerIpi,ValIpi,DataDeEntrega,Comissao,tabela,Representante,ComissRepres)"
            ' The quantity is written with a leading minus, so a returned item is stored as a
            ' negative movement. The operação column is fixed to '2' further on.
            MySql = MySql & " Values(?, " & Linha & ", ?, ?, " & CodigoVendedorTB1 & ", -" & MyDR("qte") & "," ' no comando insert separamos os dados por virgula
            ' A null Custo is written as 0. Values are formatted as text with two decimals.
            MySql = MySql & "'" & VB6.Format(MyDR("valor"), "###,##0.00") & "','" & VB6.Format(MyDR("Desconto"), "###,##0.00") & "','" & VB6.Format(If(IsDBNull(MyDR("Custo")), 0, MyDR("Custo")), "###,##0.00") & "" ' valor,Desconto,Custo    o valor desconto inserimos em forma de reais e centavos, apos o desconto percentual ser calculado
            ' Jet date literals need the #MM/dd/yyyy# form whatever the culture. A null pagto is
            ' written as SQL null.
            MySql = MySql & "',#" & Format$(Today, "MM/dd/yyyy") & "#," & If(IsDBNull(MyDR("pagto")), "null", MyDR("pagto")) & ", '2',?,'" & TimeOfDay & "',?," & CodigoTransportadoraTB1 & "" ' data,pagto,operação,status,Hora, nome, transporte,
            MySql = MySql & "," & CondigoCondicaoPagtoTB1 & ",?,?,'" & MyDR("PerIcms") & "', '" & VB6.Format(MyDR("ValIcms"), "###,##0.00") & "'," ' condição, obs, SeuPedido,PerIcms, ValIcms,
            MySql = MySql & "'" & MyDR("PerIpi") & "','" & VB6.Format(MyDR("ValIpi"), "###,##0.00") & "', " & Vencimento & ",?,?" 'Ippi,ValIppi,DataDeEntrega,Comissao,tabela
            MySql = MySql & "," & CodigoDoRepresetante & ",?)" 'Representante,ComissRepres
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.CommandText = MySql
            ' OleDb binds parameters by position, not by name. These ten values must follow the
            ' order of the ? marks: número, Produto, Cliente, status, nome, obs, SeuPedido,
            ' Comissao, tabela, ComissRepres.
            cmd.Parameters.AddWithValue("?", UltimoPedido1)
            cmd.Parameters.AddWithValue("?", Trim(MyDR("Produto")))
            cmd.Parameters.AddWithValue("?", Cliente)
            cmd.Parameters.AddWithValue("?", MyDR("Status").ToString())
            cmd.Parameters.AddWithValue("?", NomeCli)
            cmd.Parameters.AddWithValue("?", txtObsTB1.Text)
            cmd.Parameters.AddWithValue("?", txtPedCliTB1.Text)
            cmd.Parameters.AddWithValue("?", txtComissaoVendedor.Text)
            cmd.Parameters.AddWithValue("?", MyDR("Tabela").ToString())
            cmd.Parameters.AddWithValue("?", txtComissaoRepresentante.Text)
            cmd.ExecuteNonQuery()

            ' Keeps running totals for the summary row. For example, items 2×10.00 with discount
            ' 1.00 and 1×5.00 with none give TotalQte 3, TotalValor 25 and TotalDesconto 1.
            TotalDesconto = TotalDesconto + MyDR("desconto") ' calculo total do desconto
            TotalQte = TotalQte + MyDR("qte") ' Calculo total da soma dos itens
            TotalValor = TotalValor + (MyDR("valor") * MyDR("qte")) ' Calculo total de valor todos os itens
            Linha = Linha + 1 ' contatar o numero de linhas para numerar os itens na nota 

        Loop ' fecha o comendo acima para jogar em banco de dados
        ' Opens a new reader on Pedido1 so the first item can supply pagto, Status and Tabela to
        ' the summary row.
        Sql = "Select * from Pedido1"
        cmd = New OleDbCommand(Sql, ConexaoWped)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read Then

            MySql = "Insert into Pedidos(número,Lançamento,Produto,Cliente,Vendedor,qte,valor,Desconto,Data,pagto,operação,status,hora,nome,transporte,condição,obs,SeuPedido"
            MySql = MySql & ",PerIcms,ValIcms,PerIpi,ValIpi,DataDeEntrega,Comissao,tabela,Representante,ComissRepres)"
            ' The summary row uses Lançamento and Produto 00000. It stores the negated quantity
            ' total and the net value negated. With the totals above, these are -3 and -(25 − 1) =
            ' -24.00, with discount 1.00.
            MySql = MySql & "Values(?, 00000, 00000, ?," & CodigoVendedorTB1 & ",-" & TotalQte & ",'-" & VB6.Format(TotalValor - TotalDesconto, "###,##0.00") & "'"
            MySql = MySql & ",'" & VB6.Format(TotalDesconto, "###,##0.00") & "',#" & Format$(Today, "MM/dd/yyyy") & "#," & If(IsDBNull(MyDR("pagto")), "null", MyDR("pagto")) & ", '2',?,'" & TimeOfDay & "',?"
            MySql = MySql & "," & CodigoTransportadoraTB1 & "," & CondigoCondicaoPagtoTB1 & ",?,?, 0, 0,0,0," & Vencimento ' transporte,condição,obs, SeuPedido
            MySql = MySql & ",?,?," & CodigoDoRepresetante & ",?)"  ' comissão, tabela, 
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.CommandText = MySql
            ' This has nine positional parameters, one fewer than the item insert, because Produto
            ' is a literal here.
            cmd.Parameters.AddWithValue("?", UltimoPedido1)
            cmd.Parameters.AddWithValue("?", Cliente)
            cmd.Parameters.AddWithValue("?", MyDR("Status").ToString())
            cmd.Parameters.AddWithValue("?", NomeCli)
            cmd.Parameters.AddWithValue("?", txtObsTB1.Text)
            cmd.Parameters.AddWithValue("?", txtPedCliTB1.Text)
            cmd.Parameters.AddWithValue("?", ComissaoVendedor)
            cmd.Parameters.AddWithValue("?", MyDR("Tabela").ToString())
            cmd.Parameters.AddWithValue("?", ComissaRepresetante)
            cmd.ExecuteNonQuery()
        End If

        ' A return of a retira always records the stock movement and the retira. Otherwise stock
        ' is lowered only when BaixarEstoqueCaixa and BaixarEstoqueNF both read "N" and
        ' BaixarEstoquePedidoINI is "S".
        If DevouRetirou = "Sim" Then
            GravarMovimentoBaixarEstoque()
            GravandoRetira()
        Else
            VerificarIni = Fu_le_Meuini("Sistema", "BaixarEstoqueCaixa", 3)
            If VerificarIni = "N" Then
                VerificarIni = Fu_le_Meuini("Sistema", "BaixarEstoqueNF", 3)
                If VerificarIni = "N" Then
                    If BaixarEstoquePedidoINI = "S" Then
                        GravarMovimentoBaixarEstoque()
                    End If
                End If
            End If
        End If


        ' With copies enabled, the print step runs twice. When PerguntarImprimirINI is "S", each
        ' pass asks separately before printing.
        If ImprimirINI = "S" Then
            If ImprimirCopiaINI = "S" Then
                For i As Integer = 1 To 2
                    If PerguntarImprimirINI = "S" Then
                        If MsgBox("Deseja Imprimir Pedido/Orçamento?", vbYesNo, "Garmevio") = MsgBoxResult.Yes Then
                            ImprimindoCupomPedido()
                        End If
                    Else
                        ImprimindoCupomPedido()
                    End If
                Next
            Else
                If PerguntarImprimirINI = "S" Then
                    If MsgBox("Deseja Imprimir Pedido/Orçamento?", vbYesNo, "Garmevio") = MsgBoxResult.Yes Then
                        ImprimindoCupomPedido()
                    End If
                Else
                    ImprimindoCupomPedido()
                End If
            End If
        End If

        If ExibirPedidoNaTelaINI = "S" Then
            MsgBox("Devolução Número: " & UltimoPedido1, MsgBoxStyle.Information, "Garmevio")
        End If

        ' Clears the order screen and refreshes it once the return rows are saved.
        LimparTelaPedidos_TB1()

        AtualizaTela_TB1()

    End Sub

End Class
