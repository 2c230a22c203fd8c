Imports System.Data.OleDb

Namespace DAO

    ''' <summary>
    ''' Reads the rules of the Regras table for an operation nature and a CST.
    ''' </summary>
    Public Class Regras

        ''' <summary>
        ''' Returns the matching rows as a DataTable, or Nothing when there are none. The adapter
        ''' opens and closes the connection itself. On error a message is shown and Nothing is
        ''' returned.
        ''' </summary>
        Function ConsultarRegraPorNatureza(Natureza As String, Cst As String)

            MySql = "select * from Regras where natureza= ? and cst= ?"
            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            Dim Adaptador As New OleDbDataAdapter(MySql, ConexaoGarmevio)
            Adaptador.SelectCommand.Parameters.AddWithValue("?", If(Natureza, ""))
            Adaptador.SelectCommand.Parameters.AddWithValue("?", If(Cst, ""))

            Try
                Dim Regras As New DataTable
                Adaptador.Fill(Regras)
                If Regras.Rows.Count > 0 Then
                    Return Regras
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
                Return Nothing
            End Try

        End Function

    End Class

End Namespace
