' Stands in for the Jet engine behind System.Data.OleDb: rewrites the Jet SQL the program sends
' into SQLite SQL, and gives SQLite Jet's Format(), Int() and LIKE (see OleDb.vb).
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Linq
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class TradutorJet

        ' Text literal, #date#, [name], word, number, blanks, two-character operator, any other char.
        Private Shared ReadOnly Partes As New Regex("'(?:[^']|'')*'|#[^#]*#|\[[^\]]*\]|[\p{L}_][\p{L}\p{N}_]*|\d+(?:\.\d+)?|\s+|<>|<=|>=|.", RegexOptions.Singleline)
        Private Shared ReadOnly Comparacoes As String() = {"=", "<>", "<", ">", "<=", ">="}

        ' Backslashes become "/", doubled separators count once, and a relative name is taken from
        ' the program's folder.
        Friend Shared Function Caminho(arquivo As String) As String
            Dim c = Regex.Replace(arquivo.Trim().Replace("\"c, "/"c), "/{2,}", "/")
            Return If(IO.Path.IsPathRooted(c), c, IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, c))
        End Function

        Friend Shared Sub Executa(conexao As SqliteConnection, sql As String, ParamArray valores() As Object)
            Using comando As New SqliteCommand(sql, conexao)
                For Each valor In valores
                    comando.Parameters.Add(New SqliteParameter() With {.Value = valor})
                Next
                comando.ExecuteNonQuery()
            End Using
        End Sub

        ' Copies the rows into a table. Declared columns keep the type of their declaration;
        ' a computed column takes the type its values share (whole and decimal numbers give Double).
        Friend Shared Function Carrega(leitor As SqliteDataReader) As DataTable
            Dim tabela As New DataTable()
            Dim declarados = Enumerable.Range(0, leitor.FieldCount).Select(Function(i) If(leitor.GetDataTypeName(i) = "", Nothing, leitor.GetFieldType(i))).ToList()
            Dim nomes = Enumerable.Range(0, leitor.FieldCount).Select(Function(i) leitor.GetName(i)).ToList()
            Dim linhas As New List(Of Object())
            Do While leitor.Read()
                Dim valores(leitor.FieldCount - 1) As Object
                leitor.GetValues(valores)
                linhas.Add(valores)
            Loop
            For i = 0 To nomes.Count - 1
                Dim tipos = linhas.Select(Function(l) l(i)).Where(Function(v) Not IsDBNull(v)).Select(Function(v) v.GetType()).Distinct().ToList()
                Dim tipo = If(declarados(i), If(tipos.Count = 1, tipos(0), If(tipos.Count > 1 AndAlso tipos.All(Function(x) x Is GetType(Long) OrElse x Is GetType(Double)), GetType(Double), GetType(Object))))
                Dim nome = nomes(i), n = 1
                Do While tabela.Columns.Contains(nome)
                    nome = nomes(i) & n
                    n += 1
                Loop
                tabela.Columns.Add(nome, tipo)
            Next
            For Each l In linhas
                tabela.Rows.Add(l)
            Next
            Return tabela
        End Function

        ' Rewrites the Jet text for SQLite. "valores" are the ? parameters in order; a text one that
        ' goes to a number or date column is converted there, as Jet converts it. The files named by
        ' "FROM t IN 'arquivo'" are added to "anexos" (attached as jet_ext1, jet_ext2 ...).
        Friend Shared Function Traduz(sql As String, conexao As SqliteConnection, valores As List(Of Object), anexos As List(Of String)) As String
            Dim t = Partes.Matches(sql).Cast(Of Match)().Select(Function(m) m.Value).ToList()
            Dim limite As String = Nothing
            For i = 0 To valores.Count - 1
                If TypeOf valores(i) Is Date Then valores(i) = CDate(valores(i)).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Next
            For i = 0 To t.Count - 1
                If t(i).StartsWith("'") Then Continue For
                If t(i).Length > 1 AndAlso t(i).StartsWith("#") Then
                    t(i) = DataJet(t(i))
                    Continue For
                End If
                ' SQLite ignores case in names only for ASCII letters; the schema writes the others
                ' in lower case.
                t(i) = New String(t(i).Select(Function(c) If(AscW(c) > 127, Char.ToLowerInvariant(c), c)).ToArray())
                Dim anterior = Vizinho(t, i, -1), proximo = Vizinho(t, i, 1)
                Select Case t(i).ToLowerInvariant()
                    Case "*"
                        If Pega(t, anterior).Equals("delete", StringComparison.OrdinalIgnoreCase) Then t(i) = ""
                    Case "top"
                        If Pega(t, proximo) <> "" AndAlso Pega(t, proximo).All(AddressOf Char.IsDigit) AndAlso {"select", "distinct"}.Contains(Pega(t, anterior).ToLowerInvariant()) Then
                            limite = t(proximo)
                            t(i) = ""
                            t(proximo) = ""
                        End If
                    Case "in"
                        If Literal(Pega(t, proximo)) AndAlso Pega(t, Vizinho(t, anterior, -1)).Equals("from", StringComparison.OrdinalIgnoreCase) Then
                            anexos.Add(Caminho(Texto(t(proximo))))
                            t(anterior) = "jet_ext" & anexos.Count & "." & t(anterior)
                            t(i) = ""
                            t(proximo) = ""
                        End If
                    Case "+"
                        If {Pega(t, anterior), Pega(t, proximo)}.Any(Function(s) Literal(s) AndAlso Converte(Texto(s), "DOUBLE") Is Nothing) Then t(i) = "||"
                End Select
            Next

            ' Column types of the tables the text names, the first named first.
            Dim doBanco As New List(Of String)
            Using comando As New SqliteCommand("SELECT name FROM sqlite_master WHERE type = 'table'", conexao)
                Using leitor = comando.ExecuteReader()
                    Do While leitor.Read()
                        doBanco.Add(leitor.GetString(0))
                    Loop
                End Using
            End Using
            Dim tabelas = t.Select(Function(s) s.Trim("["c, "]"c)).Where(Function(s) doBanco.Contains(s, StringComparer.OrdinalIgnoreCase)).Distinct(StringComparer.OrdinalIgnoreCase).ToList()
            Dim tipos As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim colunasDaPrimeira As New List(Of String)
            For n = 0 To tabelas.Count - 1
                Using comando As New SqliteCommand("PRAGMA table_info(""" & tabelas(n) & """)", conexao)
                    Using leitor = comando.ExecuteReader()
                        Do While leitor.Read()
                            If Not tipos.ContainsKey(leitor.GetString(1)) Then tipos(leitor.GetString(1)) = leitor.GetString(2)
                            If n = 0 Then colunasDaPrimeira.Add(leitor.GetString(1))
                        Loop
                    End Using
                End Using
            Next

            ' INSERT INTO t [(colunas)] VALUES (...): each value that is a single literal or ? goes
            ' to the column in the same place (all of t's columns when no list is given).
            Dim alvos As New Dictionary(Of Integer, String)
            Dim k = Vizinho(t, -1, 1)
            If Pega(t, k).Equals("insert", StringComparison.OrdinalIgnoreCase) Then
                k = Vizinho(t, Vizinho(t, Vizinho(t, k, 1), 1), 1)
                Dim colunas = colunasDaPrimeira
                If Pega(t, k) = "(" Then
                    colunas = New List(Of String)
                    k = Vizinho(t, k, 1)
                    Do While k < t.Count AndAlso t(k) <> ")"
                        If t(k) <> "," Then colunas.Add(t(k).Trim("["c, "]"c))
                        k = Vizinho(t, k, 1)
                    Loop
                End If
                Do While k < t.Count AndAlso Not t(k).Equals("values", StringComparison.OrdinalIgnoreCase)
                    k += 1
                Loop
                Dim nivel = 0, posicao = 0, grupo As New List(Of Integer)
                For j = Vizinho(t, k, 1) To t.Count - 1
                    If t(j) = "(" Then nivel += 1
                    If t(j) = ")" Then nivel -= 1
                    If nivel = 1 AndAlso t(j) = "(" Then Continue For
                    If nivel = 0 OrElse (nivel = 1 AndAlso t(j) = ",") Then
                        If grupo.Count = 1 AndAlso posicao < colunas.Count Then alvos(grupo(0)) = colunas(posicao)
                        posicao += 1
                        grupo.Clear()
                        If nivel = 0 Then Exit For
                    ElseIf t(j).Trim() <> "" Then
                        grupo.Add(j)
                    End If
                Next
            End If

            ' A literal or ? assigned to or compared with a column ("col = 'x'"), or taken in a sum
            ' ("valor - '1,50'"), is converted for a number or date column.
            Dim parametro = -1
            For i = 0 To t.Count - 1
                If t(i) = "?" Then parametro += 1
                If Not (t(i) = "?" OrElse Literal(t(i))) Then Continue For
                Dim anterior = Vizinho(t, i, -1), tipo As String = ""
                If alvos.ContainsKey(i) Then
                    tipos.TryGetValue(alvos(i), tipo)
                ElseIf Comparacoes.Contains(Pega(t, anterior)) Then
                    tipos.TryGetValue(Pega(t, Vizinho(t, anterior, -1)).Trim("["c, "]"c), tipo)
                ElseIf {"+", "-", "*", "/"}.Contains(Pega(t, anterior)) Then
                    tipo = "DOUBLE"
                End If
                If t(i) = "?" Then
                    If parametro < valores.Count AndAlso TypeOf valores(parametro) Is String Then valores(parametro) = If(Converte(CStr(valores(parametro)), tipo), valores(parametro))
                Else
                    Dim valor = Converte(Texto(t(i)), tipo)
                    If TypeOf valor Is Decimal Then t(i) = "(" & CDec(valor).ToString(CultureInfo.InvariantCulture) & ")"
                    If TypeOf valor Is String Then t(i) = "'" & valor & "'"
                End If
            Next
            Return String.Concat(t) & If(limite Is Nothing, "", " LIMIT " & limite)
        End Function

        ' A text wholly a number of the current culture ("1.234,50", "12,5") for a number column,
        ' or a date / time of it ("15/12/2026 10:00:00", "10:00:00") for a date column; Nothing
        ' when the text stays as it is. Digits with one dot and no comma ("15.200") are the decimal
        ' point the code sends after Replace(",", ".") or TrocaPontoVirgula.
        Private Shared Function Converte(texto As String, tipo As String) As Object
            Dim formato = CultureInfo.CurrentCulture.NumberFormat
            Select Case If(tipo, "").ToUpperInvariant()
                Case "INT", "INTEGER", "DOUBLE", "DECIMAL", "BIT"
                    If Regex.IsMatch(texto, "^\s*[-+]?\d+\.\d+\s*$") Then Return Decimal.Parse(texto, NumberStyles.Number, CultureInfo.InvariantCulture)
                    If Regex.IsMatch(texto, "^\s*[-+]?(\d{1,3}(" & Regex.Escape(formato.NumberGroupSeparator) & "\d{3})+|\d+)(" & Regex.Escape(formato.NumberDecimalSeparator) & "\d+)?\s*$") Then
                        Return Decimal.Parse(texto, NumberStyles.Number, CultureInfo.CurrentCulture)
                    End If
                Case "DATETIME"
                    Dim data As Date, hora As TimeSpan
                    If texto.Contains(":") AndAlso TimeSpan.TryParse(texto, CultureInfo.CurrentCulture, hora) Then
                        Return New Date(1899, 12, 30).Add(hora).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
                    ElseIf Date.TryParse(texto, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, data) Then
                        Return data.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
                    End If
            End Select
            Return Nothing
        End Function

        ' #a/b/yyyy [hh:mm[:ss]]# is read month first when a is 12 or less, else day first.
        Private Shared Function DataJet(literal As String) As String
            Dim m = Regex.Match(literal, "^#\s*(\d{1,2})/(\d{1,2})/(\d{4})\s*(\d{1,2}:\d{2}(:\d{2})?)?\s*#$")
            If Not m.Success Then Return literal
            Dim a = CInt(m.Groups(1).Value), b = CInt(m.Groups(2).Value), ano = CInt(m.Groups(3).Value)
            Dim data = If(a <= 12, New Date(ano, a, b), New Date(ano, b, a))
            If m.Groups(4).Success Then data = data.Add(TimeSpan.Parse(m.Groups(4).Value, CultureInfo.InvariantCulture))
            Return "'" & data.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
        End Function

        Private Shared Function Literal(parte As String) As Boolean
            Return parte.Length > 1 AndAlso parte.StartsWith("'")
        End Function

        Private Shared Function Texto(literal As String) As String
            Return literal.Substring(1, literal.Length - 2).Replace("''", "'")
        End Function

        ' Index of the next (passo 1) or previous (passo -1) token that is not blank.
        Private Shared Function Vizinho(t As List(Of String), i As Integer, passo As Integer) As Integer
            Do
                i += passo
            Loop While i >= 0 AndAlso i < t.Count AndAlso t(i).Trim() = ""
            Return i
        End Function

        Private Shared Function Pega(t As List(Of String), i As Integer) As String
            Return If(i >= 0 AndAlso i < t.Count, t(i), "")
        End Function
    End Class

    ' Jet's Format(valor, formato): VB's Format; a date kept as text is read back as a date first.
    <SqliteFunction(Name:="format", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend NotInheritable Class FormatJet
        Inherits SqliteFunction

        Public Overrides Function Invoke(args() As Object) As Object
            Dim valor = args(0)
            If IsDBNull(valor) Then Return valor
            Dim data As Date
            If TypeOf valor Is String AndAlso Date.TryParseExact(CStr(valor), {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd"}, CultureInfo.InvariantCulture, DateTimeStyles.None, data) Then valor = data
            Return Global.Microsoft.VisualBasic.Strings.Format(valor, CStr(args(1)))
        End Function
    End Class

    ' Jet's Int(valor): the whole part, rounded down; a text is read as a number of the culture.
    <SqliteFunction(Name:="int", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend NotInheritable Class IntJet
        Inherits SqliteFunction

        Public Overrides Function Invoke(args() As Object) As Object
            Return If(IsDBNull(args(0)), args(0), Math.Floor(CDbl(args(0))))
        End Function
    End Class

    ' Jet's LIKE: no regard to case, accented letters too; a number is compared as the culture
    ' writes it ("12,5"). SQLite calls like(padrão, valor) for "valor LIKE padrão".
    <SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend NotInheritable Class LikeJet
        Inherits SqliteFunction

        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(0)) OrElse IsDBNull(args(1)) Then Return DBNull.Value
            Dim padrao = "^" & Regex.Escape(CStr(args(0))).Replace("%", ".*").Replace("_", ".") & "$"
            Return If(Regex.IsMatch(CStr(args(1)), padrao, RegexOptions.IgnoreCase Or RegexOptions.Singleline), 1, 0)
        End Function
    End Class

End Namespace
