' Looks up one estados row by sigla or by estado name and returns it as a Model.Estados, or
' Nothing when no row matches. Each public lookup builds a query with one placeholder and passes
' it to Consultar. Consultar opens a fresh connection, maps only the first row through
' AtualizaCampos using the shared reader MyDR, rethrows any error and closes the connection in its
' Finally block.
Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    Public Class Estados

        Function ConsultarEstadoPorSigla(SiglaDoEStado As String)

            MySql = "select * from estados where sigla= ?"
            Return Consultar(MySql, SiglaDoEStado)

        End Function

        Function ConsultarEstadoPorDescrição(DescriçãoDoEstado As String)

            MySql = "select * from estados where estado= ?"
            Return Consultar(MySql, DescriçãoDoEstado)

        End Function

        ''' <summary>
        ''' Values in valores must come in the same order as the ? marks in mysql, because OleDb
        ''' binds parameters by position and ignores the "?" name. A Nothing value is sent as an
        ''' empty string, so it matches rows holding "" rather than database nulls.
        ''' </summary>
        Private Function Consultar(mysql As String, ParamArray valores() As Object)

            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, Conexao)
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.Read Then
                    ' The row is mapped here, inside Try, because the Finally block closes the
                    ' connection, and MyDR can no longer be read after that.
                    Return AtualizaCampos()
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Throw ex
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()

            End Try

        End Function

        ''' <summary>
        ''' Reads the current row of MyDR, so it is only valid while Consultar's reader sits on a
        ''' row. Null numeric columns become 0, a null sittributária becomes a single space, a null
        ''' IEST becomes "", and a null atualização becomes Nothing; sigla and estado are copied
        ''' without a null check.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim Estados As New Model.Estados
            Estados.Sigla = MyDR.Item("sigla")
            Estados.Estado = MyDR.Item("estado")

            If IsDBNull(MyDR.Item("aliqinterna")) Then
                Estados.AliqInterna = 0
            Else
                Estados.AliqInterna = MyDR.Item("aliqinterna")
            End If

            If IsDBNull(MyDR.Item("atualização")) Then
                Estados.atualização = Nothing
            Else
                Estados.atualização = MyDR.Item("atualização")
            End If

            If IsDBNull(MyDR.Item("icms")) Then
                Estados.Icms = 0
            Else
                Estados.Icms = MyDR.Item("icms")
            End If

            If IsDBNull(MyDR.Item("sittributária")) Then
                Estados.SitTributária = " "
            Else
                Estados.SitTributária = MyDR.Item("sittributária")
            End If

            If IsDBNull(MyDR.Item("FCP")) Then
                Estados.FCP = 0
            Else
                Estados.FCP = MyDR.Item("FCP")
            End If

            If IsDBNull(MyDR.Item("transporte")) Then
                Estados.Transporte = 0
            Else
                Estados.Transporte = MyDR.Item("transporte")
            End If

            If IsDBNull(MyDR.Item("IEST")) Then
                Estados.IEST = ""
            Else
                Estados.IEST = MyDR.Item("IEST")
            End If

            If IsDBNull(MyDR.Item("Margem")) Then
                Estados.Margem = 0
            Else
                Estados.Margem = MyDR.Item("Margem")
            End If


            Return Estados
        End Function

    End Class

End Namespace
