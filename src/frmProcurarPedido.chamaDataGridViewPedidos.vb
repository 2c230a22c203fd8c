' Searches orders using the form's filter controls and shows the results in a grid, and paints the
' form with a vertical gradient. chamaDataGridViewPedidos is the entry point: it opens the
' connection if it is closed, checks the date range and sets an optional TOP clause. It then calls
' ChamaFiltro, which writes the WHERE tail, date range, status and ORDER BY into ClassifiPedido.
' Finally it puts the SELECT together in Sql for either SQL Server or the OleDb dialect that uses
' #date# and format(), and calls CarregaDataGridviewPedido. The one exception is the "Pedidos sem
' lançamento zero" choice, for which ChamaFiltro builds the whole query, loads the grid and closes
' the connection itself.
Imports System.Data.OleDb

Partial Public Class frmProcurarPedido
    Inherits System.Windows.Forms.Form

    Dim cliente As Model.Clientes
    ''' <summary>
    ''' TOP prefix placed right after SELECT, such as " top  50", or empty for no row limit; it is
    ''' reset on every search.
    ''' </summary>
    Dim filtroPedidos As String

#Region "Designer"

    ''' <summary>
    ''' Fills a rectangle the size of the whole form on each paint, running from GhostWhite at the
    ''' top to CadetBlue at the bottom.
    ''' </summary>
    Private Sub frmProcurarPedido_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim rect As New Rectangle(0, 0, Me.Width, Me.Height)
        Dim gb As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(rect,
                                                                           Color.GhostWhite, 'Start Color to fade from
                                                                           Color.CadetBlue, 'End Color to fade to
                                                                           Drawing2D.LinearGradientMode.Vertical) 'Direction of gradiant
        e.Graphics.FillRectangle(gb, rect) 'Set background to the gradiant
    End Sub

#End Region

