' Looks up a state either by its abbreviation or by its full name, forwarding the text to
' DAO.Estados; the functions have no As clause, so results come back as Object.
Namespace BLL
Public Class Estados
    Dim DAOEstados As New Global.Pedidos.DAO.Estados
    Public Function ConsultarEstadoPorsigla(SigladoEstado As String)
        Return DAOEstados.ConsultarEstadoPorSigla(SigladoEstado)
    End Function
    Public Function ConsultarEstadoPorDescrição(NomedoEstado As String)
        Return DAOEstados.ConsultarEstadoPorDescrição(NomedoEstado)
    End Function
End Class
End Namespace
