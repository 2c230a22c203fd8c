Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO
''' <summary>
''' Looks up a single user by idusuario.
''' </summary>
Public Class Usuarios
    ''' <summary>
    ''' Returns the mapped Model.Usuarios for the first matching row, or Nothing when no row matches
    ''' or the read fails; the declared return type is Object.
    ''' </summary>
    Function consultarUsuarioPorCódigo(ByVal códigodoUsuario As String)
        MySql = "select * from usuario where idusuario= ?"
        Return Consultar(MySql, códigodoUsuario)
    End Function

    ''' <summary>
    ''' Each value binds in order to the next "?" of the query, since OleDb parameters go by
    ''' position, not by name; a Nothing value is sent as "".
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As Object)

        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, ConexaoGarmevio)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next

        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader, so closing MyDR also closes
            ' ConexaoGarmevio.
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

    ''' <summary>
    ''' Reads the current row of the shared MyDR, so it must run after a successful Read. A DBNull
    ''' in any column throws here, and Consultar's Catch then shows the message and returns Nothing.
    ''' </summary>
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

End Namespace
