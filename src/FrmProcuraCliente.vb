Imports System.Data.OleDb

''' <summary>
''' Customer search by part of the name (razaosocial). The chosen customer is the selected row of
''' DataGridViewProcuraCliente, its code in the first cell, read by the caller after ShowDialog
''' returns DialogResult.OK.
''' </summary>
Public Class FrmProcuraCliente

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Adaptador As New OleDbDataAdapter("select codigocliente as Código, razaosocial as [Razão Social] from clientes where razaosocial like ? order by razaosocial", New OleDbConnection(ConnectionString))
        Dim Tabela As New DataTable
        Adaptador.SelectCommand.Parameters.AddWithValue("?", "%" & TxtNome.Text.Trim & "%")
        Try
            Adaptador.Fill(Tabela)
        Catch ex As Exception
            MsgBox("Erro Durante a Leitura da Tabela Clientes: " & Err.Description, MsgBoxStyle.Critical)
        End Try
        DataGridViewProcuraCliente.DataSource = Tabela
        DataGridViewProcuraCliente.Select()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click, DataGridViewProcuraCliente.CellDoubleClick
        If DataGridViewProcuraCliente.SelectedRows.Count > 0 Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
End Class
