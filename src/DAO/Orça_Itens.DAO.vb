Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    ''' <summary>
    ''' Reads the items of a quote from the orça_itens table, in lançamento order.
    ''' </summary>
    Public Class orça_itens

        ''' <summary>
        ''' Loads every item line of one quote from orça_itens. ConsultarOrçamentoPorNúmero puts the
        ''' query in the shared MySql variable and passes the quote number to ConsultarLista.
        ''' ConsultarLista binds it, opens a new connection and builds a List(Of Model.Orça_Itens)
        ''' by calling AtualizaCampos once per row through the shared MyDR reader. Callers get
        ''' Nothing both for a quote with no items and for a read error, so they cannot tell the two
        ''' apart from the result.
        ''' </summary>
        Function ConsultarOrçamentoPorNúmero(Número As Double)

            ' Número is a Double compared by exact equality against número; AddWithValue sends it
            ' as a double parameter.
            MySql = "select * from orça_itens where número= ? order by lançamento"
            Return ConsultarLista(MySql, Número)

        End Function

        ''' <summary>
        ''' One item per row, or Nothing when there are none, never an empty list. On error a
        ''' message is shown and Nothing is returned as well.
        ''' </summary>
        Private Function ConsultarLista(mysql As String, ParamArray valores() As Object)

            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.HasRows Then
                    Dim Lista As New List(Of Model.Orça_Itens)
                    ' Each Read moves MyDR to the next row before AtualizaCampos maps it, so items
                    ' are added in the order the query returns them, by lançamento.
                    While MyDR.Read
                        Lista.Add(AtualizaCampos())
                    End While
                    Return Lista
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                ' An error on any row, even after some items were read, drops the partial list and
                ' returns Nothing.
                MsgBox("Erro: " & Err.Description)
                Return Nothing
            Finally
                If ConexaoGarmevio.State = ConnectionState.Open Then ConexaoGarmevio.Close()
            End Try

        End Function

        ''' <summary>
        ''' número is read without a NULL check; NULL text becomes "", NULL numbers 0 and a NULL
        ''' dataentrega Nothing.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim Item As New Model.Orça_Itens
            Item.Número = MyDR("número")

            ' A NULL lançamento is mapped as 0, but the row keeps the place that the ORDER BY gave
            ' it in the list.
            If IsDBNull(MyDR("lançamento")) Then
                Item.Lançamento = 0
            Else
                Item.Lançamento = MyDR("lançamento")
            End If

            If IsDBNull(MyDR("produto")) Then
                Item.Produto = ""
            Else
                Item.Produto = MyDR("produto")
            End If

            If IsDBNull(MyDR("descricao")) Then
                Item.Descricao = ""
            Else
                Item.Descricao = MyDR("descricao")
            End If

            If IsDBNull(MyDR("qte")) Then
                Item.Qte = 0
            Else
                Item.Qte = MyDR("qte")
            End If

            If IsDBNull(MyDR("valor")) Then
                Item.Valor = 0
            Else
                Item.Valor = MyDR("valor")
            End If

            If IsDBNull(MyDR("descto")) Then
                Item.Descto = 0
            Else
                Item.Descto = MyDR("descto")
            End If

            If IsDBNull(MyDR("pedido")) Then
                Item.Pedido = ""
            Else
                Item.Pedido = MyDR("pedido")
            End If

            If IsDBNull(MyDR("dataentrega")) Then
                Item.DataEntrega = Nothing
            Else
                Item.DataEntrega = MyDR("dataentrega")
            End If

            If IsDBNull(MyDR("original")) Then
                Item.Original = 0
            Else
                Item.Original = MyDR("original")
            End If

            Return Item
        End Function

    End Class

End Namespace
