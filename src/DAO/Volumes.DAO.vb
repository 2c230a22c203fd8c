' Collects every Pedidosvolume row whose número equals a document number into a List(Of
' Model.Volumes). It returns Nothing when there are no rows, and also after an error, once a
' message box has been shown. Consultar opens a fresh connection and loops over the shared reader
' MyDR, calling AtualizaCampos once per row.
Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    Public Class Volumes

        Function ConsultarVolumePorDocumento(Documento As String)

            MySql = "select * from Pedidosvolume where número= ?"
            Return Consultar(MySql, Documento)

        End Function

        Private Function Consultar(mysql As String, ParamArray valores() As Object)

            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, Conexao)
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                ' HasRows is tested before reading, so an empty result gives Nothing rather than
                ' an empty list.
                If MyDR.HasRows Then
                    Dim Volume As New List(Of Model.Volumes)
                    While MyDR.Read
                        Volume.Add(AtualizaCampos())
                    End While
                    Return Volume
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
                Return Nothing
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try

        End Function

        ''' <summary>
        ''' Copies all fourteen columns straight from the current row of MyDR with no DBNull
        ''' substitution, so it must only run while Consultar's reader sits on a row.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim Volume As New Model.Volumes
            Volume.Número = MyDR.Item("Número")
            Volume.volumes = MyDR.Item("volumes")
            Volume.VolumeInicio = MyDR.Item("VolumeInicio")
            Volume.VolumeFim = MyDR.Item("VolumeFim")
            Volume.largura = MyDR.Item("largura")
            Volume.Altura = MyDR.Item("Altura")
            Volume.Profundidade = MyDR.Item("Profundidade")
            Volume.PesoProduto = MyDR.Item("PesoProduto")
            Volume.PesoEmbalagem = MyDR.Item("PesoEmbalagem")
            Volume.PesoTotal = MyDR.Item("PesoTotal")
            Volume.ValorFrete = MyDR.Item("ValorFrete")
            Volume.Status = MyDR.Item("Status")
            Volume.NotaFiscal = MyDR.Item("NotaFiscal")
            Volume.ValorNfe = MyDR.Item("ValorNfe")
            Return Volume
        End Function

    End Class

End Namespace
