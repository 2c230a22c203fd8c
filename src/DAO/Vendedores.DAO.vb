' Looks up one vendedores row by código and returns it as a Model.Vendedores holding only código
' and nome, or Nothing when no row matches. Consultar maps the first row through the shared reader
' MyDR. On an error it shows a message box and returns Nothing, the same result as no match.
Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    Public Class Vendedores

        Function consultarVendedorPorCódigo(código As String)

            MySql = "select * from vendedores where código= ?"
            Return Consultar(MySql, código)

        End Function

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

        Private Function AtualizaCampos()
            Dim Vendedores As New Global.Pedidos.Model.Vendedores
            ' Neither column is checked for DBNull, unlike the Estados and Transporte mappers, so
            ' the row values are copied as they are.
            Vendedores.Código = MyDR.Item("código")
            Vendedores.Nome = MyDR.Item("nome")

            Return Vendedores
        End Function

    End Class

End Namespace
