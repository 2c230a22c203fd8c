Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    ''' <summary>
    ''' Reads one sales region from the Regiao table.
    ''' </summary>
    Public Class Região

        Function consultarRegiãoPorCódigo(códigodaRegião As Double)

            ' The Double is appended to the SQL text in its string form.
            MySql = "select * from Regiao where codigo =" & códigodaRegião
            Return Consultar(MySql)

        End Function

        Function consultarRegiãoPorDescricao(DescriçãodaRegião As String)

            MySql = "select * from Regiao where descricao = ?"
            Return Consultar(MySql, DescriçãodaRegião)
        End Function

        ''' <summary>
        ''' Takes a SQL text and the values of its ? placeholders in order, and maps only the first
        ''' row. On error a message box appears and Nothing is returned, just as when nothing matches.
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
        ''' codigo and descricao are read without NULL checks.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim Regiao As New Global.Pedidos.Model.Região
            Regiao.codigo = MyDR.Item("codigo")
            Regiao.Descricao = MyDR.Item("descricao")
            Return Regiao
        End Function

    End Class

End Namespace
