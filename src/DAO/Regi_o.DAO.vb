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

        Function consultarRegiãoPorDescricao(DescriçãodaRegião As Double)

            MySql = "select * from Regiao where descricao =" & DescriçãodaRegião
            Return Consultar(MySql)
        End Function

        ''' <summary>
        ''' Takes a complete SQL text with no parameters and maps only the first row. On error a
        ''' message box appears and Nothing is returned, just as when nothing matches.
        ''' </summary>
        Private Function Consultar(mysql As String)

            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, ConexaoGarmevio)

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
