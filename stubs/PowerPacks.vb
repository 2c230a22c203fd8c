' Stands in for Microsoft.VisualBasic.PowerPacks (Visual Basic Power Packs, not on Mono): only the
' type PrintForm, which frmProcurarPedido declares (PrintForm1) and never uses.
Namespace Global.Microsoft.VisualBasic.PowerPacks.Printing

    Public Class PrintForm
    End Class

End Namespace
