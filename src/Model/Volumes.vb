Namespace Model

    ''' <summary>
    ''' One package row of an order, from the Pedidosvolume table.
    ''' </summary>
    Public Class Volumes

        ''' <summary>
        ''' Double, like Pedidos.número.
        ''' </summary>
        Public Property Número As Double
        Public Property volumes As Integer
        ''' <summary>
        ''' VolumeInicio and VolumeFim hold a numbered range of packages, as Integers.
        ''' </summary>
        Public Property VolumeInicio As Integer
        Public Property VolumeFim As Integer
        Public Property largura As Decimal
        Public Property Altura As Decimal
        Public Property Profundidade As Decimal
        Public Property PesoProduto As Decimal
        Public Property PesoEmbalagem As Decimal
        ''' <summary>
        ''' Stored beside PesoProduto and PesoEmbalagem; nothing in this class computes it from
        ''' them.
        ''' </summary>
        Public Property PesoTotal As Decimal
        Public Property ValorFrete As Decimal
        Public Property Status As String
        Public Property NotaFiscal As String
        Public Property ValorNfe As Decimal

    End Class

End Namespace
