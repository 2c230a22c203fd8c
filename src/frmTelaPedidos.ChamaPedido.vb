Imports System.Data.OleDb
Imports Root.Reports

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

#Region "Itens do pedido (Pedido1)"

    ''' <summary>
    ''' Shows the items of the order on screen, the rows of the work table Pedido1 in Lançamento
    ''' order, with the grid font and row height of the ini.
    ''' </summary>
    Public Sub CarregaDataGridviewPedido1_TB1()
        If ConexaoWped.State = ConnectionState.Closed Then ConexaoWped = New OleDbConnection(ConnectionStringWped)

        Sql = "select Produto, Lançamento, Descrição, Descrição2, Qte, valor, Desconto, Total, tabela, faturar from Pedido1 order by Lançamento"
        Try
            Dim adp As New OleDbDataAdapter(Sql, ConexaoWped)
            Dim Dt_Pedido1 As New DataTable
            adp.Fill(Dt_Pedido1)
            DataGridviewPedido1.RowTemplate.Height = AlturaGridTela
            DataGridviewPedido1.DefaultCellStyle.Font = New System.Drawing.Font(DataGridviewPedido1.Font.FontFamily, FonteGridTela)
            DataGridviewPedido1.DataSource = Dt_Pedido1
            For Each Coluna As String In {"valor", "Desconto", "Total"}
                DataGridviewPedido1.Columns(Coluna).DefaultCellStyle.Format = "N" & DecimalValor
            Next
        Catch ex As Exception
            MsgBox("Erro Carregando Itens do Pedido1: " & ex.Message, MsgBoxStyle.Critical, "Garmevio")
        End Try
    End Sub

    ''' <summary>
    ''' Totals of Pedido1: the order total (sum of Total, which the discount line lowers), the
    ''' quantity of the products and the discounts.
    ''' </summary>
    Public Sub ValorLabel_TB1()
        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If

        ' The item count leaves out the discount lines (product 00000).
        Sql = "select sum(iif(Produto = ?, 0, Qte)) as TotalItens, sum(Desconto) as TotalDesconto, sum(Total) as TotalPedido from Pedido1"
        Try
            cmd = New OleDbCommand(Sql, ConexaoWped)
            cmd.Parameters.AddWithValue("?", "00000")
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' An empty Pedido1 gives null sums, shown as zero.
                lblTotalItens.Text = FormatNumber(If(IsDBNull(MyDR("TotalItens")), 0, MyDR("TotalItens")), DecimalValor)
                lblDescontoTB1.Text = FormatNumber(If(IsDBNull(MyDR("TotalDesconto")), 0, MyDR("TotalDesconto")), DecimalValor)
                lblTotalPedido.Text = FormatNumber(If(IsDBNull(MyDR("TotalPedido")), 0, MyDR("TotalPedido")), DecimalValor)
            End If
        Catch ex As Exception
            MsgBox("Erro Totalizando Pedido1: " & ex.Message, MsgBoxStyle.Critical, "Garmevio")
        End Try
    End Sub

    ''' <summary>
    ''' Sets Lançamento to the next item number of the work table: the highest one plus 1, or 1
    ''' when the table is empty.
    ''' </summary>
    Public Sub VerificarLançamento(ByVal xTabela As String)
        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If

        Sql = "select max(Lançamento) as UltimoLançamento from " & xTabela
        cmd = New OleDbCommand(Sql, ConexaoWped)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Lançamento = 1
        If MyDR.Read Then
            If Not IsDBNull(MyDR("UltimoLançamento")) Then Lançamento = MyDR("UltimoLançamento") + 1
        End If
    End Sub

    ''' <summary>
    ''' Writes the item of the entry fields (code, description, description 2, quantity, price of
    ''' the chosen table) as the next Lançamento of Pedido1, then refreshes the grid and the totals.
    ''' With LinhaDeDesconto it writes the discount line instead, from the values that
    ''' CalcularDescontoEmValor / CalcularDescontoEmPercentual left (Desconto1, DescricaoProduto1):
    ''' quantity 1, price 0, desconto Desconto1 and Total -Desconto1 (SubTotal1), as OperaçaoVenda
    ''' and the printouts read a discount.
    ''' </summary>
    Public Sub AdicionaProdWped01_TB1(Optional ByVal LinhaDeDesconto As Boolean = False)
        If LinhaDeDesconto Then
            VerificarLançamento("Pedido1")
            If Trim(DescricaoProduto1) = "" Then DescricaoProduto1 = "DESCONTO"
            GravarItemPedido1("00000", DescricaoProduto1, "", 1, 0, Desconto1)
            ' Cleared so a later line can not take this discount again.
            Desconto1 = 0
            SubTotal1 = 0
            DescricaoProduto1 = ""
        Else
            If Not IsNumeric(txtQteProdTB1.Text) OrElse Not IsNumeric(cboxValorTB1.Text) Then
                MsgBox("Verificar Quantidade e Valor do Produto.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            VerificarLançamento("Pedido1")
            ws_qte = CDec(txtQteProdTB1.Text)
            ws_preço = CDec(cboxValorTB1.Text)
            GravarItemPedido1(txtCodProdTB1.Text.Trim, txtDescriProdTB1.Text.Trim, TxtDescrição2.Text.Trim, ws_qte, ws_preço, 0)
        End If

        CarregaDataGridviewPedido1_TB1()
        ValorLabel_TB1()
    End Sub

    ''' <summary>
    ''' Inserts one item at Lançamento into Pedido1 with the columns OperaçaoVenda reads back: the
    ''' customer, today's date, the delivery date when checked, status "0", the price table
    ''' TabelaTabela1, no taxes, not to bill, not cancelled. Total is the rounded quantity × price
    ''' less the discount.
    ''' </summary>
    Private Sub GravarItemPedido1(ByVal Produto As String, ByVal Descrição As String, ByVal Descrição2 As String, ByVal Qte As Decimal, ByVal Valor As Decimal, ByVal Desconto As Decimal)
        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If

        Sql = "insert into Pedido1 (Produto, Lançamento, Descrição, Descrição2, Cliente, Qte, valor, Desconto, Total, Data, DataDeEntrega, Status, tabela, "
        Sql = Sql & "PerIcms, ValIcms, PerIpi, ValIpi, faturar, faturado, faltas, cancelado) values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, '0', ?, 0, 0, 0, 0, 0, 0, 0, '0')"
        Try
            cmd = New OleDbCommand(Sql, ConexaoWped)
            cmd.Parameters.AddWithValue("?", Produto)
            cmd.Parameters.AddWithValue("?", Lançamento)
            cmd.Parameters.AddWithValue("?", Descrição)
            cmd.Parameters.AddWithValue("?", Descrição2)
            cmd.Parameters.AddWithValue("?", txtCodClienteTB1.Text)
            cmd.Parameters.AddWithValue("?", Qte)
            cmd.Parameters.AddWithValue("?", Valor)
            cmd.Parameters.AddWithValue("?", Desconto)
            cmd.Parameters.AddWithValue("?", Math.Round(Qte * Valor, 2) - Desconto)
            cmd.Parameters.AddWithValue("?", Today)
            cmd.Parameters.AddWithValue("?", If(CheckBoxDataEntrega.Checked, CObj(DataEntrega.Value), DBNull.Value))
            cmd.Parameters.AddWithValue("?", TabelaTabela1 & "")
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Gravando Item no Pedido1: " & ex.Message, MsgBoxStyle.Critical, "Garmevio")
        End Try
        If ConexaoWped.State = ConnectionState.Open Then ConexaoWped.Close()
    End Sub

    ''' <summary>
    ''' True when the order already has a discount line (a description containing "desconto",
    ''' as VerificarDesconto finds it).
    ''' </summary>
    Public Function VerificarDescontoNaGrid() As Boolean
        For Each r As DataGridViewRow In DataGridviewPedido1.Rows
            If r.Cells("Descrição").Value.ToString.ToLower.Contains("desconto") Then Return True
        Next
        Return False
    End Function

#End Region

#Region "Abrir pedido/orçamento"

    ''' <summary>
    ''' Opens the order (or, with operation Orçamento, the quote) whose number is in txtPedNumTB1,
    ''' the way TxtOrdemDeCompra_KeyDown opens one by purchase order.
    ''' </summary>
    Public Sub LocalizarPedido()
        Dim Encontrado As Boolean

        If Fu_le_Meuini("pedido", "NaoPermitirAbrirPedido", 3).Trim.ToUpper = "S" Then
            If PermissãoAbrirPedido = "Não" Then
                MsgBox("Opção Não Permitida.")
                Exit Sub
            End If
        End If

        If cboxOperacaoTB1.Text = "Orçamento" Then
            Encontrado = OOrçamento.ConsultarOrçamentoPorNúmero(Val(txtPedNumTB1.Text)) IsNot Nothing
        Else
            ListadePedidos = Opedidos.ConsultarPedido(txtPedNumTB1.Text.Trim)
            Encontrado = ListadePedidos IsNot Nothing
        End If
        If Not Encontrado Then
            MsgBox("Pedido não encontrado.", MsgBoxStyle.Critical)
            txtPedNumTB1.Focus()
            Exit Sub
        End If

        If cboxOperacaoTB1.Text <> "Orçamento" Then VerificaStatusPedido_TB1()

        Recalcular = False
        ChamaPedido_TB1()
        ValorLabel_TB1()
        AtualizaTela_TB1()
        Recalcular = True
        MeuLog.log(String.Format(Now & " - Abertura de Pedido: " & txtPedNumTB1.Text), App_Path() & "LogPedidos.dat")
    End Sub

    ''' <summary>
    ''' Loads the order numbered in txtPedNumTB1 into the screen and its items into Pedido1: the
    ''' header row (lançamento 0) of pedidos and the item rows column by column, or for operation
    ''' Orçamento the header of orçamentos and the items of orça_itens.
    ''' </summary>
    Public Sub ChamaPedido_TB1()
        Dim NúmeroPedido As Double = Val(txtPedNumTB1.Text)
        Dim Orçamento As Boolean = (cboxOperacaoTB1.Text = "Orçamento")

        ' Full reset: Pedido1 emptied and the header fields cleared before they are filled again.
        LimparTela = True
        LimparTelaPedidos_TB1()

        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
        End If

        If Orçamento Then
            Sql = "select * from orçamentos where número = ?"
        Else
            Sql = "select * from pedidos where número = ? and lançamento = 0"
        End If
        CmdChamaPedido_TB1 = New OleDbCommand(Sql, Conexao)
        CmdChamaPedido_TB1.Parameters.AddWithValue("?", NúmeroPedido)
        MyDR = CmdChamaPedido_TB1.ExecuteReader()
        If MyDR.Read Then
            txtCodClienteTB1.Text = Format(Val(MyDR("cliente") & ""), "00000")
            txtObsTB1.Text = Trim(MyDR("obs") & "")
            If Not IsDBNull(MyDR("data")) Then DataPedido.Value = MyDR("data")
            If Orçamento Then
                cboxVendedorTB1.Text = MyDR("vendedor") & ""
                If Not IsDBNull(MyDR("condições")) Then cboxCondPagtoTB1.SelectedValue = MyDR("condições")
                If Not IsDBNull(MyDR("anotação1")) Then cboxTransporteTB1.SelectedValue = MyDR("anotação1")
                If Trim(MyDR("label22") & "") <> "" Then ComboTipoPedido.SelectedValue = Trim(MyDR("label22"))
                If Trim(MyDR("anotação2") & "") <> "" Then ComboStatus1.SelectedValue = Trim(MyDR("anotação2"))
                txtPedCliTB1.Text = Trim(MyDR("anotação3") & "")
                If Not IsDBNull(MyDR("prazo")) Then DataEntrega.Value = MyDR("prazo")
                ' Situation of the quote as OperaçaoOrçamento writes it: 0 open, 1 approved, 2 updated, 4 not approved.
                Select Case Val(MyDR("Label14") & "")
                    Case 1 : radioAprovado_TB1.Checked = True
                    Case 2 : radioAtualizado_TB1.Checked = True
                    Case 4 : radioNão_Aprovado_TB1.Checked = True
                    Case Else : radioEm_Aberto_TB1.Checked = True
                End Select
                gbSituação_TB1.Visible = True
                TabelaTabela1 = Val(MyDR("label15") & "")
                ' Last: the lookup reads through MyDR too.
                Clientes = OClientes.ConsultarClientePorCódigo(txtCodClienteTB1.Text)
                If Clientes IsNot Nothing Then txtNomeCliTB1.Text = Clientes.RazaoSocial
            Else
                txtNomeCliTB1.Text = MyDR("nome") & ""
                If Not IsDBNull(MyDR("vendedor")) Then cboxVendedorTB1.SelectedValue = MyDR("vendedor")
                If Not IsDBNull(MyDR("operação")) Then cboxOperacaoTB1.SelectedValue = MyDR("operação")
                If Not IsDBNull(MyDR("transporte")) Then cboxTransporteTB1.SelectedValue = MyDR("transporte")
                If Not IsDBNull(MyDR("condição")) Then cboxCondPagtoTB1.SelectedValue = MyDR("condição")
                If Not IsDBNull(MyDR("Representante")) Then cboxRepresentante.SelectedValue = MyDR("Representante")
                If Not IsDBNull(MyDR("StatusPedido")) Then ComboStatus1.SelectedValue = MyDR("StatusPedido")
                If Not IsDBNull(MyDR("TipoPedido")) Then ComboTipoPedido.SelectedValue = MyDR("TipoPedido")
                If Not IsDBNull(MyDR("FormaPagto")) Then ComboFormaPag.SelectedIndex = ComboFormaPag.FindString(Format(MyDR("FormaPagto"), "00") & "=")
                CheckBoxDataEntrega.Checked = Not IsDBNull(MyDR("DataDeEntrega"))
                If CheckBoxDataEntrega.Checked Then DataEntrega.Value = MyDR("DataDeEntrega")
                txtPedCliTB1.Text = MyDR("SeuPedido") & ""
                txtComissaoVendedor.Text = MyDR("Comissao") & ""
                txtComissaoRepresentante.Text = MyDR("ComissRepres") & ""
                TxtVolumes.Text = MyDR("volume") & ""
                TxtPesoBruto.Text = MyDR("PesoBruto") & ""
                TxtCustoPedido.Text = MyDR("CustoPedido") & ""
                TxtOrdemDeCompra.Text = MyDR("OrdemDeCompra") & ""
                txtOS.Text = MyDR("OrdemServico") & ""
                TxtComprador.Text = MyDR("comprador") & ""
                TxtOCDepartamento.Text = MyDR("OcDepartamento") & ""
                FrmLembrete.txtLembrete.Text = MyDR("alerta") & ""
                Entrega_cep = MyDR("cep") & ""
                Entrega_Rua = MyDR("rua") & ""
                Entrega_Numero = MyDR("numero") & ""
                Entrega_Complemento = MyDR("complemento") & ""
                Entrega_Bairro = MyDR("bairro") & ""
                Entrega_Cidade = MyDR("cidade") & ""
                Entrega_Estado = MyDR("estado") & ""
                Entrega_IBGE = MyDR("codmunicipio") & ""
                ws_impresso = (Val(MyDR("impresso") & "") = 1)
                CheckImpresso.Checked = ws_impresso
            End If
        End If

        If Orçamento Then
            Sql = "select * from orça_itens where número = ? order by lançamento"
            CmdChamaPedido_TB1 = New OleDbCommand(Sql, Conexao)
            CmdChamaPedido_TB1.Parameters.AddWithValue("?", NúmeroPedido)
            MyDR = CmdChamaPedido_TB1.ExecuteReader()
            While MyDR.Read
                Lançamento = MyDR("lançamento")
                GravarItemPedido1(MyDR("produto") & "", MyDR("descricao") & "", "", MyDR("qte"), MyDR("valor"), MyDR("descto"))
            End While
        Else
            ' Every column OperaçaoVenda reads back is copied, so saving the order again keeps what
            ' was stored (note, billing, cancellation, purchase item ...).
            Dim Colunas As String() = {"produto", "lançamento", "descrição", "descrição2", "cliente", "qte", "valor", "desconto", "Total", "custo", "data", "DataDeEntrega",
                                       "pagto", "status", "tabela", "PerIcms", "ValIcms", "PerIpi", "ValIpi", "faturar", "faturado", "faltas", "NumNota", "emissão",
                                       "orçamento", "itemCompra", "cancelado", "DataCancelado", "canceladoObs"}
            Sql = "select pedidos.*, qte*valor-desconto as Total from pedidos where número = ? and lançamento > 0 order by lançamento"
            CmdChamaPedido_TB1 = New OleDbCommand(Sql, Conexao)
            CmdChamaPedido_TB1.Parameters.AddWithValue("?", NúmeroPedido)
            MyDR = CmdChamaPedido_TB1.ExecuteReader()

            MySql = "insert into Pedido1 (Produto, Lançamento, Descrição, Descrição2, Cliente, Qte, valor, Desconto, Total, Custo, Data, DataDeEntrega, pagto, Status, tabela, "
            MySql = MySql & "PerIcms, ValIcms, PerIpi, ValIpi, faturar, faturado, faltas, NotaFiscal, Emissão, Orçamento, ItemCompra, cancelado, DataCancelado, canceladoObs) "
            MySql = MySql & "values (" & String.Join(", ", Colunas.Select(Function(c) "?")) & ")"
            If ConexaoWped.State = ConnectionState.Closed Then
                ConexaoWped = New OleDbConnection(ConnectionStringWped)
                ConexaoWped.Open()
            End If
            Try
                While MyDR.Read
                    cmd = New OleDbCommand(MySql, ConexaoWped)
                    For Each Coluna As String In Colunas
                        cmd.Parameters.AddWithValue("?", MyDR(Coluna))
                    Next
                    cmd.ExecuteNonQuery()
                End While
            Catch ex As Exception
                MsgBox("Erro Carregando Itens do Pedido: " & ex.Message, MsgBoxStyle.Critical, "Garmevio")
            End Try
            ConexaoWped.Close()
        End If
    End Sub

#End Region

#Region "Gravação"

    ''' <summary>
    ''' Saves the order on screen by its operation: Orçamento as a quote, Troca over the order being
    ''' exchanged, any other (Venda, Retirada, Devolução, Presente ...)
    ''' through OperaçaoVenda. An order saved again first returns its stock movement and loses its
    ''' old rows, since OperaçaoVenda writes them all anew.
    ''' </summary>
    Public Sub GravandoPedidoEmp01_TB1()
        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
        End If
        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If

        Select Case cboxOperacaoTB1.Text.ToUpper
            Case "ORÇAMENTO"
                OperaçaoOrçamento()
            Case "TROCA"
                GravarPedidoTroca(cboxOperacaoTB1.Text, txtPedNumTB1.Text, CDec(lblTotalPedido.Text))
            Case Else
                ' OperaçaoVenda refuses volumes of more than three characters before it writes: the
                ' saved order stays then.
                If Val(txtPedNumTB1.Text) <> 0 AndAlso TxtVolumes.Text.Length <= 3 Then
                    UltimoPedido1 = Val(txtPedNumTB1.Text)
                    If cboxOperacaoTB1.Text.ToUpper = "RETIRADA" Or BaixarEstoquePedidoINI = "S" Then
                        ws_troca = "S"
                        GravarMovimentoBaixarEstoque()
                        ws_troca = "N"
                    End If
                    Try
                        Sql = "delete * from pedidos where número = ?"
                        cmd = New OleDbCommand(Sql, Conexao)
                        cmd.Parameters.AddWithValue("?", UltimoPedido1)
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Erro ao excluir pedido anterior. " & Err.Description, vbCritical, "ERRO")
                        Exit Sub
                    End Try
                End If
                OperaçaoVenda()
        End Select
    End Sub

    ''' <summary>
    ''' Checks the items on screen against the saved order numbered in txtPedNumTB1: the quantity of
    ''' each product in Pedido1 must be the quantity ordered. Discount lines are not checked.
    ''' </summary>
    Public Sub OperaçãoConferência()
        Dim Diferenças As New Dictionary(Of String, Decimal)
        Dim Mensagem As String = ""

        If Val(txtPedNumTB1.Text) = 0 Then
            MsgBox("Favor Informar o Pedido para Conferência.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ListadePedidos = Opedidos.ConsultarItensdoPedidolançamento(txtPedNumTB1.Text.Trim)
        If ListadePedidos Is Nothing Then
            MsgBox("Pedido não encontrado.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        For Each Item As Model.Pedidos In ListadePedidos
            If (Item.Descrição & "").ToLower.Contains("desconto") Then Continue For
            If Not Diferenças.ContainsKey(Item.produto) Then Diferenças(Item.produto) = 0
            Diferenças(Item.produto) -= Item.qte
        Next
        For Each r As DataGridViewRow In DataGridviewPedido1.Rows
            If r.Cells("Descrição").Value.ToString.ToLower.Contains("desconto") Then Continue For
            Dim Código As String = r.Cells("Produto").Value.ToString
            If Not Diferenças.ContainsKey(Código) Then Diferenças(Código) = 0
            Diferenças(Código) += CDec(r.Cells("Qte").Value)
        Next

        For Each Diferença In Diferenças
            If Diferença.Value < 0 Then Mensagem &= "Produto " & Diferença.Key & ": faltam " & -Diferença.Value & vbCrLf
            If Diferença.Value > 0 Then Mensagem &= "Produto " & Diferença.Key & ": sobram " & Diferença.Value & vbCrLf
        Next
        If Mensagem = "" Then
            MsgBox("Conferência do pedido " & txtPedNumTB1.Text & " OK.", MsgBoxStyle.Information)
        Else
            MsgBox("Conferência do pedido " & txtPedNumTB1.Text & ":" & vbCrLf & Mensagem, MsgBoxStyle.Critical)
        End If
        MeuLog.log(String.Format(Now & " - Conferência do pedido: " & txtPedNumTB1.Text & " " & Replace(Mensagem, vbCrLf, "; ")), App_Path() & "LogPedidos.dat")
    End Sub

    ''' <summary>
    ''' Stock movement of the items of order UltimoPedido1 in produtos (stock = estoque_anterior +
    ''' entradas - saídas): they leave stock (saídas go up by their quantity), or, with ws_troca "S"
    ''' while that order is being replaced, they come back. Items whose code is not a product (the
    ''' discount line) move nothing.
    ''' </summary>
    Public Sub GravarMovimentoBaixarEstoque()
        Dim Itens As List(Of Model.Pedidos) = Opedidos.ConsultarItensdoPedidolançamento(UltimoPedido1)
        Dim ProdutoEstoque As Model.Produtos

        If Itens Is Nothing Then Exit Sub
        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
        End If

        For Each Item As Model.Pedidos In Itens
            ProdutoEstoque = OProdutos.ConsultarProdutoPorCódigo(Item.produto)
            If ProdutoEstoque Is Nothing Then Continue For
            Sql = "update produtos set saídas = ? where estoque_codigo = ?"
            Try
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", If(ws_troca = "S", ProdutoEstoque.Saídas - Item.qte, ProdutoEstoque.Saídas + Item.qte))
                cmd.Parameters.AddWithValue("?", Item.produto)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Baixando Estoque do Produto " & Item.produto & ": " & Err.Description, MsgBoxStyle.Critical)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Records order UltimoPedido1 in Retira (orders taken away by the customer), once.
    ''' </summary>
    Public Sub GravandoRetira()
        ListaDeRetira = ORetira.ConsultarRetiraPorPedido(UltimoPedido1)
        If ListaDeRetira IsNot Nothing Then Exit Sub
        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
        End If

        Sql = "insert into Retira (pedido) values (?)"
        Try
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", UltimoPedido1)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Gravando Retira do Pedido " & UltimoPedido1 & ": " & Err.Description, MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

#Region "Usuário e ACBr"

    ''' <summary>
    ''' NomeDoUsuário of the user CódigoDoUsuário; empty when no user is set or found.
    ''' </summary>
    Public Sub VerificarUsuário()
        Dim OUsuarios As New Pedidos.BLL.Usuarios
        Dim Usuario As Pedidos.Model.Usuarios = Nothing

        NomeDoUsuário = ""
        If Trim(CódigoDoUsuário) <> "" Then Usuario = OUsuarios.ConsultarUsuarioPorCódigo(CódigoDoUsuário)
        If Usuario IsNot Nothing Then NomeDoUsuário = Usuario.Usuario
    End Sub

    ''' <summary>
    ''' For the SAT: makes sure ACBrMonitor runs, starting it minimized when it does not, as
    ''' VerificarACBR does for the scale, and sets the paths of its command and reply files.
    ''' </summary>
    Public Sub Verificar_ACBR()
        PathAcBrNfeMonitor = Fu_le_Meuini("Pedido", "PathAcBrNfeMonitor", 200)
        If Trim(PathAcBrNfeMonitor) = "" Then PathAcBrNfeMonitor = "C:\ACBrMonitor"
        If Dir(PathAcBrNfeMonitor & "\ACBrMonitor.exe") = "" Then
            MsgBox("Pasta " & PathAcBrNfeMonitor & " Não Encontrada, Verificar PathAcBrNfeMonitor no Estoque.ini [Pedido] ", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If Process.GetProcessesByName("ACBrMonitor").Length = 0 Then
            Shell(PathAcBrNfeMonitor & "\ACBrMonitor.exe", AppWinStyle.MinimizedFocus, , -1)
        End If
        AcbrAtivo = True
        PathSainfe = PathAcBrNfeMonitor & "\sai.txt"
        PathEntNfe = PathAcBrNfeMonitor & "\ent.txt"
    End Sub

#End Region

#Region "Impressão"

    ''' <summary>
    ''' Prints the receipt of the order (or quote) in txtPedNumTB1 on the ImprimeCupom document,
    ''' whose pages imprimeCupom_PrintPage draws from the rows opened here in MyDR.
    ''' </summary>
    Public Sub ImprimindoCupomPedido()
        If Not AbrirItensDoCupom() Then Exit Sub

        RemoveHandler ImprimeCupom.PrintPage, AddressOf imprimeCupom_PrintPage
        AddHandler ImprimeCupom.PrintPage, AddressOf imprimeCupom_PrintPage
        RemoveHandler ImprimeCupom.EndPrint, AddressOf End_Print
        AddHandler ImprimeCupom.EndPrint, AddressOf End_Print

        If SelecionarImpressora = "S" Then
            ImprimeCupomDialog.Document = ImprimeCupom
            If ImprimeCupomDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        End If
        TCompra = 0
        Try
            ImprimeCupom.Print()
        Catch ex As Exception
            MsgBox("Erro Imprimindo Cupom Pedido. " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The receipt for a generic (text) printer: written as the text file pedido.txt and printed
    ''' through Imprime_Cupom.
    ''' </summary>
    Public Sub ImprimindoCupomGenerico()
        Dim Texto As String = ""
        Dim Descrição As String
        Dim TotalCupom As Decimal = 0

        If Not AbrirItensDoCupom() Then Exit Sub

        For i As Integer = 1 To 5
            If Fu_le_Meuini("Pedido", "CabPed" & i, 50).Trim <> "" Then Texto &= Fu_le_Meuini("Pedido", "CabPed" & i, 50).Trim & vbCrLf
        Next
        Texto &= Mid(ws_hifem, 1, 40) & vbCrLf
        Texto &= Replace(cboxOperacaoTB1.Text, "Venda", "Pedido") & ": " & UltimoPedido1 & "   " & Today & " " & TimeOfDay & vbCrLf
        Texto &= "Cliente: " & txtCodClienteTB1.Text & " - " & txtNomeCliTB1.Text & vbCrLf
        Texto &= Mid(ws_hifem, 1, 40) & vbCrLf
        While MyDR.Read
            Descrição = Trim(MyDR("descriçãoPedido") & MyDR("descriçãoOrçamento"))
            If Descrição = "" Then Descrição = MyDR("descriçãoProduto") & ""
            Texto &= Mid(Descrição, 1, 40) & vbCrLf
            Texto &= MyDR("produto") & "  " & MyDR("qte") & " x " & Format(MyDR("valor"), "###,##0.00") & " = " & Format(MyDR("total"), "###,##0.00") & vbCrLf
            TotalCupom += MyDR("total")
        End While
        Texto &= Mid(ws_hifem, 1, 40) & vbCrLf
        Texto &= "Total: " & Format(TotalCupom, "###,##0.00") & vbCrLf

        NomeArquivoImp = App_Path() & "pedido.txt"
        System.IO.File.WriteAllText(NomeArquivoImp, Texto)
        Try
            Imprime_Cupom()
        Catch ex As Exception
            MsgBox("Erro Imprimindo Cupom Pedido. " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Opens in MyDR the receipt rows of the order (or quote) in txtPedNumTB1, with the names
    ''' imprimeCupom_PrintPage reads, in the order ws_ordemPedido gives. False, after the code's
    ''' message, when there is none.
    ''' </summary>
    Private Function AbrirItensDoCupom() As Boolean
        If txtPedNumTB1.Text.Trim <> "" Then UltimoPedido1 = Val(txtPedNumTB1.Text)
        If ws_ordemPedido Is Nothing Then ws_ordemPedido = " produto,estoque_local "
        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
        End If

        If cboxOperacaoTB1.Text.Trim.ToUpper = "ORÇAMENTO" Then
            Sql = "select produto, estoque_referência, descricao as descriçãoOrçamento, estoque_descrição as descriçãoProduto, '' as descriçãoPedido, qte, valor, descto as desconto, "
            Sql = Sql & "(select vendedor from orçamentos where orçamentos.número = orça_itens.número) as vendedor, "
            Sql = Sql & "(select razaosocial from clientes where codigocliente in (select cliente from orçamentos where orçamentos.número = orça_itens.número)) as nome, "
            Sql = Sql & "qte*valor-descto as total from orça_itens left join produtos on orça_itens.produto = produtos.estoque_codigo where número = ? order by " & ws_ordemPedido
        Else
            Sql = "select produto, estoque_referência, '' as descriçãoOrçamento, estoque_descrição as descriçãoProduto, descrição as descriçãoPedido, qte, valor, desconto, vendedor, nome, "
            Sql = Sql & "qte*valor-desconto as total from pedidos left join produtos on pedidos.produto = produtos.estoque_codigo where número = ? and lançamento > 0 order by " & ws_ordemPedido
        End If
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", UltimoPedido1)
        MyDR = cmd.ExecuteReader()
        If Not MyDR.HasRows Then
            MsgBox("Pedido não encontrado.", vbCritical)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds the quote in txtPedNumTB1 (orçamentos / orça_itens) as an A4 PDF the way
    ''' ImprimindoCupomPedidoA4 builds the order: company, header, item lines with page breaks,
    ''' totals; saves it in the application folder and opens it.
    ''' </summary>
    Public Sub ImprimindoOrçamentoA4()
        Dim NúmeroOrçamento As Double = If(Val(txtPedNumTB1.Text) = 0, UltimoOrçamento1, Val(txtPedNumTB1.Text))
        Dim SubTotal As Decimal = 0
        Dim Descontos As Decimal = 0
        Dim Pag As Integer = 0

        ListaOrçamento = OOrçamento.ConsultarOrçamentoPorNúmero(NúmeroOrçamento)
        ListaOrçaItens = OOrça_Itens.ConsultarOrçamentoPorNúmero(NúmeroOrçamento)
        If ListaOrçamento Is Nothing OrElse ListaOrçaItens Is Nothing Then
            MsgBox("Pedido não encontrado.", vbCritical)
            Exit Sub
        End If
        Empresa = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Empresa Is Nothing Then
            MsgBox("Empresa não catalogada.", vbCritical)
            Exit Sub
        End If
        Clientes = OClientes.ConsultarClientePorCódigo(ListaOrçamento.Cliente)
        If SelecionarImpressora = "S" Then ImprimeCupomDialog.ShowDialog()
        Me.Cursor = Cursors.WaitCursor

        Dim rptPDF As New Report(New PdfFormatter)
        Dim RPage As New Page(rptPDF)
        Dim FontPDF As New FontDef(rptPDF, "Arial")
        Dim FontTamanho3mm As New FontPropMM(FontPDF, 2)
        Dim FontTamanho7mm As New FontPropMM(FontPDF, 4)
        FontTamanho7mm.bBold = True
        Dim FontTamanho5mmNegrito As New FontPropMM(New FontDef(rptPDF, Root.Reports.FontDef.StandardFont.TimesRoman), 2.5)
        Dim LinhaFino As New PenPropMM(rptPDF, 0.2, Color.Black)

        If Dir(App_Path() & "\Imagens\" & "Logo" & ".jpg") <> "" Then
            RPage.AddCB_MM(30, 20, New RepImageMM(App_Path() & "\Imagens\Logo.jpg", 50, 20))
        End If
        RPage.AddCB_MM(5, New RepString(FontTamanho7mm, Empresa.RazaoSocial))
        RPage.AddCB_MM(9, New RepString(FontTamanho3mm, Trim(Empresa.Endereço) & "," & Trim(Empresa.Numero) & " - " & Trim(Empresa.Bairro) & " - " & Trim(Empresa.Cidade) & " - " & Trim(Empresa.Estado) & " CEP:" & Trim(Empresa.Cep)))
        RPage.AddCB_MM(12, New RepString(FontTamanho3mm, "Fone: " & Trim(Empresa.Fone)))
        RPage.AddCB_MM(18, New RepString(FontTamanho7mm, "Orçamento"))
        RPage.AddLT_MM(190, 4, New RepString(FontTamanho3mm, Today))
        RPage.AddLT_MM(190, 7, New RepString(FontTamanho3mm, TimeOfDay))
        RPage.AddLT_MM(5, 20, New RepLineMM(LinhaFino, 200, 0))
        RPage.AddLT_MM(5, 22, New RepString(FontTamanho3mm, "Orçamento: " & NúmeroOrçamento))
        RPage.AddLT_MM(110, 22, New RepString(FontTamanho3mm, "Vendedor: " & ListaOrçamento.Vendedor))
        RPage.AddLT_MM(150, 22, New RepString(FontTamanho3mm, "Data: " & ListaOrçamento.Data.ToShortDateString))
        RPage.AddLT_MM(5, 26, New RepString(FontTamanho3mm, "Cliente: " & ListaOrçamento.Cliente & " - " & If(Clientes Is Nothing, txtNomeCliTB1.Text, Mid(Clientes.RazaoSocial, 1, 50))))
        RPage.AddLT_MM(150, 26, New RepString(FontTamanho3mm, "Prazo: " & ListaOrçamento.Prazo.ToShortDateString))
        RPage.AddLT_MM(5, 30, New RepString(FontTamanho3mm, "Obs: " & ListaOrçamento.Obs))
        RPage.AddLT_MM(5, 34, New RepLineMM(LinhaFino, 200, 0))
        RPage.AddLT_MM(5, 36, New RepString(FontTamanho3mm, "Qtde"))
        RPage.AddLT_MM(18, 36, New RepString(FontTamanho3mm, "Código"))
        RPage.AddLT_MM(40, 36, New RepString(FontTamanho3mm, "Descrição"))
        RPage.AddLT_MM(156, 36, New RepString(FontTamanho3mm, " Valor Unitário"))
        RPage.AddLT_MM(176, 36, New RepString(FontTamanho3mm, "Desconto"))
        RPage.AddLT_MM(199, 36, New RepString(FontTamanho3mm, "Total"))
        RPage.AddLT_MM(5, 40, New RepLineMM(LinhaFino, 200, 0))

        Dim i As Integer = 43
        For Each Item As Model.Orça_Itens In ListaOrçaItens
            RPage.AddRT_MM(13, i, New RepString(FontTamanho5mmNegrito, Item.Qte))
            RPage.AddLT_MM(18, i, New RepString(FontTamanho5mmNegrito, Item.Produto))
            RPage.AddLT_MM(40, i, New RepString(FontTamanho5mmNegrito, Mid(Item.Descricao, 1, 60)))
            RPage.StaticContainer.AddRightMM(173, i + 2, New RepString(FontTamanho5mmNegrito, Format(Item.Valor, "###,##0.00")))
            RPage.StaticContainer.AddRightMM(187, i + 2, New RepString(FontTamanho5mmNegrito, Format(Item.Descto, "###,##0.00")))
            RPage.StaticContainer.AddRightMM(205, i + 2, New RepString(FontTamanho5mmNegrito, Format(Item.Qte * Item.Valor - Item.Descto, "###,##0.00")))
            SubTotal += Item.Qte * Item.Valor
            Descontos += Item.Descto
            i = i + 5
            ' Past 280 mm the lines go on a new page, which starts at 6 mm.
            If i > 280 Then
                RPage.AddLT_MM(5, 289, New RepLineMM(LinhaFino, 200, 0))
                Pag = Pag + 1
                RPage.AddCB_MM(197, 292, New RepString(FontTamanho3mm, "Página. " & Pag))
                RPage.AddCB_MM(18, 292, New RepString(FontTamanho3mm, "Orçamento: " & NúmeroOrçamento))
                RPage = New Page(rptPDF)
                i = 6
            End If
        Next

        RPage.AddLT_MM(5, i + 5, New RepLineMM(LinhaFino, 200, 0))
        RPage.StaticContainer.AddRightMM(188, i + 9, New RepString(FontTamanho5mmNegrito, "SubTotal    R$ "))
        RPage.StaticContainer.AddRightMM(188, i + 13, New RepString(FontTamanho5mmNegrito, "Descontos    R$ "))
        RPage.StaticContainer.AddRightMM(188, i + 17, New RepString(FontTamanho5mmNegrito, "Total     R$ "))
        RPage.StaticContainer.AddRightMM(205, i + 9, New RepString(FontTamanho5mmNegrito, Format(SubTotal, "###,##0.00")))
        RPage.StaticContainer.AddRightMM(205, i + 13, New RepString(FontTamanho5mmNegrito, Format(Descontos, "###,##0.00")))
        RPage.StaticContainer.AddRightMM(205, i + 17, New RepString(FontTamanho5mmNegrito, Format(SubTotal - Descontos, "###,##0.00")))
        RPage.AddLT_MM(5, 289, New RepLineMM(LinhaFino, 200, 0))
        Pag = Pag + 1
        RPage.AddCB_MM(197, 292, New RepString(FontTamanho3mm, "Página. " & Pag))
        RPage.AddCB_MM(18, 292, New RepString(FontTamanho3mm, "Orçamento: " & NúmeroOrçamento))

        Try
            Dim caminho As String = App_Path() & "\orcamento-" & Environment.MachineName & "-" & NúmeroOrçamento & ".pdf"
            rptPDF.Save(caminho)
            System.Diagnostics.Process.Start(caminho)
        Catch ex As Exception
            MsgBox("Erro Durante Visualização do Orçamento, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

#End Region

End Class
