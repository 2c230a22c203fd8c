' Shows the stock of the product selected in PROCURAPRODUTOS at each branch. On load the grid is
' configured first and then filled. Filling queries every company that BLL.Empresa returns whose
' TipoBcoDados is "SQL", one at a time. For each one it opens an OleDb connection to that branch's
' own database and reads the product's stock by its code. It adds one row per branch that answers,
' and branches that fail to connect get an error message and no row.
Imports System.Data.OleDb

Imports System.Web.services
Imports System.Net.Mail
Public Class FrmConsultaEstoque

    Private oListadeempresas As New BLL.Empresa
    Private Listadeempresas As New List(Of Model.Empresa)

    Private Sub FrmConsultaEstoque_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' SelectedRows(0) needs at least one selected row in the search grid. A DBNull code stops
        ' the load before the grid is configured or filled.
        If IsDBNull(PROCURAPRODUTOS.DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value) Then
            MsgBox("Selecionar produto para pesquisa.", vbInformation)
            Exit Sub
        End If
        ' The grid must get its two columns before rows are added to it.
        configuraDataGridView()
        preencheDataGridView()

    End Sub

    Private Sub preencheDataGridView()
        ' Removes rows left from an earlier fill, so each branch appears only once.
        DataGridView1.Rows.Clear()

        Listadeempresas = oListadeempresas.ConsultarListaDeEmpresas()
        ' A Nothing list cancels the fill. An empty list leaves the grid empty.
        If Listadeempresas Is Nothing Then
            MsgBox("Empresas não localizadas, operação cancelada.", vbCritical)
            Return
        End If
        Me.Cursor = Cursors.WaitCursor
        For i = 0 To Listadeempresas.Count - 1
            ' Companies with any other database type are skipped and get no row.
            If Listadeempresas(i).TipoBcoDados = "SQL" Then
                Try
                    ' The stored password is passed through CripSenha before it goes into the
                    ' connection string. Connect Timeout=10 limits the wait on each offline branch
                    ' to about ten seconds.
                    ConnectionString2 = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=10; User ID=" & Listadeempresas(i).Usuario & ";Password=" & CripSenha(Listadeempresas(i).Senha) & ";Initial Catalog=" & Listadeempresas(i).NomeDoBanco & ";Data Source=" & Listadeempresas(i).Servidor & ""
                    ConexaoSQL = New OleDbConnection(ConnectionString2)
                    Try
                        If ConexaoSQL.State = ConnectionState.Closed Then
                            ConexaoSQL.Open()
                        End If
                        ' Current stock is computed in SQL from previous stock plus entries minus
                        ' exits. For example, 50 + 20 - 15 gives 55. The ? is bound by position,
                        ' so the parameter name below is not used for matching.
                        MySql = "select estoque_anterior + entradas - saídas as estoque from produtos where estoque_codigo=?"
                        cmd = New OleDbCommand(MySql, ConexaoSQL)
                        cmd.Parameters.AddWithValue("@estoque_codigo", CStr(PROCURAPRODUTOS.DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value))
                        ' CloseConnection makes closing the reader also close ConexaoSQL.
                        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                        ' A product code with no row in this branch's database is shown as "Não
                        ' disponível" rather than skipped.
                        If MyDR.HasRows Then
                            If (MyDR.Read()) Then
                                DataGridView1.Rows.Add(Listadeempresas(i).Fantasia, MyDR.Item("estoque"))
                            Else
                                DataGridView1.Rows.Add(Listadeempresas(i).Fantasia, "Não disponível")
                            End If
                        Else
                            DataGridView1.Rows.Add(Listadeempresas(i).Fantasia, "Não disponível")
                        End If
                    Catch ex As Exception
                        ' Any failure while opening or querying shows this message and moves on to
                        ' the next branch without adding a row.
                        MsgBox("Filial: " & Listadeempresas(i).Fantasia & " não esta on-Line.", vbCritical)
                    Finally
                        ' Runs after success or failure, so each branch's connection is released
                        ' before the next one is opened.
                        ConexaoSQL.Close()
                    End Try
                Catch ex As Exception
                    MsgBox("Não foi possível consultar Filial: " & Listadeempresas(i).Fantasia & " " & Err.Description)
                End Try
            End If
        Next
        ConexaoSQL.Close()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub configuraDataGridView()
        'configuração DataGridView
        Me.Controls.Add(DataGridView1)

        ' Columns(0) and Columns(1) below exist only after ColumnCount creates them.
        DataGridView1.ColumnCount = 2
        Dim CellStyle = DataGridView1.ColumnHeadersDefaultCellStyle
        CellStyle.BackColor = Color.Tomato
        CellStyle.ForeColor = Color.White
        CellStyle.Font = New Font(DataGridView1.Font, FontStyle.Bold)

        With DataGridView1
            .Name = "DataGridView1"
            .Location = New Point(8, 8)
            .Size = New Size(250, 200)
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
            .CellBorderStyle = DataGridViewCellBorderStyle.[Single]
            .GridColor = Color.Black
            .RowHeadersVisible = False

            .Columns(0).Name = "Loja"
            .Columns(0).Width = 300
            .Columns(1).Name = "Estoque"
            .Columns(1).Width = 150
            .Columns(1).DefaultCellStyle.Font = New Font(DataGridView1.DefaultCellStyle.Font, FontStyle.Bold)
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            ' Fill docking makes the grid fill the form, which overrides the Location and Size set
            ' above.
            .Dock = DockStyle.Fill
        End With
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub FrmConsultaEstoque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub FrmConsultaEstoque_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

    End Sub
End Class
