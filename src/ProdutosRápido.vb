Imports System.Data.OleDb

''' <summary>
''' Quick look at one product by its code: description, table price (estoque_tabela, the price
''' TipoDeVenda_TB1 falls back to) and stock (previous + entries - exits).
''' </summary>
Public Class ProdutosRápido

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim ConexãoProduto As New OleDbConnection(ConnectionString)
        ' The stock is summed in SQL; if any of the three columns is null, the sum is null and the
        ' label ends up empty.
        Dim CmdProduto As New OleDbCommand("select estoque_descrição, estoque_tabela, estoque_anterior + entradas - saídas as estoque from produtos where estoque_codigo = ?", ConexãoProduto)
        CmdProduto.Parameters.AddWithValue("?", TxtCódigo.Text.Trim)
        ' The labels are reset first, so an unknown code or a failed read leaves "Produto Não
        ' Localizado." with blank price and stock.
        LblDescrição.Text = "Produto Não Localizado."
        LblPreço.Text = ""
        LblEstoque.Text = ""
        Try
            ConexãoProduto.Open()
            Dim LeitorProduto As OleDbDataReader = CmdProduto.ExecuteReader(CommandBehavior.CloseConnection)
            If LeitorProduto.Read Then
                ' Appending "" turns a DBNull into an empty string instead of throwing.
                LblDescrição.Text = LeitorProduto("estoque_descrição") & ""
                ' FormatCurrency would throw on DBNull, so a product without a table price keeps
                ' the price blank.
                If Not IsDBNull(LeitorProduto("estoque_tabela")) Then LblPreço.Text = FormatCurrency(LeitorProduto("estoque_tabela"), 2)
                LblEstoque.Text = LeitorProduto("estoque") & ""
            End If
            LeitorProduto.Close()
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
        End Try
        ' Closing an already closed connection does nothing, so this also covers a failure after
        ' Open.
        ConexãoProduto.Close()
        ' Selecting the code lets the next code typed replace it.
        TxtCódigo.SelectAll()
    End Sub
End Class
