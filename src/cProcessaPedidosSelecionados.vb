Imports System.Data
Imports System.Data.OleDb

Public Class cProcessaPedidosSelecionados

    ''' <summary>
    ''' Highest order number in the list given to AgrupaPedido. It starts at 0 and is only ever
    ''' raised, never reset, so a reused instance keeps the maximum from an earlier call.
    ''' </summary>
    Dim maiorNumPed As Decimal = 0
    ''' <summary>
    ''' Set by any failed fetch or insert in BuscaProdutos and never cleared. Once true, it stops
    ''' AgrupaPedido from deleting the source orders.
    ''' </summary>
    Dim wErro As Boolean = False
    ''' <summary>
    ''' Running lançamento counter for the copied item lines. It is reset to 0 only after the status
    ''' counter update succeeds.
    ''' </summary>
    Dim MaxLan As Integer
    ''' <summary>
    ''' Sum of qte * valor over every copied item; written to the header row.
    ''' </summary>
    Dim ValorPedido As Decimal
    ''' <summary>
    ''' Sum of qte over every copied item; written to the header row.
    ''' </summary>
    Dim QteTotal As Decimal

    ''' <summary>
    ''' Supplies the item rows of each source order through ConsultarItensdoPedidolançamento.
    ''' </summary>
    Dim oListaPedidos As New Pedidos.BLL.Pedidos
    Dim ListaPedidos As New List(Of Model.Pedidos)
    Dim numPedido As New List(Of String)
    Dim numProds As New List(Of String)
    Dim qteProds As New List(Of String)
    Dim valorProds As New List(Of String)
    Dim descontoProds As New List(Of String)
    Dim acresProds As New List(Of String)
    Dim custoProds As New List(Of String)

    ''' <summary>
    ''' Returns the grouped order number held in UltimoPedido1 after BuscaProdutos has created it.
    ''' </summary>
    Public Function AgrupaPedido(ByVal peds As List(Of String)) As String


        ' Each string is converted to Decimal, so the comparison is numeric: {"99","100","25"}
        ' gives 100, not "99". A non-numeric entry raises InvalidCastException here.
        For Each i As Decimal In peds
            If i > maiorNumPed Then
                maiorNumPed = i
            End If
        Next

        If Conexao.State = Data.ConnectionState.Closed Then Conexao.Open()

        BuscaProdutos(peds, maiorNumPed)
        Dim SN As String
        ' The setting is trimmed and upper-cased, so " s" also enables deletion.
        SN = Fu_le_Meuini("Pedido", "ExcluirPedidosAgrupados", 3).Trim.ToUpper
        If SN = "S" Then
            If wErro = True Then
                'ate agora não há ação necessária para caso nao exclua
            Else
                ' Deletion runs only when every copy and the header insert raised no error, so the
                ' source orders survive any partial merge.
                DeletaPedidosMenores(peds, maiorNumPed)
            End If
        End If

        ' Closing here ends the connection opened at the start or reopened inside BuscaProdutos.
        If Conexao.State = Data.ConnectionState.Open Then Conexao.Close()
        Return UltimoPedido1

    End Function

    ''' <summary>
    ''' Allocates the new order number, copies the lines, inserts the header and then updates it
    ''' with totals. The header data comes from maiorNumPed, the field set by AgrupaPedido.
    ''' </summary>
    Public Sub BuscaProdutos(ByVal ped As List(Of String), ByVal maiorPed As Decimal)

        If Conexao.State = Data.ConnectionState.Closed Then Conexao.Open()
        ' The status table holds the last used order number. The new number is that value plus one
        ' and is written back, e.g. PedidoVenda 480 gives UltimoPedido1 481 and status becomes
        ' 481.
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

                    MaxLan = 0
                Catch ex As Exception
                    MsgBox("Erro Atualizando Último Pedido em Status. " & Err.Description, MsgBoxStyle.Critical)
                End Try
            Else
                ' No status row: UltimoPedido1 keeps whatever value it had before, and the copy
                ' below still runs with it.
                MsgBox("Erro Verificando Último Pedido em Status. " & Err.Description, MsgBoxStyle.Critical)
                MeuLog.log(String.Format(Now & " - " & "Erro Verificando Último Pedido em Status. : " & Err.Description), App_Path() & "LogPedidos.dat")
            End If
        Catch ex As Exception
            MsgBox("Erro Verificando Último Pedido em Status: " & ex.Message, MsgBoxStyle.Information)
            MeuLog.log(String.Format(Now & " - " & "Erro Verificando Último Pedido em Status. : " & Err.Description), App_Path() & "LogPedidos.dat")

        End Try
        ' Logged whatever the outcome above. Sql here is the counter update, or the select if no
        ' row was read.
        MeuLog.log(String.Format(Now & " - " & "Pedido Gerado no agrupamento(Status): " & UltimoPedido1 & " " & Sql), App_Path() & "LogPedidos.dat")

        ValorPedido = 0
        QteTotal = 0
        For Each i As Decimal In ped

            ' Every item row of source order i is fetched; Nothing means the fetch failed.
            ListaPedidos = oListaPedidos.ConsultarItensdoPedidolançamento(i)

            If ListaPedidos Is Nothing Then
                MsgBox("Erro inserindo itens do pedido: " & i & " no agrupamento.", MsgBoxStyle.Critical)
                wErro = True
                ' Leaves before the header is written; lines already inserted for earlier orders
                ' stay under UltimoPedido1.
                Exit Sub
            End If

            If Conexao.State = Data.ConnectionState.Closed Then Conexao.Open()

            For k As Integer = 0 To ListaPedidos.Count - 1

                ' MaxLan keeps counting across source orders, so lines are numbered consecutively:
                ' order A with 2 items gives 1 and 2, then order B with 3 items gives 3, 4 and 5.
                MaxLan += 1
                Try
                    ' On the SQL branch numeric values have commas replaced by dots, e.g. 12,5
                    ' becomes 12.5. The other branch writes them in the current culture's format.
                    If TipoBcoDados = "SQL" Then
                        Sql = "INSERT INTO Pedidos(número,lançamento,produto,referência,cliente,vendedor,qte,valor,desconto,acrescimo, "
                        Sql = Sql & " custo, Data, Pagto, Operação, status, hora, nome, Transporte,Condição,obs,SeuPedido,flag,cupom, "
                        Sql = Sql & " PerIcms, ValIcms, PerIpi, ValIpi,  comissao, tabela,Representante, ComissRepres, TipoPedido, "
                        Sql = Sql & " StatusPedido, NumNota, Volume,Descrição,Descrição2,Chave,Motivo,cancelado)"
                        ' The four ? placeholders take, in order, nome, obs, Descrição and
                        ' Descrição2; constant columns such as acrescimo, cupom and cancelado are
                        ' written as '0' or ' '.
                        Sql = Sql & " values(" & UltimoPedido1 & "," & MaxLan & ",'" & ListaPedidos(k).produto & "',' '," _
                                    & ListaPedidos(k).cliente & "," & ListaPedidos(k).vendedor & ",'" _
                                    & ListaPedidos(k).qte.ToString.Replace(",", ".") & "','" & ListaPedidos(k).valor.ToString.Replace(",", ".") & "','" & ListaPedidos(k).desconto.ToString.Replace(",", ".") & "','0','" & ListaPedidos(k).custo.ToString.Replace(",", ".") & "','" & ListaPedidos(k).data & "',"
                        Sql = Sql & ListaPedidos(k).Pagto & ",'" & ListaPedidos(k).Operação & "','" & ListaPedidos(k).status & "','" & ListaPedidos(k).hora & "',?,"
                        Sql = Sql & ListaPedidos(k).Transporte & "," & ListaPedidos(k).Condição & ",?,' ','" & ListaPedidos(k).flag & "','0','"
                        Sql = Sql & ListaPedidos(k).PerIcms.ToString.Replace(",", ".") & "','" & ListaPedidos(k).ValIcms.ToString.Replace(",", ".") & "','" & ListaPedidos(k).PerIpi.ToString.Replace(",", ".") & "','" & ListaPedidos(k).ValIpi.ToString.Replace(",", ".") & "','0','"
                        Sql = Sql & ListaPedidos(k).tabela & "','" & ListaPedidos(k).Representante & "','"
                        Sql = Sql & 0 & "','" & ListaPedidos(k).TipoPedido & "','" & ListaPedidos(k).StatusPedido & "','" & ListaPedidos(k).NumNota & "','"
                        Sql = Sql & ListaPedidos(k).Volume & "',?,?,' ',' '"
                        Sql = Sql & ",'0')"
                    Else
                        Sql = "INSERT INTO Pedidos(número,lançamento,produto,referência,cliente,vendedor,qte,valor,desconto,acrescimo, "
                        Sql = Sql & " custo, Data, Pagto, Operação, status, hora, nome, Transporte,Condição,obs,SeuPedido,flag,cupom, "
                        Sql = Sql & " PerIcms, ValIcms, PerIpi, ValIpi,  comissao, tabela,Representante, ComissRepres, TipoPedido, "
                        Sql = Sql & " StatusPedido, NumNota, Volume,Descrição,Descrição2,Chave,Motivo,cancelado)"
                        Sql = Sql & " values(" & UltimoPedido1 & "," & MaxLan & ",'" & ListaPedidos(k).produto & "',' '," _
                                    & ListaPedidos(k).cliente & "," & ListaPedidos(k).vendedor & ",'" _
                                    & ListaPedidos(k).qte & "','" & ListaPedidos(k).valor & "','" & ListaPedidos(k).desconto & "','0','" & ListaPedidos(k).custo & "','" & ListaPedidos(k).data & "',"
                        Sql = Sql & ListaPedidos(k).Pagto & ",'" & ListaPedidos(k).Operação & "','" & ListaPedidos(k).status & "','" & ListaPedidos(k).hora & "',?,"
                        Sql = Sql & ListaPedidos(k).Transporte & "," & ListaPedidos(k).Condição & ",?,' ','" & ListaPedidos(k).flag & "','0','"
                        Sql = Sql & ListaPedidos(k).PerIcms & "','" & ListaPedidos(k).ValIcms & "','" & ListaPedidos(k).PerIpi & "','" & ListaPedidos(k).ValIpi & "','0','"
                        Sql = Sql & ListaPedidos(k).tabela & "','" & ListaPedidos(k).Representante & "','"
                        Sql = Sql & 0 & "','" & ListaPedidos(k).TipoPedido & "','" & ListaPedidos(k).StatusPedido & "','" & ListaPedidos(k).NumNota & "','"
                        Sql = Sql & ListaPedidos(k).Volume & "',?,?,' ',' '"
                        Sql = Sql & ",'0')"
                    End If

                    cmd = New OleDbCommand(Sql, Conexao)
                    ' OleDb binds ? placeholders by position, so AdicionaTextos must add its
                    ' parameters in the same order as the placeholders appear in the SQL text.
                    AdicionaTextos(cmd, ListaPedidos(k))
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro na inserção dos novos produtos - Agrupamento de Pedidos SAT. " & ex.Message, MsgBoxStyle.Critical)
                    wErro = True
                End Try


                ' Runs outside the Try, so each fetched item counts toward the totals whatever the
                ' insert outcome. Items (qte 2, valor 10.5) and (qte 1, valor 4) give ValorPedido
                ' 25 and QteTotal 3.
                ValorPedido += ListaPedidos(k).qte * ListaPedidos(k).valor
                QteTotal += ListaPedidos(k).qte
            Next
        Next
        ' The connection is closed and immediately reopened before the header step.
        Conexao.Close()
        If Conexao.State = Data.ConnectionState.Closed Then Conexao.Open()

        ' The header copies customer, seller, payment, taxes and the remaining fields from the
        ' first item of the highest-numbered source order.
        ListaPedidos = oListaPedidos.ConsultarItensdoPedidolançamento(maiorNumPed)

        If ListaPedidos Is Nothing Then
            MsgBox("Erro verificando número do pedido no agrupamento (totalizando): " & maiorNumPed, MsgBoxStyle.Critical)
            wErro = True
            ' Exits with no header row; the copied lines remain under UltimoPedido1.
            Exit Sub
        End If
        ' The header uses lançamento 0 and QteTotal and ValorPedido in place of a single item's
        ' qte and valor, with the same comma-to-dot rule as the item lines.
        If TipoBcoDados = "SQL" Then
            Sql = "INSERT INTO Pedidos(número,lançamento,produto,referência,cliente,vendedor,qte,valor,desconto,acrescimo, "
            Sql = Sql & " custo, Data, Pagto, Operação, status, hora, nome, Transporte,Condição,obs,SeuPedido,flag,cupom, "
            Sql = Sql & " PerIcms, ValIcms, PerIpi, ValIpi,  comissao, tabela,Representante, ComissRepres, TipoPedido, "
            Sql = Sql & " StatusPedido, NumNota, Volume,Descrição,Descrição2,Chave,Motivo,cancelado)"
            Sql = Sql & " values(" & UltimoPedido1 & "," & 0 & ",'" & ListaPedidos(0).produto & "',' '," _
                        & ListaPedidos(0).cliente & "," & ListaPedidos(0).vendedor & ",'" _
                        & QteTotal.ToString.Replace(",", ".") & "','" & ValorPedido.ToString.Replace(",", ".") & "','" & ListaPedidos(0).desconto.ToString.Replace(",", ".") & "','0','" & ListaPedidos(0).custo.ToString.Replace(",", ".") & "','" & ListaPedidos(0).data & "',"
            Sql = Sql & ListaPedidos(0).Pagto & ",'" & ListaPedidos(0).Operação & "','" & ListaPedidos(0).status & "','" & ListaPedidos(0).hora & "',?,"
            Sql = Sql & ListaPedidos(0).Transporte & "," & ListaPedidos(0).Condição & ",?,' ','" & ListaPedidos(0).flag & "','0','"
            Sql = Sql & ListaPedidos(0).PerIcms.ToString.Replace(",", ".") & "','" & ListaPedidos(0).ValIcms.ToString.Replace(",", ".") & "','" & ListaPedidos(0).PerIpi.ToString.Replace(",", ".") & "','" & ListaPedidos(0).ValIpi.ToString.Replace(",", ".") & "','0','"
            Sql = Sql & ListaPedidos(0).tabela & "','" & ListaPedidos(0).Representante & "','"
            Sql = Sql & 0 & "','" & ListaPedidos(0).TipoPedido & "','" & ListaPedidos(0).StatusPedido & "','" & ListaPedidos(0).NumNota & "','"
            Sql = Sql & ListaPedidos(0).Volume & "',?,?,' ',' '"
            Sql = Sql & ",'0')"
        Else
            Sql = "INSERT INTO Pedidos(número,lançamento,produto,referência,cliente,vendedor,qte,valor,desconto,acrescimo, "
            Sql = Sql & " custo, Data, Pagto, Operação, status, hora, nome, Transporte,Condição,obs,SeuPedido,flag,cupom, "
            Sql = Sql & " PerIcms, ValIcms, PerIpi, ValIpi,  comissao, tabela,Representante, ComissRepres, TipoPedido, "
            Sql = Sql & " StatusPedido, NumNota, Volume,Descrição,Descrição2,Chave,Motivo,cancelado)"
            Sql = Sql & " values(" & UltimoPedido1 & "," & 0 & ",'" & ListaPedidos(0).produto & "',' '," _
                        & ListaPedidos(0).cliente & "," & ListaPedidos(0).vendedor & ",'" _
                        & QteTotal & "','" & ValorPedido & "','" & ListaPedidos(0).desconto & "','0','" & ListaPedidos(0).custo & "','" & ListaPedidos(0).data & "',"
            Sql = Sql & ListaPedidos(0).Pagto & ",'" & ListaPedidos(0).Operação & "','" & ListaPedidos(0).status & "','" & ListaPedidos(0).hora & "',?,"
            Sql = Sql & ListaPedidos(0).Transporte & "," & ListaPedidos(0).Condição & ",?,' ','" & ListaPedidos(0).flag & "','0','"
            Sql = Sql & ListaPedidos(0).PerIcms & "','" & ListaPedidos(0).ValIcms & "','" & ListaPedidos(0).PerIpi & "','" & ListaPedidos(0).ValIpi & "','0','"
            Sql = Sql & ListaPedidos(0).tabela & "','" & ListaPedidos(0).Representante & "','"
            Sql = Sql & 0 & "','" & ListaPedidos(0).TipoPedido & "','" & ListaPedidos(0).StatusPedido & "','" & ListaPedidos(0).NumNota & "','"
            Sql = Sql & ListaPedidos(0).Volume & "',?,?,' ',' '"
            Sql = Sql & ",'0')"
        End If

        Try
            If Conexao.State = Data.ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDbCommand(Sql, Conexao)
            ' Same four text parameters as the item lines, taken from the first item of the
            ' highest order.
            AdicionaTextos(cmd, ListaPedidos(0))
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro ao criar header do pedido: " & ex.Message, MsgBoxStyle.Information)
            wErro = True
            MeuLog.log(String.Format(Now & " - " & "Erro ao criar header do pedido agrupado : " & Err.Description), App_Path() & "LogPedidos.dat")
        End Try

        If Conexao.State = Data.ConnectionState.Closed Then Conexao.Open()
        ' Lists the source orders for the observation text, e.g. {"101","150","205"} gives "101,
        ' 150, 205".
        Dim NumPedidosPromocional As String = String.Join(", ", ped)
        ' Updates the header row only (lançamento 0) with today's date, in the current culture's
        ' short format, and the totals. The SQL branch replaces obs with the list of merged
        ' orders, while the other branch appends the list to the obs copied from the first item.
        If TipoBcoDados = "SQL" Then
            Try
                If Conexao.State = Data.ConnectionState.Closed Then Conexao.Open()
                Sql = " update pedidos set data = '" & Today.ToShortDateString & "', qte='" & QteTotal.ToString.Replace(",", ".") & "',valor = '" & ValorPedido.ToString.Replace(",", ".") & "',obs=' pedidos agrupados: " & NumPedidosPromocional & "' where número =" & UltimoPedido1 & " and lançamento =0 "
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro atualizando valor total do pedido: " & maiorNumPed & " no agrupamento.", MsgBoxStyle.Critical)
            End Try
        Else
            Try
                If Conexao.State = Data.ConnectionState.Closed Then Conexao.Open()
                Sql = " update pedidos set data = '" & Today.ToShortDateString & "',qte='" & QteTotal & "',valor = '" & ValorPedido & "',obs=obs +' pedidos agrupados: " & NumPedidosPromocional & "' where número =" & UltimoPedido1 & " and lançamento =0 "
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro atualizando valor total do pedido: " & maiorNumPed & " no agrupamento.", MsgBoxStyle.Critical)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Deletes every row, header and lines, of each listed order except maiorPed; the highest
    ''' order's rows stay in the table.
    ''' </summary>
    Public Sub DeletaPedidosMenores(ByVal ped As List(Of String), ByVal maiorPed As Decimal)

        For Each i As Decimal In ped
            If i = maiorPed Then Continue For
            Try
                If TipoBcoDados = "SQL" Then
                    Sql = "delete  from pedidos where número = " & i
                Else
                    ' The non-SQL branch uses the DELETE * form of the same statement.
                    Sql = "delete * from pedidos where número = " & i
                End If
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                ' A failure is reported for that order only and the loop moves on to the next
                ' number.
                MsgBox("Erro ao deletar pedidos menores - Agrupamento de Pedidos SAT. " & ex.Message, MsgBoxStyle.Critical, "Erro SUB DPM")
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Adds the four text values bound to the ? placeholders, in placeholder order; the @ names
    ''' play no part in positional binding. Concatenating with "" turns a Nothing field into an
    ''' empty string.
    ''' </summary>
    Private Shared Sub AdicionaTextos(ByVal comando As OleDbCommand, ByVal item As Model.Pedidos)
        comando.Parameters.AddWithValue("@nome", "" & item.nome)
        comando.Parameters.AddWithValue("@obs", "" & item.obs)
        comando.Parameters.AddWithValue("@Descricao", "" & item.Descrição)
        comando.Parameters.AddWithValue("@Descricao2", "" & item.Descrição2)
    End Sub


End Class
