Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    ''' <summary>
    ''' Reads the rows of an order from the Retira table, as a List(Of Model.Retira).
    ''' </summary>
    Public Class Retira

        Function consultarPorPedido(NumPedido As String)

            MySql = "select * from Retira where pedido= ?"
            Return ConsultarLista(MySql, NumPedido)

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
                    Dim Lista As New List(Of Model.Retira)
                    While MyDR.Read
                        Lista.Add(AtualizaCampos())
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
        ''' A NULL pedido becomes 0.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim Retira As New Model.Retira
            If IsDBNull(MyDR("pedido")) Then
                Retira.Pedido = 0
            Else
                Retira.Pedido = MyDR("pedido")
            End If

            Return Retira
        End Function

    End Class

End Namespace
