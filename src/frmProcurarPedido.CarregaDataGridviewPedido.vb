' Lists orders and quotes in the DataGridProcuraPed grid and marks each order with its billing
' state. CarregaDataGridviewPedido and GridOrçamento each fill a new DataSet from whatever query
' is in the shared Sql string over the shared Conexao, so the caller must set Sql before calling
' them. For each uninvoiced order row, CarregaDataGridviewPedido calls VerificarFaturamentoMínimo,
' which leaves its answer in the shared TotalPedidoAFaturar and TemEstoque for the caller to read.
' For quotes, chamaDataGridViewOrçamentos builds the filter with ChamaFiltroOrçamento, then the
' query, and has GridOrçamento bind it. VerificaStatusPedido opens frmPermissao when the selected
' order's status is not "0".
Imports System.Data.OleDb
Imports System.Windows.Forms
Partial Public Class frmProcurarPedido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Business-layer objects and scratch fields used by VerificarFaturamentoMínimo; ListadePedidos
    ''' and Produtos are overwritten on each call.
    ''' </summary>
    Dim Opedidos As New BLL.Pedidos
    Private ListadePedidos As List(Of Model.Pedidos)
    Dim OProdutos As New BLL.Produtos
    Dim Produtos As Model.Produtos

    ''' <summary>
    ''' Binds the order query in Sql to the grid, sizes columns by name for the layout chosen in the
    ''' ini file, and, when enabled, fills the Atraso, faltas and Pendências cells row by row.
    ''' </summary>
    Private Sub CarregaDataGridviewPedido()

        ' Unbinding first lets the grid drop the old table's columns, since each query can return
        ' a different column set.
        DataGridProcuraPed.DataSource = Nothing
        da = New OleDbDataAdapter(Sql, Conexao)
        ds = New DataSet()
        da.Fill(ds, "Pedido")
        DataGridProcuraPed.DataSource = ds.Tables("Pedido")
        Dim config = DataGridProcuraPed.RowTemplate
        config.Height = 30
        config.MinimumHeight = 30
        DataGridProcuraPed.GridColor = Color.Red
        DataGridProcuraPed.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridProcuraPed.BackgroundColor = Color.LightGray
        DataGridProcuraPed.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridProcuraPed.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridProcuraPed.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridProcuraPed.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridProcuraPed.AllowUserToResizeColumns = False
        DataGridProcuraPed.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridProcuraPed.AlternatingRowsDefaultCellStyle.BackColor =
        Color.Beige
        ' This filter returns a different column set, so only "número" is sized; leaving here also
        ' skips the count label at the end.
        If cboxFiltroClass.Text = "Pedidos sem lançamento zero" Then
            DataGridProcuraPed.Columns("número").Width = 70
            Exit Sub
        End If
        DataGridProcuraPed.Columns("Pedido").Width = 70
        DataGridProcuraPed.Columns("Cliente").Width = 300
        DataGridProcuraPed.Columns("Código").Width = 50
        DataGridProcuraPed.Columns("Vendedor").Width = 80
        DataGridProcuraPed.Columns("Valor").Width = 120
        DataGridProcuraPed.Columns("Valor").DefaultCellStyle.Alignment =
        DataGridViewContentAlignment.MiddleRight
        DataGridProcuraPed.Columns("Data").Width = 70
        DataGridProcuraPed.Columns("Pedido Cliente").Width = 80
        DataGridProcuraPed.Columns("Pedido Cliente").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridProcuraPed.Columns("NFe").Width = 60
        ' The two layouts expect different column sets from the query. Under "N", "status",
        ' "DataRecebida" and "Obs" must exist, and the else branch expects "Transporte",
        ' "Rastreio", "Atraso", "faltas" and "Pendências".
        If UCase(Fu_le_Meuini("Pedido", "Status", 3)) = "N" Then
            DataGridProcuraPed.Columns("ST").Width = 30
            DataGridProcuraPed.Columns("status").Width = 100
            DataGridProcuraPed.Columns("DataRecebida").Width = 80
            DataGridProcuraPed.Columns("Obs").Width = 250
        Else
            DataGridProcuraPed.Columns("Transporte").Width = 300
            DataGridProcuraPed.Columns("tipo").Width = 80
            DataGridProcuraPed.Columns("ST").Width = DataGridProcuraPed.Columns("ST").MinimumWidth
            DataGridProcuraPed.Columns("status").Width = 100
            DataGridProcuraPed.Columns("Rastreio").Width = 80
            DataGridProcuraPed.Columns("volume").Width = 50
            DataGridProcuraPed.Columns("Peso Total").Width = 50
            DataGridProcuraPed.Columns("Peso Total").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridProcuraPed.Columns("Volume Total").Width = 50
            DataGridProcuraPed.Columns("Volume Total").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridProcuraPed.Columns("Recebido").Width = 70
            DataGridProcuraPed.Columns("Atraso").Width = 60
            DataGridProcuraPed.Columns("faltas").Width = DataGridProcuraPed.Columns("faltas").MinimumWidth
            ' Contador counts the rows processed by the pendency pass below, and
            ' TotalPedidoAFaturar is cleared before the first row is checked.
            Contador = 0
            TotalPedidoAFaturar = 0
            ' The pendency pass runs only when the ini key reads "S" in any letter case.
            If UCase(Fu_le_Meuini("Pedido", "VerificarPendencia", 3)) = "S" Then
                For Each row As DataGridViewRow In DataGridProcuraPed.Rows
                    ' With no receipt date, Atraso is the days from the order date to today, so an
                    ' order placed 10 days ago shows 10; received orders show 0.
                    If IsDBNull(DataGridProcuraPed.Rows(row.Index).Cells("Recebido").Value) Then
                        DataGridProcuraPed.Rows(row.Index).Cells("Atraso").Value = DateDiff(DateInterval.Day, CDate(DataGridProcuraPed.Rows(row.Index).Cells("data").Value), Today())
                    Else
                        DataGridProcuraPed.Rows(row.Index).Cells("Atraso").Value = 0
                    End If
                    If IsDBNull(DataGridProcuraPed.Rows(row.Index).Cells("faltas").Value) Then
                        DataGridProcuraPed.Rows(row.Index).Cells("faltas").Value = 0
                    End If
                    ' A null NFe means the order has no invoice, so its unbilled items are
                    ' totalled and checked against stock.
                    If IsDBNull(DataGridProcuraPed.Rows(row.Index).Cells("NFe").Value) Then
                        VerificarFaturamentoMínimo(DataGridProcuraPed.Rows(row.Index).Cells("pedido").Value)
                        ' TemEstoque alone decides between a stocked and a "PARCIAL" result; the
                        ' minimum only splits the stocked case, e.g. a total of 500 over a minimum
                        ' of 300 gives "DISP", 200 gives "FATMIN".
                        If TotalPedidoAFaturar > FaturamentoMínimo Then
                            If TemEstoque Then
                                DataGridProcuraPed.Rows(row.Index).Cells("Pendências").Value = "DISP"
                            Else
                                DataGridProcuraPed.Rows(row.Index).Cells("Pendências").Value = "PARCIAL"
                            End If
                        Else
                            If TemEstoque Then
                                DataGridProcuraPed.Rows(row.Index).Cells("Pendências").Value = "FATMIN"
                            Else
                                DataGridProcuraPed.Rows(row.Index).Cells("Pendências").Value = "PARCIAL"
                            End If
                        End If

                    Else
                        ' An NFe value that is present but blank gets a single space; any invoice
                        ' number marks the row "OK".
                        If Trim(DataGridProcuraPed.Rows(row.Index).Cells("NFe").Value) = "" Then
                            DataGridProcuraPed.Rows(row.Index).Cells("Pendências").Value = " "
                        Else
                            DataGridProcuraPed.Rows(row.Index).Cells("Pendências").Value = "OK"
                        End If
                    End If
                    Contador += 1
                Next
            End If
        End If
        ' The count comes from the grid's Rows collection after binding.
        Label8.Text = CStr(DataGridProcuraPed.Rows.Count) + " pedidos Localizados."
    End Sub
    ''' <summary>
    ''' Sets TotalPedidoAFaturar to the value of the order's unbilled items and TemEstoque from the
    ''' stock check; the caller reads both right after the call.
    ''' </summary>
    Public Sub VerificarFaturamentoMínimo(ByVal Pedido As Double)
        ' Clearing first means an order whose items cannot be read reports a total of 0.
        TotalPedidoAFaturar = 0
        ListadePedidos = Opedidos.ConsultarPedidoItens(CStr(Pedido)) 'Carrega itens do pedido
        ' On a failed read, TemEstoque is not touched and keeps the value from the previous order
        ' checked.
        If ListadePedidos Is Nothing Then
            MsgBox("Erro Durante Leitura do Pedido.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        For I As Integer = 1 To ListadePedidos.Count - 1
            ' Only items with Faturado = 0 count toward the total and the stock check.
            If ListadePedidos(I).Faturado = 0 Then
                Produtos = OProdutos.ConsultarProdutoPorCódigo(ListadePedidos(I).produto)
                If Produtos Is Nothing Then
                    MsgBox("Produto Não Encontrado, Verificando Faturamento Mínimo: " + ListadePedidos(I).produto, MsgBoxStyle.Critical)
                    ' Leaving here keeps the total summed so far and the stock result of the items
                    ' before this one.
                    Exit Sub
                End If
                ' For example, 4 units at 25 add 100 to the total.
                TotalPedidoAFaturar += (ListadePedidos(I).qte * ListadePedidos(I).valor)
                ' Available stock is previous stock plus entries minus exits and must be strictly
                ' greater than the quantity: 10 + 5 - 3 = 12 against 12 units sets False. Each
                ' item overwrites TemEstoque, so it ends with the result of the last unbilled item
                ' checked.
                If Produtos.Estoque_Anterior + Produtos.entradas - Produtos.Saídas > ListadePedidos(I).qte Then
                    TemEstoque = True
                Else
                    TemEstoque = False
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Reads the status of the order in the first cell of the current grid row and shows
    ''' frmPermissao modally when it is not "0"; a current row must exist.
    ''' </summary>
    Public Sub VerificaStatusPedido()
        ' A connection closed by an earlier CloseConnection reader is replaced with a new one from
        ' ConnectionString before use.
        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
        End If
        Sql = "select status from pedidos where número = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", DataGridProcuraPed.CurrentRow.Cells(0).Value)
        ' CloseConnection closes Conexao when this reader is closed, in the Finally below.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try
            If MyDR.Read Then
                ' Status is compared as text, so any value other than "0" opens the permission
                ' dialog.
                If MyDR("Status") <> "0" Then
                    frmPermissao.ShowDialog()
                End If
            End If
        Catch ex As Exception
            MsgBox("erroL490PP " & Err.Description, MsgBoxStyle.OkOnly, "")
        Finally
            MyDR.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the quote query for the chosen database type, binds it through GridOrçamento, then
    ''' copies each quote's Situação into column 5 through a reader over the same query.
    ''' </summary>
    Public Sub chamaDataGridViewOrçamentos()

        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        ' The date range is checked only when filtering by date; an inverted range shows a message
        ' and leaves the grid as it was.
        If cboxFiltroClass.Text = "Data" Then
            If CDate(dtDataInicialFiltro.Text) > CDate(dtDataFinalFiltro.Text) Then
                MsgBox("Data Inicial Maior que a Final", MsgBoxStyle.Information, "Garmevio")
                Exit Sub
            End If
        End If
        ' Must run before the query is built, because FiltroOrçamento is concatenated into it.
        ChamaFiltroOrçamento()
        ' In the "SQL" branch the value sum is converted to decimal(15,2) and the date is returned
        ' as text with style 103 (dd/mm/yyyy); date limits go through ConverteDataSQL.
        If TipoBcoDados = "SQL" Then
            Sql = "SELECT orçamentos.Número,Sum(convert(decimal(15,2),valor*qte) ) As valor  ,  Cliente, RazaoSocial as [Nome Cliente],  convert(varchar,orçamentos.data,103) as Data ,"
            Sql = Sql + " orçamentos.Label14 as Situação FROM orçamentos, orça_itens, clientes  "
            Sql = Sql + " WHERE cliente = CodigoCliente And orçamentos.número = orça_itens.número "
            Sql = Sql & " And orçamentos.data >='" & ConverteDataSQL(dtDataInicialFiltro.Text) & "' And orçamentos.data <= '" & ConverteDataSQL(dtDataFinalFiltro.Text) & "' "
            ' Items with Pedido = 'P' are left out, and grouping gives one row per quote with its
            ' items summed.
            Sql = Sql + " And orça_itens.Pedido <> 'P' " + FiltroOrçamento + " GROUP BY  orçamentos.número, orçamentos.Data, orçamentos.Cliente, clientes.razaoSocial,  orçamentos.label14 "
        Else
            ' In the other branch the sum subtracts descto per item and is formatted with
            ' thousands separators, and date limits are written as #MM/dd/yyyy# literals.
            Sql = "SELECT orçamentos.Número,format(Sum(qte*valor-descto), '###,##0.00') As Valor ,  Cliente, RazaoSocial as [Nome Cliente], format(orçamentos.Data,'dd/MM/yyyy') ,"
            Sql = Sql + " orçamentos.Label14 as Situação FROM orçamentos, orça_itens, clientes  "
            Sql = Sql + " WHERE cliente = CodigoCliente And orçamentos.número = orça_itens.número "
            Sql = Sql + " And orçamentos.data >=#" + Format(CDate(dtDataInicialFiltro.Text), "MM/dd/yyyy") + "# And orçamentos.data <= #" + Format(CDate(dtDataFinalFiltro.Text), "MM/dd/yyyy") + "# "
            Sql = Sql + " And orça_itens.Pedido <> 'P' " + FiltroOrçamento + " GROUP BY  orçamentos.número, orçamentos.Data, orçamentos.Cliente, clientes.razaoSocial,  orçamentos.label14 "
        End If
        cmd = New OleDbCommand(Sql, Conexao)
        ' Rows from this reader are matched to grid rows by position I, so both rely on the same
        ' Sql returning rows in the same order.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        GridOrçamento()
        Dim I = 0
        Do While MyDR.Read
            DataGridProcuraPed.CurrentCell = DataGridProcuraPed.Rows(I).Cells(5)
            DataGridProcuraPed.CurrentRow.Cells(5).Value = MyDR("situação")
            I += 1
        Loop
        ' Closing the reader also closes Conexao because of CloseConnection, which is why the
        ' method reopens it at the start.
        MyDR.Close()
    End Sub
    ''' <summary>
    ''' Sets FiltroOrçamento from the chosen filter; a filter text not listed here leaves the
    ''' previous value in place.
    ''' </summary>
    Public Sub ChamaFiltroOrçamento()
        Select Case cboxFiltroClass.Text
            Case "Número Orçamento"
                ' Single quotes are doubled so the search text stays inside the literal: O'Brien
                ' becomes '%O''Brien%'.
                FiltroOrçamento = " and orçamentos.número like '%" & Replace(txtFiltroProcura.Text, "'", "''") & "%'"
            Case "Nome Cliente"
                FiltroOrçamento = " and clientes.razaosocial like '%" & Replace(txtFiltroProcura.Text, "'", "''") & "%'"
            ' Dates are written as each database's query expects them, the same as in
            ' chamaDataGridViewOrçamentos.
            Case "Data"
                ' Dates as the query of each database writes them (chamaDataGridViewOrçamentos).
                If TipoBcoDados = "SQL" Then
                    FiltroOrçamento = " and orçamentos.data >='" & ConverteDataSQL(dtDataInicialFiltro.Text) & "' and orçamentos.data <= '" & ConverteDataSQL(dtDataFinalFiltro.Text) & "'"
                Else
                    FiltroOrçamento = " and orçamentos.data >=#" & Format(CDate(dtDataInicialFiltro.Text), "MM/dd/yyyy") & "# and orçamentos.data <= #" & Format(CDate(dtDataFinalFiltro.Text), "MM/dd/yyyy") & "#"
                End If
            Case ""
                FiltroOrçamento = ""
        End Select
    End Sub
    ''' <summary>
    ''' Binds the query in Sql to the grid and formats its first six columns by position, with
    ''' 12-point cell text, bold 10-point headers and 20-pixel rows.
    ''' </summary>
    Public Sub GridOrçamento()

        ' Unbinding first drops the columns of whatever table was shown before.
        DataGridProcuraPed.DataSource = Nothing
        da = New OleDbDataAdapter(Sql, Conexao)
        ds = New DataSet()
        da.Fill(ds, "Orçamentos")
        DataGridProcuraPed.DataSource = ds.Tables("Orçamentos")
        Dim config = DataGridProcuraPed.RowTemplate
        config.Height = 20
        config.MinimumHeight = 20
        DataGridProcuraPed.GridColor = Color.Red
        DataGridProcuraPed.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridProcuraPed.BackgroundColor = Color.LightGray
        DataGridProcuraPed.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridProcuraPed.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridProcuraPed.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridProcuraPed.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridProcuraPed.AllowUserToResizeColumns = False
        DataGridProcuraPed.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridProcuraPed.AlternatingRowsDefaultCellStyle.BackColor =
        Color.Beige
        ' Column indexes follow the select list: 0 número, 1 value, 2 client code, 3 client name,
        ' 4 date, 5 Situação, so the query needs at least six columns.
        DataGridProcuraPed.Columns(0).Width = 100
        DataGridProcuraPed.Columns(0).DefaultCellStyle.Font = New Font("Tahoma", 12)
        DataGridProcuraPed.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridProcuraPed.Columns(0).HeaderCell.Style.Font = New Font("Tahoma", 10, FontStyle.Bold)
        DataGridProcuraPed.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridProcuraPed.Columns(1).Width = 110
        DataGridProcuraPed.Columns(1).DefaultCellStyle.Font = New Font("Tahoma", 12)
        DataGridProcuraPed.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridProcuraPed.Columns(1).HeaderCell.Style.Font = New Font("Tahoma", 10, FontStyle.Bold)
        DataGridProcuraPed.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridProcuraPed.Columns(2).Width = 90
        DataGridProcuraPed.Columns(2).DefaultCellStyle.Font = New Font("Tahoma", 12)
        DataGridProcuraPed.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridProcuraPed.Columns(2).HeaderCell.Style.Font = New Font("Tahoma", 10, FontStyle.Bold)
        DataGridProcuraPed.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridProcuraPed.Columns(3).Width = 180
        DataGridProcuraPed.Columns(3).DefaultCellStyle.Font = New Font("Tahoma", 12)
        DataGridProcuraPed.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridProcuraPed.Columns(3).HeaderCell.Style.Font = New Font("Tahoma", 10, FontStyle.Bold)
        DataGridProcuraPed.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridProcuraPed.Columns(4).Width = 135
        DataGridProcuraPed.Columns(4).DefaultCellStyle.Font = New Font("Tahoma", 12)
        DataGridProcuraPed.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridProcuraPed.Columns(4).HeaderCell.Style.Font = New Font("Tahoma", 10, FontStyle.Bold)
        DataGridProcuraPed.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridProcuraPed.Columns(5).Width = 130
        DataGridProcuraPed.Columns(5).DefaultCellStyle.Font = New Font("Tahoma", 12)
        DataGridProcuraPed.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridProcuraPed.Columns(5).HeaderCell.Style.Font = New Font("Tahoma", 10, FontStyle.Bold)
        DataGridProcuraPed.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub

End Class
