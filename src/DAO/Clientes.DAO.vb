Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO
''' <summary>
''' Customer lookups by code, company name or tax number. Each returns only the first matching row.
''' </summary>
Public Class clientes
    ''' <summary>
    ''' Looks up a single customer in the clientes table by code, razaosocial or cgccpf. Each lookup
    ''' puts its SQL in the shared MySql variable and passes one argument to Consultar. Consultar
    ''' binds the argument to the ? placeholder, opens a new connection, reads the first row and
    ''' hands it to AtualizaCampos through the shared MyDR reader. AtualizaCampos turns that row
    ''' into a Model.Clientes and replaces NULL in most columns with a fixed default, so callers can
    ''' use those fields without IsDBNull checks.
    ''' </summary>
    Function consultarClientePorCódigo(ByVal códigodoCliente As String)
        MySql = "select * from clientes where codigocliente= ?"
        Return Consultar(MySql, códigodoCliente)
    End Function
    Function consultarClientePorNome(ByVal NomeDoCliente As String)
        ' Exact match on razaosocial. When several customers share a name, only the first row read
        ' is returned.
        MySql = "select * from clientes where razaosocial= ?"
        Return Consultar(MySql, NomeDoCliente)
    End Function
    Function consultarClientePorCNPJ(ByVal cgc As String)
        ' cgccpf is compared as text exactly as stored, so a number written with different
        ' punctuation from the stored one finds no customer.
        MySql = "select * from clientes where cgccpf= ?"
        Return Consultar(MySql, cgc)
    End Function
    ''' <summary>
    ''' Every lookup in this class comes through here with exactly one value; values are bound by
    ''' position, one per ?.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As Object)

        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, ConexaoGarmevio)
        For Each valor As Object In valores
            ' A Nothing argument is bound as "", so consultarClientePorCódigo(Nothing) looks for a
            ' customer whose codigocliente is empty text rather than one whose codigocliente is
            ' NULL.
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Read advances to the first row only; any further rows are left unread and are
            ' discarded when the connection closes in Finally.
            If MyDR.Read() Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' This runs on every path, including the Returns inside Try, so AtualizaCampos has
            ' finished reading before the connection closes.
            If ConexaoGarmevio.State = ConnectionState.Open Then
                ConexaoGarmevio.Close()
            End If
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim Cliente As Model.Clientes = New Model.Clientes
        ' codigocliente and razaosocial are read without an IsDBNull check, unlike every later
        ' column.
        Cliente.CodigoCliente = MyDR("codigocliente")
        Cliente.RazaoSocial = MyDR("razaosocial")
        If IsDBNull(MyDR("alteração")) Then

            ' Null dates for alteração and cadastro are filled with the date at read time, not
            ' left empty.
            Cliente.Alteração = Today

        Else
            Cliente.Alteração = MyDR("alteração")
        End If

        If IsDBNull(MyDR("cadastro")) Then
            Cliente.Cadastro = Today
        Else
            Cliente.Cadastro = MyDR("cadastro")
        End If
        If IsDBNull(MyDR("anotações")) Then
            Cliente.anotações = ""
        Else
            Cliente.anotações = MyDR("anotações")
        End If
        If IsDBNull(MyDR("cgccpf")) Then
            Cliente.CgcCpf = ""
        Else
            Cliente.CgcCpf = MyDR("cgccpf")
        End If

        If IsDBNull(MyDR("classificação")) Then
            ' Null text fields from here down default to a single space, while anotações and
            ' cgccpf default to "".
            Cliente.classificação = " "
        Else
            Cliente.classificação = MyDR("classificação")
        End If
        If IsDBNull(MyDR("correspondência")) Then
            Cliente.correspondência = " "
        Else
            Cliente.correspondência = MyDR("correspondência")
        End If
        If IsDBNull(MyDR("email")) Then
            Cliente.Email = " "
        Else
            Cliente.Email = MyDR("email")

        End If
        If IsDBNull(MyDR("emailNfe")) Then
            Cliente.emailNfe = " "
        Else
            Cliente.emailNfe = MyDR("emailNfe")
        End If

        ' NULL flags, ipisuspenso here and bloquearFrete below, read as False.
        If IsDBNull(MyDR("ipisuspenso")) Then
            Cliente.ipisuspenso = False
        Else
            Cliente.ipisuspenso = MyDR("ipisuspenso")
        End If


        If IsDBNull(MyDR("limitecredito")) Then
            Cliente.LimiteCredito = 0
        Else
            ' FormatNumber returns text rounded to two decimals in the current culture. For
            ' example, 1234.567 becomes "1,234.57" under en-US and "1.234,57" under pt-BR.
            Cliente.LimiteCredito = FormatNumber(MyDR("limitecredito"), 2)
        End If


        ' nascto and ultcompra are left as Nothing when NULL, unlike alteração and cadastro, which
        ' get today's date.
        If IsDBNull(MyDR("nascto")) Then
            Cliente.nascto = Nothing
        Else
            Cliente.nascto = MyDR("nascto")
        End If


        If IsDBNull(MyDR("pessoa")) Then
            ' A null pessoa is read as "F".
            Cliente.Pessoa = "F"
        Else
            Cliente.Pessoa = MyDR("pessoa")
        End If


        ' NULL numeric codes, profissão, Regiao and Representante, become 0.
        If IsDBNull(MyDR("profissão")) Then
            Cliente.profissão = 0
        Else
            Cliente.profissão = MyDR("profissão")
        End If

        If IsDBNull(MyDR("Regiao")) Then
            Cliente.Regiao = 0
        Else
            Cliente.Regiao = MyDR("regiao")
        End If
        If IsDBNull(MyDR("Representante")) Then
            Cliente.Representante = 0
        Else
            ' Val reads only the leading numeric part. For example, "12A" gives 12 and "A12" gives
            ' 0.
            Cliente.Representante = Val(MyDR("representante"))
        End If

        If IsDBNull(MyDR("rg_inscr")) Then
            Cliente.Rg_inscr = " "
        Else
            Cliente.Rg_inscr = MyDR("rg_inscr")
        End If
        If IsDBNull(MyDR("seguimento")) Then
            Cliente.seguimento = " "
        Else
            Cliente.seguimento = MyDR("seguimento")
        End If
        If IsDBNull(MyDR("sexo")) Then
            Cliente.sexo = " "
        Else
            Cliente.sexo = MyDR("sexo")
        End If
        ' Situação, like the other text columns from classificação on, is " " when NULL, so a
        ' blank test on it must allow for a single space.
        If IsDBNull(MyDR("Situação")) Then
            Cliente.Situação = " "
        Else
            Cliente.Situação = MyDR("situação")
        End If
        If IsDBNull(MyDR("sobrenome")) Then
            Cliente.Sobrenome = " "
        Else
            Cliente.Sobrenome = MyDR("sobrenome")
        End If
        If IsDBNull(MyDR("suframa")) Then
            Cliente.suframa = " "
        Else
            Cliente.suframa = MyDR("suframa")
        End If
        If IsDBNull(MyDR("ultcompra")) Then
            Cliente.UltCompra = Nothing
        Else
            Cliente.UltCompra = MyDR("ultcompra")
        End If

        If IsDBNull(MyDR("bloquearFrete")) Then
            Cliente.BloquearFrete = False
        Else
            Cliente.BloquearFrete = MyDR("bloquearFrete")

        End If


        ' The model is returned while MyDR is still on the row; Consultar closes the connection
        ' only after this returns.
        Return Cliente

    End Function
End Class

End Namespace
