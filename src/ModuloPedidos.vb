Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' Globals shared by every screen of the order system (connections, readers, SQL text, ini
''' settings, the order being typed, print fields) and the shared helpers.
''' </summary>
Module ModuloPedidos

    'Conexões, comandos e leitores
    Public Conexao As New OleDbConnection
    Public ConexaoGarmevio As New OleDbConnection
    Public ConexaoWped As New OleDbConnection
    Public ConexaoEmpresa As New OleDbConnection
    Public ConexaoLog As New OleDbConnection
    Public ConexaoSQL As New OleDbConnection
    Public cmd As OleDbCommand
    Public CmdChamaPedido_TB1 As OleDbCommand
    Public MyDR As OleDbDataReader
    Public MyDr1 As OleDbDataReader
    Public MydrLocal As OleDbDataReader
    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public dt As DataTable
    Public Sql As String
    Public MySql As String

    'Bancos de dados, pastas e empresa
    Public ConnectionString As String
    Public ConnectionString2 As String
    Public ConnectionStringWped As String
    Public ConnectionStringEmpresa As String
    Public ConnectionStringLog As String
    Public ConnectionStringSAT As String
    Public ConnectionStringMovto As String
    Public TipoBcoDados As String
    Public TipoDataSql As String
    Public ArquivoIni As String
    Public ArquivoPedido As String
    Public NomeDoBanco As String
    Public NomeDoBancoDados As String
    Public PastaSistema As String
    Public PathSistema As String
    Public Pathempresa As String
    Public Servidor As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public Terminal As String
    Public winDir As String
    Public CódigoDaEmpresa As String
    Public CodEmpresa As String
    Public CódigoDoUsuário As String
    Public NomeDoUsuário As String
    Public PermissãoAbrirPedido As String

    'Configurações lidas do estoque.ini
    Public DecimalValor As Integer
    Public FonteGridTela As Integer
    Public AlturaGridTela As Integer
    Public PermitirRegravar As Boolean
    Public ResetarOperaçãoVenda As Boolean
    Public FaturarParcial As Boolean
    Public Recalcular As Boolean
    Public AgruparItensINI As String
    Public Comanda As String
    Public DigitarValorINI As String
    Public PorcentagemMaximoDescontoINI As String
    Public RatearDescontoINI As String
    Public ComissaoNoPedidoINI As String
    Public BaixarEstoquePedidoINI As String
    Public ImprimirClienteINI As String
    Public ImprimirTransportadora As String
    Public ImprimirTelefoneINI As String
    Public ImprimeVendedorINI As String
    Public ImprimirEnderecoINI As String
    Public ImprimirReferênciaINI As String
    Public PerguntarImprimirINI As String
    Public ExibirPedidoNaTelaINI As String
    Public ExibirNúmeroPedidoNaTelaINI As String
    Public LimparCampoDescontoINI As String
    Public LimparVendedorINI As String
    Public ImprimirCopiaINI As String
    Public ImprimirINI As String
    Public SenhaDescontoINI As String
    Public ImprimirA4 As String
    Public SelecionarImpressora As String
    Public VerificarIni As String
    Public CodAtivo As Integer
    Public CodInativo As Integer

    'Pedido em digitação
    Public UltimoPedido1 As Double
    Public UltimoOrçamento1 As Double
    Public NúmeroOrça As Double
    Public Lançamento As Integer
    Public Contador As Integer
    Public CodigoTransportadoraTB1 As String
    Public CodigoTransportadoraTB2 As String
    Public CodigoVendedorTB1 As Integer
    Public CondigoCondicaoPagtoTB1 As Integer
    Public CodigoDoRepresetante As String
    Public ComissaoVendedor As String
    Public ComissaRepresetante As String
    Public CodOperaçãoRetira As Integer
    Public carregaCombo As Boolean
    Public StatusAlterado As Boolean
    Public LimparTela As Boolean
    Public SenhaDesconto As Boolean
    Public DesejaRatear As Boolean
    Public BotaoA4 As Boolean
    Public AcbrAtivo As Boolean
    Public VerificarPeso As Boolean
    Public ws_ok As Boolean
    Public ws_erro As String
    Public ws_opção As String
    Public ws_função As String
    Public ws_troca As String
    Public ws_VendedorTroca As String
    Public ws_ordemPedido As String
    Public ws_Classificação As String
    Public ws_Tabela As Integer
    Public Xmotivo As String
    Public NumComanda As String
    Public FormaPagto As Integer
    Public TabelaTabela1 As String
    Public AbaTabelaPedido As String
    Public SitCliente As String
    Public Situação As Integer
    Public CliTransp As String
    Public CliCondicao As String
    Public ClienteOrça As String
    Public VendedorOrça As String
    Public DataEntregaOrçamento As String
    Public dataOrça As Date
    Public PedidoAgrupadoInicial As String
    Public DescricaoProduto1 As String
    Public PesoProduto As Double
    Public TotalPeso As Double
    Public TotaldeFaltas As Double
    Public Entrega_cep As String
    Public Entrega_Rua As String
    Public Entrega_Numero As String
    Public Entrega_Complemento As String
    Public Entrega_Bairro As String
    Public Entrega_Cidade As String
    Public Entrega_Estado As String
    Public Entrega_IBGE As String
    Public PathAcBrNfeMonitor As String
    Public PathSainfe As String
    Public PathEntNfe As String
    Public NomeArquivoImp As String

    'Descontos e rateio
    Public DESCONTO_RATEIO As Double
    Public Desconto1 As Double
    Public SubTotal1 As Double
    Public DescontoTotal As Double
    Public SomaDesconto_Recalculo As Double
    Public VALOR_SUBTOTAL As Double
    Public TOTAL_RT As Double
    Public PorcentagemRT As Double
    Public PorcentagemTotalRT As Double
    Public ValorRT As Double
    Public TotalDescontoRT As Double
    Public ProdutoRT As String
    Public ws_valorAux As Double

    'Impressão de cupom e pedido
    Public PosicaoDaLinha As Integer
    Public paginaAtual As Integer
    Public RefazerConsultaDoCupom As String
    Public Produto As String
    Public Referencia As Object
    Public Descrição As String
    Public Qte As Double
    Public Unitário As Double
    Public Desconto As Double
    Public Vendedor As Object
    Public Cliente As Object
    Public TCompra As Double
    Public TDesconto As Double
    Public iData As Date
    Public iCvendedor As String
    Public iCodCliente As String
    Public IcodRepresentante As Integer
    Public iVendedorNome As String
    Public iRazaoSocial As Object
    Public iCgcCpf As Object
    Public iRgInscr As Object
    Public iEmail As Object
    Public iTelefone As Object
    Public iContato As Object
    Public iRua As Object
    Public iNumero As Object
    Public iCEP As Object
    Public iEstado As Object
    Public iBairro As Object
    Public iCidade As Object
    Public iComplemento As Object
    Public CódigoCliente As Long
    Public NomeRepresentante As String
    Public PedidoCliente As String
    Public ObsPedido As String
    Public StatusPedido As String

    'Tela de procura
    Public ClassifiPedido As String
    Public FiltroCliente As String
    Public FiltroOrçamento As String
    Public TotalPedidoAFaturar As Decimal
    Public FaturamentoMínimo As Decimal
    Public TemEstoque As Boolean

    ''' <summary>
    ''' The program's folder, always ending in the separator, so callers append file names.
    ''' </summary>
    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
    End Function

    ''' <summary>
    ''' Reads a key of the ini file ArquivoIni, section and key compared without regard to case.
    ''' Like GetPrivateProfileString with a buffer of Tamanho, it gives "" for a missing key or
    ''' file and at most Tamanho - 1 characters.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal Seção As String, ByVal Chave As String, Optional ByVal Tamanho As Integer = 255) As String
        Dim SeçãoAtual As String = ""
        If Not File.Exists(ArquivoIni) Then Return ""
        For Each Linha As String In File.ReadAllLines(ArquivoIni)
            Linha = Linha.Trim
            If Linha.StartsWith("[") AndAlso Linha.EndsWith("]") Then
                SeçãoAtual = Linha.Substring(1, Linha.Length - 2).Trim
            ElseIf Linha.Contains("=") AndAlso String.Equals(SeçãoAtual, Seção, StringComparison.OrdinalIgnoreCase) _
                    AndAlso String.Equals(Linha.Substring(0, Linha.IndexOf("=")).Trim, Chave, StringComparison.OrdinalIgnoreCase) Then
                Return Left(Linha.Substring(Linha.IndexOf("=") + 1).Trim, Tamanho - 1)
            End If
        Next
        Return ""
    End Function

    Public Sub EscreveIni(ByVal Seção As String, ByVal Chave As String, ByVal Valor As String)
        WritePrivateProfileString(Seção, Chave, Valor, ArquivoIni)
    End Sub

    ''' <summary>
    ''' Managed stand-in for the Win32 call of the same name: writes Chave=Valor in the section
    ''' of the ini file, replacing the key or adding the missing key (and section).
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal Seção As String, ByVal Chave As String, ByVal Valor As String, ByVal Arquivo As String) As Integer
        Dim Linhas As New List(Of String)
        Dim SeçãoAtual As String = ""
        Dim FimDaSeção As Integer = -1
        If File.Exists(Arquivo) Then Linhas.AddRange(File.ReadAllLines(Arquivo))
        For i As Integer = 0 To Linhas.Count - 1
            Dim Linha As String = Linhas(i).Trim
            If Linha.StartsWith("[") AndAlso Linha.EndsWith("]") Then
                SeçãoAtual = Linha.Substring(1, Linha.Length - 2).Trim
                If String.Equals(SeçãoAtual, Seção, StringComparison.OrdinalIgnoreCase) Then FimDaSeção = i + 1
            ElseIf String.Equals(SeçãoAtual, Seção, StringComparison.OrdinalIgnoreCase) AndAlso Linha <> "" Then
                If Linha.Contains("=") AndAlso String.Equals(Linha.Substring(0, Linha.IndexOf("=")).Trim, Chave, StringComparison.OrdinalIgnoreCase) Then
                    Linhas(i) = Chave & "=" & Valor
                    File.WriteAllLines(Arquivo, Linhas)
                    Return 1
                End If
                FimDaSeção = i + 1
            End If
        Next
        If FimDaSeção < 0 Then
            Linhas.Add("[" & Seção & "]")
            FimDaSeção = Linhas.Count
        End If
        Linhas.Insert(FimDaSeção, Chave & "=" & Valor)
        File.WriteAllLines(Arquivo, Linhas)
        Return 1
    End Function

    ''' <summary>
    ''' Symmetric cipher of the stored passwords: each printable character (32 to 126) is mirrored
    ''' within that range, so applying it twice gives the text back.
    ''' </summary>
    Public Function CripSenha(ByVal Senha As String) As String
        Dim Resultado As String = ""
        For i As Integer = 1 To Len(Senha)
            Dim Código As Integer = AscW(Mid(Senha, i, 1))
            If Código >= 32 AndAlso Código <= 126 Then Código = 158 - Código
            Resultado &= ChrW(Código)
        Next
        Return Resultado
    End Function

    ''' <summary>
    ''' Date text for the SQL Server commands, as yyyyMMdd, which the server reads the same way
    ''' whatever its language.
    ''' </summary>
    Public Function ConverteDataSQL(ByVal Data As Date) As String
        Return Format(Data, "yyyyMMdd")
    End Function

    ''' <summary>
    ''' A pt-BR number as an SQL number: "1.234,50" becomes "1234.50".
    ''' </summary>
    Public Function TrocaPontoVirgula(ByVal Valor As String) As String
        Return Replace(Replace(Valor, ".", ""), ",", ".")
    End Function

    ''' <summary>
    ''' Removes dots, slashes, dashes and colons (CPF/CNPJ, date and time used in file names).
    ''' </summary>
    Public Function EliminaPontoseBarras(ByVal Texto As String) As String
        Return Replace(Replace(Replace(Replace(Texto, ".", ""), "/", ""), "-", ""), ":", "")
    End Function

    ''' <summary>
    ''' Text fit for the NF-e: no accents, no line breaks, no &amp; &lt; &gt; " ' and no repeated
    ''' spaces.
    ''' </summary>
    Public Function LimparTextoNFe(ByVal Texto As String) As String
        Dim Resultado As New System.Text.StringBuilder
        For Each Letra As Char In (Texto & "").Normalize(System.Text.NormalizationForm.FormD)
            If Char.IsControl(Letra) Then Letra = " "c
            If Globalization.CharUnicodeInfo.GetUnicodeCategory(Letra) <> Globalization.UnicodeCategory.NonSpacingMark _
                    AndAlso "&<>""'".IndexOf(Letra) < 0 Then Resultado.Append(Letra)
        Next
        Dim Limpo As String = Resultado.ToString
        Do While Limpo.Contains("  ")
            Limpo = Limpo.Replace("  ", " ")
        Loop
        Return Limpo.Trim
    End Function

    ''' <summary>
    ''' Numbers only: gives the key back for digits and control keys (Backspace, Enter, ...) and
    ''' 0, which drops the key, for any other.
    ''' </summary>
    Public Function Sonada(ByVal KeyAscii As Integer) As Integer
        If KeyAscii < 32 OrElse (KeyAscii >= 48 AndAlso KeyAscii <= 57) Then Return KeyAscii
        Return 0
    End Function

    ''' <summary>
    ''' 1 when the CPF has 11 digits and its check digits match, 0 when not.
    ''' </summary>
    Public Function testacpf(ByVal CPF As String) As Integer
        CPF = Trim(EliminaPontoseBarras(CPF))
        If CPF Like "###########" AndAlso DígitosConferem(CPF, 11) Then Return 1
        Return 0
    End Function

    ''' <summary>
    ''' 1 when the CNPJ has 14 digits and its check digits match, 0 when not.
    ''' </summary>
    Public Function testacgc(ByVal CGC As String) As Integer
        CGC = Trim(EliminaPontoseBarras(CGC))
        If CGC Like "##############" AndAlso DígitosConferem(CGC, 9) Then Return 1
        Return 0
    End Function

    ''' <summary>
    ''' Checks the last two digits (modulo 11). Weights grow from the right, from 2 up to
    ''' PesoMáximo, then start again at 2 (CPF: up to 11, CNPJ: up to 9).
    ''' </summary>
    Private Function DígitosConferem(ByVal Números As String, ByVal PesoMáximo As Integer) As Boolean
        For Tamanho As Integer = Números.Length - 2 To Números.Length - 1
            Dim Soma As Integer = 0
            For i As Integer = 0 To Tamanho - 1
                Soma += Val(Números.Chars(i)) * (2 + (Tamanho - 1 - i) Mod (PesoMáximo - 1))
            Next
            If ((Soma * 10) Mod 11) Mod 10 <> Val(Números.Chars(Tamanho)) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Ends every process of the given name.
    ''' </summary>
    Public Sub EncerrandoProcesso(ByVal NomeDoProcesso As String)
        For Each Processo As Process In Process.GetProcessesByName(NomeDoProcesso)
            Processo.Kill()
        Next
    End Sub

End Module
