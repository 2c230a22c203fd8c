' Reads and writes rows of the statusPedido table. Each lookup passes its value to Consultar,
' which opens a connection, reads the first matching row and lets AtualizaCampos map the shared
' MyDR into a Model.StatusPedido, so AtualizaCampos only works while Consultar holds an open
' reader on a row. Insert and update build their SQL text directly, with single quotes doubled,
' and report success by the count of affected rows.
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
        ' Each single quote in codigo or status is doubled so the value stays inside its quoted
        ' literal; for example a'b is written as 'a''b'.
        Dim sql As String = "INSERT INTO statusPedido (codigo, [status]) VALUES ('" & Replace(codigo, "'", "''") & "','" & Replace(status, "'", "''") & "')"
        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(sql, ConexaoGarmevio)
        Try
            cmd.Connection.Open()
            ' True only when at least one row was inserted; on error ex.Message is shown and False
            ' is returned.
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
            ' A codigo that matches no row affects 0 rows, so False comes back without any
            ' message.
            Return (cmd.ExecuteNonQuery() > 0)
        Catch ex As Exception
            MsgBox("Erro ao atualizar status: " & ex.Message)
            Return False
        Finally
            If ConexaoGarmevio.State = ConnectionState.Open Then ConexaoGarmevio.Close()
        End Try
    End Function

    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As Object)

        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, ConexaoGarmevio)
        For Each valor As Object In valores
            ' A Nothing argument is bound as an empty string; OleDb binds the ? markers by
            ' position, so values must follow their order in the SQL.
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first row is mapped; further matches are ignored.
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

        Dim classe As Model.StatusPedido = New Model.StatusPedido
        If IsDBNull(MyDR("codigo")) Then
            ' A NULL codigo becomes 0, and a NULL status becomes a single space, not "".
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

End Namespace
