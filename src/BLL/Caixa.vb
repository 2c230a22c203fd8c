' Forwards cash-register lookups to a DAO.Caixa instance created with each BLL.Caixa object, and
' returns the DAO result unchanged as Object.
Namespace BLL
Public Class Caixa
    Dim DAOCaixa As New Global.Pedidos.DAO.Caixa
    Public Function ConsultarcaixaPorData(data As String)
        Return DAOCaixa.ConsultarCaixaPorData(data)
    End Function
    Public Function ConsultarcaixaPorDocumento(Documento As String)
        Return DAOCaixa.ConsultarCaixaPorDocumento(Documento)
    End Function
    ''' <summary>
    ''' Unlike the other lookups here, the lot query takes a Date, so callers must convert text
    ''' first.
    ''' </summary>
    Public Function ConsultarCaixaPorLote(Data As Date)
        Return DAOCaixa.ConsultarCaixaPorLote(Data)
    End Function
    Public Function ConsultarCaixaPorRecebimento(Data As String)
        Return DAOCaixa.ConsultarCaixaPorRecebimento(Data)
    End Function
End Class
End Namespace
