''' <summary>The start: frmTelaPedidos opens on the sample data (issue 3).</summary>
Public Class TelaPedidosTests
    Implements IDisposable

    <Fact>
    Public Sub AbreComAsListasCarregadas()
        Dim tela = AbrirTelaPedidos()

        Assert.Contains("Retirada", tela.cboxOperacaoTB1.Items.Cast(Of Object).Select(Function(i) tela.cboxOperacaoTB1.GetItemText(i)))
        Assert.Contains("VENDEDOR", tela.cboxVendedorTB1.Items.Cast(Of Object).Select(Function(i) tela.cboxVendedorTB1.GetItemText(i)))
        Assert.Equal(6, tela.ComboStatus1.Items.Count)
        Assert.Equal(20, tela.ComboVolume.Items.Count)
        Assert.Equal("Consumidor", tela.txtNomeCliTB1.Text)
        Assert.Equal(4, CodOperaçãoRetira)
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub EmpresaInexistenteCaiNaEmpresa1()
        Dim tela = AbrirTelaPedidos("9")

        Assert.Equal({"Empresa 9 não localizada, configurando empresa padrão(1)."}, Mensagens)
        Assert.Equal(1, tela.EMpresas.Código)
    End Sub

    ''' <summary>A company of type POSTGRESQL (as CarregarEmpresas sets it) opens its server, not a file.</summary>
    <Fact>
    Public Sub EmpresaPostgreSqlNãoAbreArquivo()
        Dim tela = AbrirTelaPedidos()
        Try
            TipoBcoDados = "POSTGRESQL"
            tela.AbreBancoDados("1")
            Assert.StartsWith("Provider=SQLOLEDB", ConnectionString)
        Finally
            TipoBcoDados = ""
        End Try
    End Sub

    ''' <summary>
    ''' A monitor that writes no reply (here one that can not start: its folder's lock is taken)
    ''' is an error reply after 10 s, with the retry prompt, not a screen that hangs for good.
    ''' </summary>
    <Fact>
    Public Sub BalançaSemRespostaDoMonitor()
        Dim tela = AbrirTelaPedidos()
        Dim pasta = IO.Path.Combine(IO.Path.GetTempPath(), "acbr-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(pasta)
        IO.File.Copy(App_Path() & "ACBrMonitor.exe", IO.Path.Combine(pasta, "ACBrMonitor.exe"))
        EscreveIni("Pedido", "PathAcBrNfeMonitor", pasta)
        ws_ok = False
        Telas.Resposta = Windows.Forms.DialogResult.No

        Using trava As New IO.FileStream(IO.Path.Combine(pasta, "ACBrMonitor.lock"), IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
            trava.Lock(0, 1)
            ' A late reply, so that a wait with no limit ends too.
            Threading.Tasks.Task.Delay(20000).ContinueWith(Sub(t) IO.File.WriteAllText(IO.Path.Combine(pasta, "sai.txt"), "ERRO: resposta tardia"))
            tela.VerificarACBR()
        End Using

        Assert.Equal({"ACBrMonitor não respondeu em " & pasta, "Deseja tentar novamente?"}, Mensagens)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SoltarTelas()
    End Sub

End Class
