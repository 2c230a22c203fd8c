Namespace Model

    ''' <summary>
    ''' One row of the WPedidos table (web orders), with the same fields as Pedidos.
    ''' </summary>
    Public Class WPedidos
        Inherits Pedidos

    End Class

End Namespace
