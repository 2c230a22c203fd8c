Imports System.Data.OleDb
Imports Pedidos.DAO
Imports Pedidos.Model

Namespace DAO
''' <summary>
''' Lookups and updates on the statusPedido table. Each call overwrites the shared MySql,
''' ConexaoGarmevio, cmd and MyDR, so two lookups must not run interleaved.
''' </summary>
Public Class StatusPedido

    ' Buscar status por código
    Function consultarStatusPorCodigo(ByVal codigo As String)
        MySql = "select * from statusPedido  where codigo= ?"
        Return Consultar(MySql, codigo)
    End Function

    Function consultarStatusPorDescrição(ByVal descrição As String)
        MySql = "select * from statusPedido  where status= ?"
        Return Consultar(MySql, descrição)
    End Function

    ' Inserir novo status na tabela statusPedido
    Public Function InserirStatus(ByVal codigo As String, ByVal status As String) As Boolean
        ' Each single quote is doubled so the value stays inside its SQL literal. For example, O'K
        ' becomes O''K.
        Dim sql As String = "INSERT INTO statusPedido (codigo, [status]) VALUES ('" & Replace(codigo, "'", "''") & "','" & Replace(status, "'", "''") & "')"
        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(sql, ConexaoGarmevio)
        Try
            cmd.Connection.Open()
            ' Returns True only if at least one row was inserted. On any error it shows a message
            ' box and returns False.
            Return (cmd.ExecuteNonQuery() > 0)
        Catch ex As Exception
            MsgBox("Erro ao inserir status: " & ex.Message)
            Return False
        Finally
            If ConexaoGarmevio.State = ConnectionState.Open Then ConexaoGarmevio.Close()
        End Try
    End Function

    ' Atualizar descrição do status na tabela statusPedido
    Public Function AtualizarStatus(ByVal codigo As String, ByVal status As String) As Boolean
        Dim sql As String = "UPDATE statusPedido SET [status] = '" & Replace(status, "'", "''") & "' WHERE codigo = '" & Replace(codigo, "'", "''") & "'"
        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(sql, ConexaoGarmevio)
        Try
            cmd.Connection.Open()
            ' Also returns False when no row has this codigo, because zero rows were affected, not
            ' only when an error occurs.
            Return (cmd.ExecuteNonQuery() > 0)
        Catch ex As Exception
            MsgBox("Erro ao atualizar status: " & ex.Message)
            Return False
        Finally
            If ConexaoGarmevio.State = ConnectionState.Open Then ConexaoGarmevio.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns only the first row found, mapped by AtualizaCampos. It returns Nothing both when no
    ''' row matches and after an error, so callers cannot tell the two apart.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As Object)

        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, ConexaoGarmevio)
        For Each valor As Object In valores
            ' OLE DB binds "?" placeholders by position, not by name, so values must be passed in
            ' the order the placeholders appear. A Nothing value is sent as "".
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            cmd.Connection.Open()
            ' With CloseConnection, closing the reader also closes the connection. The Finally
            ' block closes it either way.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read() Then
                ' AtualizaCampos reads the shared MyDR, so it must run while the reader is still
                ' open. The Return expression is evaluated before Finally closes the connection.
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoGarmevio.State = ConnectionState.Open Then
                ConexaoGarmevio.Close()
            End If
        End Try

    End Function


    Private Function AtualizaCampos()

        Dim classe As Model.StatusPedido = New Model.StatusPedido
        ' A null codigo becomes 0 and a null status becomes a single space, not an empty string.
        If IsDBNull(MyDR("codigo")) Then
            classe.codigo = 0
        Else
            classe.codigo = MyDR("codigo")
        End If
        If IsDBNull(MyDR("status")) Then
            classe.Status = " "
        Else
            classe.Status = MyDR("Status")
        End If
        Return classe

    End Function
End Class
''' <summary>
''' Looks up a single user by idusuario.
''' </summary>
Public Class Usuarios
    Function consultarUsuarioPorCódigo(ByVal códigodoUsuario As String)
        MySql = "select * from usuario where idusuario= ?"
        Return Consultar(MySql, códigodoUsuario)
    End Function

    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As Object)

        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, ConexaoGarmevio)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read() Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoGarmevio.State = ConnectionState.Open Then
                ConexaoGarmevio.Close()
            End If
        End Try

    End Function

    Private Function AtualizaCampos()

        Dim classe As Model.Usuarios = New Model.Usuarios

        ' Every column is copied as read, without the DBNull defaults that the other mappers
        ' apply.
        classe.idUsuario = MyDR("idusuario")
        classe.Usuario = MyDR("usuario")
        classe.Senha = MyDR("senha")
        classe.Ativo = MyDR("ativo")
        classe.Tipo = MyDR("tipo")
        classe.Bloqueado = MyDR("Bloqueado")
        classe.Data = MyDR("Data")

        Return classe

    End Function

