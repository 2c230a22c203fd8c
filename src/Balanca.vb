Public Class Balanca

    Public Shared Function ListaBytesParaString(ByVal lista As Byte()) As String
        'Inicializa classe de array de caracteres, ele armazena os bytes convertidos.
        Dim ArrayCaracteres(lista.Length - 1) As Char

        'Faz o laço pelo tamanho do parâmetro.
        For i As Integer = 0 To lista.Length - 1

            ArrayCaracteres(i) = Convert.ToChar(lista(i))

        Next

        'retorna o Array convertido em string.
        Return New String(ArrayCaracteres)

    End Function

    <System.Runtime.InteropServices.DllImport("P05.dll")> _
    Public Shared Function AbrePorta(ByVal Porta As Integer, ByVal BaudRate As Integer, ByVal DataBits As Integer, ByVal Paridade As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("P05.dll")> _
    Public Shared Function FechaPorta() As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("P05.dll")> _
    Public Shared Function PegaPeso(ByVal OpcaoEscrita As Integer, ByVal DadosPeso() As Byte, ByVal Local As String) As Integer
    End Function

End Class
