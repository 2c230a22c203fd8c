' Handles discount entry, screen reset and price lookup for the order form. The two discount
' routines compare the typed value or percentage with lblTotalPedido and check it against the
' configured maximum. Above that maximum they ask for the supervisor password on some paths. They
' then either pass the amount to the proration routines or leave Desconto1, SubTotal1 and
' DescricaoProduto1 set for a single discount row, with ws_erro left at "0" or "1".
' btnLimpar_Click sets LimparTela, calls LimparTelaPedidos_TB1 to empty the Pedido1 work table,
' then calls AtualizaTela_TB1 to reload the grid from it. TipoDeVenda_TB1 fills the price box for
' the typed product code from the chosen price table.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports BarcodeLib
Imports Pedidos.CodigosUtilitarios
Imports Frete_Calcular.WSCalcularFrete
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the money amount in txtDescValorTB1 into a percentage of lblTotalPedido and checks it
    ''' against PorcentagemMaximoDescontoINI. Example: 10 off a total of 200 gives 10 / 200 * 100 =
    ''' 5 percent, which is accepted when the maximum is 10. On acceptance Desconto1 holds the
    ''' amount, SubTotal1 its negative and DescricaoProduto1 the row text. On refusal ws_erro is "1"
    ''' and the percentage box is cleared.
    ''' </summary>
    Public Sub CalcularDescontoEmValor()

        ' With this setting at "N", a second discount is refused when the grid already holds one.
        ' The MASTER user is the exception and continues with ws_erro "0" and SenhaDesconto reset.
        If Fu_le_Meuini("Pedido", "PermitirMaisDeUmDesconto").ToUpper = "N" Then


            If VerificarDescontoNaGrid() = True Then
                ' 06/10/2023
                If Not NomeDoUsuário.ToUpper = "MASTER" Then
                    MsgBox("Pedido não permite mais de um desconto, operação cancelada.", MsgBoxStyle.Critical)
                    ws_erro = "1"
                    SenhaDesconto = True
                    Exit Sub
                End If
                ws_erro = "0"
                SenhaDesconto = False
            End If

        End If

        ' Reset here so a value left by an earlier call does not remain for this attempt.
        ws_erro = "0"


        If RatearDescontoINI = "S" Then


            ' Answering Yes spreads the discount over the items through RateioDescontoGlobal
            ' instead of adding one discount row.
            If MsgBox("Deseja ratear o desconto nos ítens ?", MsgBoxStyle.Question + vbYesNo) = MsgBoxResult.Yes Then

                ' Above the maximum, a prorated discount too needs the supervisor password.
                txtDescPercentualTB1.Text = FormatNumber(((txtDescValorTB1.Text / lblTotalPedido.Text) * 100), DecimalValor)
                If CDbl(txtDescPercentualTB1.Text) > CDbl(PorcentagemMaximoDescontoINI) Then
                    MsgBox("Desconto Acima Do Permitido " & PorcentagemMaximoDescontoINI & "%", MsgBoxStyle.Critical, "ATENÇÃO!")
                    FrmSenhaMaster.ShowDialog()
                    If SenhaDesconto = False Then
                        txtDescPercentualTB1.Text = ""
                        ws_erro = "1"
                        Exit Sub
                    End If
                End If

                ' DESCONTO_RATEIO receives the amount with two decimals before
                ' RateioDescontoGlobal runs.
                DESCONTO_RATEIO = VB6.Format(CDbl(txtDescValorTB1.Text), "###,##0.00")

                RateioDescontoGlobal()


                ' The inputs are cleared and focus returns to the product code so the next item
                ' can be typed.
                txtDescValorTB1.Text = ""
                txtDescPercentualTB1.Text = 0


                cboxValorTB1.Enabled = True
                txtCodProdTB1.Select()

                ' ws_erro ends as "1" on this applied path too, the same value the refusals leave.
                ws_erro = "1"
                Exit Sub

            Else

                ' Answering No keeps a single discount row. Its limit check happens in the shared
                ' block below, which offers no password.
                Desconto1 = VB6.Format(CDbl(txtDescValorTB1.Text), "###,##0.00")
                SubTotal1 = -Desconto1


            End If


        Else

                ' When proration is not configured, an over-limit amount can still pass with the
                ' supervisor password. SenhaDesconto is read after the dialog closes.
                txtDescPercentualTB1.Text = FormatNumber(((txtDescValorTB1.Text / lblTotalPedido.Text) * 100), DecimalValor)

            If CDbl(txtDescPercentualTB1.Text) <= CDbl(PorcentagemMaximoDescontoINI) Then

                Desconto1 = VB6.Format(CDbl(txtDescValorTB1.Text), "###,##0.00")
                ' The row amount is negative so it subtracts from the order total.
                SubTotal1 = -Desconto1

                DescricaoProduto1 = "DESCONTO " & FormatNumber(CDbl(txtDescPercentualTB1.Text), 2) & " % SOBRE R$ " & lblTotalPedido.Text & ""

            Else

                MsgBox("Desconto Acima Do Permitido " & PorcentagemMaximoDescontoINI & "%", MsgBoxStyle.Critical, "ATENÇÃO!")

                FrmSenhaMaster.ShowDialog()

                If SenhaDesconto = False Then
                    txtDescPercentualTB1.Text = ""
                    ws_erro = 1
                    FrmSenhaMaster.Close()
                    Exit Sub
                Else
                    Desconto1 = VB6.Format(CDbl(txtDescValorTB1.Text), "###,##0.00")
                    SubTotal1 = -Desconto1
                    DescricaoProduto1 = "DESCONTO " & FormatNumber(CDbl(txtDescPercentualTB1.Text), 2) & " % SOBRE R$ " & lblTotalPedido.Text & ""
                    ' Once approved, the method leaves with ws_erro "0" and skips the recheck
                    ' below, which would refuse the same over-limit percentage.
                    ws_erro = 0
                    Exit Sub
                End If
            End If

        End If

        ' Reached after a No to proration and after an in-limit amount without proration. The
        ' percentage is recomputed from the same boxes, so the second case gets the same result
        ' again.
        txtDescPercentualTB1.Text = FormatNumber(((CDbl(txtDescValorTB1.Text) / CDbl(lblTotalPedido.Text)) * 100), DecimalValor)

        If CDbl(txtDescPercentualTB1.Text) <= CDbl(PorcentagemMaximoDescontoINI) Then

            SubTotal1 = -Desconto1

            DescricaoProduto1 = "DESCONTO " & FormatNumber(CDbl(txtDescPercentualTB1.Text), 2) & " % SOBRE R$ " & lblTotalPedido.Text & ""

        Else

            ' An over-limit amount here ends in refusal; this path asks for no password.
            MsgBox("Desconto Acima Do Permitido " & PorcentagemMaximoDescontoINI & "%", MsgBoxStyle.Critical, "ATENÇÃO!")

            txtDescPercentualTB1.Text = ""
            ws_erro = "1"

            Exit Sub

        End If

    End Sub

    'Procedimento de Desconto de calculo para a tb1(percentual) 
    Public Sub CalcularDescontoEmPercentual()

        ' Works from the percentage in txtDescPercentualTB1 and derives the amount as total *
        ' percent / 100, so 5 percent of 200 is 10. Unlike the value routine, a second discount is
        ' refused here for every user, MASTER included.
        If Fu_le_Meuini("Pedido", "PermitirMaisDeUmDesconto").ToUpper = "N" Then

            If VerificarDescontoNaGrid() = True Then

                MsgBox("Pedido não permite mais de um desconto, operação cancelada.", MsgBoxStyle.Critical)

                ws_erro = "1"

                Exit Sub

            End If

        End If

        ws_erro = "0"

        If RatearDescontoINI = "S" Then

            If MsgBox("Deseja ratear o descontos nos ítens ?", MsgBoxStyle.Question + vbYesNo) = MsgBoxResult.Yes Then

                ' DesejaRatear records that the discount is being spread over the items. It is set
                ' False only on the branch where proration is not configured.
                DesejaRatear = True

                If CDbl(txtDescPercentualTB1.Text) <= CDbl(PorcentagemMaximoDescontoINI) Then


                    ' DESCONTO_RATEIO receives the amount rounded to two decimals for
                    ' RateioDescontoGlobalPercentual.
                    DESCONTO_RATEIO = FormatCurrency((lblTotalPedido.Text * txtDescPercentualTB1.Text) / 100, 2)


                    RateioDescontoGlobalPercentual()

                    txtDescValorTB1.Text = ""
                    txtDescPercentualTB1.Text = 0

                    cboxValorTB1.Enabled = True
                    txtCodProdTB1.Select()

                    ' As in the value routine, ws_erro "1" follows a successful proration.
                    ws_erro = "1"


                Else

                    MsgBox("Desconto Acima Do Permitido " & PorcentagemMaximoDescontoINI & "%", MsgBoxStyle.Critical, "ATENÇÃO!")

                    FrmSenhaMaster.ShowDialog()

                    If SenhaDesconto = False Then
                        txtDescPercentualTB1.Text = ""
                        ws_erro = 1
                        MsgBox("Desconto não permitido.", MsgBoxStyle.Critical)
                        Exit Sub
                    End If

                    ' Approved: prorated as within the maximum.
                    DESCONTO_RATEIO = FormatCurrency((lblTotalPedido.Text * txtDescPercentualTB1.Text) / 100, 2)
                    RateioDescontoGlobalPercentual()
                    txtDescValorTB1.Text = ""
                    txtDescPercentualTB1.Text = 0
                    cboxValorTB1.Enabled = True
                    txtCodProdTB1.Select()
                    ws_erro = "1"

                End If


                ' Both proration outcomes end here, so no single discount row is prepared.
                Exit Sub

            Else

                ' Declining proration keeps a single row. Above the limit it is refused without
                ' the password dialog.
                If CDbl(txtDescPercentualTB1.Text) <= CDbl(PorcentagemMaximoDescontoINI) Then

                    Desconto1 = FormatCurrency((lblTotalPedido.Text * txtDescPercentualTB1.Text) / 100, 2)

                    SubTotal1 = -Desconto1

                    DescricaoProduto1 = "DESCONTO " & FormatNumber(CDbl(txtDescPercentualTB1.Text), 2) & " % SOBRE R$ " & lblTotalPedido.Text & ""

                    Exit Sub

                Else

                    MsgBox("Desconto Acima Do Permitido " & PorcentagemMaximoDescontoINI & "%", MsgBoxStyle.Critical, "ATENÇÃO!")

                    txtDescPercentualTB1.Text = ""
                    ws_erro = "1"

                    Exit Sub

                End If


            End If
        Else

            ' When proration is not configured, the password can approve an over-limit percentage.
            ' The row is then built as in the within-limit case.
            DesejaRatear = False

            If CDbl(txtDescPercentualTB1.Text) <= CDbl(PorcentagemMaximoDescontoINI) Then

                Desconto1 = FormatCurrency((lblTotalPedido.Text * txtDescPercentualTB1.Text) / 100, 2)
                SubTotal1 = -Desconto1

                DescricaoProduto1 = "DESCONTO " & FormatNumber(CDbl(txtDescPercentualTB1.Text), 2) & " % SOBRE R$ " & lblTotalPedido.Text & ""

            Else

                MsgBox("Desconto Acima Do Permitido " & PorcentagemMaximoDescontoINI & "%", MsgBoxStyle.Critical, "ATENÇÃO!")

                FrmSenhaMaster.ShowDialog()

                If SenhaDesconto = False Then
                    txtDescPercentualTB1.Text = ""
                    ws_erro = "1"
                    Exit Sub

                Else
                    ws_erro = "0"
                    Desconto1 = FormatCurrency((lblTotalPedido.Text * txtDescPercentualTB1.Text) / 100, 2)
                    SubTotal1 = -Desconto1
                    DescricaoProduto1 = "DESCONTO " & FormatNumber(CDbl(txtDescPercentualTB1.Text), 2) & " % SOBRE R$ " & lblTotalPedido.Text & ""
                End If
            End If
        End If

    End Sub

    Private Sub btnLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpar.Click
        TxtComprador.Text = ""

        TxtOCDepartamento.Text = ""

        StatusAlterado = False
        ' LimparTela must be True before LimparTelaPedidos_TB1 runs so that it also resets the
        ' header lists and the weight and volume fields.
        LimparTela = True

        ws_impresso = False


        ' Pedido1 is emptied before AtualizaTela_TB1 reloads the grid from it, so the grid comes
        ' back empty.
        LimparTelaPedidos_TB1()

        FrmLembrete.txtLembrete.Text = ""

        txtPedNumTB1.Text = ""
        TxtCustoPedido.Text = 0              'Add 20/05/2010


        txtObsTB1.Text = ""

        cboxOperacaoTB1.Text = "Venda"

        DataPedido.Value = Today
        ComboFormaPag.SelectedIndex = -1

        AtualizaTela_TB1()
        txtPedCliTB1.Text = ""
        TxtOrdemDeCompra.Text = ""
        txtOS.Text = ""

        txtPedNumTB1.Enabled = True
        ' The grouping flags and the list of selected orders are reset so the next order starts
        ' without them.
        Agrupamento = False
        PedidoAgrupadoInicial = ""
        txtPedCliTB1.Enabled = True
        ListaDePedidosSelecionados.Clear()

        CheckImpresso.Checked = False

        'Add 21/08/2019
        Entrega_cep = ""
        ' The delivery address fields are blanked so the next order does not inherit the previous
        ' address.
        Entrega_Rua = ""
        Entrega_Numero = ""
        Entrega_Complemento = ""
        Entrega_Bairro = ""
        Entrega_Cidade = ""
        Entrega_Estado = ""
        Entrega_IBGE = ""


        ' ListadePedidos may be Nothing, so it is cleared only when it exists.
        If ListadePedidos IsNot Nothing Then
            ListadePedidos.Clear()
        End If

    End Sub


    'Limpar Todos os Campos------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub LimparTelaPedidos_TB1()      'Procedimento de Novo Pedido TB1 (Realizado a Separação)

        ' The grid is unbound before the Pedido1 rows are deleted beneath it.
        DataGridviewPedido1.DataSource = Nothing
        DataGridviewPedido1.Refresh()

        ' A new connection to the Wped database is opened for this delete. Finally closes it
        ' whether or not the delete succeeds.
        ConexaoWped = New OleDbConnection(connectionStringWped)
        ConexaoWped.Open()

        Const xTabela As String = "Pedido1"
        ' Deletes every row of the Pedido1 work table; "delete *" is the Access form of the
        ' statement, run through OleDb.
        Sql = "delete * from " & xTabela & " "

        Try
            CmdChamaPedido_TB1 = New OleDbCommand(Sql, ConexaoWped)
            CmdChamaPedido_TB1.ExecuteNonQuery()
        Catch ex As Exception
            ' A failed delete is reported, but the screen reset below still runs.
            MsgBox("Erro a Limpar - Pedido1: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoWped.State = ConnectionState.Open Then ConexaoWped.Close()
        End Try
        txtCodProdTB1.Text = ""
        txtQteProdTB1.Text = 1
        ' The customer returns to the default code "00000" and the name "Consumidor".
        txtCodClienteTB1.Text = "00000"
        txtNomeCliTB1.Text = "Consumidor"

        cboxValorTB1.Items.Clear()

        txtQteEstoqueTB1.Text = ""
        txtDescriProdTB1.Text = ""
        lblTotalPedido.Text = "0,00"
        lblTotalItens.Text = "0,00"
        lblDescontoTB1.Text = "0,00"

        txtCodProdTB1.Select()

        LblClassificação.Text = ""
        TxtOrdemDeCompra.Text = ""
        txtOS.Text = ""

        ' A blank order number forces the full reset even when the caller did not set LimparTela.
        If Trim(txtPedNumTB1.Text) = "" Then
            LimparTela = True
        End If

        If LimparTela = True Then

            ' Each bound list is cleared twice: under Mono the first -1 only takes it back to its
            ' first row.
            ' Any value other than "N", including an empty one, clears the field.
            If UCase(Trim(Fu_le_Meuini("Pedido", "LimparTransporte"))) <> "N" Then
                cboxTransporteTB1.SelectedIndex = -1
                cboxTransporteTB1.SelectedIndex = -1
            End If

            If UCase(Trim(Fu_le_Meuini("Pedido", "LimparCondPagto"))) <> "N" Then
                cboxCondPagtoTB1.SelectedIndex = -1
                cboxCondPagtoTB1.SelectedIndex = -1
            End If

            If UCase(Trim(Fu_le_Meuini("Pedido", "LimparVendedor"))) <> "N" Then
                cboxRepresentante.SelectedIndex = -1
                cboxRepresentante.SelectedIndex = -1
            End If

            ComboStatus1.SelectedIndex = -1
            ComboStatus1.SelectedIndex = -1

            ComboTipoPedido.SelectedIndex = -1
            ComboTipoPedido.SelectedIndex = -1
            TxtOrdemDeCompra.Text = ""
            txtOS.Text = ""

            TxtPesoBruto.Text = ""
            TxtVolumes.Text = ""


        End If

        ' Reset here so the next call clears those fields only if asked again or if the order
        ' number is blank.
        LimparTela = False

        ComboTipoPedido.Text = ""

        DataEntrega.Value = Today
        DataPedido.Value = Today

        ' These two settings clear only on exactly "S", the opposite convention from the "N"
        ' checks above.
        If LimparVendedorINI = "S" Then
            cboxVendedorTB1.SelectedIndex = -1
            cboxVendedorTB1.SelectedIndex = -1
        End If

        If LimparCampoDescontoINI = "S" Then
            txtDescValorTB1.Text = "0,00"
            lblDescontoTB1.Text = "0,00"

        End If

        ' A value of "N" disables both discount boxes; nothing in this method enables them again.
        If Fu_le_Meuini("Pedido", "descontos").Trim.ToUpper = "N" Then
            txtDescPercentualTB1.Enabled = False
            txtDescValorTB1.Enabled = False

        End If

        ' ws_opção "LIMPAR" records that the screen was last reset.
        ws_opção = "LIMPAR"

        ' "Tabela" is the default price table; TipoDeVenda_TB1 maps it to TabelaTabela1 "2".
        cboxTabelaTB1.Text = "Tabela"

        gbSituação_TB1.Visible = False
        txtPedNumTB1.Enabled = True
        txtCodProdTB1.Select()
    End Sub

    'ws_Atualiza_Tela------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub AtualizaTela_TB1()
        ' Clears the product entry line, reloads the order grid through
        ' CarregaDataGridviewPedido1_TB1 and sets the quantity back to 1.
        txtCodProdTB1.Text = ""

        ' The stock quantity is kept while CodBarras holds a value.
        If CodBarras = "" Then
            txtQteEstoqueTB1.Text = ""
        End If


        txtDescriProdTB1.Text = ""
        txtDescPercentualTB1.Text = ""       'Inserido em 26/01/08 -> Usado Quando Cancelar Algum Item do Digitado
        txtDescValorTB1.Text = ""            'Inserido em 26/01/08 -> Usado Quando Cancelar Algum Item do Digitado
        cboxValorTB1.Text = ""
        cboxValorTB1.Items.Clear()
        txtCodProdTB1.Select()

        picbxQuadroImagemTB1.Image = Nothing

        CarregaDataGridviewPedido1_TB1()

        txtQteProdTB1.Text = 1
    End Sub

    Public Sub TipoDeVenda_TB1()    'Acerto do Valor pela Tabela
        ' Picks the price column from the table name in cboxTabelaTB1: A Vista, Tabela, Promoção
        ' or Custo, coded 1 to 4 in TabelaTabela1. Any other text uses the Tabela column and code
        ' 2. On SQL Server the price is converted to decimal(15, DecimalValor); otherwise the
        ' Access format function returns it as text with two decimals.
        If TipoBcoDados = "SQL" Then

            Select Case cboxTabelaTB1.Text
                Case "A Vista"
                    Sql = "Select estoque_codigo, convert(decimal(15," & DecimalValor & "),estoque_avista)  As ValorProduto from produtos where estoque_codigo = ?"
                    TabelaTabela1 = "1"
                Case "Tabela"
                    Sql = "Select estoque_codigo, convert(decimal(15," & DecimalValor & "),estoque_tabela) as ValorProduto from produtos where estoque_codigo = ?"
                    TabelaTabela1 = "2"
                Case "Promoção"
                    Sql = "Select estoque_codigo, convert(decimal(15," & DecimalValor & "),estoque_promocao) as ValorProduto from produtos where estoque_codigo = ?"
                    TabelaTabela1 = "3"
                Case "Custo"
                    Sql = "Select estoque_codigo, convert(decimal(15," & DecimalValor & "),estoque_customédio) as ValorProduto from produtos where estoque_codigo = ?"
                    TabelaTabela1 = "4"
                Case Else
                    Sql = "Select estoque_codigo, convert(decimal(15," & DecimalValor & "),estoque_tabela) as ValorProduto from produtos where estoque_codigo = ?"
                    TabelaTabela1 = "2"
            End Select

        Else

            Select Case cboxTabelaTB1.Text
                Case "A Vista"
                    Sql = "Select estoque_codigo, format(estoque_avista,'#####0.00') as ValorProduto from produtos where estoque_codigo = ?"
                    TabelaTabela1 = "1"
                Case "Tabela"
                    Sql = "Select estoque_codigo, format(estoque_tabela,'#####0.00') as ValorProduto from produtos where estoque_codigo = ?"
                    TabelaTabela1 = "2"
                Case "Promoção"
                    Sql = "Select estoque_codigo, format(estoque_promocao,'#####0.00') as ValorProduto from produtos where estoque_codigo = ?"
                    TabelaTabela1 = "3"
                Case "Custo"
                    Sql = "Select estoque_codigo, format(estoque_customédio,'#####0.00') as ValorProduto from produtos where estoque_codigo = ?"
                    TabelaTabela1 = "4"
                Case Else
                    Sql = "Select estoque_codigo, format(estoque_tabela,'#####0.00') as ValorProduto from produtos where estoque_codigo = ?"
                    TabelaTabela1 = "2"
            End Select
        End If

        Try
            Conexao = New OleDbConnection(connectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDbCommand(Sql, Conexao)
            ' OleDb binds parameters by position, so this value fills the single ? and its name is
            ' not used.
            cmd.Parameters.AddWithValue("@codigo", txtCodProdTB1.Text)
            ' CloseConnection ties the connection to the reader, and only the first row is read.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If (MyDR.Read()) Then
                ' When a row is found but the code box is empty, the price box is left unchanged.
                If txtCodProdTB1.Text <> "" Then
                    If Not IsDBNull(MyDR("ValorProduto")) Then
                        cboxValorTB1.Text = MyDR("ValorProduto")
                    Else
                        ' A null price is shown as 0.
                        cboxValorTB1.Text = 0
                    End If
                End If
            Else
                MsgBox("Produto Não Localizado: " & txtCodProdTB1.Text)
            End If

        Catch ex As Exception
            MsgBox("Erro no Tipo de Venda: " & Err().Description)
        End Try
        ' The connection is also closed here after an exception, since the Catch does not leave
        ' the method.
        If Conexao.State = ConnectionState.Open Then Conexao.Close()

    End Sub

End Class
