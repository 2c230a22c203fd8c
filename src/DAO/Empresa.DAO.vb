Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    ''' <summary>
    ''' Reads companies from the Empresa table of empresa.mdb, through ConnectionStringEmpresa.
    ''' </summary>
    Public Class Empresa

        ''' <summary>
        ''' Reads companies from the Empresa table, either one at a time by código or fantasia, or
        ''' as a list from a query that the caller supplies. Every path opens a new connection with
        ''' ConnectionStringEmpresa, binds its arguments in order to the ? placeholders and maps
        ''' rows through AtualizaCampos, which reads the row that the shared MyDR reader is on.
        ''' Consultar maps only the first row and ConsultarLista maps every row. Both return Nothing
        ''' when nothing matches or an error occurs, so callers must test for Nothing before use.
        ''' The lookups and ConsultarListaDeEmpresas all pass their SQL through the shared MySql
        ''' variable.
        ''' </summary>
        Function ConsultarEmpresaPorCódigo(CódigoDaEmpresa As String)

            MySql = "select * from Empresa where código= ?"
            Return Consultar(MySql, CódigoDaEmpresa)

        End Function

        ''' <summary>
        ''' fantasia is matched exactly as a whole value; when several companies share it, only the
        ''' first row read is returned.
        ''' </summary>
        Function ConsultarEmpresaPorFantasia(Fantasia As String)

            MySql = "select * from Empresa where fantasia= ?"
            Return Consultar(MySql, Fantasia)

        End Function

        ''' <summary>
        ''' Runs the query that the caller has just put in MySql and returns every company it gives.
        ''' </summary>
        Function ConsultarListaDeEmpresas()

            ' No arguments are passed, so the SQL in MySql must not contain any ? placeholders; a
            ' placeholder with no bound value makes the command fail, which ConsultarLista reports
            ' as an error and answers with Nothing.
            Return ConsultarLista(MySql)

        End Function

        ''' <summary>
        ''' Only the first matching row is mapped. Nothing when no row matches; on error a
        ''' message is shown and Nothing is returned as well.
        ''' </summary>
        Private Function Consultar(mysql As String, ParamArray valores() As Object)

            ConexaoGarmevio = New OleDbConnection(ConnectionStringEmpresa)
            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
            For Each valor As Object In valores
                ' A Nothing argument is bound as "", so ConsultarEmpresaPorCódigo(Nothing) looks
                ' for a company whose código is empty text.
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.Read Then
                    Return AtualizaCampos()
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
                Return Nothing
            Finally
                ' This runs after the Return inside Try as well, so the row is mapped before the
                ' connection closes.
                If ConexaoGarmevio.State = ConnectionState.Open Then ConexaoGarmevio.Close()
            End Try

        End Function

        ''' <summary>
        ''' One item per row, or Nothing when there are none, never an empty list. On error a
        ''' message is shown and Nothing is returned as well.
        ''' </summary>
        Private Function ConsultarLista(mysql As String, ParamArray valores() As Object)

            ' ConsultarLista uses the same ConnectionStringEmpresa as Consultar, so list lookups
            ' and single lookups read the same database.
            ConexaoGarmevio = New OleDbConnection(ConnectionStringEmpresa)
            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                ' The list is filled inside Try, so an error on a later row discards the rows
                ' already read, and the caller gets Nothing rather than a partial list.
                If MyDR.HasRows Then
                    Dim Lista As New List(Of Model.Empresa)
                    While MyDR.Read
                        Lista.Add(AtualizaCampos())
                    End While
                    Return Lista
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
                Return Nothing
            Finally
                If ConexaoGarmevio.State = ConnectionState.Open Then ConexaoGarmevio.Close()
            End Try

        End Function

        ''' <summary>
        ''' código is read without a NULL check and EndEntrega is copied as it is, DBNull included, since
        ''' callers test it with IsDBNull; other NULL text becomes "".
        ''' </summary>
        Private Function AtualizaCampos()
            Dim Empresa As New Model.Empresa
            Empresa.Código = MyDR("código")

            If IsDBNull(MyDR("razaosocial")) Then
                Empresa.RazaoSocial = ""
            Else
                Empresa.RazaoSocial = MyDR("razaosocial")
            End If

            If IsDBNull(MyDR("fantasia")) Then
                Empresa.Fantasia = ""
            Else
                Empresa.Fantasia = MyDR("fantasia")
            End If

            If IsDBNull(MyDR("endereço")) Then
                Empresa.Endereço = ""
            Else
                Empresa.Endereço = MyDR("endereço")
            End If

            If IsDBNull(MyDR("numero")) Then
                Empresa.Numero = ""
            Else
                Empresa.Numero = MyDR("numero")
            End If

            If IsDBNull(MyDR("bairro")) Then
                Empresa.Bairro = ""
            Else
                Empresa.Bairro = MyDR("bairro")
            End If

            If IsDBNull(MyDR("cidade")) Then
                Empresa.Cidade = ""
            Else
                Empresa.Cidade = MyDR("cidade")
            End If

            If IsDBNull(MyDR("estado")) Then
                Empresa.Estado = ""
            Else
                Empresa.Estado = MyDR("estado")
            End If

            If IsDBNull(MyDR("cep")) Then
                Empresa.Cep = ""
            Else
                Empresa.Cep = MyDR("cep")
            End If

            If IsDBNull(MyDR("fone")) Then
                Empresa.Fone = ""
            Else
                Empresa.Fone = MyDR("fone")
            End If

            If IsDBNull(MyDR("TipoBcoDados")) Then
                Empresa.TipoBcoDados = ""
            Else
                Empresa.TipoBcoDados = MyDR("TipoBcoDados")
            End If

            ' The connection columns TipoBcoDados, BancoDeDados, usuario, senha, NomeDoBanco and
            ' servidor are copied as stored, and each becomes "" when NULL.
            If IsDBNull(MyDR("BancoDeDados")) Then
                Empresa.BancoDeDados = ""
            Else
                Empresa.BancoDeDados = MyDR("BancoDeDados")
            End If

            If IsDBNull(MyDR("usuario")) Then
                Empresa.Usuario = ""
            Else
                Empresa.Usuario = MyDR("usuario")
            End If

            If IsDBNull(MyDR("senha")) Then
                Empresa.Senha = ""
            Else
                Empresa.Senha = MyDR("senha")
            End If

            If IsDBNull(MyDR("NomeDoBanco")) Then
                Empresa.NomeDoBanco = ""
            Else
                Empresa.NomeDoBanco = MyDR("NomeDoBanco")
            End If

            If IsDBNull(MyDR("servidor")) Then
                Empresa.Servidor = ""
            Else
                Empresa.Servidor = MyDR("servidor")
            End If

            Empresa.EndEntrega = MyDR("EndEntrega")

            If IsDBNull(MyDR("b")) Then
                Empresa.b = ""
            Else
                Empresa.b = MyDR("b")
            End If

            ' Consultar returns this model directly, and ConsultarLista adds it to the list for
            ' the current row.
            Return Empresa
        End Function

    End Class

End Namespace
