Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    ''' <summary>
    ''' Reads one product from the produtos table. Each lookup returns a Model.Produtos, or Nothing
    ''' when no row matches.
    ''' </summary>
    Public Class Produtos

        ''' <summary>
        ''' The product code is bound as text to the single placeholder, so it matches
        ''' estoque_codigo only by exact equality, and a Nothing code is sent as "" rather than as a
        ''' NULL parameter.
        ''' </summary>
        Function ConsultarProdutoPorCódigo(CódigoProduto As String)

            MySql = "select * from produtos where estoque_codigo= ?"
            Return Consultar(MySql, CódigoProduto)

        End Function

        ''' <summary>
        ''' The description must match estoque_descrição exactly, because = is used with no LIKE or
        ''' wildcard; when several products share a description, only one of them comes back.
        ''' </summary>
        Function ConsultarProdutoPorDescrição(DescriçãoDoProduto As String)

            MySql = "select * from produtos where estoque_descrição= ?"
            Return Consultar(MySql, DescriçãoDoProduto)

        End Function

        ''' <summary>
        ''' Matching is exact on estoque_referência, and only the first matching row is mapped, so
        ''' duplicate references hide every product after the first.
        ''' </summary>
        Function ConsultarProdutoPorReferência(Referência As String)

            MySql = "select * from produtos where estoque_referência= ?"
            Return Consultar(MySql, Referência)

        End Function

        Function ConsultarProdutoPorCódigoBarras(CódigoDeBarras As String)

            MySql = "select * from produtos where estoque_codbarras= ?"
            Return Consultar(MySql, CódigoDeBarras)

        End Function

        ''' <summary>
        ''' The SKU column is the only lookup column here without the estoque_ prefix.
        ''' </summary>
        Function ConsultarProdutoPorSKU(SKU As String)

            MySql = "select * from produtos where SKU= ?"
            Return Consultar(MySql, SKU)

        End Function

        ''' <summary>
        ''' Only the first matching row is mapped. Nothing when no row matches; on error a
        ''' message is shown and Nothing is returned as well.
        ''' </summary>
        Private Function Consultar(mysql As String, ParamArray valores() As Object)

            ' Each call builds a fresh connection and command and stores them in the shared
            ' ConexaoGarmevio and cmd, which replaces whatever the previous lookup in any DAO
            ' class left there.
            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next

            Try
                cmd.Connection.Open()
                ' MyDR is also a shared field, and AtualizaCampos reads it directly instead of
                ' taking the reader as an argument.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                ' The query has no order by, so when several rows match, the row that Read reaches
                ' first is whichever one the provider returns first.
                If MyDR.Read Then
                    ' AtualizaCampos must run here, while the reader is positioned on the row and
                    ' the connection is still open; the Finally block closes the connection only
                    ' after this return value has been built.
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
        ''' estoque_codigo is read without a NULL check; NULL text becomes "" and NULL quantities 0.
        ''' </summary>
        Private Function AtualizaCampos()
            ' Each call creates a new Model.Produtos, so a returned product is never shared with
            ' an earlier result.
            Dim Produto As New Model.Produtos
            Produto.estoque_codigo = MyDR("estoque_codigo")

            If IsDBNull(MyDR("estoque_referência")) Then
                Produto.estoque_referência = ""
            Else
                Produto.estoque_referência = MyDR("estoque_referência")
            End If

            If IsDBNull(MyDR("estoque_descrição")) Then
                Produto.estoque_descrição = ""
            Else
                Produto.estoque_descrição = MyDR("estoque_descrição")
            End If

            If IsDBNull(MyDR("estoque_marca")) Then
                Produto.estoque_marca = ""
            Else
                Produto.estoque_marca = MyDR("estoque_marca")
            End If

            If IsDBNull(MyDR("estoque_linha")) Then
                Produto.estoque_linha = ""
            Else
                Produto.estoque_linha = MyDR("estoque_linha")
            End If

            If IsDBNull(MyDR("estoque_setor")) Then
                Produto.estoque_setor = ""
            Else
                Produto.estoque_setor = MyDR("estoque_setor")
            End If

            If IsDBNull(MyDR("estoque_unidade")) Then
                Produto.estoque_unidade = ""
            Else
                Produto.estoque_unidade = MyDR("estoque_unidade")
            End If

            If IsDBNull(MyDR("composição")) Then
                Produto.composição = ""
            Else
                Produto.composição = MyDR("composição")
            End If

            ' Stock quantities default to 0 on NULL, so a missing value cannot be told apart from
            ' a real zero.
            If IsDBNull(MyDR("estoque_anterior")) Then
                Produto.Estoque_Anterior = 0
            Else
                Produto.Estoque_Anterior = MyDR("estoque_anterior")
            End If

            If IsDBNull(MyDR("entradas")) Then
                Produto.entradas = 0
            Else
                Produto.entradas = MyDR("entradas")
            End If

            If IsDBNull(MyDR("saídas")) Then
                Produto.Saídas = 0
            Else
                Produto.Saídas = MyDR("saídas")
            End If

            Return Produto
        End Function

    End Class

End Namespace
