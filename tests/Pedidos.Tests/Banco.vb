Imports System.IO
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts from the databases and estoque.ini that the build puts beside Pedidos.exe.
''' </summary>
Friend Module Banco

    Private Originais As String

    ''' <summary>
    ''' Puts the files back as the build made them (kept aside at the first call) and points the
    ''' connection strings at them as the program does.
    ''' </summary>
    Friend Sub Preparar()
        Dim arquivos = {"garmevio.mdb", "empresa.mdb", "log.mdb", "wped01.mdb", "estoque.ini"}
        If Originais Is Nothing Then
            Originais = Path.Combine(Path.GetTempPath(), "pedidos-testes-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Originais)
            For Each nome In arquivos
                File.Copy(App_Path() & nome, Path.Combine(Originais, nome))
            Next
        End If
        ' A new file, not one written over: a connection still open keeps the old one.
        For Each nome In arquivos
            File.Delete(App_Path() & nome)
            File.Copy(Path.Combine(Originais, nome), App_Path() & nome)
        Next
        ArquivoIni = App_Path() & "estoque.ini"
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "garmevio.mdb"
        ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
        ConnectionStringLog = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "log.mdb"
        ConnectionStringWped = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "wped01.mdb"
    End Sub

    ''' <summary>Writes test rows straight into a database file (garmevio unless named).</summary>
    Friend Sub Gravar(sql As String, ParamArray valores() As Object)
        GravarEm("garmevio", sql, valores)
    End Sub

    Friend Sub GravarEm(banco As String, sql As String, ParamArray valores() As Object)
        Using conexão As New SqliteConnection("Data Source=" & App_Path() & banco & ".mdb")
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
