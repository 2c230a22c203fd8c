' Loads every ProdutoMat row for a product code into a List(Of Model.MateriaPrima), or returns
' Nothing when none exist. Consultar opens a new connection and has AtualizaCampos map each row
' from the shared reader MyDR. On any error it shows a message box and returns Nothing, so callers
' see the same result for an error as for no rows.
Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    Public Class MateriaPrima

        Function ConsultarMatériaPrimaPorCódigo(CódigoProduto As String)

            MySql = "select * from ProdutoMat where codpro= ?"
            Return Consultar(MySql, CódigoProduto)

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

                ' HasRows is checked first, so an empty result yields Nothing rather than an empty
                ' list, and callers must test for Nothing.
                If MyDR.HasRows Then
                    Dim MateriaPrima As New List(Of Model.MateriaPrima)
                    While MyDR.Read
                        MateriaPrima.Add(AtualizaCampos())
                    End While
                    Return MateriaPrima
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
            Dim MateriaPrima As New Model.MateriaPrima
            MateriaPrima.Codpro = MyDR.Item("codpro")
            MateriaPrima.MatPrima = MyDR.Item("Matprima")
            MateriaPrima.Qte = MyDR.Item("Qte")
            Return MateriaPrima
        End Function

    End Class

End Namespace
