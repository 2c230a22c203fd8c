Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    ''' <summary>
    ''' Reads one quote header from the orçamentos table.
    ''' </summary>
    Public Class Orçamentos

        ''' <summary>
        ''' Loads the header of one quote from the orçamentos table by its number.
        ''' ConsultarOrçamentoPorNúmero writes the query to the shared MySql variable and passes the
        ''' number to Consultar. Consultar opens a new connection and binds the number to the ?
        ''' placeholder. If a row exists, AtualizaCampos turns the row under the shared MyDR reader
        ''' into a Model.Orçamentos. The items of the same quote are read separately, by orça_itens,
        ''' under the same number.
        ''' </summary>
        Function ConsultarOrçamentoPorNúmero(Número As Double)

            MySql = "select * from orçamentos where número= ?"
            Return Consultar(MySql, Número)

        End Function

        ''' <summary>
        ''' Only the first matching row is mapped. Nothing when no row matches; on error a
        ''' message is shown and Nothing is returned as well.
        ''' </summary>
        Private Function Consultar(mysql As String, ParamArray valores() As Object)

            ' This uses ConnectionString, the same connection string as orça_itens, so the header
            ' and the items come from one database.
            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                ' Read advances to the first matching row; any other rows are left unread.
                If MyDR.Read Then
                    Return AtualizaCampos()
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
        ''' número is read without a NULL check; NULL text becomes "", NULL numbers 0 and NULL dates
        ''' Nothing.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim Orçamento As New Model.Orçamentos
            Orçamento.Número = MyDR("número")

            If IsDBNull(MyDR("data")) Then
                Orçamento.Data = Nothing
            Else
                Orçamento.Data = MyDR("data")
            End If

            ' cliente defaults to 0 while vendedor defaults to "", so a quote with no customer
            ' reads as customer code 0.
            If IsDBNull(MyDR("cliente")) Then
                Orçamento.Cliente = 0
            Else
                Orçamento.Cliente = MyDR("cliente")
            End If

            If IsDBNull(MyDR("obs")) Then
                Orçamento.Obs = ""
            Else
                Orçamento.Obs = MyDR("obs")
            End If

            If IsDBNull(MyDR("vendedor")) Then
                Orçamento.Vendedor = ""
            Else
                Orçamento.Vendedor = MyDR("vendedor")
            End If

            ' prazo gets the same Nothing default as data, not the 0 used for condições.
            If IsDBNull(MyDR("prazo")) Then
                Orçamento.Prazo = Nothing
            Else
                Orçamento.Prazo = MyDR("prazo")
            End If

            If IsDBNull(MyDR("condições")) Then
                Orçamento.Condições = 0
            Else
                Orçamento.Condições = MyDR("condições")
            End If

            ' anotação1, label14 and label15 default to 0, while anotação2, anotação3 and label22
            ' default to "", so the numbered anotação columns do not share one default.
            If IsDBNull(MyDR("anotação1")) Then
                Orçamento.Anotação1 = 0
            Else
                Orçamento.Anotação1 = MyDR("anotação1")
            End If

            If IsDBNull(MyDR("label14")) Then
                Orçamento.Label14 = 0
            Else
                Orçamento.Label14 = MyDR("label14")
            End If

            If IsDBNull(MyDR("label15")) Then
                Orçamento.Label15 = 0
            Else
                Orçamento.Label15 = MyDR("label15")
            End If

            If IsDBNull(MyDR("label22")) Then
                Orçamento.Label22 = ""
            Else
                Orçamento.Label22 = MyDR("label22")
            End If

            If IsDBNull(MyDR("anotação2")) Then
                Orçamento.Anotação2 = ""
            Else
                Orçamento.Anotação2 = MyDR("anotação2")
            End If

            If IsDBNull(MyDR("anotação3")) Then
                Orçamento.Anotação3 = ""
            Else
                Orçamento.Anotação3 = MyDR("anotação3")
            End If

            ' The model is returned while MyDR is still on the row; Consultar's Finally closes the
            ' connection afterwards.
            Return Orçamento
        End Function

    End Class

End Namespace
