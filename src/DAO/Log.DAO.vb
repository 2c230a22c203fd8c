Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    ''' <summary>
    ''' Reads and writes the Log table of log.mdb, through ConnectionStringLog.
    ''' </summary>
    Public Class Log

        Function ConsultarLogPorUsuario(Usuario As String)

            MySql = "select * from Log where usuario= ?"
            Return Consultar(MySql, Usuario)

        End Function

        ''' <summary>
        ''' Runs the caller's SQL text as it is on log.mdb. True when it ran; on error a message is
        ''' shown and False is returned.
        ''' </summary>
        Function InserirRegistro(Mysql As String)

            ConexaoGarmevio = New OleDbConnection(ConnectionStringLog)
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
        ''' Only the first matching row is mapped. Nothing when no row matches; on error a
        ''' message is shown and Nothing is returned as well.
        ''' </summary>
        Private Function Consultar(mysql As String, ParamArray valores() As Object)

            ConexaoGarmevio = New OleDbConnection(ConnectionStringLog)
            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.Read Then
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
            Dim Log As New Model.Log
            If IsDBNull(MyDR("usuario")) Then
                Log.Usuario = ""
            Else
                Log.Usuario = MyDR("usuario")
            End If

            If IsDBNull(MyDR("registro")) Then
                Log.Registro = ""
            Else
                Log.Registro = MyDR("registro")
            End If

            Return Log
        End Function

    End Class

End Namespace
