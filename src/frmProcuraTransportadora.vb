Imports System.Data.OleDb

''' <summary>
''' Carrier search. The chosen carrier's code goes to CodigoTransportadoraTB1 and its name to
''' CodigoTransportadoraTB2; CodigoTransportadoraTB1 stays Nothing when the screen is left without
''' a choice. ws_opção "PedidosTransporte" (the order search's batch change) only returns them;
''' any other mode (the main screen's F4) also sets the main screen's carrier.
''' </summary>
Public Class frmProcuraTransportadora

    Private Sub frmProcuraTransportadora_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodigoTransportadoraTB1 = Nothing
        CodigoTransportadoraTB2 = Nothing
        txtProcura.Text = ""
        ' With an empty filter the pattern is "%%", which matches every carrier whose empresa is
        ' not null.
        CarregarGrid()
    End Sub

    ''' <summary>
    ''' Runs on Load and on every keystroke in txtProcura. Each call builds a new connection that
    ''' Fill opens and closes, and it replaces the grid's DataSource.
    ''' </summary>
    Private Sub CarregarGrid()
        Try
            Sql = "select código, empresa, fantasia, cidade, estado from transportadora where empresa like ? order by empresa"
            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            Dim da As New OleDbDataAdapter(Sql, ConexaoGarmevio)
            ' The typed text is wrapped as "%text%", so it matches anywhere in empresa.
            da.SelectCommand.Parameters.AddWithValue("?", "%" & txtProcura.Text & "%")
            Dim dt As New DataTable
            da.Fill(dt)
            DataGridView1.DataSource = dt
        Catch ex As Exception
            MsgBox("Erro ao carregar transportadoras: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by Enter on the grid, a double-click and BtnConfirmar.
    ''' </summary>
    Private Sub Escolher()
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        ' The cells are read by the column names of the select in CarregarGrid, so renaming those
        ' columns there breaks this.
        CodigoTransportadoraTB1 = DataGridView1.CurrentRow.Cells("código").Value
        CodigoTransportadoraTB2 = DataGridView1.CurrentRow.Cells("empresa").Value
        ' In "PedidosTransporte" mode only the two globals are set; otherwise the name also goes
        ' straight into the main screen's carrier box.
        If ws_opção <> "PedidosTransporte" Then
            frmTelaPedidos.cboxTransporteTB1.Text = CodigoTransportadoraTB2
        End If
        Me.Close()
    End Sub

    Private Sub txtProcura_TextChanged(sender As Object, e As EventArgs) Handles txtProcura.TextChanged
        CarregarGrid()
    End Sub

    ''' <summary>
    ''' Enter or Down hands focus to the grid so the arrows move through the results.
    ''' </summary>
    Private Sub txtProcura_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProcura.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            DataGridView1.Focus()
        End If
    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking the key handled stops the grid's own Enter move to the next row, so
            ' CurrentRow is still the highlighted carrier.
            e.Handled = True
            Escolher()
        End If
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Escolher()
    End Sub

    Private Sub BtnConfirmar_Click(sender As Object, e As EventArgs) Handles BtnConfirmar.Click
        Escolher()
    End Sub

    ''' <summary>
    ''' Leaving here skips Escolher, so the globals stay as Load set them.
    ''' </summary>
    Private Sub BtnSair_Click(sender As Object, e As EventArgs) Handles BtnSair.Click
        Me.Close()
    End Sub

    Private Sub frmProcuraTransportadora_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape closes without choosing, like BtnSair.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

End Class
