' Looks up carriers by numeric code, name or trade name, forwarding each call to DAO.Transporte.
Namespace BLL
Public Class Transporte
    Dim DAOTransporte As New Global.Pedidos.DAO.Transporte
    ''' <summary>
    ''' The code is an Integer, so the caller must convert text input before calling.
    ''' </summary>
    Public Function ConsultarTransportePorCódigo(código As Integer)
        Return DAOTransporte.ConsultarTransportePorCódigo(código)
    End Function
    Public Function ConsultarTransportePorNome(Nome As String)
        Return DAOTransporte.ConsultarTransportePorNome(Nome)
    End Function
    Public Function ConsultarTransportePorFantasia(Fantasia As String)
        Return DAOTransporte.ConsultarTransportePorFantasia(Fantasia)
    End Function
End Class
End Namespace
