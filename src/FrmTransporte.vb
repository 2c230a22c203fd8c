Imports System.Data.OleDb

''' <summary>
''' The carriers of the transportadora table, opened by F9 on the order search.
''' </summary>
Public Class FrmTransporte

    ''' <summary>
    ''' Lists every carrier, ordered by empresa. Fill opens and closes the connection itself when it
    ''' is closed.
    ''' </summary>
    Private Sub FrmTransporte_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Sql = "select código, empresa, fantasia, cidade, estado, fone1, contato, situação from transportadora order by empresa"
            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            Dim da As New OleDbDataAdapter(Sql, ConexaoGarmevio)
            Dim dt As New DataTable
            da.Fill(dt)
            DataGridView1.DataSource = dt
        Catch ex As Exception
            ' On failure the grid keeps its earlier content, empty on a first load.
            MsgBox("Erro ao carregar transportadoras: " & ex.Message)
        End Try
    End Sub

    Private Sub BtnFechar_Click(sender As Object, e As EventArgs) Handles BtnFechar.Click
        Me.Close()
    End Sub

End Class
