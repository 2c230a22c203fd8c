Namespace Model

    ''' <summary>
    ''' One product of the produtos table.
    ''' </summary>
    Public Class Produtos

        ''' <summary>
        ''' The code and description are what FrmImportarCSV copies into the main screen's entry
        ''' fields.
        ''' </summary>
        Public Property estoque_codigo As String
        Public Property estoque_referência As String
        Public Property estoque_descrição As String
        Public Property estoque_marca As String
        Public Property estoque_linha As String
        Public Property estoque_setor As String
        Public Property estoque_unidade As String
        Public Property composição As String
        ''' <summary>
        ''' The stock on hand is Estoque_Anterior + entradas - Saídas, as ProdutosRápido computes
        ''' it; e.g. 10 + 5 - 3 gives 12.
        ''' </summary>
        Public Property Estoque_Anterior As Decimal
        Public Property entradas As Decimal
        Public Property Saídas As Decimal

    End Class

End Namespace
