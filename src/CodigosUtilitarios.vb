''' <summary>
''' Fills the order screen's combo boxes from database lookups, reads order settings into shared
''' variables, spreads a global discount over the rows of the active order table, and looks up a
''' client's status, classification, carrier and payment condition. Every member is Shared, and they
''' work through shared state: the connections Conexao and ConexaoWped, the Sql and MySql text, cmd,
''' the readers MyDR and MyDr1, AbaTabelaPedido naming Pedido1, Pedido2 or Pedido3, and running
''' values such as DESCONTO_RATEIO and TOTAL_RT. CarregarCombos has to bind the carrier and payment
''' combos before VerificaTransportadora and VerificaCondicao can select a value in them. The
''' discount path runs RecalculoGlobal first, which refreshes the total label and folds stored row
''' discounts into DESCONTO_RATEIO. RateioDescontoGlobal or RateioDescontoGlobalPercentual then
''' rewrites row prices, and Arredondamento moves any gap between summed Total and gross value onto
''' the last lançamento.
''' </summary>
Friend Class CodigosUtilitarios

    Public Shared VProd As Double
    '-------------------------------------------------------------------------------------------------------------------------------
    ' Procedimento Principal: Alimentar Combos
    '-------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub CarregarCombos()


        'Inicio Conexao
        Try
            ' This opens the shared connection used by every query in this method; if opening
            ' fails, the message is shown and End stops the whole application, so no combo below
            ' is filled.
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            Conexao.Open()
        Catch ex As Exception
            MsgBox("Erro na Abertura do Banco de Dados. " & Err.Description)
            End
        End Try
        'Fim Da Conexao

        'Inicio Combo Operação

        Sql = "Select CódigoOperação,DescrOperação " & _
                "from Operação " & _
                "order by DescrOperação "


        ' Each block below fills a new DataTable through a data adapter, clears DataSource, binds
        ' the table, then sets DisplayMember to the shown column and ValueMember to the code
        ' column, so SelectedValue yields the code. A failure in one block only shows a message,
        ' and the following combos are still loaded.
        Try
            ' cmd only receives the query text here; the adapter runs the query through its own
            ' command.
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            Dim adp6 As New OleDb.OleDbDataAdapter(Sql, Conexao)
            Dim Dt_Combo6 As New DataTable
            adp6.Fill(Dt_Combo6)
            ' carregaCombo stays False for the whole rebind and becomes True only after
            ' DisplayMember and ValueMember are set; if binding throws, it remains False.
            carregaCombo = False
            frmTelaPedidos.cboxOperacaoTB1.DataSource = Nothing
            frmTelaPedidos.cboxOperacaoTB1.DataSource = Dt_Combo6
            frmTelaPedidos.cboxOperacaoTB1.DisplayMember = "DescrOperação"
            frmTelaPedidos.cboxOperacaoTB1.ValueMember = "CódigoOperação"
            carregaCombo = True
        Catch ex As Exception
            MsgBox("Erro na Busca de Operação(Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try
        'Fim Combo Operação

        'Inicio Combo Condições Pagto 
        Sql = "Select código,descrição " & _
                "from condições " & _
                "order by descrição asc"
        Try
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            Dim adp5 As New OleDb.OleDbDataAdapter(Sql, Conexao)
            Dim Dt_Combo5 As New DataTable
            adp5.Fill(Dt_Combo5)
            carregaCombo = False
            frmTelaPedidos.cboxCondPagtoTB1.DataSource = Nothing
            frmTelaPedidos.cboxCondPagtoTB1.DataSource = Dt_Combo5
            frmTelaPedidos.cboxCondPagtoTB1.DisplayMember = "descrição"
            frmTelaPedidos.cboxCondPagtoTB1.ValueMember = "código"
            carregaCombo = True
        Catch ex As Exception
            MsgBox("Erro na Busca de Condições(Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try
        'Fim Combo Condições Pagto 



        'Inicio Combo Vendedor Tela
        If Fu_le_Meuini("pedido", "VincularVendedor", 3).Trim.ToUpper = "S" Then
            ' With the VincularVendedor setting at S, the seller combo holds only rows whose nome
            ' equals NomeDoUsuário; if none match, it is bound to an empty table.
            Sql = "Select código,nome " & _
                    "from vendedores " & _
                    "where nome = ?"
            Try
                cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Dim adp1 As New OleDb.OleDbDataAdapter(Sql, Conexao)
                ' OleDb binds parameters by position, so this value fills the single ? placeholder
                ' whatever name is given; concatenating with an empty string turns a Nothing
                ' NomeDoUsuário into an empty string.
                adp1.SelectCommand.Parameters.AddWithValue("@nome", "" & NomeDoUsuário)
                Dim Dt_Combo1 As New DataTable
                adp1.Fill(Dt_Combo1)
                carregaCombo = False
                frmTelaPedidos.cboxVendedorTB1.DataSource = Nothing
                frmTelaPedidos.cboxVendedorTB1.DataSource = Dt_Combo1
                frmTelaPedidos.cboxVendedorTB1.DisplayMember = "nome"
                frmTelaPedidos.cboxVendedorTB1.ValueMember = "código"
                carregaCombo = True
            Catch ex As Exception
                MsgBox("Erro na Busca de Vendedores(Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
            End Try

        Else
            ' Every seller except those named 'inativo' is listed here, unlike the Representante
            ' combo below, which reads all rows of the same table, including 'inativo'.
            Sql = "Select código,nome " & _
                    "from vendedores " & _
                    "where nome <> 'inativo' " & _
                    "order by nome asc"
            Try
                cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Dim adp1 As New OleDb.OleDbDataAdapter(Sql, Conexao)
                Dim Dt_Combo1 As New DataTable
                adp1.Fill(Dt_Combo1)
                carregaCombo = False
                frmTelaPedidos.cboxVendedorTB1.DataSource = Nothing
                frmTelaPedidos.cboxVendedorTB1.DataSource = Dt_Combo1
                frmTelaPedidos.cboxVendedorTB1.DisplayMember = "nome"
                frmTelaPedidos.cboxVendedorTB1.ValueMember = "código"
                carregaCombo = True
            Catch ex As Exception
                MsgBox("Erro na Busca de Vendedores(Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
            End Try
        End If



        'Fim Combo Vendedor

        'Inicio Combo Transportadora
        Sql = "Select código,empresa " & _
                "from transportadora " & _
                "order by empresa asc"
        Try
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            Dim adp2 As New OleDb.OleDbDataAdapter(Sql, Conexao)
            Dim Dt_Combo2 As New DataTable
            adp2.Fill(Dt_Combo2)
            carregaCombo = False
            frmTelaPedidos.cboxTransporteTB1.DataSource = Nothing
            frmTelaPedidos.cboxTransporteTB1.DataSource = Dt_Combo2
            frmTelaPedidos.cboxTransporteTB1.DisplayMember = "Empresa"
            frmTelaPedidos.cboxTransporteTB1.ValueMember = "código"
            carregaCombo = True
        Catch ex As Exception
            MsgBox("Erro na Busca de Transportadora(Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try
        'Fim Combo Transportadora

        'Inicio Combo Representante

        Sql = "Select código,nome " & _
                "from vendedores " & _
                "order by nome asc"
        Try
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            Dim adp3 As New OleDb.OleDbDataAdapter(Sql, Conexao)
            Dim Dt_Combo3 As New DataTable
            adp3.Fill(Dt_Combo3)

            carregaCombo = False
            frmTelaPedidos.cboxRepresentante.DataSource = Nothing
            frmTelaPedidos.cboxRepresentante.DataSource = Dt_Combo3
            frmTelaPedidos.cboxRepresentante.DisplayMember = "nome"
            frmTelaPedidos.cboxRepresentante.ValueMember = "código"
            carregaCombo = True
        Catch ex As Exception
            MsgBox("Erro na Busca de Representantes(Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try

        'Fim Combo Representante

        'Combo Preços Aba 1
        frmTelaPedidos.cboxTabelaTB1.DisplayMember = "A Vista"
        frmTelaPedidos.cboxTabelaTB1.DisplayMember = "Tabela"
        frmTelaPedidos.cboxTabelaTB1.DisplayMember = "Promoção"
        ' The three price tables are added only when the list is empty, so a repeated call does
        ' not add them again. These texts are the same strings A Vista, Tabela and Promoção that
        ' VerificaSituacaoCliente puts in SitCliente.
        If frmTelaPedidos.cboxTabelaTB1.Items.Count = 0 Then
            frmTelaPedidos.cboxTabelaTB1.Items.Add("A Vista")
            frmTelaPedidos.cboxTabelaTB1.Items.Add("Tabela")
            frmTelaPedidos.cboxTabelaTB1.Items.Add("Promoção")
        End If
        ' Custo is offered as a fourth price table only when the PrecoCusto setting is S.
        If Fu_le_Meuini("pedido", "PrecoCusto", 3).Trim.ToUpper = "S" Then frmTelaPedidos.cboxTabelaTB1.Items.Add("Custo")

        '-----

        'Inicio Combo Status Pedido
        Sql = "Select codigo,Status " & _
                "from StatusPedido " & _
                "order by Status asc"
        Try
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            Dim adp8 As New OleDb.OleDbDataAdapter(Sql, Conexao)
            Dim Dt_Combo8 As New DataTable
            adp8.Fill(Dt_Combo8)
            carregaCombo = False
            frmTelaPedidos.ComboStatus1.DataSource = Nothing
            frmTelaPedidos.ComboStatus1.DataSource = Dt_Combo8
            frmTelaPedidos.ComboStatus1.DisplayMember = "Status"
            frmTelaPedidos.ComboStatus1.ValueMember = "codigo"
            carregaCombo = True
        Catch ex As Exception
            MsgBox("Erro na Busca de Status(Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try
        'Fim Combo Status Pedido

        'Inicio Combo TipoPedido
        Sql = "Select codigo,Tipo " & _
                "from TipoPedido " & _
                "order by Tipo asc"
        Try
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            Dim adp9 As New OleDb.OleDbDataAdapter(Sql, Conexao)
            Dim Dt_Combo9 As New DataTable
            adp9.Fill(Dt_Combo9)
            carregaCombo = False
            frmTelaPedidos.ComboTipoPedido.DataSource = Nothing
            frmTelaPedidos.ComboTipoPedido.DataSource = Dt_Combo9
            frmTelaPedidos.ComboTipoPedido.DisplayMember = "Tipo"
            frmTelaPedidos.ComboTipoPedido.ValueMember = "codigo"
            carregaCombo = True
        Catch ex As Exception
            MsgBox("Erro na Busca de Status(Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try
        'Fim Combo TipoPedido


        'Aba Principal(TELAPEDIDOS )

        'O combo de volume Inicia com 1
        For C = 1 To 20
            ' Formatting with 00 pads to two digits, so the list reads 01, 02 and so on up to 20.
            frmTelaPedidos.ComboVolume.Items.Add(Format(C, "00"))
        Next
    End Sub
        '-------------------------------------------------------------------------------------------------------------------------------
        ' Procedimento Principal: Alimentar Combos
        '-------------------------------------------------------------------------------------------------------------------------------

        '-------------------------------------------------------------------------------------------------------------------------------
        ' Procedimento Principal: Lendo Estoque.ini Config.diver
        '-------------------------------------------------------------------------------------------------------------------------------

    Public Shared Sub LendoEstoqueINI()

        'BloquearTabelas
        If Fu_le_Meuini("pedido", "BloquearTabelas", 3).Trim.ToUpper = "S" Then frmTelaPedidos.cboxTabelaTB1.Enabled = False

        'Decimal Valor
        If Fu_le_Meuini("pedido", "DecimalValor", 5).Trim <> "" Then
            ' The setting is kept in DecimalValor and also used at once to reformat the total
            ' label with that many decimal places; a blank setting gives 2.
            DecimalValor = Fu_le_Meuini("pedido", "DecimalValor", 5).Trim()
            frmTelaPedidos.lblTotalPedido.Text = FormatNumber(frmTelaPedidos.lblTotalPedido.Text, DecimalValor, , , )
        Else
            DecimalValor = 2
            frmTelaPedidos.lblTotalPedido.Text = FormatNumber(frmTelaPedidos.lblTotalPedido.Text, 2, , , )
        End If

        'PermitirRegravar
        If Fu_le_Meuini("pedido", "PermitirRegravar", 3).Trim.ToUpper = "S" Then PermitirRegravar = True Else PermitirRegravar = False

        'ResetarOperacaoVenda
        If Fu_le_Meuini("pedido", "ResetarOperacaoVenda", 3).Trim.ToUpper = "S" Then ResetarOperaçãoVenda = True Else ResetarOperaçãoVenda = False

        'Tamanho da fonte do grid
        If Fu_le_Meuini("pedido", "TamanhoFonteGrid", 3).Trim <> "" Then
            ' A blank font size setting falls back to 10, and a blank row height below falls back
            ' to 40.
            FonteGridTela = Fu_le_Meuini("pedido", "TamanhoFonteGrid", 3).Trim()
        Else
            FonteGridTela = 10
        End If

        'Altura Linha do grid
        If Fu_le_Meuini("pedido", "AlturaLinhaGrid", 3).Trim <> "" Then
            AlturaGridTela = Fu_le_Meuini("pedido", "AlturaLinhaGrid", 3).Trim()
        Else
            AlturaGridTela = 40
        End If

        ' Faturar parcial
        If Fu_le_Meuini("pedido", "faturarparcial", 3).Trim.ToUpper = "S" Then FaturarParcial = True Else FaturarParcial = False

        'Procurar Valor Ini
        If UCase(Fu_le_Meuini("Pedido", "Status", 3)) = "" Then EscreveIni("Pedido", "Status", "N")

        'Recalcular Pedido
        If UCase(Trim(Fu_le_Meuini("Pedido", "RecalculaPedido", 10))) = "S" Then
            ' RecalculaPedido is trimmed and upper-cased before the test, so ' s ' also turns
            ' Recalcular on; any other value, blank included, turns it off.
            Recalcular = True
        Else
            Recalcular = False
        End If

        'Agrupar Itens
        AgruparItensINI = Fu_le_Meuini("Pedido", "AgruparItens", 3)

        'Comanda
        Comanda = Fu_le_Meuini("Pedido", "Comanda", 3)

        'Digitar Preço
        DigitarValorINI = Fu_le_Meuini("Pedido", "DigitarValor", 3)

        'Desconto Maximo
        PorcentagemMaximoDescontoINI = Fu_le_Meuini("Pedido", "DescontoMaximo", 10)
        ' The settings from AgruparItens onward are stored exactly as returned, without trimming
        ' or upper-casing, so code reading them must do its own comparison; of these, only
        ' DescontoMaximo gets a default, 100 when blank.
        If Trim(PorcentagemMaximoDescontoINI) = "" Then
            PorcentagemMaximoDescontoINI = 100
        End If

        'Ratear Desconto
        RatearDescontoINI = Fu_le_Meuini("Pedido", "rateardesconto", 3)

        'Comissão no Pedido
        ComissaoNoPedidoINI = Fu_le_Meuini("Pedido", "ComissaoNoPedido", 3)

        'Baixar Estoque Pedido
        BaixarEstoquePedidoINI = Fu_le_Meuini("Sistema", "BaixarEstoquePedido", 3)

        'ImprimirCliente Ao Imprimir Pedido
        ImprimirClienteINI = Fu_le_Meuini("Pedido", "ImprimirCliente", 3)

        'Transportadora Ao Imprimir Pedido
        ImprimirTransportadora = Fu_le_Meuini("Pedido", "ImprimirTransportadora", 3)

        'ImprimirTelefone Ao Imprimir Pedido
        ImprimirTelefoneINI = Fu_le_Meuini("Pedido", "ImprimirTelefone", 3)

        'ImprimirVendedor Ao Imprimir
        ImprimeVendedorINI = Fu_le_Meuini("Pedido", "ImprimeVendedor", 3)

        'ImprimirEndereco Ao Imprimir
        ImprimirEnderecoINI = Fu_le_Meuini("Pedido", "ImprimirEndereco", 3)

        'ImprimirReferencia Ao Imprimir
        ImprimirReferênciaINI = Fu_le_Meuini("Pedido", "ImprimirReferencia", 3)

        'Perguntar Ao Imprimir
        PerguntarImprimirINI = Fu_le_Meuini("Pedido", "PerguntarImprimir", 3)

        'Exibir Pedido Na Tela
        ExibirPedidoNaTelaINI = Fu_le_Meuini("Pedido", "ExibirPedidoNaTela", 3)

        'Exibir Número do Pedido Na Tela
        ExibirNúmeroPedidoNaTelaINI = Fu_le_Meuini("Pedido", "MostrarNumeroTela", 3)

        'Remover Desconto do aplicado Limpar Campo Desconto
        LimparCampoDescontoINI = Fu_le_Meuini("Pedido", "LimparCampoDesconto", 3)

        'Limpar Campo Vendedor após imprimir
        LimparVendedorINI = Fu_le_Meuini("Pedido", "LimparVendedor", 3)

        'Imprimir Cópia
        ImprimirCopiaINI = Fu_le_Meuini("Pedido", "ImprimirCopia", 3)

        'Imprimir
        ImprimirINI = Fu_le_Meuini("Pedido", "Imprimir", 3)

        'Senha Para Desconto
        SenhaDescontoINI = Fu_le_Meuini("Pedido", "SenhaDesconto", 15)

        'Pedido A4
        ImprimirA4 = Fu_le_Meuini("Pedido", "PedidoA4", 15)

        'SelecionarImpressora
        SelecionarImpressora = Fu_le_Meuini("Pedido", "SelecionarImpressora", 3)

        'Comanda
        Comanda = Fu_le_Meuini("Pedido", "Comanda", 3)

        ' This looks up the code of the situação row described ATIVO and keeps it in CodAtivo.
        ' When no such row exists, one is inserted instead, and CodAtivo keeps its earlier value
        ' until a later call finds the new row.
        MySql = " SELECT * frOM situação where sit_descrição ='ATIVO' "
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        Try
            ' A reader opened with CloseConnection closes Conexao when the reader closes, so each
            ' query here first reopens the connection if it is closed.
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            '  Define tempo de conexão em '0' (zero)
            cmd.CommandTimeout = 0
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read = True Then
                CodAtivo = MyDR("sit_codigo")
            Else
                'Se não localizar, adiciona a situação ATIVO
                Try
                    ' With clientes/Atualizarlancamento at S, the insert gives two values in
                    ' column order, 0 first; otherwise it names only sit_descrição and leaves
                    ' sit_codigo to the database.
                    If Fu_le_Meuini("clientes", "Atualizarlancamento", 3).Trim.ToUpper = "S" Then
                        MySql = " insert into situação values (0,'ATIVO')"
                    Else
                        MySql = " insert into situação(sit_descrição) values ('ATIVO')"
                    End If
                    cmd = New OleDb.OleDbCommand(MySql, Conexao)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Durante Inclusão da situação ativo " & Err.Description, MsgBoxStyle.Critical, Nothing)
                End Try
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura de situação do cliente: " & Err.Description)
        End Try

        ' The same lookup and insert are done for INATIVO, whose code goes to CodInativo.
        MySql = " SELECT * frOM situação where sit_descrição ='INATIVO' "
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            '  Define tempo de conexão em '0' (zero)
            cmd.CommandTimeout = 0
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read = True Then
                CodInativo = MyDR("sit_codigo")
            Else
                'Se não localizar, adiciona a situação INATIVO
                Try
                    If Fu_le_Meuini("clientes", "Atualizarlancamento", 3).Trim.ToUpper = "S" Then
                        MySql = " insert into situação values (0,'INATIVO')"
                    Else
                        MySql = " insert into situação(sit_descrição) values ('INATIVO')"
                    End If
                    cmd = New OleDb.OleDbCommand(MySql, Conexao)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Durante Inclusão da situação ativo " & Err.Description, MsgBoxStyle.Critical, Nothing)
                End Try
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura de situação do cliente: " & Err.Description)
        End Try
    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------
    ' Procedimento Principal: Lendo Estoque.ini Config.dive
    '-------------------------------------------------------------------------------------------------------------------------------


    'Procedimento Principal: rateio Global Desconto -------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub RateioDescontoGlobal()
        ' A new ConexaoWped, the connection for the Pedido1 to Pedido3 tables queried here, is
        ' opened only when the current one is closed.
        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDb.OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If

        ' The order tab that can take focus picks the table. The first of tbPedido1, tbPedido2 and
        ' tbPedido3 that passes wins, and if none does, AbaTabelaPedido keeps the value from an
        ' earlier call.
        If (frmTelaPedidos.tbPedido1.CanFocus) Then
            AbaTabelaPedido = "Pedido1"
        ElseIf (frmTelaPedidos.tbPedido2.CanFocus) Then
            AbaTabelaPedido = "Pedido2"
        ElseIf (frmTelaPedidos.tbPedido3.CanFocus) Then
            AbaTabelaPedido = "Pedido3"
        End If

        ' RecalculoGlobal refreshes the total label and adds every row's stored desconto to
        ' DESCONTO_RATEIO, so the amount spread below is the requested discount plus the discounts
        ' already on the rows. It also closes ConexaoWped, which is why the connection is reopened
        ' next.
        RecalculoGlobal()

        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDb.OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If

        ' This is the gross subtotal, qte times valor summed over the table, used as the base of
        ' each row's share.
        Sql = "select sum(valor*qte) as ValorTotal from " & AbaTabelaPedido & ""
        cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read() Then
            ' An empty table gives a null sum, taken as zero.
            VALOR_SUBTOTAL = Format(CDbl(If(IsDBNull(MyDR.Item("ValorTotal")), 0, MyDR.Item("ValorTotal"))), "###,##0.00")
        End If

        ' QUANTIDADE_RT, Contador and ProdutoRT leave the loop holding the last row's qte,
        ' lançamento and produto, and the correction below targets that row.
        Dim QUANTIDADE_RT As Decimal = 0

        Sql = "select lançamento,produto, valor, qte,Total from " & AbaTabelaPedido & ""
        cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        Try
            Do While MyDR.Read
                ' Each row gets a share of DESCONTO_RATEIO proportional to its gross amount,
                ' rounded to 2 places at each step, and its desconto is zeroed because the
                ' discount now sits inside valor. Example: with subtotal 100 and discount 10, a
                ' row with valor 20 and qte 3 gives TOTAL_RT 60, a 60.00 percent share, ValorRT
                ' 6.00, a net 54.00, valor 18.00 and Total 54.00.
                TOTAL_RT = FormatNumber(MyDR.Item("valor") * MyDR.Item("qte"), 2, , , )
                ProdutoRT = MyDR.Item("produto")
                PorcentagemRT = FormatNumber(((TOTAL_RT / VALOR_SUBTOTAL) * 100), 2, , , )
                ValorRT = FormatNumber(DESCONTO_RATEIO * PorcentagemRT / 100, 2, , , )
                ' TotalDescontoRT and PorcentagemTotalRT add up the rounded shares, so their sum
                ' can miss DESCONTO_RATEIO by cents. Example: three rows of 10.00 and a discount
                ' of 10 give 33.33 percent and 3.33 each, 9.99 in all.
                TotalDescontoRT = CStr(CDbl(TotalDescontoRT) + ValorRT)
                PorcentagemTotalRT = CStr(CDbl(PorcentagemTotalRT) + PorcentagemRT)
                TOTAL_RT = FormatNumber(TOTAL_RT - ValorRT, 2, , , ) 'entra com total e sai com valor
                ' The net amount is turned back into a unit price rounded to 2 places, and Total
                ' is rebuilt as that price times qte. Total can therefore differ from the net by
                ' cents: a net of 90.00 with qte 7 gives 12.86 and a Total of 90.02.
                TOTAL_RT = FormatNumber(TOTAL_RT / MyDR.Item("qte"), 2, , , )
                ' Rows are matched by produto and lançamento; quotes in the product code are
                ' doubled so the text literal stays intact.
                MySql = "update " & AbaTabelaPedido & " set desconto = '0', valor ='" & TOTAL_RT & "', Total = '" & FormatNumber(TOTAL_RT * MyDR.Item("qte"), 2, , , ) & "'  where produto ='" & Replace(ProdutoRT, "'", "''") & "' and lançamento=" & MyDR.Item("lançamento")
                cmd = New OleDb.OleDbCommand(MySql, ConexaoWped)
                cmd.CommandText = MySql
                cmd.ExecuteNonQuery()
                Contador = MyDR("lançamento")
                QUANTIDADE_RT = MyDR("qte")
            Loop


            ' At this point TOTAL_RT is the last row's unit price, not its total. On an
            ' overshoot, the last row's amount is rebuilt as unit × qte plus the overshoot, then
            ' divided back by qte.
            If DESCONTO_RATEIO < TotalDescontoRT Then
                ws_valorAux = FormatNumber(TOTAL_RT * QUANTIDADE_RT + (TotalDescontoRT - DESCONTO_RATEIO), 2, , , )
                MySql = "update " & AbaTabelaPedido & " set desconto = '0', valor ='" & FormatNumber(ws_valorAux / QUANTIDADE_RT, 2, , , ) & "', Total = '" & ws_valorAux & "'  where produto ='" & Replace(ProdutoRT, "'", "''") & "' and lançamento =" & Contador & ""
            End If

            ' On a shortfall, the last row's amount is rebuilt as unit × qte less the missing
            ' value, then divided back by qte. Example: unit 15.83, qte 3 and 0.01 missing give a
            ' Total of 47.48 and a unit price of 15.83.
            If DESCONTO_RATEIO > TotalDescontoRT Then
                ws_valorAux = FormatNumber(TOTAL_RT * QUANTIDADE_RT - (DESCONTO_RATEIO - TotalDescontoRT), 2, , , )
                MySql = "update " & AbaTabelaPedido & " set desconto = '0', valor ='" & FormatNumber(ws_valorAux / QUANTIDADE_RT, 2, , , ) & "', Total = '" & ws_valorAux & "'  where produto ='" & Replace(ProdutoRT, "'", "''") & "' and lançamento =" & Contador & ""
            End If

            ' When neither correction applies, MySql still holds the last row's update from the
            ' loop, so this statement runs it again with the same values.
            cmd = New OleDb.OleDbCommand(MySql, ConexaoWped)
            cmd.CommandText = MySql
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("Erro Rateio erroL202RTP " & Err.Description, MsgBoxStyle.Critical, "Erro")
        End Try

        If ConexaoWped.State = ConnectionState.Open Then
            ConexaoWped.Close()
        End If

        frmTelaPedidos.ValorLabel_TB1()

        ' TotalDescontoRT and PorcentagemTotalRT accumulate across rows, so they are cleared here
        ' for the next call; this method does not clear DESCONTO_RATEIO.
        PorcentagemRT = 0
        TotalDescontoRT = 0
        ValorRT = 0
        PorcentagemTotalRT = 0

    End Sub
    'Procedimento Principal: rateio Global Desconto -------------------------------------------------------------------------------------------------------------------------------

    'Procedimento Principal: rateio Global Desconto Percentual -------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub RateioDescontoGlobalPercentual()
        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDb.OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If

        ' The table is chosen from the focusable tab the same way as in RateioDescontoGlobal.
        If (frmTelaPedidos.tbPedido1.CanFocus) Then
            AbaTabelaPedido = "Pedido1"
        ElseIf (frmTelaPedidos.tbPedido2.CanFocus) Then
            AbaTabelaPedido = "Pedido2"
        ElseIf (frmTelaPedidos.tbPedido3.CanFocus) Then
            AbaTabelaPedido = "Pedido3"
        End If

        ' RecalculoGlobal also sets lblTotalPedido to the gross subtotal, and the discount cap
        ' below is computed from that label.
        RecalculoGlobal()

        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDb.OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If

        Sql = "select sum(valor*qte) as ValorTotal from " & AbaTabelaPedido & ""
        cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read() Then
            VALOR_SUBTOTAL = Format(CDbl(If(IsDBNull(MyDR.Item("ValorTotal")), 0, MyDR.Item("ValorTotal"))), "###,##0.00")
        End If

        'Carrega DataReader com SELECT e Executa
        Sql = "select lançamento,produto, valor, qte,Total from " & AbaTabelaPedido & ""
        cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        Dim vlUnitario As Decimal = 0
        Dim vlUnit_Quant As Decimal = 0
        Dim vlTotalAux As Decimal = 0
        ' The cap is the label total times the percentage typed in txtDescPercentualTB1, divided
        ' by 100 and rounded to 2 places; a total of 100.00 at 10 percent gives 10.00.
        Dim vlMaxDesconto As String = FormatNumber((frmTelaPedidos.lblTotalPedido.Text * frmTelaPedidos.txtDescPercentualTB1.Text) / 100, 2, , , )

        Try
            'Rateio de Desconto
            Do While MyDR.Read
                'Percorre o Banco e calcula Valor Unitário
                vlUnitario = FormatNumber(MyDR("valor") * frmTelaPedidos.txtDescPercentualTB1.Text / 100, 2, , , )
                ' vlTotalAux adds up each row's unit discount times qte. Example with the 10.00
                ' cap: a row with valor 9.96 and qte 5 gives 1.00 per unit and a running 5.00, and
                ' a next row with valor 50.20 and qte 1 gives 5.02 and a running 10.02.
                vlTotalAux = FormatNumber(vlTotalAux + (vlUnitario * MyDR("qte")), 2, , , )
                'FaZ o porcentual de desconto
                If vlTotalAux > vlMaxDesconto Then
                    ' The overshoot, spread over qte, is taken off the unit discount: 5.02 minus
                    ' 0.02 gives 5.00, and the running sum is held at 10.00. Once the cap is
                    ' reached, every later row's unit discount works out to zero.
                    vlUnitario = vlUnitario - ((vlTotalAux - vlMaxDesconto) / MyDR("qte"))
                    vlTotalAux = vlMaxDesconto
                End If

                'Rateio
                TOTAL_RT = vlUnitario


                ProdutoRT = MyDR.Item("produto")
                'Atualizando No Banco
                MySql = "update " & AbaTabelaPedido & " set desconto = '0', valor = valor -'" & TOTAL_RT & "', Total = total -  '" & FormatNumber(TOTAL_RT * MyDR.Item("qte"), 2, , , ) & "'  where produto ='" & Replace(ProdutoRT, "'", "''") & "' and lançamento=" & MyDR.Item("lançamento")
                cmd = New OleDb.OleDbCommand(MySql, ConexaoWped)
                cmd.CommandText = MySql
                cmd.ExecuteNonQuery()
                Contador = MyDR("lançamento")
                vlUnit_Quant = MyDR("qte")
            Loop

        Catch ex As Exception
            MsgBox("Erro Rateio erroL202RTP " & Err.Description, MsgBoxStyle.Critical, "Erro")
        End Try

        If ConexaoWped.State = ConnectionState.Open Then
            ConexaoWped.Close()
        End If

        frmTelaPedidos.ValorLabel_TB1()

        PorcentagemRT = 0
        TotalDescontoRT = 0
        ValorRT = 0
        PorcentagemTotalRT = 0

    End Sub
    'Procedimento Principal: rateio Global Desconto Percentual -------------------------------------------------------------------------------------------------------------------------------

    'Procedimento Principal: Recalcular Global Percentual  -------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub RecalculoGlobal()
        If (frmTelaPedidos.tbPedido1.CanFocus) Then
            AbaTabelaPedido = "Pedido1"
        ElseIf (frmTelaPedidos.tbPedido2.CanFocus) Then
            AbaTabelaPedido = "Pedido2"
        ElseIf (frmTelaPedidos.tbPedido3.CanFocus) Then
            AbaTabelaPedido = "Pedido3"
        End If

        ' If no tab could take focus and no table was chosen before, Pedido1 is used. In Visual
        ' Basic a String compared with Nothing is also equal when it is empty, so an empty name
        ' falls back as well.
        If AbaTabelaPedido = Nothing Then
            AbaTabelaPedido = "Pedido1"
        End If

        Try
            ' A failure to open ConexaoWped is only reported; the query below still runs.
            If ConexaoWped.State = ConnectionState.Closed Then
                ConexaoWped = New OleDb.OleDbConnection(ConnectionStringWped)
                ConexaoWped.Open()
            End If
        Catch ex As Exception
            MsgBox("Erro Abrindo Conexão Wped: " & Err.Description)
        End Try

        'Inicio da rotina que percorre todo o grid
        Sql = "SELECT produto, qte, valor, desconto, qte *  valor AS total from " & AbaTabelaPedido & ""

        cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        ' Both sums restart at zero on each call. DESCONTO_RATEIO, by contrast, is only added to
        ' here; Arredondamento is the method in this class that sets it to zero.
        SomaDesconto_Recalculo = 0
        SubTotal1 = 0
        Do While MyDR.Read
            'Somando o valor total
            If MyDR.Item("desconto") <> 0 Then
                SomaDesconto_Recalculo = CDbl(SomaDesconto_Recalculo + MyDR.Item("desconto"))
            End If
            SubTotal1 = SubTotal1 + MyDR.Item("total")
        Loop
        ' The label is shown with 2 decimal places here, whatever DecimalValor holds.
        frmTelaPedidos.lblTotalPedido.Text = FormatNumber(SubTotal1, 2, , , )
        DESCONTO_RATEIO = DESCONTO_RATEIO + SomaDesconto_Recalculo

        ' Conexao is reopened if an earlier CloseConnection reader left it closed. ConexaoWped is
        ' closed before returning, which is why the callers reopen it.
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        If ConexaoWped.State = ConnectionState.Open Then
            ConexaoWped.Close()
        End If

    End Sub
    'Procedimento Principal: Recalcular Global Percentual  -------------------------------------------------------------------------------------------------------------------------------

    'Procedimento Principal: Arredondamento  -------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub Arredondamento()
        ' DESCONTO_RATEIO is zeroed first, so the tests below only check the sign of the gap
        ' between gross and summed Total. The last lançamento absorbs the whole gap, and the
        ' table's summed Total ends equal to its summed qte times valor. The table used is
        ' whatever AbaTabelaPedido already names.
        DESCONTO_RATEIO = 0
        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDb.OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If

        Sql = "Select sum(Valor*qte) as [ValorInteiro], Sum(Desconto) as DesconTo, sum(Total) as [SubTotal] from " & AbaTabelaPedido & ""
        cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try
            If MyDR.Read Then
                ' This is the gap between the gross value and the summed Total, rounded to 2
                ' places.
                Dim ws_CalculoArredondamento As Double = Format((MyDR.Item("ValorInteiro") - MyDR.Item("SubTotal")), "###,##0.00")

                ' A gap below zero means the Totals exceed the gross value. Example: a gross of
                ' 90.00 and a summed Total of 90.02 give -0.02, so the last row's desconto rises
                ' by 0.02 and its total falls by 0.02.
                If DESCONTO_RATEIO > ws_CalculoArredondamento Then
                    Dim ws_Resultado As Double = Format((DESCONTO_RATEIO - ws_CalculoArredondamento), "###,##0.00")

                    ' The last row is the one with the highest lançamento. Its current desconto
                    ' and total are read so the update can write adjusted absolute values.
                    Sql = "select desconto, total from " & AbaTabelaPedido & " where lançamento in (select max(lançamento) as UltimoLançamento from " & AbaTabelaPedido & ")"
                    cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
                    MyDr1 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If MyDr1.Read Then
                        Sql = "update " & AbaTabelaPedido & " set desconto = '" & (MyDr1.Item("Desconto") + ws_Resultado) & "', total = '" & (MyDr1.Item("total") - ws_Resultado) & "' where lançamento in (select max(lançamento) as UltimoLançamento from " & AbaTabelaPedido & ")"
                        cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
                        cmd.CommandText = Sql
                        cmd.ExecuteNonQuery()
                    End If

                ElseIf DESCONTO_RATEIO < ws_CalculoArredondamento Then
                    ' A gap above zero means the Totals fall short of the gross value, so the last
                    ' row's desconto drops by the gap and its total rises by it; for example, a
                    ' gap of 0.03 adds 0.03 to that total.
                    Dim ws_Resultado As Double = Format((ws_CalculoArredondamento - DESCONTO_RATEIO), "###,##0.00")

                    Sql = "select desconto, total from " & AbaTabelaPedido & " where lançamento in (select max(lançamento) as UltimoLançamento from " & AbaTabelaPedido & ")"
                    cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
                    MyDr1 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If MyDr1.Read Then
                        Sql = "update " & AbaTabelaPedido & " set desconto = '" & (MyDr1.Item("Desconto") - ws_Resultado) & "', total = '" & (MyDr1.Item("total") + ws_Resultado) & "' where lançamento in (select max(lançamento) as UltimoLançamento from " & AbaTabelaPedido & ")"
                        cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
                        cmd.CommandText = Sql
                        cmd.ExecuteNonQuery()
                    End If


                End If
            End If

        Catch ex As Exception
            MsgBox("Erro Arredondamento erroL370Arr " & Err.Description, MsgBoxStyle.Critical, "Erro")
        End Try

        If ConexaoWped.State = ConnectionState.Open Then
            ConexaoWped.Close()
        End If

    End Sub
    'Procedimento Principal: Arredondamento  -------------------------------------------------------------------------------------------------------------------------------

    'Procedimento Principal: Verifica Situação do Cliente  -------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub VerificaSituacaoCliente(ByVal CodClienteSit As String)
        ' The lookup is keyed by the shared Situação value; zero or less skips it and sets
        ' SitCliente to TABELA.
        If Conexao.State = ConnectionState.Closed Then Conexao = New OleDb.OleDbConnection(ConnectionString) : Conexao.Open()

        If Situação > 0 Then
            Sql = "SELECT sit_codigo," & _
                         "sit_descrição " & _
                  "FROM situação " & _
                  "WHERE sit_codigo=" & Val(Situação) & ""
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Try
                If MyDR.Read Then

                    ' The description is upper-cased, then mapped to the price table name kept in
                    ' SitCliente. A VISTA, REVENDA and ATACADO give A Vista; CONSIGNAÇÃO, PROMOÇÃO
                    ' and SITE give Promoção; TABELA gives Tabela; RETIRA and RETIRADA give
                    ' Retirada. Any other description, or no matching row, gives TABELA.
                    Select Case MyDR("sit_descrição").ToString.ToUpper
                        Case "INATIVO"
                            ' An inactive client sets ws_erro to 1 and leaves SitCliente as it was
                            ' before the call.
                            ws_erro = 1
                            MsgBox("Atenção! Cliente inativo.", MsgBoxStyle.Critical)
                        Case "A VISTA"
                            SitCliente = "A Vista"
                        Case "REVENDA"
                            SitCliente = "A Vista"
                        Case "ATACADO"
                            SitCliente = "A Vista"
                        Case "CONSIGNAÇÃO"
                            SitCliente = "Promoção"
                        Case "PROMOÇÃO"
                            SitCliente = "Promoção"
                        Case "SITE"
                            SitCliente = "Promoção"
                        Case "TABELA"
                            SitCliente = "Tabela"
                        Case "RETIRA", "RETIRADA"
                            SitCliente = "Retirada"
                        Case "BLOQUEADO", "Bloqueado"
                            ' A blocked client sets SitCliente to BLOQUEADO, switches the order to
                            ' code 000000 named Consumidor and sets ws_erro to 0.
                            SitCliente = "BLOQUEADO"

                            MsgBox("Atenção! Cliente Bloqueado!", MsgBoxStyle.Critical, "ATENÇÃO!")

                            frmTelaPedidos.txtCodClienteTB1.Text = "000000"
                            frmTelaPedidos.txtNomeCliTB1.Text = "Consumidor"
                            ws_erro = 0
                        Case Else
                            SitCliente = "TABELA"
                    End Select
                Else
                    SitCliente = "TABELA"
                End If
            Catch ex As Exception
                MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
            End Try
        Else
            SitCliente = "TABELA"
        End If
    End Sub
    'Procedimento Principal: Verifica Situação do Cliente  -------------------------------------------------------------------------------------------------------------------------------

    'Procedimento Principal: Verifica Classificação do Cliente -------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub VerificaClassificaçãoCliente(ByVal ClassCliente As String)
        If Conexao.State = ConnectionState.Closed Then Conexao = New OleDb.OleDbConnection(ConnectionString) : Conexao.Open()

        ' Val reads the leading number of ClassCliente, so '12A' queries code 12 and text with no
        ' leading digits queries 0; when no row matches, the label is blanked.
        Sql = "SELECT class_codigo," & _
                     "class_descrição " & _
              "FROM classificação " & _
              "WHERE class_codigo=" & Val(ClassCliente) & ""
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try
            If MyDR.Read Then
                frmTelaPedidos.LblClassificação.Text = Trim(MyDR("class_descrição"))
            Else
                frmTelaPedidos.LblClassificação.Text = ""
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
        End Try


    End Sub
    'Procedimento Principal: Verifica Classificação do Cliente --------------------------------------------------------------------------------------------------------------------------------------------------------

    'Procedimento Principal: Transportadora  -------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub VerificaTransportadora(ByVal CodClienteSit As String)
        If Conexao.State = ConnectionState.Closed Then Conexao = New OleDb.OleDbConnection(ConnectionString) : Conexao.Open()

        ' The client code goes through Val and is then compared as quoted text, so '000123' is
        ' looked up as '123'.
        Sql = "SELECT CodCli," & _
                     "CodTransp " & _
              "FROM CliTransp " & _
              "where codcli  = '" & Val(CodClienteSit) & "'"
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try
            If MyDR.Read Then
                ' Setting SelectedValue picks the carrier only if cboxTransporteTB1 was already
                ' bound by CarregarCombos. CliTransp keeps the code either way, or an empty string
                ' when the client has no carrier link.
                frmTelaPedidos.cboxTransporteTB1.SelectedValue = MyDR("CodTransp")
                CliTransp = MyDR("CodTransp")
            Else
                CliTransp = ""
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
        End Try

    End Sub
    'Procedimento Principal: Transportadora  -------------------------------------------------------------------------------------------------------------------------------

    'Procedimento Principal: Condição de Pagamento  -------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub VerificaCondicao(ByVal CodClienteSit As String)
        If Conexao.State = ConnectionState.Closed Then Conexao = New OleDb.OleDbConnection(ConnectionString) : Conexao.Open()

        ' This follows the same pattern as VerificaTransportadora for payment conditions, except
        ' that the client code is compared as a bare number.
        Sql = "SELECT cliente,condição FROM clicondpagto WHERE cliente  = " & Val(CodClienteSit) & "" : cmd = New OleDb.OleDbCommand(Sql, Conexao) : MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try
            If MyDR.Read Then
                ' The condition is selected in cboxCondPagtoTB1 and kept in CliCondicao; when no
                ' row is found, CliCondicao is empty and the combo keeps its current selection.
                frmTelaPedidos.cboxCondPagtoTB1.SelectedValue = MyDR("condição")
                CliCondicao = MyDR("condição")
            Else
                CliCondicao = ""
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
        End Try
    End Sub
    'Procedimento Principal: Condição de Pagamento  -------------------------------------------------------------------------------------------------------------------------------


End Class
