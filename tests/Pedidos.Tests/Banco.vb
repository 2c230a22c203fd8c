Imports System.IO
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts from the databases and estoque.ini that the build puts beside Pedidos.exe.
''' </summary>
Friend Module Banco

    ''' <summary>
    ''' Puts back beside Pedidos.exe the databases and estoque.ini as the build made them (the copies
    ''' in originais\), and points the connection strings at them as the program does.
    ''' </summary>
    Friend Sub Preparar()
        ' A connection a test left open would go on writing to the old file.
        For Each conexão In {Conexao, ConexaoWped, ConexaoGarmevio, ConexaoEmpresa, ConexaoLog}
            conexão.Close()
        Next
        ' A new file, not one written over: a connection still open keeps the old one.
        For Each nome In {"garmevio.mdb", "empresa.mdb", "log.mdb", "wped01.mdb", "estoque.ini"}
            File.Delete(App_Path() & nome)
            File.Copy(App_Path() & "originais\" & nome, App_Path() & nome)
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
