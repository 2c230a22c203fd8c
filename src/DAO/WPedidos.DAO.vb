Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    ''' <summary>
    ''' Reads web orders from the WPedidos table, which has the columns of pedidos (header row with
    ''' lançamento 0, then the items). Every lookup returns a List(Of Model.WPedidos), or Nothing when
    ''' no row matches.
    ''' </summary>
    Public Class WPedidos

        Function ConsultarPedido(NúmeroDoPedido As String)

            MySql = "select * from WPedidos where número= ? order by lançamento"
            Return Consultar(MySql, NúmeroDoPedido)

        End Function

        Function ConsultarPedidoItens(NúmeroDoPedido As String)

            MySql = "select * from WPedidos where número= ? order by lançamento"
            Return Consultar(MySql, NúmeroDoPedido)

        End Function

        Function ConsultarPedidoItensPorProduto(NúmeroDoPedido As String, Produto As String)

            MySql = "select * from WPedidos where número= ? and produto= ? order by lançamento"
            Return Consultar(MySql, NúmeroDoPedido, Produto)

        End Function

        ''' <summary>
        ''' Each row is filled by the pedidos mapper. Nothing when there are no rows; on error a
        ''' message is shown and Nothing is returned.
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
                    Dim Lista As New List(Of Model.WPedidos)
                    While MyDR.Read
                        Lista.Add(Pedidos.AtualizaCampos(New Model.WPedidos))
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

    End Class

End Namespace
