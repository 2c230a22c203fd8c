' Stands in for System.Data.OleDb (Jet 4.0 / SQLOLEDB), which Mono does not implement.
' Each .mdb named by the connection string is a SQLite file opened through Mono.Data.Sqlite;
' the Jet SQL is rewritten by TradutorJet (OleDbJet.vb) before it runs.
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.Linq
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbConnection
        Inherits DbConnection

        Friend Interno As SqliteConnection
        Private Texto As String

        ''' <summary>
        ''' Registers the Jet functions with SQLite once per process, before any connection opens;
        ''' OleDbConnection itself registers nothing.
        ''' </summary>
        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(FormatJet))
            SqliteFunction.RegisterFunction(GetType(IntJet))
            SqliteFunction.RegisterFunction(GetType(LikeJet))
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return Texto
            End Get
            Set(value As String)
                ' Setting the string while the connection is open is not refused here, unlike
                ' OleDbConnection, which throws InvalidOperationException; the SQLite connection
                ' is only rebuilt at the next Open.
                Texto = value
                Interno = Nothing
            End Set
        End Property

        ' Jet: Data Source is the file. SQLOLEDB: Initial Catalog names <catálogo>.mdb in the
        ' program's folder. FailIfMissing makes a missing file fail here, as Jet does.
        Public Overrides Sub Open()
            If Interno Is Nothing Then
                Dim chaves As New DbConnectionStringBuilder() With {.ConnectionString = Texto}
                Dim arquivo As String = chaves("Data Source")
                If CStr(chaves("Provider")).Trim().StartsWith("SQLOLEDB", StringComparison.OrdinalIgnoreCase) Then arquivo = chaves("Initial Catalog") & ".mdb"
                Interno = New SqliteConnection(New SqliteConnectionStringBuilder() With {.DataSource = TradutorJet.Caminho(arquivo), .FailIfMissing = True}.ToString())
            End If
            Interno.Open()
        End Sub

        Public Overrides Sub Close()
            If Interno IsNot Nothing Then Interno.Close()
        End Sub

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(Interno Is Nothing, ConnectionState.Closed, Interno.State)
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Interno?.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' On a connection never opened, this throws NullReferenceException here, where
                ' OleDbConnection throws InvalidOperationException.
                Return Interno.ServerVersion
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Interno.ChangeDatabase(databaseName)
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return Interno.BeginTransaction(isolationLevel)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public NotInheritable Class OleDbCommand
        Inherits DbCommand

        ' Only holds the parameters (see OleDbParameterCollection).
        Private ReadOnly Guarda As New SqliteCommand()
        Private Conexao As OleDbConnection

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Conexao = connection
        End Sub

        Public Overrides Property CommandText As String
        ''' <summary>
        ''' CommandTimeout is kept but never handed to the SQLite command, so unlike OleDbCommand no
        ''' time limit applies.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource
        ''' <summary>
        ''' The transaction is only stored and Executar never reads it, whereas OleDbCommand refuses
        ''' to run on a connection with a pending transaction the command does not carry.
        ''' </summary>
        Protected Overrides Property DbTransaction As DbTransaction

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return Conexao
            End Get
            Set(value As DbConnection)
                Conexao = DirectCast(value, OleDbConnection)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As New OleDbParameterCollection(Guarda.Parameters)

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return Guarda.Parameters
            End Get
        End Property

        ''' <summary>
        ''' Does nothing here, unlike OleDbCommand, which tries to cancel the running command.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        ''' <summary>
        ''' Does nothing here, unlike OleDbCommand, which prepares the command on the data source.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return Guarda.CreateParameter()
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Executar(Function(c) c.ExecuteNonQuery())
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using leitor = ExecuteReader()
                Return If(leitor.Read(), leitor(0), Nothing)
            End Using
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Return DirectCast(ExecuteDbDataReader(behavior), OleDbDataReader)
        End Function

        ' The rows are read at once, so no SQLite statement stays open (and holds a lock) while the
        ' program keeps a reader. CloseConnection still closes the connection with the reader.
        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Dim tabela = Executar(Function(c)
                                      Using leitor = c.ExecuteReader()
                                          Return TradutorJet.Carrega(leitor)
                                      End Using
                                  End Function)
            Return New OleDbDataReader(tabela, If(behavior.HasFlag(CommandBehavior.CloseConnection), Conexao, Nothing))
        End Function

        ' Runs the translated text on the connection's SQLite database. A table read with
        ' "FROM t IN 'arquivo.mdb'" comes from that file, attached for this command only.
        Private Function Executar(Of T)(acao As Func(Of SqliteCommand, T)) As T
            Dim valores = Guarda.Parameters.Cast(Of SqliteParameter)().Select(Function(p) p.Value).ToList()
            Dim anexos As New List(Of String)
            Using comando As New SqliteCommand(TradutorJet.Traduz(CommandText, Conexao.Interno, valores, anexos), Conexao.Interno)
                For Each valor In valores
                    comando.Parameters.Add(New SqliteParameter() With {.Value = valor})
                Next
                For i = 0 To anexos.Count - 1
                    If Not IO.File.Exists(anexos(i)) Then Throw New IO.FileNotFoundException("Não foi possível encontrar o arquivo '" & anexos(i) & "'.", anexos(i))
                    TradutorJet.Executa(Conexao.Interno, "ATTACH DATABASE ? AS jet_ext" & (i + 1), anexos(i))
                Next
                Try
                    Return acao(comando)
                Finally
                    For i = 1 To anexos.Count
                        TradutorJet.Executa(Conexao.Interno, "DETACH DATABASE jet_ext" & i)
                    Next
                End Try
            End Using
        End Function
    End Class

    ' The names given are ignored: the values bind to the ? placeholders by position, as in OLE DB.
    Public NotInheritable Class OleDbParameterCollection

        Private ReadOnly Lista As SqliteParameterCollection

        Friend Sub New(lista As SqliteParameterCollection)
            Me.Lista = lista
        End Sub

        ''' <summary>
        ''' Returns a SqliteParameter typed as DbParameter, where
        ''' OleDbParameterCollection.AddWithValue returns an OleDbParameter; AddWithValue is this
        ''' collection's only member.
        ''' </summary>
        Public Function AddWithValue(parameterName As String, value As Object) As DbParameter
            Dim parametro As New SqliteParameter() With {.Value = value}
            Lista.Add(parametro)
            Return parametro
        End Function
    End Class

    ' Holds the rows already read (in a DataTableReader); names are found without regard to case.
    Public NotInheritable Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly Linhas As DataTableReader
        Private ReadOnly FecharConexao As OleDbConnection

        Friend Sub New(tabela As DataTable, fecharConexao As OleDbConnection)
            Linhas = tabela.CreateDataReader()
            Me.FecharConexao = fecharConexao
        End Sub

        Public Overrides Sub Close()
            Linhas.Close()
            If FecharConexao IsNot Nothing Then FecharConexao.Close()
        End Sub

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return Linhas.Depth
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return Linhas.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return Linhas.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return Linhas.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return Linhas.RecordsAffected
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return Linhas(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return Linhas(name)
            End Get
        End Property

        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return Linhas.GetBoolean(ordinal)
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return Linhas.GetByte(ordinal)
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return Linhas.GetChar(ordinal)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return Linhas.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return Linhas.GetDateTime(ordinal)
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return Linhas.GetDecimal(ordinal)
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return Linhas.GetDouble(ordinal)
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return Linhas.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return Linhas.GetFloat(ordinal)
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return Linhas.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return Linhas.GetInt16(ordinal)
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return Linhas.GetInt32(ordinal)
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return Linhas.GetInt64(ordinal)
        End Function

        Public Overrides Function GetName(ordinal As Integer) As String
            Return Linhas.GetName(ordinal)
        End Function

        Public Overrides Function GetString(ordinal As Integer) As String
            Return Linhas.GetString(ordinal)
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return Linhas.GetValue(ordinal)
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return Linhas.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return Linhas.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return Linhas.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            Return Linhas.GetOrdinal(name)
        End Function

        Public Overrides Function GetValues(values() As Object) As Integer
            Return Linhas.GetValues(values)
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Return Linhas.GetSchemaTable()
        End Function

        Public Overrides Function GetEnumerator() As Collections.IEnumerator
            Return Linhas.GetEnumerator()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return Linhas.NextResult()
        End Function

        Public Overrides Function Read() As Boolean
            Return Linhas.Read()
        End Function
    End Class

    Public NotInheritable Class OleDbDataAdapter
        Inherits DbDataAdapter

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            MyBase.SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Shadows ReadOnly Property SelectCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.SelectCommand, OleDbCommand)
            End Get
        End Property
    End Class

End Namespace
