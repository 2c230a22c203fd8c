Namespace Model

    ''' <summary>
    ''' One state's tax settings from the estados table.
    ''' </summary>
    Public Class Estados

        Public Property Sigla As String
        Public Property Estado As String
        ''' <summary>
        ''' The rates and the margin are Decimal, so sums of them avoid binary floating-point
        ''' rounding.
        ''' </summary>
        Public Property AliqInterna As Decimal
        ''' <summary>
        ''' The one Date field; Sigla and Estado are text.
        ''' </summary>
        Public Property atualização As Date
        Public Property Icms As Decimal
        Public Property SitTributária As String
        Public Property FCP As Decimal
        Public Property Transporte As Decimal
        Public Property IEST As String
        Public Property Margem As Decimal

    End Class

End Namespace
