' Finds one transportadora row by código, empresa or fantasia and returns it as a
' Model.Transporte, or Nothing when no row matches. Each lookup passes its query to Consultar.
' Consultar opens a fresh connection, maps only the first row from the shared reader MyDR through
' AtualizaCampos, rethrows any error and closes the connection in Finally.
Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO

    Public Class Transporte

        Function ConsultarTransportePorCódigo(Código As Integer)

            ' Here the code is joined into the SQL text instead of bound to a ?, so Consultar gets
            ' no values. Because Código is an Integer the text holds only digits, so 15 gives
            ' "where código= 15".
            MySql = "select * from transportadora where código= " & Código
            Return Consultar(MySql)

        End Function

        Function ConsultarTransportePorNome(Nome As String)

            MySql = "select * from transportadora where empresa= ?"
            Return Consultar(MySql, Nome)

        End Function

        Function ConsultarTransportePorFantasia(Fantasia As String)

            MySql = "select * from transportadora where fantasia= ?"
            Return Consultar(MySql, Fantasia)

        End Function

        ''' <summary>
        ''' Parameters are bound by position, not by the "?" name, so values must follow the order
        ''' of the ? marks. A Nothing value is sent as "".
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
                    ' Mapping happens inside Try because the Finally block closes the connection,
                    ' after which MyDR can't be read.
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
        ''' Copies the current row of MyDR into a new Model.Transporte, so it must only run while
        ''' Consultar's reader is on a row. código is copied without a null check, every text column
        ''' that is null becomes "", and a null atividade becomes 0.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim Transporte As New Model.Transporte
            Transporte.Código = MyDR("código")

            If IsDBNull(MyDR.Item("empresa")) Then
                Transporte.Empresa = ""
            Else
                Transporte.Empresa = MyDR.Item("empresa")
            End If

            If IsDBNull(MyDR.Item("fantasia")) Then
                Transporte.Fantasia = ""
            Else
                Transporte.Fantasia = MyDR.Item("fantasia")
            End If

            ' The check uses "Endereço" and the read uses "endereço"; both reach the same column
            ' because the data reader's name lookup falls back to a case-insensitive match.
            If IsDBNull(MyDR.Item("Endereço")) Then
                Transporte.Endereço = ""
            Else
                Transporte.Endereço = MyDR.Item("endereço")
            End If

            If IsDBNull(MyDR.Item("cidade")) Then
                Transporte.Cidade = ""
            Else
                Transporte.Cidade = MyDR.Item("cidade")
            End If


            If IsDBNull(MyDR.Item("bairro")) Then
                Transporte.Bairro = ""
            Else
                Transporte.Bairro = MyDR.Item("bairro")
            End If

            If IsDBNull(MyDR.Item("estado")) Then
                Transporte.Estado = ""
            Else
                Transporte.Estado = MyDR.Item("estado")
            End If

            If IsDBNull(MyDR.Item("cep")) Then
                Transporte.Cep = ""
            Else
                Transporte.Cep = MyDR.Item("cep")
            End If

            If IsDBNull(MyDR.Item("cgc")) Then
                Transporte.Cgc = ""
            Else
                Transporte.Cgc = MyDR.Item("cgc")
            End If

            If IsDBNull(MyDR.Item("inscrição")) Then
                Transporte.Inscrição = ""
            Else
                Transporte.Inscrição = MyDR.Item("inscrição")
            End If

            If IsDBNull(MyDR.Item("fone1")) Then
                Transporte.Fone1 = ""
            Else
                Transporte.Fone1 = MyDR.Item("fone1")
            End If

            If IsDBNull(MyDR.Item("ramal1")) Then
                Transporte.Ramal1 = ""
            Else
                Transporte.Ramal1 = MyDR.Item("ramal1")
            End If

            If IsDBNull(MyDR.Item("fone2")) Then
                Transporte.Fone2 = ""
            Else
                Transporte.Fone2 = MyDR.Item("fone2")
            End If

            If IsDBNull(MyDR.Item("ramal2")) Then
                Transporte.Ramal2 = ""
            Else
                Transporte.Ramal2 = MyDR.Item("ramal2")
            End If

            If IsDBNull(MyDR.Item("fax")) Then
                Transporte.Fax = ""
            Else
                Transporte.Fax = MyDR.Item("fax")
            End If

            If IsDBNull(MyDR.Item("contato")) Then
                Transporte.Contato = ""
            Else
                Transporte.Contato = MyDR.Item("contato")
            End If

            If IsDBNull(MyDR.Item("e-mail")) Then
                Transporte.Email = ""
            Else
                ' The hyphen in "e-mail" needs no quoting here, since the name is only a reader
                ' lookup key and never goes into SQL.
                Transporte.Email = MyDR.Item("e-mail")
            End If

            If IsDBNull(MyDR.Item("internet")) Then
                ' The internet column feeds the Site property.
                Transporte.Site = ""
            Else
                Transporte.Site = MyDR.Item("internet")
            End If

            If IsDBNull(MyDR.Item("situação")) Then
                Transporte.Situação = ""
            Else
                Transporte.Situação = MyDR.Item("situação")
            End If

            If IsDBNull(MyDR.Item("atividade")) Then
                Transporte.Atividade = 0
            Else
                Transporte.Atividade = MyDR.Item("atividade")
            End If

            Return Transporte
        End Function

    End Class

End Namespace
