' Offers freight quotes for the order open in frmTelaPedidos and adds the one the user picks to
' that order as a line in the Pedido1 table. On load, a Frete_Calcular.Frete object computes
' quotes in one of three modes, chosen from an ini setting and the CEP field on the CalcularFrete
' form. The results fill the grid and the weight and volume boxes. Button1 inserts the selected
' row through the shared ConexaoWped connection, then updates the order form's lines, total,
' weight, volumes and carrier, logs the change and closes. Button2 closes the form without
' changes.
Imports System.Data.OleDb
Public Class FrmSelecionaFrete
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub FrmSelecionaFrete_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim objFrete As New Frete_Calcular.Frete
        ' The mode is chosen in this order. If the ini key CalcularFreteCepCerto under Pedido
        ' reads "S" (trimmed, any case), "CepCerto" is used whatever the CEP is. Otherwise a
        ' non-blank CEP on CalcularFrete gives "Manual", and a blank one gives "Pedido". The order
        ' number goes through Val, so non-numeric text becomes 0.
        If Fu_le_Meuini("Pedido", "CalcularFreteCepCerto", 3).Trim.ToUpper = "S" Then
            objFrete.CalcularFretePedido(CódigoDaEmpresa, Val(frmTelaPedidos.txtPedNumTB1.Text), "CepCerto")
        Else
            If CalcularFrete.txtCep.Text.Trim <> "" Then
                objFrete.CalcularFretePedido(CódigoDaEmpresa, Val(frmTelaPedidos.txtPedNumTB1.Text), "Manual")
            Else
                objFrete.CalcularFretePedido(CódigoDaEmpresa, Val(frmTelaPedidos.txtPedNumTB1.Text), "Pedido")
            End If
        End If
        ' The grid is built only when the calculation filled Municípios. If it is Nothing, the
        ' grid keeps its design-time state and the weight and volume boxes stay as they were.
        If Not objFrete.Municípios Is Nothing Then
            ' Columns are rebuilt on each load under the names Transportadora, Frete and Prazo,
            ' because Button1_Click reads cells by these names.
            DataGridViewSelecionarFrete.Columns.Clear()
            DataGridViewSelecionarFrete.GridColor = Color.Red
            DataGridViewSelecionarFrete.CellBorderStyle = DataGridViewCellBorderStyle.None
            DataGridViewSelecionarFrete.BackgroundColor = Color.LightGray
            DataGridViewSelecionarFrete.DefaultCellStyle.SelectionBackColor = Color.Green
            DataGridViewSelecionarFrete.DefaultCellStyle.SelectionForeColor = Color.Yellow
            DataGridViewSelecionarFrete.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            DataGridViewSelecionarFrete.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            DataGridViewSelecionarFrete.AllowUserToResizeColumns = False
            DataGridViewSelecionarFrete.RowsDefaultCellStyle.BackColor = Color.Bisque
            DataGridViewSelecionarFrete.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            DataGridViewSelecionarFrete.AllowUserToAddRows = False
            DataGridViewSelecionarFrete.AllowUserToDeleteRows = False
            ' Editing is disabled and only one full row can be selected, so Button1_Click normally
            ' finds at most one selected row.
            DataGridViewSelecionarFrete.EditMode = DataGridViewEditMode.EditProgrammatically
            DataGridViewSelecionarFrete.MultiSelect = False
            DataGridViewSelecionarFrete.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            DataGridViewSelecionarFrete.Rows.Clear()
            DataGridViewSelecionarFrete.Columns.Add("Transportadora", "Transportadora")
            DataGridViewSelecionarFrete.Columns.Add("Frete", "Frete")
            DataGridViewSelecionarFrete.Columns.Add("Prazo", "Prazo")
            DataGridViewSelecionarFrete.Columns("Transportadora").Width = 140
            DataGridViewSelecionarFrete.Columns("Frete").Width = 100
            DataGridViewSelecionarFrete.Columns("Frete").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridViewSelecionarFrete.Columns("Prazo").Width = 60
            DataGridViewSelecionarFrete.Columns("Prazo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The ini key is read again here. Sedex and Pac rows taken from objFrete's own fields
            ' appear only in CepCerto mode, and can sit next to a Sedex row from Municípios.
            If Fu_le_Meuini("Pedido", "CalcularFreteCepCerto", 3).Trim.ToUpper = "S" Then
                DataGridViewSelecionarFrete.Rows.Add("Sedex", objFrete.valorSedex, objFrete.prazoSedex)
                DataGridViewSelecionarFrete.Rows.Add("Pac", objFrete.valorPac, objFrete.prazoPac)
            End If
            ' A carrier row is added only when its Municípios member is not Nothing. Its value and
            ' deadline come from the matching VFrete and _Prazo members.
            If Not objFrete.Municípios.Latam Is Nothing Then
                DataGridViewSelecionarFrete.Rows.Add("Latam", objFrete.Municípios.VFreteLatam, objFrete.Municípios.Latam_Prazo)
            End If
            If Not objFrete.Municípios.Rodomax Is Nothing Then
                DataGridViewSelecionarFrete.Rows.Add("Rodomax", objFrete.Municípios.VFreteRodomax, objFrete.Municípios.Rodomax_Prazo)
            End If
            If Not objFrete.Municípios.Sedex Is Nothing Then
                DataGridViewSelecionarFrete.Rows.Add("Sedex", objFrete.Municípios.VFreteSedex, objFrete.Municípios.Sedex_Prazo)
            End If
            If Not objFrete.Municípios.TNT Is Nothing Then
                DataGridViewSelecionarFrete.Rows.Add("TNT", objFrete.Municípios.VFreteTNT, objFrete.Municípios.TNT_Prazo)
            End If
            txtPeso.Text = objFrete.Municípios.Peso
            txtVolume.Text = objFrete.Municípios.Volumes
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If DataGridViewSelecionarFrete.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Frete.", MsgBoxStyle.Information)
            Exit Sub
        End If
        If DataGridViewSelecionarFrete.SelectedRows.Count > 1 Then
            MsgBox("Selecionar somente um valor de Frete.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' The loop walks every row and acts only on the selected one. The loop variable is Object,
        ' so Selected and Index are resolved at run time.
        For Each i As Object In DataGridViewSelecionarFrete.Rows
            If i.selected Then
                ' VerificarLançamento runs on the order form before the product code and
                ' description are set. Lançamento is bound as a parameter only after that.
                frmTelaPedidos.VerificarLançamento("pedido1")
                frmTelaPedidos.txtCodProdTB1.Text = "01000"
                frmTelaPedidos.txtDescriProdTB1.Text = "FRETE(MP)"
                ' OleDb placeholders are positional and the parameter names are ignored. The
                ' AddWithValue calls must therefore follow the ? order: Produto, Lançamento,
                ' Cliente, valor, total, Data, tabela. Qte is fixed at '1' and Desconto at '0'.
                sql = " INSERT INTO Pedido1(Produto, Lançamento, Descrição, Cliente, Qte, valor, Desconto, total, Data, pagto, Status, PerIcms, PerIpi, ValIcms, ValIpi, tabela, Descrição2, faturar, faturado, faltas)"
                sql = sql & "values (?, ?,'FRETE(MP)', ? , '1', ?,"
                sql = sql & "'0', ?, ?,"
                sql = sql & "0,0,'0','0','0','0', ?,' ','1','0','0')"
                Try
                    cmd = New OleDbCommand(sql, ConexaoWped)
                    cmd.Parameters.AddWithValue("@Produto", frmTelaPedidos.txtCodProdTB1.Text)
                    cmd.Parameters.AddWithValue("@Lancamento", Lançamento)
                    cmd.Parameters.AddWithValue("@Cliente", frmTelaPedidos.txtCodClienteTB1.Text)
                    ' Appending "" turns an empty cell into an empty string. Because Qte is 1,
                    ' both valor and total receive the freight amount.
                    cmd.Parameters.AddWithValue("@Valor", DataGridViewSelecionarFrete.Rows(i.index).Cells("frete").Value & "")
                    cmd.Parameters.AddWithValue("@Total", DataGridViewSelecionarFrete.Rows(i.index).Cells("frete").Value & "")
                    ' The date is sent as dd/MM/yyyy text, not as a Date value.
                    cmd.Parameters.AddWithValue("@Data", Format(Today, "dd/MM/yyyy"))
                    cmd.Parameters.AddWithValue("@Tabela", TabelaTabela1 & "")
                    If ConexaoWped.State = ConnectionState.Closed Then ConexaoWped.Open()
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    ' The UI thread is blocked for three seconds before AtualizaTela_TB1 reloads
                    ' the order lines.
                    System.Threading.Thread.Sleep(3000)
                    frmTelaPedidos.AtualizaTela_TB1()
                    frmTelaPedidos.TxtPesoBruto.Text = txtPeso.Text
                    frmTelaPedidos.TxtVolumes.Text = txtVolume.Text
                    ' The freight is added to the total already displayed. For example, a total of
                    ' 100 plus a freight of 25.5 shows 125.50 in the current currency format.
                    frmTelaPedidos.lblTotalPedido.Text = FormatCurrency(CDbl(frmTelaPedidos.lblTotalPedido.Text) + CDbl(DataGridViewSelecionarFrete.Rows(i.index).Cells("frete").Value), 2)
                    ' The grid's carrier name is mapped to the text the order form's carrier box
                    ' expects. A name with no matching case leaves the box unchanged.
                    Select Case DataGridViewSelecionarFrete.Rows(i.index).Cells("Transportadora").Value.ToString.ToUpper
                        Case "SEDEX"
                            frmTelaPedidos.cboxTransporteTB1.Text = "SEDEX"
                        Case "PAC"
                            frmTelaPedidos.cboxTransporteTB1.Text = "PAC"
                        Case "LATAM"
                            frmTelaPedidos.cboxTransporteTB1.Text = "TAM LINHAS AEREAS S/A"
                        Case "TNT"
                            frmTelaPedidos.cboxTransporteTB1.Text = "TNT MERCURIO CAR. E ENC. EXPRESSAS S/A"
                        Case "RODOMAX"
                            frmTelaPedidos.cboxTransporteTB1.Text = "RODOMAXLOG ARMAZENAGEM E LOGISTICA LTDA"
                    End Select
                    MeuLog.log(String.Format(Now & " - Frete incluido no pedido: " & frmTelaPedidos.txtPedNumTB1.Text & " Vr: " & DataGridViewSelecionarFrete.Rows(i.index).Cells("frete").Value & " " & DataGridViewSelecionarFrete.Rows(i.index).Cells("Transportadora").Value.ToString.ToUpper & " usuario: " & NomeDoUsuário.ToUpper), App_Path() & "LogPedidos.dat")
                    frmTelaPedidos.Refresh()
                    MsgBox("Valor do frete incluido no pedido.", MsgBoxStyle.Information)
                    Me.Close()
                Catch ex As Exception
                    ' After a failure the message is shown and the loop goes on. The form is still
                    ' closed at the end of the method.
                    MsgBox("Erro Gerando Lançamento do Frete no Pedido. " & Err.Description)
                End Try
            End If
            ' This runs on every pass, selected row or not, so the connection is closed again
            ' after the insert.
            ConexaoWped.Close()
            Me.Cursor = Cursors.Default
        Next
        Me.Close()
    End Sub

End Class
