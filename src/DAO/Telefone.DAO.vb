Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    ''' <summary>
    ''' Reads a customer's phone from the telefones table.
    ''' </summary>
    Public Class Telefone

        ''' <summary>
        ''' The customer code is matched as text against codcli. A customer with several phone rows
        ''' gets only the first row the provider returns, because Consultar maps a single row and
        ''' the query has no order by.
        ''' </summary>
        Function consultarTelefonePorCódigo(códigodoCliente As String)

            MySql = "select * from telefones where codcli= ?"
            Return Consultar(MySql, códigodoCliente)

        End Function

        ''' <summary>
        ''' Only the first matching row is mapped. Nothing when no row matches; on error a
        ''' message is shown and Nothing is returned as well.
        ''' </summary>
        Private Function Consultar(mysql As String, ParamArray valores() As Object)

            ' The connection, command and reader are the shared fields that the other DAO classes
            ' also use, so this lookup must not run interleaved with another one.
            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.Read Then
                    ' The row is mapped while the reader is still open; returning from inside Try
                    ' still runs Finally afterwards, which closes the connection.
                    Return AtualizaCampos()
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
        ''' NULL columns become "".
        ''' </summary>
        Private Function AtualizaCampos()
            ' Every column, codcli and codigo included, falls back to "" on NULL, so callers get
            ' empty strings rather than NULL values.
            Dim Telefone As New Model.Telefone
            If IsDBNull(MyDR("codcli")) Then
                Telefone.CodCli = ""
            Else
                Telefone.CodCli = MyDR("codcli")
            End If

            If IsDBNull(MyDR("codigo")) Then
                Telefone.Codigo = ""
            Else
                Telefone.Codigo = MyDR("codigo")
            End If

            If IsDBNull(MyDR("telefone")) Then
                Telefone.Telefone = ""
            Else
                Telefone.Telefone = MyDR("telefone")
            End If

            If IsDBNull(MyDR("contato")) Then
                Telefone.Contato = ""
            Else
                Telefone.Contato = MyDR("contato")
            End If

            ' A new Model.Telefone is built on every call.
            Return Telefone
        End Function

    End Class

End Namespace
