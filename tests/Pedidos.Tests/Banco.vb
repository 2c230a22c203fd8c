Imports System.IO
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test works on fresh copies of the databases that the build makes beside Pedidos.exe, and
''' points the program's connection strings at them.
''' </summary>
Friend Module Banco

    Friend Pasta As String

    Friend Sub Preparar()
        Pasta = Path.Combine(Path.GetTempPath(), "pedidos-testes-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Pasta)
        For Each nome In {"garmevio", "empresa", "log", "wped01"}
            File.Copy(App_Path() & nome & ".mdb", Path.Combine(Pasta, nome & ".mdb"))
        Next
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Path.Combine(Pasta, "garmevio.mdb")
        ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Path.Combine(Pasta, "empresa.mdb")
        ConnectionStringLog = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Path.Combine(Pasta, "log.mdb")
        ConnectionStringWped = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Path.Combine(Pasta, "wped01.mdb")
    End Sub

    ''' <summary>Writes test rows straight into a database file (garmevio unless named).</summary>
    Friend Sub Gravar(sql As String, ParamArray valores() As Object)
        GravarEm("garmevio", sql, valores)
    End Sub

    Friend Sub GravarEm(banco As String, sql As String, ParamArray valores() As Object)
        Using conexão As New SqliteConnection("Data Source=" & Path.Combine(Pasta, banco & ".mdb"))
            conexão.Open()
            Using comando As New SqliteCommand(sql, conexão)
                For Each valor In valores
                    comando.Parameters.Add(New SqliteParameter With {.Value = valor})
                Next
                comando.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Module
