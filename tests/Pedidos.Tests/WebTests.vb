Imports System.IO
Imports System.Runtime.CompilerServices

' Default.aspx's jobs through Mantenimientos. Mantenimientos reads PosDBConnectionString from the
' configuration, so each test runs it in a domain configured by the site's Web.config, whose
' DataDirectory is a new folder holding a fresh PosDB.db.
Public Class WebTests

    ' Order 7 waits with two items; the grid lists them by description.
    Private Const Pedido7 As String =
        "INSERT INTO PedidoenEspera (PedidoId, PedClienteNam, PedFecEntrega) VALUES (7, 'Ana Souza ', '2026-12-20 10:00:00');" &
        "INSERT INTO PedidoenEsperaDet (PedidoId, Codigo, PedDesProd, PedCantidad, PedPrecio, PedNeto) VALUES (7, 'P001', 'Cafe 500g', 2, 12.5, 25), (7, 'P002', 'Acucar 1kg', 1.5, 4.2, 6.3);"

    <Fact>
    Public Sub VerPedido_da_os_itens_do_pedido()
        Dim itens = Site(Pedido7).VerPedido("7")
        Dim acucar = itens.Rows(0)

        Assert.Equal({"P002", "P001"}, itens.Rows.Cast(Of DataRow).Select(Function(r) r("Codigo")))
        Assert.Equal("Acucar 1kg", acucar("PedDesProd"))
        Assert.Equal(1.5D, acucar("PedCantidad"))
        Assert.Equal(4.2D, acucar("PedPrecio"))
        Assert.Equal(6.3D, acucar("PedNeto"))
    End Sub

    <Fact>
    Public Sub VerCliente_da_o_nome_do_cliente_do_pedido()
        Assert.Equal("Ana Souza", Site(Pedido7).VerCliente("7"))
    End Sub

    <Fact>
    Public Sub VerPedido_sem_o_banco_PosDB_da_Nothing_e_avisa_o_erro()
        Dim sitio = Site(Nothing)

        Assert.Null(sitio.VerPedido("7"))
        Assert.Single(sitio.Erros)
    End Sub

    <Fact>
    Public Sub Consulta_e_comandos_com_erro_fecham_a_conexao()
        Dim sitio = Site(Pedido7)

        Assert.Equal({"Closed", "Closed", "Closed", "Closed"}, sitio.EstadosDepoisDeErro("SELECT * FROM Nada", "INSERT INTO Nada VALUES (1)", "UPDATE Nada SET a = 1", "DELETE FROM Nada"))
        Assert.Equal(4, sitio.Erros.Count)
    End Sub

    ' Without sql there is no PosDB.db; with it, sqlite3 makes the database from the site's schema, as the
    ' build does, and runs sql on it.
    Private Shared Function Site(sql As String, <CallerFilePath> Optional arquivo As String = "") As Sitio
        Dim web = Path.Combine(Path.GetDirectoryName(arquivo), "..", "..", "web")
        Dim pasta = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PosDB-" & Path.GetRandomFileName())
        Directory.CreateDirectory(pasta)
        If sql IsNot Nothing Then
            Using sqlite = Process.Start(New ProcessStartInfo("sqlite3", Path.Combine(pasta, "PosDB.db")) With {.UseShellExecute = False, .RedirectStandardInput = True})
                sqlite.StandardInput.Write(File.ReadAllText(Path.Combine(web, "App_Data", "PosDB.sql")) & sql)
                sqlite.StandardInput.Close()
                sqlite.WaitForExit()
            End Using
        End If
        Dim dominio = AppDomain.CreateDomain(pasta, Nothing, New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = Path.Combine(web, "Web.config")})
        dominio.SetData("DataDirectory", pasta)
        Return CType(dominio.CreateInstanceAndUnwrap(GetType(Sitio).Assembly.FullName, GetType(Sitio).FullName), Sitio)
    End Function

End Class

' Mantenimientos inside the test's domain, keeping the errors it reports.
Public Class Sitio
    Inherits MarshalByRefObject

    Private WithEvents Man As New ManSitio
    Public ReadOnly Erros As New List(Of String)

    ' Consultar, Insertar, Actualizar and Eliminar in turn, each given its statement; the state of the connection after each.
    Public Function EstadosDepoisDeErro(ParamArray consultas() As String) As String()
        Man.Consultar(consultas(0))
        Dim estados = {Man.Estado}.ToList()
        Man.Insertar(consultas(1))
        estados.Add(Man.Estado)
        Man.Actualizar(consultas(2))
        estados.Add(Man.Estado)
        Man.Eliminar(consultas(3))
        estados.Add(Man.Estado)
        Return estados.ToArray()
    End Function

    Private Sub Man_Err(descipcion As String) Handles Man.Err
        Erros.Add(descipcion)
    End Sub

    Public Function VerPedido(NuPedido As String) As DataTable
        Return Man.VerPedido(NuPedido)
    End Function

    Public Function VerCliente(NuPedido As String) As String
        Return Man.VerCliente(NuPedido)
    End Function
End Class

' Mantenimientos with the state of its connection c.
Public Class ManSitio
    Inherits Mantenimientos

    Public Function Estado() As String
        Return c.State.ToString()
    End Function
End Class