#Region "Funcoes"

    Sub chamaDataGridViewPedidos()

        ' A new connection is built only when the current one is closed, and an open one is
        ' reused; each completed load closes it again.
        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()

        End If

        If cboxFiltroClass.Text = "Data" Then
            ' Only the "Data" choice checks the order of the dates, and it returns before the
            ' cursor changes or any query is built.
            If CDate(dtDataInicialFiltro.Text) > CDate(dtDataFinalFiltro.Text) Then
                MsgBox("Data Inicial Maior que a Final", MsgBoxStyle.Information, "Garmevio")
                Exit Sub

            End If
        End If
        filtroPedidos = ""

        ' QuantidadeTop is read twice, and each read parses ComboFiltro again; "50" gives "Select
        ' top  50 pedidos.número ...", while "0", "-3", "abc" or a blank box give no limit.
        If Not QuantidadeTop() = "" Then
            filtroPedidos = " top  " & QuantidadeTop()
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Must run before the SELECT is put together, because each query below ends with
        ' ClassifiPedido; for the "Pedidos sem lançamento zero" choice it also loads the grid and
        ' closes the connection.
        ChamaFiltro()


        ' This guard is what stops the query from being rebuilt around ClassifiPedido when
        ' ChamaFiltro has already used it as a whole query.
        If cboxFiltroClass.Text <> "Pedidos sem lançamento zero" Then
            ' When ticked, orders whose customer code is 0 are kept; otherwise they are left out.
            ' Both forms start with "and" so they can follow the lançamento test directly.
            If checkbxMostraConsumidor.Checked = True Then
                FiltroCliente = " and clientes.Codigocliente = pedidos.cliente"
            Else
                FiltroCliente = " And clientes.Codigocliente = Pedidos.cliente And Cliente <> 0 "

            End If

            ' An upper-cased "N" chooses the short column layout; any other value, including an
            ' empty one, chooses the extended layout with carrier, region and type.
            If UCase(Fu_le_Meuini("Pedido", "Status", 3)) = "N" Then


                ' The SQL Server branch turns value and date into text with CONVERT (style 103
                ' gives dd/mm/yyyy for the date); the other branch uses format() for the value and
                ' returns the raw date.
                If TipoBcoDados = "SQL" Then
                    Sql = "Select " & filtroPedidos & " pedidos.número As Pedido, clientes.razaosocial As Cliente, pedidos.cliente As Código, vendedores.nome As Vendedor,"
                    Sql = Sql & " convert(char,pedidos.valor,103) as Valor  , convert(char,pedidos.data,103)   As [Data] ,SeuPedido as [Pedido Cliente],NumNota as NFe, TipoPedido,StatusPedido as ST,"
                    Sql = Sql & " StatusPedido.Status,DataRecebida,DadosEntrega as Obs,Impresso,OrdemdeCompra "
                    ' Each optional flag is checked three times, once for the column, once for the
                    ' FROM table and once for the join condition; all three must stay in step, or
                    ' the query gets an unknown column or an unjoined table that multiplies the
                    ' rows.
                    If UCase(Fu_le_Meuini("Pedido", "FiltrarFormaPagto", 3)) = "S" Then
                        Sql = Sql & ",DescriçãoPagto as [Forma Pagto] "
                    End If
                    If UCase(Fu_le_Meuini("Pedido", "FiltrarTransportadora", 3)) = "S" Then
                        Sql = Sql & ",Transportadora.empresa as Transporte "
                    End If
                    Sql = Sql & " FROM Pedidos, clientes, vendedores,statuspedido "

                    If UCase(Fu_le_Meuini("Pedido", "FiltrarFormaPagto", 3)) = "S" Then
                        Sql = Sql & " ,formapagto  "
                    End If
                    If UCase(Fu_le_Meuini("Pedido", "FiltrarTransportadora", 3)) = "S" Then
                        Sql = Sql & ",transportadora "
                    End If

                    ' The tables are joined by equality tests in WHERE, so an order with no
                    ' matching status or seller row does not appear.
                    Sql = Sql & "WHERE    (statuspedido.codigo=pedidos.statuspedido) and     pedidos.lançamento = 0 " & FiltroCliente & " and pedidos.vendedor = vendedores.código  "
                    If UCase(Fu_le_Meuini("Pedido", "FiltrarFormaPagto", 3)) = "S" Then
                        Sql = Sql & " and pedidos.formapagto=formapagto.códigopagto "
                    End If
                    If UCase(Fu_le_Meuini("Pedido", "FiltrarTransportadora", 3)) = "S" Then
                        Sql = Sql & " and transporte = transportadora.código "
                    End If
                    ' Appended last because ClassifiPedido ends with ORDER BY.
                    Sql = Sql & ClassifiPedido
                Else

                    Sql = "Select  " & filtroPedidos & " pedidos.número As Pedido, clientes.razaosocial As Cliente, pedidos.cliente As Código, vendedores.nome As Vendedor,"
                    Sql = Sql & " format(pedidos.valor,'###,##0.00') As [Valor], pedidos.data As [Data] ,SeuPedido as [Pedido Cliente],NumNota as NFe, TipoPedido,StatusPedido as ST,"
                    Sql = Sql & " StatusPedido.Status,DataRecebida,DadosEntrega as Obs,impresso,OrdemdeCompra  "
                    If UCase(Fu_le_Meuini("Pedido", "FiltrarFormaPagto", 3)) = "S" Then
                        Sql = Sql & ",DescriçãoPagto as [Forma Pagto] "
                    End If
                    If UCase(Fu_le_Meuini("Pedido", "FiltrarTransportadora", 3)) = "S" Then
                        Sql = Sql & ",Transportadora.empresa as Transporte "
                    End If
                    Sql = Sql & " FROM Pedidos, clientes, vendedores,statuspedido "
                    If UCase(Fu_le_Meuini("Pedido", "FiltrarFormaPagto", 3)) = "S" Then
                        Sql = Sql & " ,formapagto  "
                    End If
                    If UCase(Fu_le_Meuini("Pedido", "FiltrarTransportadora", 3)) = "S" Then
                        Sql = Sql & ",transportadora "
                    End If

                    Sql = Sql & "WHERE    (statuspedido.codigo=pedidos.statuspedido) and     pedidos.lançamento = 0 " & FiltroCliente & " and pedidos.vendedor = vendedores.código  "
                    If UCase(Fu_le_Meuini("Pedido", "FiltrarFormaPagto", 3)) = "S" Then
                        Sql = Sql & " and pedidos.formapagto=formapagto.códigopagto "
                    End If
                    If UCase(Fu_le_Meuini("Pedido", "FiltrarTransportadora", 3)) = "S" Then
                        Sql = Sql & " and transporte = transportadora.código "
                    End If
                    Sql = Sql & ClassifiPedido
                End If
            Else


                If TipoBcoDados = "SQL" Then


                    Sql = "SELECT " & filtroPedidos & " pedidos.número As Pedido, clientes.razaosocial As Cliente, pedidos.cliente As Código, vendedores.nome As Vendedor,"
                    ' decimal(15,2) keeps the value numeric with two decimals, and varchar(10)
                    ' with style 103 cuts the date to dd/mm/yyyy.
                    Sql = Sql & " convert(decimal(15,2),pedidos.valor)  As [Valor],  convert(varchar(10), pedidos.data, 103) As [Data] ,SeuPedido as [Pedido Cliente], statusPedido as ST,StatusPedido.Status,NumNota as NFe,"
                    Sql = Sql & " Emissão,Orçamento,TipoPedido.Tipo,Transportadora.empresa As Transporte "
                    Sql = Sql & ", Correio As Rastreio,Volume, PesoBruto As [Peso Total],"
                    Sql = Sql & " VolumeTotal As [Volume Total],DataRecebida As [Recebido],DataRecebidaPor As [Responsável],DataRecebidaDoc As Documento,DadosEntrega As [Obs Entrega] "
                    Sql = Sql & ",0 As Atraso,  Faltas,' ' as Pendências, Regiao.Descricao as Roteiro,OrdemDeCompra "
                    Sql = Sql & " FROM Pedidos, clientes, vendedores,statusPedido,Transportadora,Regiao,tipopedido "
                    Sql = Sql & "WHERE (statuspedido.codigo=pedidos.statuspedido) and  pedidos.lançamento = 0 " & FiltroCliente & " and pedidos.vendedor = vendedores.código  "
                    ' Carrier, region and order type are always joined here, so an order whose
                    ' carrier, customer region or type has no matching row is dropped from the
                    ' extended layout.
                    Sql = Sql & " and transporte = transportadora.código   and regiao.codigo=clientes.regiao  and tipopedido.codigo=pedidos.tipopedido "
                    Sql = Sql & ClassifiPedido

                Else
                    Sql = "SELECT " & filtroPedidos & " pedidos.número As Pedido, clientes.razaosocial As Cliente, pedidos.cliente As Código, vendedores.nome As Vendedor,"
                    Sql = Sql & " format(pedidos.valor,'###,##0.00') As [Valor], pedidos.data As [Data] ,SeuPedido as [Pedido Cliente], statusPedido as ST,StatusPedido.Status,NumNota as NFe,"
                    Sql = Sql & " Emissão,Orçamento,TipoPedido.Tipo,Transportadora.empresa As Transporte "
                    Sql = Sql & ", Correio As Rastreio,Volume, PesoBruto As [Peso Total],"
                    Sql = Sql & " VolumeTotal As [Volume Total],DataRecebida As [Recebido],DataRecebidaPor As [Responsável],DataRecebidaDoc As Documento,DadosEntrega As [Obs Entrega] "
                    Sql = Sql & ",0 As Atraso,  Faltas,' ' as Pendências, Regiao.Descricao as Roteiro,OrdemDeCompra "
                    Sql = Sql & " FROM Pedidos, clientes, vendedores,statusPedido,Transportadora,Regiao,tipopedido "
                    Sql = Sql & "WHERE (statuspedido.codigo=pedidos.statuspedido) and  pedidos.lançamento = 0 " & FiltroCliente & " and pedidos.vendedor = vendedores.código  "
                    ' This dialect compares int(clientes.regiao) with regiao.codigo, while the SQL
                    ' Server branch compares the columns directly.
                    Sql = Sql & " and transporte = transportadora.código   and regiao.codigo=int(clientes.regiao)  and tipopedido.codigo=pedidos.tipopedido "
                    Sql = Sql & ClassifiPedido

                End If
            End If

            ' Sql now holds the complete query; the grid load reads it, and the connection opened
            ' at the top is closed afterwards.
            CarregaDataGridviewPedido()
            Me.Cursor = Cursors.Default
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns a positive whole number as invariant-culture text, or an empty string, which callers
    ''' read as "no TOP".
    ''' </summary>
    Private Function QuantidadeTop() As String
        Dim quantidade As Integer
        If Integer.TryParse(ComboFiltro.Text.Trim(), quantidade) AndAlso quantidade > 0 Then
            Return quantidade.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Builds ClassifiPedido as one string in a fixed order: the filter for the chosen field, the
    ''' date range unless an exact-reference field was chosen, the status, and then ORDER BY.
    ''' </summary>
    Sub ChamaFiltro()


        ' Cleared first so the previous search's filter never carries over, including for the
        ' choices that reach Case Else.
        ClassifiPedido = ""

        Select Case cboxFiltroClass.Text

            ' This case is a whole query rather than a fragment, and it becomes Sql itself. Only
            ' the start date is applied, written as each database reads a date (as below).
            Case "Pedidos sem lançamento zero"
                ' The result has only one column: the distinct order numbers that have no row with
                ' lançamento 0.
                ClassifiPedido = " SELECT DISTINCT p.número FROM pedidos p WHERE p.número NOT IN (SELECT número " &
                             " FROM pedidos    WHERE lançamento = 0) AND p.data >= " & If(TipoBcoDados = "SQL", "'" & ConverteDataSQL(dtDataInicialFiltro.Text) & "'", "#" & Format(CDate(dtDataInicialFiltro.Text), "MM/dd/yyyy") & "#")


            Case "Pedido"
                ' Single quotes are doubled before the text is embedded, so O'Brien becomes
                ' O''Brien; % and _ typed by the user still act as LIKE wildcards.
                ClassifiPedido = " And Pedidos.número Like '%" & txtFiltroProcura.Text.Replace("'", "''") & "%' "
            Case "Nome Cliente"
                ClassifiPedido = " and clientes.razaosocial like '%" & txtFiltroProcura.Text.Replace("'", "''") & "%'   "
            Case "Código Cliente"
                ClassifiPedido = " and pedidos.cliente like '%" & txtFiltroProcura.Text.Replace("'", "''") & "%'  "
            Case "Vendedor"
                ClassifiPedido = " and Vendedores.nome like '%" & txtFiltroProcura.Text.Replace("'", "''") & "%'  "
            Case "Tipo"
                ClassifiPedido = " and tipo = '" & ComboProcura.Text.Replace("'", "''") & "'"

            Case "Faturados"
                ' Under SQL comparison rules, <> '' also leaves out rows whose numnota is NULL, so
                ' this keeps only orders with a non-empty invoice number.
                ClassifiPedido = " and Pedidos.numnota <> ''    "
            Case "Faturamento Mínimo"
                If TipoBcoDados = "SQL" Then
                    ' SQL Server has no INT(): a conversion and FLOOR take the whole part.
                    ClassifiPedido = "   AND CONVERT(int, statusPedido) < 3  AND FLOOR(pedidos.valor) < 100 and numnota is null "
                Else
                    ' Keeps status below 3, no invoice and a whole value under 100: 99.99 passes
                    ' because INT gives 99, and 100.00 does not.
                    ClassifiPedido = "   AND INT (statusPedido) < 3  AND INT (pedidos.valor) < 100 and numnota is null "
                End If
            Case "Não Faturados"
                ClassifiPedido = "  and Pedidos.numnota is null  "
            Case "Roteiro"

                ' SelectedValue is added without quotes, so the region and carrier filters compare
                ' against the combo's value as a number.
                ClassifiPedido = " and clientes.regiao = " & ComboProcura.SelectedValue & "  "

            Case "Transporte"

                ClassifiPedido = " and transporte = " & ComboProcura.SelectedValue & "   "
            Case "Pedido do Cliente"
                ClassifiPedido = " and pedidos.seupedido = '" & txtFiltroProcura.Text.Replace("'", "''") & "'   "
            Case "Ordem de Compra"
                ClassifiPedido = " and pedidos.ordemdecompra = '" & txtFiltroProcura.Text.Replace("'", "''") & "'   "
            Case "Rastreio"
                ClassifiPedido = " and pedidos.correio like '%" & txtFiltroProcura.Text.Replace("'", "''") & "%'  "
            Case "Nota Fiscal"
                ClassifiPedido = " and pedidos.numnota like '%" & txtFiltroProcura.Text.Replace("'", "''") & "%' "
            Case "Orçamento"
                ClassifiPedido = " and pedidos.orçamento like '%" & txtFiltroProcura.Text.Replace("'", "''") & "%' "
            Case "Valor"
                If TipoBcoDados = "SQL" Then
                    ' On SQL Server the value is matched as text with a dot decimal, so typing
                    ' "12,5" becomes "12.5" and matches a stored 12.50.
                    ClassifiPedido = " and pedidos.valor like '%" & txtFiltroProcura.Text.Replace(",", ".").Replace("'", "''") & "%' "
                Else
                    ClassifiPedido = " and pedidos.valor like '%" & txtFiltroProcura.Text.Replace("'", "''") & "%' "
                End If

            ' Choices with no case of their own, such as "Data", add no field filter; the date
            ' range, status and ordering below still apply.
            Case Else

        End Select


        ' Sql becomes ClassifiPedido unchanged, so no date range, status or ORDER BY is ever added
        ' to this query, and the caller's guard skips the rest.
        If cboxFiltroClass.Text = "Pedidos sem lançamento zero" Then
            Sql = ClassifiPedido

            CarregaDataGridviewPedido()
            Me.Cursor = Cursors.Default
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If

            Exit Sub
        End If


        ' Lookups by order number, customer order or purchase order skip the date range, so an
        ' order outside the selected dates can still be found.
        If cboxFiltroClass.Text = "Pedido" Or cboxFiltroClass.Text = "Pedido do Cliente" Or cboxFiltroClass.Text = "Ordem de Compra" Then
        Else

            ' With TipoDataSql "101" the picker text is sent as typed; otherwise ConverteDataSQL
            ' reshapes it. The other dialect writes #MM/dd/yyyy# literals, month first, from CDate
            ' of the picker text.
            If TipoBcoDados = "SQL" Then
                If TipoDataSql = "101" Then
                    ClassifiPedido = ClassifiPedido & "  and Pedidos.data >='" & dtDataInicialFiltro.Text & "' and Pedidos.data <= '" & dtDataFinalFiltro.Text & "' "
                Else
                    ClassifiPedido = ClassifiPedido & "  and Pedidos.data >='" & ConverteDataSQL(dtDataInicialFiltro.Text) & "' and Pedidos.data <= '" & ConverteDataSQL(dtDataFinalFiltro.Text) & "' "
                End If
            Else
                ClassifiPedido = ClassifiPedido & "  and Pedidos.data >=#" & Format(CDate(dtDataInicialFiltro.Text), "MM/dd/yyyy") & "# and Pedidos.data <= #" & Format(CDate(dtDataFinalFiltro.Text), "MM/dd/yyyy") & "# "

            End If
        End If

        ' Added only when the status combo shows text; its SelectedValue is compared as a quoted
        ' string.
        If ComboStatus.Text <> "" Then
            ClassifiPedido = ClassifiPedido & " and Pedidos.statuspedido = '" & ComboStatus.SelectedValue & "'   "
        End If

        ' ORDER BY must be the last clause, because every caller appends ClassifiPedido at the
        ' very end of the query. "Faturamento Mínimo" groups rows by customer code, and every
        ' other choice lists the newest order number first.
        If cboxFiltroClass.Text = "Faturamento Mínimo" Then
            ClassifiPedido = ClassifiPedido & " order by  clientes.Codigocliente,número DESC "
        Else
            ClassifiPedido = ClassifiPedido & "   order by número desc "

        End If
    End Sub
#End Region



End Class
