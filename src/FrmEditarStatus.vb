' Maintains the statusPedido table of order statuses, each a two-digit code with a description,
' through a grid and two text boxes. The grid is filled directly with OleDb, while lookups,
' inserts and updates go through BLL.StatusPedido. Whether txtCodigo is enabled sets the mode:
' enabled means a code typed for a new row, and disabled means a code generated by Novo or picked
' from the grid. Both TextChanged handlers share lblAviso and BtnSalvar, so their warnings decide
' whether Salvar stays enabled.
Imports System.Data.OleDb
Public Class FrmEditarStatus

    Private Sub FrmEditarStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CarregarGrid()
    End Sub

    Private Sub CarregarGrid()
        Try
            Dim sql As String = "SELECT codigo, status FROM statusPedido ORDER BY codigo"
            ' The adapter opens and closes the connection itself during Fill, so no Open call is
            ' needed here.
            ConexaoGarmevio = New System.Data.OleDb.OleDbConnection(ConnectionString)
            Dim da As New OleDbDataAdapter(sql, ConexaoGarmevio)
            Dim ds As New DataSet()
            da.Fill(ds, "statusPedido")
            ' Binding a fresh table replaces the previous source, so calling this after a save
            ' shows the stored rows.
            DataGridView1.DataSource = ds.Tables("statusPedido")
        Catch ex As Exception
            MsgBox("Erro ao carregar lista: " & ex.Message)
        End Try
    End Sub

    Private Sub BtnFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFechar.Click
        txtCodigo.Text = ""
        txtCodigo.Enabled = True
        txtStatus.Text = ""

        Me.Close()
    End Sub

    Private Sub BtnNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNovo.Click
        txtStatus.Text = ""
        Try
            ' Every code is read and scanned in memory, because codigo holds text and only values
            ' that parse as integers count toward the maximum.
            Dim conn As New OleDbConnection(ConnectionString)
            Dim cmd As New OleDbCommand("SELECT codigo FROM statusPedido", conn)
            conn.Open()
            Dim dr As OleDbDataReader = cmd.ExecuteReader()
            ' Starting at zero means an empty table, or one with no numeric codes, yields code 01.
            Dim maxVal As Integer = 0
            Do While dr.Read()
                Dim val = dr("codigo")
                If val IsNot Nothing AndAlso Not IsDBNull(val) Then
                    Dim v As Integer
                    ' Ignora valores não numéricos como "d17"
                    If Integer.TryParse(val.ToString(), v) Then
                        If v > maxVal Then
                            maxVal = v
                        End If
                    End If
                End If
            Loop
            dr.Close()
            conn.Close()

            Dim novoCodigo As Integer = maxVal + 1 'apenas dois digitos se mais da erro
            ' Example: with codes 01, 07 and 12, maxVal is 12 and the new code is 13; once 99
            ' exists, 100 is rejected.
            If novoCodigo > 99 Then
                MsgBox("Impossível gerar novo código: limite 2 dígitos atingido.")
                Return
            End If

            Dim codeStr As String = novoCodigo.ToString("D2") 'Formata com zero a esquerda
            ' The text is set while the box is still enabled, so txtCodigo_TextChanged runs in
            ' new-entry mode and hides lblAviso; the message is therefore shown afterwards.
            txtCodigo.Text = codeStr
            txtCodigo.Enabled = False
            txtStatus.Focus()
            lblAviso.Text = "Código gerado: " & codeStr
            lblAviso.Visible = True
            BtnSalvar.Enabled = True
        Catch ex As Exception
            MsgBox("Erro ao gerar código: " & ex.Message)
            txtCodigo.Text = ""
            txtCodigo.Enabled = True
        End Try
    End Sub
    Private Sub txtCodigo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.TextChanged
        lblAviso.Visible = False
        BtnSalvar.Enabled = True
        If Trim(txtCodigo.Text) <> "" Then
            Dim bll5 As New BLL.StatusPedido
            Dim rs5 = bll5.ConsultarStatusPorCodigo(txtCodigo.Text)
            ' The description is checked against the current txtStatus text. A match while the
            ' code is typed, or a match under another code, asks the user, and answering No skips
            ' the code warning below.
            Dim existeStatus = bll5.ConsultarStatusPorDescricao(txtStatus.Text)

            If existeStatus IsNot Nothing AndAlso (txtCodigo.Enabled OrElse existeStatus.codigo <> txtCodigo.Text) Then
                If MsgBox("Descrição já existe para o código " & existeStatus.codigo & ". Deseja prosseguir?", vbYesNo + vbQuestion, "Confirmação") = vbNo Then
                    Return
                End If
            End If


            ' In new-entry mode a taken code disables Salvar, while in edit mode the label only
            ' names the record that will change.
            If rs5 IsNot Nothing Then
                If txtCodigo.Enabled Then
                    lblAviso.Text = "Código já existe - " & rs5.Status
                    lblAviso.Visible = True
                    BtnSalvar.Enabled = False
                Else
                    lblAviso.Text = "Edição do registro existente - " & rs5.Status
                    lblAviso.Visible = True
                End If
            End If
        End If
    End Sub
    Private Sub txtStatus_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStatus.TextChanged
        ' The hint is shown only when no other warning is visible, so it never hides a code
        ' warning.
        If Trim(txtStatus.Text) = "" Then
            BtnSalvar.Enabled = False
            If Not lblAviso.Visible Then
                lblAviso.Text = "Informe a descrição do status"
                lblAviso.Visible = True
            End If
            Return
        End If
        Dim bll5 As New BLL.StatusPedido
        Dim existeStatus = bll5.ConsultarStatusPorDescricao(txtStatus.Text)
        If existeStatus IsNot Nothing Then
            ' A stored description is allowed only when it belongs to the code being edited in the
            ' disabled box.
            If txtCodigo.Enabled OrElse existeStatus.codigo <> txtCodigo.Text Then
                lblAviso.Text = "Descrição já existente (código: " & existeStatus.codigo & ")"
                lblAviso.Visible = True
                BtnSalvar.Enabled = False
                Return
            End If
        End If

        ' The code warning from txtCodigo_TextChanged is read back from the label text to keep
        ' Salvar disabled, so rewording that message breaks this check.
        If lblAviso.Text.StartsWith("Código já existe") And txtCodigo.Enabled Then
            BtnSalvar.Enabled = False
            Return
        Else
            BtnSalvar.Enabled = True
            ' Only this handler's own hint is cleared, and other warnings stay on screen.
            If lblAviso.Text = "Informe a descrição do status" Then
                lblAviso.Visible = False
            End If

        End If
    End Sub


    Private Sub BtnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSalvar.Click
        If Trim(txtCodigo.Text) = "" Or Trim(txtStatus.Text) = "" Then
            MsgBox("Preencha código e status.")
            Return
        End If

        Dim bll As New BLL.StatusPedido
        Dim salvo As Boolean
        ' Whether to insert or update is decided by the database at save time, not by the box
        ' state. A typed code that already exists asks before overwriting, while a generated or
        ' picked code updates directly.
        If bll.ConsultarStatusPorCodigo(txtCodigo.Text) Is Nothing Then
            salvo = bll.InserirStatus(txtCodigo.Text, txtStatus.Text)
        Else
            If txtCodigo.Enabled Then
                If MsgBox("Código já existe. Deseja sobrescrever o registro existente?", vbYesNo + vbQuestion, "Confirmar") <> vbYes Then
                    Return
                End If
                salvo = bll.AtualizarStatus(txtCodigo.Text, txtStatus.Text)
            Else
                salvo = bll.AtualizarStatus(txtCodigo.Text, txtStatus.Text)
            End If
        End If

        ' After a save the boxes return to new-entry mode and the grid reloads.
        If salvo Then
            MsgBox("Registro salvo com sucesso.")
            txtCodigo.Text = ""
            txtCodigo.Enabled = True
            txtStatus.Text = ""
            CarregarGrid()
        Else
            MsgBox("Falha ao salvar registro.")
        End If
    End Sub

    ''' <summary>
    ''' Brings the status of the row into the boxes. The code box is disabled, which marks the
    ''' edit of an existing code: Salvar then changes its text. The text goes in before the code,
    ''' so the description check finds it under its own code.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Clicks on the header row arrive with RowIndex -1 and are ignored.
        If e.RowIndex < 0 Then Exit Sub
        txtCodigo.Enabled = False
        ' Appending "" turns an empty database value into an empty string for the box.
        txtStatus.Text = DataGridView1.Rows(e.RowIndex).Cells("status").Value & ""
        txtCodigo.Text = DataGridView1.Rows(e.RowIndex).Cells("codigo").Value & ""
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

    End Sub
End Class
