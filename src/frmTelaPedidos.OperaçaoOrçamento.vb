' Saves the quote on the order screen: it picks a number, copies every row of the Pedido1 work
' table into orça_itens, then inserts one header row into orçamentos. The new number is one past
' the highest in orçamentos, or the number already in the number box. Item and header writes share
' one transaction on Conexao, while Pedido1 is read through ConexaoWped outside it. SQL is built
' in two dialects chosen by TipoBcoDados: one for "SQL", the other in Access/Jet syntax (delete *,
' #date# literals). After the commit, INI flags decide whether to show the number, how to print
' and whether to clear the screen, and the screen is refreshed last.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    Public Sub OperaçaoOrçamento()
        Dim ws_Status As String
        ' A zero or blank number means a new quote. Any other number replaces that quote: its
        ' items and header are deleted and rewritten under the same number, in one transaction
        ' with the inserts, so a failed insert leaves the quote as it was.
        Dim Transação = Conexao.BeginTransaction()
        ' Val returns 0 for blank or non-numeric text, so an empty box also takes the new-number
        ' path.
        If Val(txtPedNumTB1.Text) = 0 Then
            Sql = "Select max(número) as Número from orçamentos"
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Transaction = Transação
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Try
                If MyDR.Read = True Then
                    If IsDBNull(MyDR.Item("número")) Then
                        ' An empty orçamentos table makes max() return NULL, so numbering starts
                        ' at 3; otherwise, for example, a highest number of 57 gives 58.
                        UltimoOrçamento1 = 3
                    Else
                        UltimoOrçamento1 = MyDR.Item("número") + 1
                    End If
                End If
            Catch ex As Exception
                MsgBox("Erro: " & ex.Message, MsgBoxStyle.Information)
            End Try
        Else
            UltimoOrçamento1 = Val(txtPedNumTB1.Text)
            If TipoBcoDados = "SQL" Then
                ' Items go before the header, both under the same number that is rewritten below.
                ' SQL Server rejects "delete *", which Access/Jet needs.
                Sql = "delete  from orça_itens where número=" & Val(txtPedNumTB1.Text)
            Else
                Sql = "delete * from orça_itens where número=" & Val(txtPedNumTB1.Text)
            End If
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.CommandText = Sql
            cmd.Transaction = Transação
            cmd.ExecuteNonQuery() 'Apagando os Itens do Orçamento/Pedido
            If TipoBcoDados = "SQL" Then
                Sql = "delete  from orçamentos where número=" & Val(txtPedNumTB1.Text)
            Else
                Sql = "delete * from orçamentos where número=" & Val(txtPedNumTB1.Text)
            End If
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.CommandText = Sql
            cmd.Transaction = Transação
            cmd.ExecuteNonQuery() 'Apagando o Header do Orçamento/Pedido
        End If
        ' Writing the number back means a second save of the same screen takes the
        ' delete-and-rewrite path instead of creating another quote.
        txtPedNumTB1.Text = UltimoOrçamento1
        ' Pedido1 is read in lançamento order from the separate ConexaoWped connection and is not
        ' part of the transaction.
        Sql = "Select * from Pedido1 order by lançamento "
        cmd = New OleDbCommand(Sql, ConexaoWped)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        While MyDR.Read = True
            ' "  /  /" is the masked text of an empty date field; in that case
            ' DataEntregaOrçamento holds a quoted blank literal.
            If DataEntrega.Text = "  /  /" Then
                DataEntregaOrçamento = "' '"
            Else
                DataEntregaOrçamento = DataEntrega.Text
            End If
            ' Ajuste para SQL//MDB
            Dim ws_Qte As String
            Dim ws_Valor As String
            Dim ws_Descto As String
            ' For "SQL", decimal commas become dots, so a qte of "1,5" is sent as "1.5". The other
            ' branch keeps qte and discount as text and formats Valor with the current culture's
            ' separators and two decimals.
            If TipoBcoDados = "SQL" Then
                ws_Qte = Replace(MyDR.Item("qte"), ",", ".")
                ws_Valor = Replace(MyDR.Item("Valor"), ",", ".")
                ws_Descto = Replace(MyDR.Item("Desconto"), ",", ".")
            Else
                ws_Qte = MyDR.Item("qte") & ""
                ws_Valor = Format$(MyDR.Item("Valor"), "###,##0.00")
                ws_Descto = MyDR.Item("Desconto") & ""
            End If
            MySql = "insert into orça_itens(Número, Produto, descricao, qte, valor, descto, pedido, dataentrega, original,lançamento) "
            ' Only the quote number is concatenated. The ? markers are positional in OleDb, so the
            ' AddWithValue calls below must stay in column order. The pedido column always gets a
            ' literal blank.
            MySql = MySql & "Values(" & UltimoOrçamento1 & ", ?, ?, ?, ?, ?, ' ', ?, ?, ?)"
            Try
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.CommandText = MySql
                cmd.Parameters.AddWithValue("?", MyDR.Item("Produto") & "")
                cmd.Parameters.AddWithValue("?", MyDR.Item("Descrição") & "")
                cmd.Parameters.AddWithValue("?", ws_Qte)
                cmd.Parameters.AddWithValue("?", ws_Valor)
                cmd.Parameters.AddWithValue("?", ws_Descto)
                ' The item delivery date comes from the picker even when CheckBoxDataEntrega is
                ' unchecked, unlike the header's Prazo.
                cmd.Parameters.AddWithValue("?", CStr(DataEntrega.Value))
                ' ws_Valor is bound twice, once for valor and again for the original column.
                cmd.Parameters.AddWithValue("?", ws_Valor)
                cmd.Parameters.AddWithValue("?", MyDR.Item("lançamento"))
                cmd.Transaction = Transação
                cmd.ExecuteNonQuery() 'Gravando o Item
            Catch ex As Exception
                MsgBox("Erro Durante Gravação do Item do Orçamento: " & Err.Description & " - " & MySql, vbOKOnly)
                Transação.Rollback()
                Exit Sub
            End Try
            ' These header values are set again on every item row, so ws_Tabela ends up holding
            ' the tabela of the last row read.
            NúmeroOrça = UltimoOrçamento1
            ClienteOrça = txtCodClienteTB1.Text
            VendedorOrça = cboxVendedorTB1.Text
            ws_Tabela = Val(MyDR.Item("tabela"))
        End While
        ' The radio buttons map to status codes 0, 1, 2 and 4; code 3 is never produced here.
        If radioEm_Aberto_TB1.Checked Then
            ws_Status = 0
        ElseIf radioAprovado_TB1.Checked Then
            ws_Status = 1
        ElseIf radioAtualizado_TB1.Checked Then
            ws_Status = 2
        ElseIf radioNão_Aprovado_TB1.Checked Then
            ws_Status = 4
        End If
        If cboxCondPagtoTB1.Text = "" Then
        Else
        End If
        If cboxTransporteTB1.Text = "" Then
        Else
        End If
        dataOrça = Today
        If txtObsTB1.Text = "" Then
        Else
        End If
        If TipoBcoDados = "SQL" Then
            MySql = "insert into orçamentos(Número, data, cliente, obs,vendedor, Prazo, condições, Anotação1, Label14,label15,label22,anotação2,anotação3)"
            ' Positional columns: obs and vendedor are parameters; Prazo is the delivery date or
            ' today; condições, Anotação1, Label14 and label15 take payment condition, transport,
            ' status and tabela. The last three ? fill label22, anotação2 and anotação3.
            MySql = MySql & " Values(" & NúmeroOrça & ",'" & ConverteDataSQL(DataPedido.Value.ToShortDateString) & "'," & Val(ClienteOrça) & _
                    ", ?, ?,'"
            If CheckBoxDataEntrega.Checked Then
                MySql = MySql & ConverteDataSQL(DataEntrega.Value.ToShortDateString)
            Else
                MySql = MySql & ConverteDataSQL(Today.ToShortDateString)
            End If
            ' In this branch transport, status and tabela are sent as quoted strings. The Access
            ' branch below sends them as bare numbers.
            MySql = MySql & "', " & Val(cboxCondPagtoTB1.SelectedValue) & "," &
                            "'" & Val(cboxTransporteTB1.SelectedValue) & "','" & ws_Status & "','" & ws_Tabela & "', ?, ?, ?)"
        Else
            MySql = "insert into orçamentos(Número, data, cliente, obs,vendedor, Prazo, condições, Anotação1, Label14,label15,label22,anotação2,anotação3)"
            ' Access needs dates as #MM/dd/yyyy# literals whatever the machine's regional format
            ' is.
            MySql = MySql & " Values(" & NúmeroOrça & ",#" & Format$(DataPedido.Value, "MM/dd/yyyy") & "#," & Val(ClienteOrça) & _
                    ", ?, ?,#"
            If CheckBoxDataEntrega.Checked Then
                MySql = MySql & Format$(DataEntrega.Value, "MM/dd/yyyy")
            Else
                MySql = MySql & Format$(Today, "MM/dd/yyyy")
            End If
            MySql = MySql & "#, " & Val(cboxCondPagtoTB1.SelectedValue) & ", " & Val(cboxTransporteTB1.SelectedValue) & ", " & Val(ws_Status) & "," & ws_Tabela & ", ?, ?, ?)"
        End If
        Try
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.CommandText = MySql
            ' A trailing space is appended to the text parameters, so a blank field is stored as
            ' one space rather than an empty string.
            cmd.Parameters.AddWithValue("?", Trim(txtObsTB1.Text) & " ")
            cmd.Parameters.AddWithValue("?", cboxVendedorTB1.Text)
            cmd.Parameters.AddWithValue("?", ComboTipoPedido.SelectedValue & " ")
            cmd.Parameters.AddWithValue("?", Trim(ComboStatus1.SelectedValue) & " ")
            cmd.Parameters.AddWithValue("?", txtPedCliTB1.Text & " ")
            cmd.Transaction = Transação
            cmd.ExecuteNonQuery() 'Gravando o Header do orçamento
            ' The commit happens only here, after the header insert succeeds, so items and header
            ' are saved together.
            Transação.Commit()
            If ExibirNúmeroPedidoNaTelaINI = "S" Then
                MsgBox("Orçamento N° " & NúmeroOrça & "", MsgBoxStyle.Information, "Orçamento")
            End If
        Catch ex As Exception
            MsgBox("Erro na geração do Header do orçamento. " & Err.Description, vbCritical)
            ' A failed header insert takes back the items written (and the deletion of the quote
            ' saved before) and skips printing and clearing.
            Transação.Rollback()
            Exit Sub
        End Try
        Conexao.Close()
        ' Printing runs only when ImprimirINI is "S". A non-blank ImprimirA4 selects the A4
        ' layout, otherwise a roll ("Bobina") receipt.
        If ImprimirINI = "S" Then
            If ImprimirA4.Trim <> "" Then
                If ImprimirCopiaINI = "S" Then
                    ' With copies enabled, each of the two A4 passes asks separately when
                    ' PerguntarImprimirINI is "S".
                    For I As Integer = 1 To 2
                        If PerguntarImprimirINI = "S" Then
                            If MsgBox("Deseja Imprimir Pedido/Orçamento?", vbYesNo, "Garmevio") = vbYes Then
                                ImprimindoOrçamentoA4()
                            End If
                        Else
                            ImprimindoOrçamentoA4()
                        End If
                    Next
                Else
                    If PerguntarImprimirINI = "S" Then
                        If MsgBox("Deseja Imprimir Pedido/Orçamento?", vbYesNo, "Garmevio") = vbYes Then
                            ImprimindoOrçamentoA4()
                        End If
                    Else
                        ImprimindoOrçamentoA4()
                    End If
                End If
            Else
                If ImprimirCopiaINI = "S" Then 'Impressão Bobina
                    ' Roll copies print the order receipt twice without asking and without
                    ' checking the generic-printer setting.
                    For I As Integer = 1 To 2
                        ImprimindoCupomPedido()
                    Next
                Else
                    If PerguntarImprimirINI = "S" Then 'Impressão Bobina
                        If Trim(Fu_le_Meuini("Pedido", "ImpressoraGenerica", 5)) = "S" Then
                            If Trim(Fu_le_Meuini("Pedido", "ExibirPedidoNaTela", 5)) = "S" Then

                                ' "No" still prints, just the order receipt instead of the generic
                                ' one.
                                If MsgBox("Deseja Imprimir Pedido/Orçamento?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Garmevio") = vbYes Then 'Impressão Bobina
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
                    Else
                        If Trim(Fu_le_Meuini("Pedido", "ImpressoraGenerica", 5)) = "S" Then
                            ImprimindoCupomGenerico()
                        Else
                            ImprimindoCupomPedido()
                        End If
                    End If
                End If
            End If
        End If
        ' UCase lets "s" count as well as "S". When the flag is off, the screen keeps the saved
        ' quote and its number.
        If UCase(Fu_le_Meuini("Pedido", "LimparTelaOrcamento", 3)) = "S" Then
            LimparTelaPedidos_TB1()
            txtPedNumTB1.Text = ""
            txtObsTB1.Text = ""
            TxtPesoBruto.Text = ""
            TxtVolumes.Text = ""
            txtPedCliTB1.Text = ""
            ComboFormaPag.SelectedIndex = -1
        End If
        Conexao.Close()
        ' The refresh runs whether or not the screen was cleared.
        AtualizaTela_TB1()
    End Sub

End Class
