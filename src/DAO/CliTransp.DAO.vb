Imports System.Data.OleDb

Namespace DAO

    ''' <summary>
    ''' Reads the carrier assigned to a customer from the CliTransp table.
    ''' </summary>
    Public Class CliTransp

        ''' <summary>
        ''' Returns the customer's carrier code (CodTransp), "" when it is NULL, or Nothing when the
        ''' customer has no row. On error a message is shown and Nothing is returned.
        ''' </summary>
        Function ConsultarPorCliente(CódigoCliente As String)

            MySql = "select * from CliTransp where CodCli= ?"
            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            cmd.Parameters.AddWithValue("?", If(CódigoCliente, ""))

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.Read Then
                    If IsDBNull(MyDR("CodTransp")) Then
                        Return ""
                    Else
                        Return MyDR("CodTransp")
                    End If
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
