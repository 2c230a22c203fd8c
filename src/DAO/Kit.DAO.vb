' Fetches every kit row for a product code and returns them as a List(Of Model.Kit), or Nothing
' when there are none. Consultar walks the shared reader MyDR row by row and has AtualizaCampos
' map each one. On an error it shows a message box, and the function then ends returning Nothing.
Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    Public Class kit

        Function ConsultarKitPorCódigo(CódigoProduto As String)

            MySql = "select * from kit where codpro= ? order by codpro  "
            ' Trim drops surrounding spaces, so " 123 " and "123" query the same rows.
            Return Consultar(MySql, Trim(CódigoProduto))

        End Function

        Private Function Consultar(mysql As String, ParamArray valores() As Object)

            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, Conexao)
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                Dim itemKit As New List(Of Model.Kit)

                If (MyDR.HasRows) Then

                    While MyDR.Read
                        ws_erro = 0
                        itemKit.Add(AtualizaCampos())
                    End While

                    Return itemKit

                Else
                    Return Nothing

                End If
            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try

        End Function
        Private Function AtualizaCampos()
            Dim kit As New Model.Kit
            kit.Codpro = MyDR.Item("codpro")
            kit.Item = MyDR.Item("item")
            ' FormatNumber rounds to two decimals as text in the current culture, and CDec reads
            ' that text back, so 2.456 becomes 2.46.
            kit.Qtde = CDec(FormatNumber(MyDR.Item("qtde"), 2))


            If IsDBNull(MyDR.Item("valor")) Then

                kit.Valor = 0

            Else
                kit.Valor = CDec(FormatNumber(MyDR.Item("valor"), 2))

            End If

            If IsDBNull(MyDR.Item("referencia")) Then

                kit.Referência = 0

            Else

                ' Unlike qtde and valor, the formatted text is assigned without CDec, while a null
                ' referencia gives 0.
                kit.Referência = FormatNumber(MyDR.Item("referencia"), 2)

            End If

            Return kit
        End Function

    End Class

End Namespace