End Class

''' <summary>
''' Customer lookups by code, company name or tax number. Each returns only the first matching row.
''' </summary>
Public Class clientes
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
        MySql = "select * from clientes where cgccpf= ?"
        Return Consultar(MySql, cgc)
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As Object)

        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, ConexaoGarmevio)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read() Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoGarmevio.State = ConnectionState.Open Then
                ConexaoGarmevio.Close()
            End If
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim Cliente As Model.Clientes = New Model.Clientes
        Cliente.CodigoCliente = MyDR("codigocliente")
        Cliente.RazaoSocial = MyDR("razaosocial")
        If IsDBNull((MyDR("alteração"))) Then

            ' Null dates for alteração and cadastro are filled with the date at read time, not
            ' left empty.
            Cliente.Alteração = Today

        Else
            Cliente.Alteração = MyDR("alteração")
        End If

        If IsDBNull((MyDR("cadastro"))) Then
            Cliente.Cadastro = Today
        Else
            Cliente.Cadastro = MyDR("cadastro")
        End If
        If IsDBNull((MyDR("anotações"))) Then
            Cliente.anotações = ""
        Else
            Cliente.anotações = MyDR("anotações")
        End If
        If IsDBNull((MyDR("cgccpf"))) Then
            Cliente.CgcCpf = ""
        Else
            Cliente.CgcCpf = MyDR("cgccpf")
        End If

        If IsDBNull((MyDR("classificação"))) Then
            ' Null text fields from here down default to a single space, while anotações and
            ' cgccpf default to "".
            Cliente.classificação = " "
        Else
            Cliente.classificação = MyDR("classificação")
        End If
        If IsDBNull((MyDR("correspondência"))) Then
            Cliente.correspondência = " "
        Else
            Cliente.correspondência = MyDR("correspondência")
        End If
        If IsDBNull((MyDR("email"))) Then
            Cliente.Email = " "
        Else
            Cliente.Email = MyDR("email")

        End If
        If IsDBNull((MyDR("emailNfe"))) Then
            Cliente.emailNfe = " "
        Else
            Cliente.emailNfe = MyDR("emailNfe")
        End If

        If IsDBNull((MyDR("ipisuspenso"))) Then
            Cliente.ipisuspenso = False
        Else
            Cliente.ipisuspenso = MyDR("ipisuspenso")
        End If


        If IsDBNull((MyDR("limitecredito"))) Then
            Cliente.LimiteCredito = 0
        Else
            ' FormatNumber returns text rounded to two decimals in the current culture. For
            ' example, 1234.567 becomes "1,234.57" under en-US and "1.234,57" under pt-BR.
            Cliente.LimiteCredito = FormatNumber(MyDR("limitecredito"), 2)
        End If


        If IsDBNull((MyDR("nascto"))) Then
            Cliente.nascto = Nothing
        Else
            Cliente.nascto = (MyDR("nascto"))
        End If


        If IsDBNull((MyDR("pessoa"))) Then
            ' A null pessoa is read as "F".
            Cliente.Pessoa = "F"
        Else
            Cliente.Pessoa = MyDR("pessoa")
        End If


        If IsDBNull((MyDR("profissão"))) Then
            Cliente.profissão = 0
        Else
            Cliente.profissão = MyDR("profissão")
        End If

        If IsDBNull((MyDR("Regiao"))) Then
            Cliente.Regiao = 0
        Else
            Cliente.Regiao = MyDR("regiao")
        End If
        If IsDBNull((MyDR("Representante"))) Then
            Cliente.Representante = 0
        Else
            ' Val reads only the leading numeric part. For example, "12A" gives 12 and "A12" gives
            ' 0.
            Cliente.Representante = Val(MyDR("representante"))
        End If

        If IsDBNull((MyDR("rg_inscr"))) Then
            Cliente.Rg_inscr = " "
        Else
            Cliente.Rg_inscr = MyDR("rg_inscr")
        End If
        If IsDBNull((MyDR("seguimento"))) Then
            Cliente.seguimento = " "
        Else
            Cliente.seguimento = MyDR("seguimento")
        End If
        If IsDBNull((MyDR("sexo"))) Then
            Cliente.sexo = " "
        Else
            Cliente.sexo = MyDR("sexo")
        End If
        If IsDBNull((MyDR("Situação"))) Then
            Cliente.Situação = " "
        Else
            Cliente.Situação = MyDR("situação")
        End If
        If IsDBNull((MyDR("sobrenome"))) Then
            Cliente.Sobrenome = " "
        Else
            Cliente.Sobrenome = MyDR("sobrenome")
        End If
        If IsDBNull((MyDR("suframa"))) Then
            Cliente.suframa = " "
        Else
            Cliente.suframa = MyDR("suframa")
        End If
        If IsDBNull((MyDR("ultcompra"))) Then
            Cliente.UltCompra = Nothing
        Else
            Cliente.UltCompra = MyDR("ultcompra")
        End If

        If IsDBNull((MyDR("bloquearFrete"))) Then
            Cliente.BloquearFrete = False
        Else
            Cliente.BloquearFrete = MyDR("bloquearFrete")

        End If


        Return Cliente

    End Function
End Class
''' <summary>
''' Looks up delivery addresses. Every null column is mapped to "".
''' </summary>
Public Class Endereços
    Function consultarEndereçoPorCódigo(ByVal códigodoCliente As String, ByVal código As String) As Object
        ' Matches every address of the customer whose codigo is at least the given value. Only the
        ' first row, the lowest such codigo, is mapped.
        MySql = "select * from Enderecos where codcli= ? and codigo>= ? order by codigo"
        ' Arguments must stay in placeholder order: codcli first, then codigo.
        Return Consultar(MySql, códigodoCliente, código)
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As Object)

        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, ConexaoGarmevio)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read() Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoGarmevio.State = ConnectionState.Open Then
                ConexaoGarmevio.Close()
            End If
        End Try

    End Function
    Private Function AtualizaCampos()

        Dim Cliente As Model.Endereços = New Model.Endereços


        If IsDBNull((MyDR("bairro"))) Then
            Cliente.Bairro = ""
        Else
            Cliente.Bairro = MyDR("bairro")
        End If
        If IsDBNull((MyDR("cep"))) Then
            Cliente.CEP = ""
        Else
            Cliente.CEP = MyDR("cep")
        End If
        If IsDBNull((MyDR("cidade"))) Then
            Cliente.Cidade = ""
        Else
            Cliente.Cidade = MyDR("cidade")
        End If

        If IsDBNull((MyDR("codcli"))) Then
            Cliente.CodCli = ""
        Else
            Cliente.CodCli = MyDR("codcli")
        End If
        If IsDBNull((MyDR("codigo"))) Then
            Cliente.Codigo = ""
        Else
            Cliente.Codigo = MyDR("codigo")
        End If
        If IsDBNull((MyDR("codmunicípio"))) Then
            Cliente.CodMunicípio = ""
        Else
            Cliente.CodMunicípio = MyDR("codmunicípio")
        End If
        If IsDBNull((MyDR("complemento"))) Then
            Cliente.Complemento = ""
        Else
            Cliente.Complemento = MyDR("complemento")
        End If
        If IsDBNull((MyDR("descricao"))) Then
            Cliente.Descricao = ""
        Else
            Cliente.Descricao = MyDR("descricao")
        End If
        If IsDBNull((MyDR("estado"))) Then
            Cliente.Estado = ""
        Else
            Cliente.Estado = MyDR("estado")
        End If
        If IsDBNull((MyDR("numero"))) Then
            Cliente.Numero = ""
        Else
            Cliente.Numero = MyDR("numero")
        End If
        If IsDBNull((MyDR("rua"))) Then
            Cliente.Rua = ""
        Else
            Cliente.Rua = MyDR("rua")
        End If

        Return Cliente
    End Function
End Class

End Namespace
