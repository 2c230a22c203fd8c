' Collects a CPF or CNPJ number in TxtCPF and closes the form when Escape is pressed, or when
' Enter is pressed on an empty box or an accepted number.
Imports System.Data.OleDb
Imports System.Web.services
Imports System.Net.Mail
Public Class FrmCPF

    Private Sub TxtCPF_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCPF.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtCPF.Text.Trim) <> "" Then
                ' A trimmed length above 11 is checked as a CNPJ and anything shorter as a CPF, so
                ' 11 characters go to testacpf and 14 to testacgc; a return of 0 rejects the
                ' entry.
                If Len(Trim(TxtCPF.Text.Trim)) > 11 Then
                    If testacgc(TxtCPF.Text) = 0 Then
                        MsgBox("Número de CNPJ inválido.", MsgBoxStyle.Critical, "Garmevio")
                        ' Clearing and refocusing keeps the form open so the user can type again.
                        TxtCPF.Text = ""
                        TxtCPF.Focus()
                        Exit Sub
                    End If
                Else
                    If testacpf(TxtCPF.Text) = 0 Then 'VALIDA O NÚMERO DE CPF
                        MsgBox("Número de CPF inválido.", MsgBoxStyle.Critical, "Garmevio")
                        TxtCPF.Text = ""
                        TxtCPF.Focus()
                        Exit Sub
                    End If
                End If
            End If
            Me.Close()
        End If
    End Sub

    Private Sub TxtCPF_TextChanged(sender As Object, e As EventArgs) Handles TxtCPF.TextChanged

    End Sub

    Private Sub FrmCPF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
