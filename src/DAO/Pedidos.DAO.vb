Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    ''' <summary>
    ''' Reads orders from the pedidos table, where each order is a header row (lançamento 0) followed
    ''' by its item rows (lançamento 1..n). Every lookup returns a List(Of Model.Pedidos), or Nothing
    ''' when no row matches.
    ''' </summary>
    Public Class Pedidos

        ''' <summary>
        ''' The header comes first and the items follow in lançamento order.
        ''' </summary>
        Function ConsultarPedidoItens(NúmeroDoPedido As String)

            MySql = "select * from pedidos where número= ? order by lançamento"
            Return Consultar(MySql, NúmeroDoPedido)

        End Function

        Function ConsultarPedido(NúmeroDoPedido As String)

            MySql = "select * from pedidos where número= ? order by lançamento"
            Return Consultar(MySql, NúmeroDoPedido)

        End Function

        ''' <summary>
        ''' Only the item rows, without the header.
        ''' </summary>
        Function ConsultarPedidoItensLançamento(NúmeroDoPedido As String)

            MySql = "select * from pedidos where número= ? and lançamento > 0 order by lançamento"
            Return Consultar(MySql, NúmeroDoPedido)

        End Function

        ''' <summary>
        ''' The headers of the orders that carry this customer order number.
        ''' </summary>
        Function ConsultarPedidoseupedido(SeuPedido As String)

            MySql = "select * from pedidos where SeuPedido= ? and lançamento = 0 order by número"
            Return Consultar(MySql, SeuPedido)

        End Function

        Function ConsultarPedidoOrdemCompra(OrdemDeCompra As String)

            MySql = "select * from pedidos where OrdemDeCompra= ? and lançamento = 0 order by número"
            Return Consultar(MySql, OrdemDeCompra)

        End Function

        Function ConsultarPedidoItensPorProduto(NúmeroDoPedido As String, Produto As String)

            MySql = "select * from pedidos where número= ? and produto= ? order by lançamento"
            Return Consultar(MySql, NúmeroDoPedido, Produto)

        End Function

        Function ConsultarPedidoComanda(NumComanda As String)

            MySql = "select * from pedidos where comanda= ? and lançamento = 0 order by número"
            Return Consultar(MySql, NumComanda)

        End Function

        ''' <summary>
        ''' The headers dated within the period. filtro is an SQL fragment on pedidos built by the
        ''' caller, beginning with "and" (or empty), as the search screen builds ClassifiPedido.
        ''' </summary>
        Function ConsultarListaDePedidosPorData(DataInicial As String, DataFinal As String, filtro As String)

            MySql = "select * from pedidos where lançamento = 0 and data >= ? and data <= ? " & filtro & " order by data, número"
            Return Consultar(MySql, DataInicial, DataFinal)

        End Function

        ''' <summary>
        ''' The same headers as ConsultarListaDePedidosPorData, in order-number order.
        ''' </summary>
        Function ConsultarListaDePedidos(DataInicial As String, DataFinal As String, filtro As String)

            MySql = "select * from pedidos where lançamento = 0 and data >= ? and data <= ? " & filtro & " order by número"
            Return Consultar(MySql, DataInicial, DataFinal)

        End Function

        Function ConsultarListaDePedidosPorNúmero(PedidoInicial As String, PedidoFinal As String, filtro As String)

            MySql = "select * from pedidos where lançamento = 0 and número >= ? and número <= ? " & filtro & " order by número"
            Return Consultar(MySql, PedidoInicial, PedidoFinal)

        End Function

        ''' <summary>
        ''' Runs the caller's SQL text as it is. True when it ran; on error a message is shown and
        ''' False is returned.
        ''' </summary>
        Function AtualizarPedido(Mysql As String)

            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(Mysql, ConexaoGarmevio)

            Try
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
                Return False
            Finally
                If ConexaoGarmevio.State = ConnectionState.Open Then ConexaoGarmevio.Close()
            End Try

        End Function

        ''' <summary>
        ''' One item per row in the order the query gives, or Nothing when there are none, never an
        ''' empty list. On error a message is shown and Nothing is returned as well.
        ''' </summary>
        Private Function Consultar(mysql As String, ParamArray valores() As Object)

            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.HasRows Then
                    Dim Lista As New List(Of Model.Pedidos)
                    While MyDR.Read
                        Lista.Add(AtualizaCampos(New Model.Pedidos))
                    End While
                    Return Lista
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
                Return Nothing
            Finally
                If ConexaoGarmevio.State = ConnectionState.Open Then ConexaoGarmevio.Close()
            End Try

        End Function

        ''' <summary>
        ''' Fills the given object from the current row of MyDR; WPedidos fills its own rows with it
        ''' too. número and lançamento are read without a NULL check; NULL text becomes "", NULL
        ''' numbers 0 and a NULL data Nothing.
        ''' </summary>
        Friend Shared Function AtualizaCampos(Pedido As Model.Pedidos)
            Pedido.número = MyDR("número")
            Pedido.lançamento = MyDR("lançamento")

            If IsDBNull(MyDR("produto")) Then
                Pedido.produto = ""
            Else
                Pedido.produto = MyDR("produto")
            End If

            If IsDBNull(MyDR("cliente")) Then
                Pedido.cliente = 0
            Else
                Pedido.cliente = MyDR("cliente")
            End If

            If IsDBNull(MyDR("vendedor")) Then
                Pedido.vendedor = 0
            Else
                Pedido.vendedor = MyDR("vendedor")
            End If

            If IsDBNull(MyDR("qte")) Then
                Pedido.qte = 0
            Else
                Pedido.qte = MyDR("qte")
            End If

            If IsDBNull(MyDR("valor")) Then
                Pedido.valor = 0
            Else
                Pedido.valor = MyDR("valor")
            End If

            If IsDBNull(MyDR("desconto")) Then
                Pedido.desconto = 0
            Else
                Pedido.desconto = MyDR("desconto")
            End If

            If IsDBNull(MyDR("custo")) Then
                Pedido.custo = 0
            Else
                Pedido.custo = MyDR("custo")
            End If

            If IsDBNull(MyDR("data")) Then
                Pedido.data = Nothing
            Else
                Pedido.data = MyDR("data")
            End If

            If IsDBNull(MyDR("hora")) Then
                Pedido.hora = ""
            Else
                Pedido.hora = MyDR("hora")
            End If

            If IsDBNull(MyDR("pagto")) Then
                Pedido.Pagto = 0
            Else
                Pedido.Pagto = MyDR("pagto")
            End If

            If IsDBNull(MyDR("operação")) Then
                Pedido.Operação = 0
            Else
                Pedido.Operação = MyDR("operação")
            End If

            If IsDBNull(MyDR("status")) Then
                Pedido.status = ""
            Else
                Pedido.status = MyDR("status")
            End If

            If IsDBNull(MyDR("nome")) Then
                Pedido.nome = ""
            Else
                Pedido.nome = MyDR("nome")
            End If

            If IsDBNull(MyDR("transporte")) Then
                Pedido.Transporte = 0
            Else
                Pedido.Transporte = MyDR("transporte")
            End If

            If IsDBNull(MyDR("condição")) Then
                Pedido.Condição = 0
            Else
                Pedido.Condição = MyDR("condição")
            End If

            If IsDBNull(MyDR("obs")) Then
                Pedido.obs = ""
            Else
                Pedido.obs = MyDR("obs")
            End If

            If IsDBNull(MyDR("SeuPedido")) Then
                Pedido.SeuPedido = ""
            Else
                Pedido.SeuPedido = MyDR("SeuPedido")
            End If

            If IsDBNull(MyDR("flag")) Then
                Pedido.flag = ""
            Else
                Pedido.flag = MyDR("flag")
            End If

            If IsDBNull(MyDR("PerIcms")) Then
                Pedido.PerIcms = 0
            Else
                Pedido.PerIcms = MyDR("PerIcms")
            End If

            If IsDBNull(MyDR("ValIcms")) Then
                Pedido.ValIcms = 0
            Else
                Pedido.ValIcms = MyDR("ValIcms")
            End If

            If IsDBNull(MyDR("PerIpi")) Then
                Pedido.PerIpi = 0
            Else
                Pedido.PerIpi = MyDR("PerIpi")
            End If

            If IsDBNull(MyDR("ValIpi")) Then
                Pedido.ValIpi = 0
            Else
                Pedido.ValIpi = MyDR("ValIpi")
            End If

            If IsDBNull(MyDR("tabela")) Then
                Pedido.tabela = ""
            Else
                Pedido.tabela = MyDR("tabela")
            End If

            If IsDBNull(MyDR("Representante")) Then
                Pedido.Representante = 0
            Else
                Pedido.Representante = MyDR("Representante")
            End If

            If IsDBNull(MyDR("TipoPedido")) Then
                Pedido.TipoPedido = ""
            Else
                Pedido.TipoPedido = MyDR("TipoPedido")
            End If

            If IsDBNull(MyDR("StatusPedido")) Then
                Pedido.StatusPedido = ""
            Else
                Pedido.StatusPedido = MyDR("StatusPedido")
            End If

            If IsDBNull(MyDR("numnota")) Then
                Pedido.NumNota = ""
            Else
                Pedido.NumNota = MyDR("numnota")
            End If

            If IsDBNull(MyDR("volume")) Then
                Pedido.Volume = ""
            Else
                Pedido.Volume = MyDR("volume")
            End If

            If IsDBNull(MyDR("descrição")) Then
                Pedido.Descrição = ""
            Else
                Pedido.Descrição = MyDR("descrição")
            End If

            If IsDBNull(MyDR("descrição2")) Then
                Pedido.Descrição2 = ""
            Else
                Pedido.Descrição2 = MyDR("descrição2")
            End If

            If IsDBNull(MyDR("faturado")) Then
                Pedido.Faturado = 0
            Else
                Pedido.Faturado = MyDR("faturado")
            End If

            If IsDBNull(MyDR("impresso")) Then
                Pedido.Impresso = 0
            Else
                Pedido.Impresso = MyDR("impresso")
            End If

            ' pedidos keeps the invoice number in numnota.
            Pedido.NotaFiscal = Pedido.NumNota

            Return Pedido
        End Function

    End Class

End Namespace
