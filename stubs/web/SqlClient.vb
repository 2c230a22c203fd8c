' Stands in for System.Data.SqlClient (SQL Server) in the web site. There is no SQL Server here: the
' members that Conexiones.vb and Mantenimientos.vb call hand on to Mono.Data.Sqlite. The database that
' the connection string names (Initial Catalog=PosDB) is the SQLite file PosDB.db in |DataDirectory|
' (the site's App_Data); a three-part name [PosDB].[dbo].[Tabela] is read as the table Tabela.
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.SqlClient

    Public Class SqlConnection
        Friend Conexao As New SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(cadena As String)
            ' Like SQL Server, a database that does not exist is an error, not a new empty file.
            Conexao = New SqliteConnection("Data Source=|DataDirectory|" & New SqlConnectionStringBuilder(cadena).InitialCatalog & ".db;FailIfMissing=True")
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Conexao.State
            End Get
        End Property

        Public Sub Open()
            Conexao.Open()
        End Sub

        Public Sub Close()
            Conexao.Close()
        End Sub
    End Class

    Public Class SqlCommand
        Friend Comando As SqliteCommand

        Public Sub New(consulta As String, conexao As SqlConnection)
            Comando = New SqliteCommand(Regex.Replace(consulta, "\[?\w+\]?\.\[?\w*\]?\.(\[?\w+\]?)", "$1"), conexao.Conexao)
        End Sub

        Public Property CommandType As CommandType
            Get
                Return Comando.CommandType
            End Get
            Set(value As CommandType)
                Comando.CommandType = value
            End Set
        End Property

        ' SQLite takes the @named parameters as they are.
        Public ReadOnly Property Parameters As SqliteParameterCollection
            Get
                Return Comando.Parameters
            End Get
        End Property

        Public Function ExecuteReader() As SqlDataReader
            Return New SqlDataReader With {.Leitor = Comando.ExecuteReader()}
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Comando.ExecuteNonQuery()
        End Function
    End Class

    ' The one use of the reader is DataTable.Load(reader), which the module below carries out. The class
    ' is NotInheritable so that DataTable's own Load(IDataReader) does not apply to it.
    Public NotInheritable Class SqlDataReader
        Friend Leitor As SqliteDataReader
    End Class

    Public Module SqlDataReaderCarga
        <Extension>
        Public Sub Load(tabela As DataTable, leitor As SqlDataReader)
            tabela.Load(leitor.Leitor)
        End Sub
    End Module

    Public Class SqlDataAdapter
        Public ReadOnly SelectCommand As SqlCommand

        Public Sub New(comando As SqlCommand)
            SelectCommand = comando
        End Sub

        Public Sub New(consulta As String, conexao As SqlConnection)
            Me.New(New SqlCommand(consulta, conexao))
        End Sub

        Public Function Fill(tabela As DataTable) As Integer
            Return New SqliteDataAdapter(SelectCommand.Comando).Fill(tabela)
        End Function
    End Class

End Namespace
