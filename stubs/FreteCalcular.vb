' Stands in for Frete_Calcular (a private library that asks the carriers' services for freight
' quotes): only the members FrmSelecionaFrete reads. The quotes come from the saved order's own
' header row (pedidos, lançamento 0: weight PesoBruto, number of volumes, value of the goods),
' priced per service by the table in CalcularFretePedido: a fixed part, a rate per kg, a rate per
' volume and a share of the goods' value; the delivery time (prazo) is in days.
Imports System.Data.OleDb

Namespace Global.Frete_Calcular

    Public Class Frete
        ''' <summary>The quotes of the carriers serving the order's destination; Nothing when the order is not found.</summary>
        Public Property Municípios As Municípios
        ' The Correios quotes of the "CepCerto" mode.
        Public Property valorSedex As Decimal
        Public Property prazoSedex As Integer
        Public Property valorPac As Decimal
        Public Property prazoPac As Integer

        ''' <summary>
        ''' Quotes the order Pedido. Modo is "CepCerto", "Manual" or "Pedido"; only "CepCerto" also
        ''' fills the Correios quotes. The order is read from the company database the program has
        ''' open (ConnectionString), which is the database of Empresa.
        ''' </summary>
        Public Sub CalcularFretePedido(Empresa As String, Pedido As Double, Modo As String)
            Using conexao As New OleDbConnection(Global.Pedidos.ModuloPedidos.ConnectionString)
                Dim comando As New OleDbCommand("SELECT valor, volume, PesoBruto FROM pedidos WHERE número = ? AND lançamento = 0", conexao)
                comando.Parameters.AddWithValue("?", Pedido)
                conexao.Open()
                Using leitor As OleDbDataReader = comando.ExecuteReader()
                    If Not leitor.Read() Then Exit Sub
                    Dim peso As Decimal = If(IsDBNull(leitor("PesoBruto")), 0, CDec(leitor("PesoBruto")))
                    Dim volumes As Integer = Val(leitor("volume") & "")
                    Dim valor As Decimal = If(IsDBNull(leitor("valor")), 0, CDec(leitor("valor")))

                    Municípios = New Municípios With {.Peso = peso, .Volumes = volumes,
                        .Latam = "Latam", .VFreteLatam = Preço(peso, volumes, valor, 30D, 6.5D, 0D, 0.005D), .Latam_Prazo = 1,
                        .Rodomax = "Rodomax", .VFreteRodomax = Preço(peso, volumes, valor, 25D, 1.2D, 4D, 0.003D), .Rodomax_Prazo = 5,
                        .Sedex = "Sedex", .VFreteSedex = Preço(peso, volumes, valor, 18D, 4D, 2D, 0D), .Sedex_Prazo = 2,
                        .TNT = "TNT", .VFreteTNT = Preço(peso, volumes, valor, 22D, 2.1D, 3D, 0.004D), .TNT_Prazo = 3}
                    If Modo = "CepCerto" Then
                        valorSedex = Municípios.VFreteSedex
                        prazoSedex = Municípios.Sedex_Prazo
                        valorPac = Preço(peso, volumes, valor, 12D, 2D, 2D, 0D)
                        prazoPac = 8
                    End If
                End Using
            End Using
        End Sub

        Private Shared Function Preço(peso As Decimal, volumes As Integer, valor As Decimal, fixo As Decimal, porKg As Decimal, porVolume As Decimal, sobreValor As Decimal) As Decimal
            ' Always with two decimal places (0.00D keeps its scale), as a price is shown.
            Return Math.Round(fixo + porKg * peso + porVolume * volumes + sobreValor * valor + 0.00D, 2)
        End Function
    End Class

    ''' <summary>
    ''' The destination as the carriers serve it: a carrier's field is Nothing when it does not serve
    ''' it; its freight (VFrete...) and its time in days (..._Prazo); the order's weight and volumes.
    ''' </summary>
    Public Class Municípios
        Public Property Latam As String
        Public Property VFreteLatam As Decimal
        Public Property Latam_Prazo As Integer
        Public Property Rodomax As String
        Public Property VFreteRodomax As Decimal
        Public Property Rodomax_Prazo As Integer
        Public Property Sedex As String
        Public Property VFreteSedex As Decimal
        Public Property Sedex_Prazo As Integer
        Public Property TNT As String
        Public Property VFreteTNT As Decimal
        Public Property TNT_Prazo As Integer
        Public Property Peso As Decimal
        Public Property Volumes As Integer
    End Class

End Namespace
