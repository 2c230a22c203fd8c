Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO
''' <summary>
''' Looks up delivery addresses. Every null column is mapped to "".
''' </summary>
Public Class Endereços
    ''' <summary>
    ''' Finds one delivery address for a customer in the Enderecos table. consultarEndereçoPorCódigo
    ''' passes the customer code and a starting codigo to Consultar. Consultar binds them in order
    ''' to the two ? placeholders, runs the query on a new connection and maps the first row through
    ''' AtualizaCampos via the shared MyDR reader. Nothing is returned when no address qualifies or
    ''' when an error occurs.
    ''' </summary>
    Function consultarEndereçoPorCódigo(ByVal códigodoCliente As String, ByVal código As String) As Object
        ' Matches every address of the customer whose codigo is at least the given value. Only the
        ' first row, the lowest such codigo, is mapped.
        MySql = "select * from Enderecos where codcli= ? and codigo>= ? order by codigo"
        ' Arguments must stay in placeholder order: codcli first, then codigo.
        Return Consultar(MySql, códigodoCliente, código)
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As Object)

        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, ConexaoGarmevio)
        For Each valor As Object In valores
            ' A Nothing argument is bound as "", so a Nothing customer code matches only rows
            ' whose codcli is empty text.
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' For example, with addresses 1, 3 and 5 on file for the customer, asking for 2
            ' returns address 3, and asking for 6 returns Nothing.
            If MyDR.Read() Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' This runs after the Return inside Try too, closing the connection once the row has
            ' been mapped.
            If ConexaoGarmevio.State = ConnectionState.Open Then
                ConexaoGarmevio.Close()
            End If
        End Try

    End Function
    Private Function AtualizaCampos()

        ' Cliente here holds a Model.Endereços, one address row.
        Dim Cliente As Model.Endereços = New Model.Endereços


        If IsDBNull(MyDR("bairro")) Then
            Cliente.Bairro = ""
        Else
            Cliente.Bairro = MyDR("bairro")
        End If
        If IsDBNull(MyDR("cep")) Then
            Cliente.CEP = ""
        Else
            Cliente.CEP = MyDR("cep")
        End If
        If IsDBNull(MyDR("cidade")) Then
            Cliente.Cidade = ""
        Else
            Cliente.Cidade = MyDR("cidade")
        End If

        If IsDBNull(MyDR("codcli")) Then
            Cliente.CodCli = ""
        Else
            Cliente.CodCli = MyDR("codcli")
        End If
        If IsDBNull(MyDR("codigo")) Then
            Cliente.Codigo = ""
        Else
            Cliente.Codigo = MyDR("codigo")
        End If
        If IsDBNull(MyDR("codmunicípio")) Then
            Cliente.CodMunicípio = ""
        Else
            Cliente.CodMunicípio = MyDR("codmunicípio")
        End If
        If IsDBNull(MyDR("complemento")) Then
            Cliente.Complemento = ""
        Else
            Cliente.Complemento = MyDR("complemento")
        End If
        If IsDBNull(MyDR("descricao")) Then
            Cliente.Descricao = ""
        Else
            Cliente.Descricao = MyDR("descricao")
        End If
        If IsDBNull(MyDR("estado")) Then
            Cliente.Estado = ""
        Else
            Cliente.Estado = MyDR("estado")
        End If
        If IsDBNull(MyDR("numero")) Then
            Cliente.Numero = ""
        Else
            Cliente.Numero = MyDR("numero")
        End If
        If IsDBNull(MyDR("rua")) Then
            Cliente.Rua = ""
        Else
            Cliente.Rua = MyDR("rua")
        End If

        ' The model is returned while MyDR is still on the row; Consultar's Finally then closes
        ' the connection.
        Return Cliente
    End Function
End Class

End Namespace
