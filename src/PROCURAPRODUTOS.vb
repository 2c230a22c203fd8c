Imports System.Data.OleDb

''' <summary>
''' Product search by part of the description. The chosen product is the selected row of
''' DataGridViewProcuraProduto, its code in the first cell: FrmConsultaEstoque reads it there, and
''' so does the caller after ShowDialog returns DialogResult.OK.
''' </summary>
Public Class PROCURAPRODUTOS

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Adaptador As New OleDbDataAdapter("select estoque_codigo as Código, estoque_descrição as Descrição from produtos where estoque_descrição like ? order by estoque_descrição", New OleDbConnection(ConnectionString))
        Dim Tabela As New DataTable
        Adaptador.SelectCommand.Parameters.AddWithValue("?", "%" & TxtDescrição.Text.Trim & "%")
        Try
            Adaptador.Fill(Tabela)
        Catch ex As Exception
            MsgBox("Erro Durante a Leitura da Tabela Produtos: " & Err.Description, MsgBoxStyle.Critical)
        End Try
        DataGridViewProcuraProduto.DataSource = Tabela
        DataGridViewProcuraProduto.Select()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click, DataGridViewProcuraProduto.CellDoubleClick
        If DataGridViewProcuraProduto.SelectedRows.Count > 0 Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' FrmConsultaEstoque reads the product in its Load, which runs once per instance, so the
    ''' instance is disposed after each look and the next look gets a new one.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If DataGridViewProcuraProduto.SelectedRows.Count > 0 Then
            FrmConsultaEstoque.ShowDialog()
            FrmConsultaEstoque.Dispose()
        End If
    End Sub
End Class
