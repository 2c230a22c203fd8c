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

    Public Sub Dispose() Implements IDisposable.Dispose
        SoltarTelas()
    End Sub

End Class
