Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    ''' <summary>
    ''' Reads rows of the Caixa table. Each lookup returns a List(Of Model.Caixa), or Nothing when no
    ''' row matches.
    ''' </summary>
    Public Class Caixa

        ''' <summary>
        ''' Looks up cash records in the Caixa table by data, documento, lote or recebimento. Each
        ''' public lookup writes its SQL into the shared MySql variable and passes one argument to
        ''' ConsultarLista. ConsultarLista binds that argument to the ? placeholder, opens a new
        ''' connection and reads every matching row. ConsultarLista and AtualizaCampos share the
        ''' MyDR reader, so AtualizaCampos maps only the row that the read loop has just moved to.
        ''' </summary>
        Function ConsultarCaixaPorData(Data As String)

            MySql = "select * from Caixa where data= ?"
            Return ConsultarLista(MySql, Data)

        End Function

        Function ConsultarCaixaPorDocumento(Documento As String)

            MySql = "select * from Caixa where documento= ?"
            Return ConsultarLista(MySql, Documento)

        End Function

        ''' <summary>
        ''' Lote is typed Date, so AddWithValue sends it as a date parameter, while the other
        ''' lookups send their argument as text.
        ''' </summary>
        Function ConsultarCaixaPorLote(Lote As Date)

            MySql = "select * from Caixa where lote= ?"
            Return ConsultarLista(MySql, Lote)

        End Function

        Function ConsultarCaixaPorRecebimento(Recebimento As String)

            MySql = "select * from Caixa where recebimento= ?"
            Return ConsultarLista(MySql, Recebimento)

        End Function

        ''' <summary>
        ''' One item per row, or Nothing when there are none, never an empty list. On error a
        ''' message is shown and Nothing is returned as well.
        ''' </summary>
        Private Function ConsultarLista(mysql As String, ParamArray valores() As Object)

            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
            For Each valor As Object In valores
                ' A Nothing argument is bound as "", so the parameter is never null; for example,
                ' ConsultarCaixaPorDocumento(Nothing) matches rows whose documento is empty text,
                ' not rows where it is NULL.
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.HasRows Then
                    Dim Lista As New List(Of Model.Caixa)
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
                ' This runs after every Return as well, so the list is complete before the Try
                ' block exits, and the connection is closed once the rows are read.
                If ConexaoGarmevio.State = ConnectionState.Open Then ConexaoGarmevio.Close()
            End Try

        End Function

        ''' <summary>
        ''' NULL text becomes "" and NULL dates Nothing.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim Caixa As New Model.Caixa
            ' Of the four fields, only documento gets "" for NULL; data, lote and recebimento are
            ' left as Nothing.
            If IsDBNull(MyDR("data")) Then
                Caixa.Data = Nothing
            Else
                Caixa.Data = MyDR("data")
            End If

            If IsDBNull(MyDR("documento")) Then
                Caixa.Documento = ""
            Else
                Caixa.Documento = MyDR("documento")
            End If

            If IsDBNull(MyDR("lote")) Then
                Caixa.Lote = Nothing
            Else
                Caixa.Lote = MyDR("lote")
            End If

            If IsDBNull(MyDR("recebimento")) Then
                Caixa.Recebimento = Nothing
            Else
                Caixa.Recebimento = MyDR("recebimento")
            End If

            Return Caixa
        End Function

    End Class

End Namespace
