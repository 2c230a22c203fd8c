Imports System.Data.OleDb

Public Class frmPermissao

    ''' <summary>
    ''' An order whose status is not "0" may be changed only with the name and password of a user
    ''' who has function 61 with alteracao set in Permissao (the same permission
    ''' VerificarUsuarioXPedido reads). The answer is left in PermissãoAbrirPedido, "Sim" or "Não".
    ''' Passwords are kept in usuario ciphered with CripSenha.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim ConexãoPermissão As New OleDbConnection(ConnectionString)
        Dim CmdPermissão As New OleDbCommand("SELECT permissao.alteracao FROM Permissao, usuario WHERE usuario.usuario = ? AND usuario.senha = ? AND usuario.idusuario = permissao.idusuario AND idfuncao = 61 AND permissao.alteracao <> 0", ConexãoPermissão)
        CmdPermissão.Parameters.AddWithValue("?", TxtUsuario.Text.Trim)
        CmdPermissão.Parameters.AddWithValue("?", CripSenha(TxtSenha.Text))
        PermissãoAbrirPedido = "Não"
        Try
            ConexãoPermissão.Open()
            If CmdPermissão.ExecuteScalar() IsNot Nothing Then
                PermissãoAbrirPedido = "Sim"
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura de Permissões de Usuário: " & Err.Description)
        End Try
        ConexãoPermissão.Close()
        If PermissãoAbrirPedido = "Não" Then
            MsgBox("Usuário sem permissão para alterar o pedido.", MsgBoxStyle.Critical)
        End If
        TxtSenha.Text = ""
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        PermissãoAbrirPedido = "Não"
        TxtSenha.Text = ""
        Me.Close()
    End Sub
End Class
