Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    ''' <summary>
    ''' Reads receivables (títulos) of a customer from the Recebimento table.
    ''' </summary>
    Public Class Recebimento

        Function ConsultarTituloPorNúmero(CódigoDoCliente As Integer, NúmeroDoTítulo As String)

            MySql = "select * from Recebimento where cliente= ? and número= ?"
            Return Consultar(MySql, CódigoDoCliente, NúmeroDoTítulo)

        End Function

        Function ConsultarTituloPorNúmeroOrigem(CódigoDoCliente As Integer, NúmeroOrigem As String)

            MySql = "select * from Recebimento where cliente= ? and númeroorigem= ?"
            Return Consultar(MySql, CódigoDoCliente, NúmeroOrigem)

        End Function

        ''' <summary>
        ''' The customer's open títulos dated within the period, as a List(Of Model.Recebimento).
        ''' </summary>
        Function ConsultarTitulosEmAberto(CódigoDoCliente As Integer, PeríodoInicial As Date, PeríodoFinal As Date)

            MySql = "select * from Recebimento where cliente= ? and aberto <> 0 and data >= ? and data <= ? order by data"
            Return ConsultarLista(MySql, CódigoDoCliente, PeríodoInicial, PeríodoFinal)

        End Function

        ''' <summary>
        ''' Only the first matching row is mapped. Nothing when no row matches; on error a
        ''' message is shown and Nothing is returned as well.
        ''' </summary>
        Private Function Consultar(mysql As String, ParamArray valores() As Object)

            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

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
        ''' One item per row, or Nothing when there are none, never an empty list. On error a
        ''' message is shown and Nothing is returned as well.
        ''' </summary>
        Private Function ConsultarLista(mysql As String, ParamArray valores() As Object)

            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.HasRows Then
                    Dim Lista As New List(Of Model.Recebimento)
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
                If ConexaoGarmevio.State = ConnectionState.Open Then ConexaoGarmevio.Close()
            End Try

        End Function

        ''' <summary>
        ''' NULL text becomes "", a NULL number 0, a NULL data Nothing and a NULL aberto False.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim Titulo As New Model.Recebimento
            If IsDBNull(MyDR("cliente")) Then
                Titulo.Cliente = 0
            Else
                Titulo.Cliente = MyDR("cliente")
            End If

            If IsDBNull(MyDR("número")) Then
                Titulo.Número = ""
            Else
                Titulo.Número = MyDR("número")
            End If

            If IsDBNull(MyDR("númeroorigem")) Then
                Titulo.NúmeroOrigem = ""
            Else
                Titulo.NúmeroOrigem = MyDR("númeroorigem")
            End If

            If IsDBNull(MyDR("data")) Then
                Titulo.Data = Nothing
            Else
                Titulo.Data = MyDR("data")
            End If

            If IsDBNull(MyDR("aberto")) Then
                Titulo.Aberto = False
            Else
                Titulo.Aberto = MyDR("aberto")
            End If

            Return Titulo
        End Function

    End Class

End Namespace
