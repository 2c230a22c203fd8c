' Fetches volume records for a document number through DAO.Volumes.
Namespace BLL
Public Class Volumes
    Dim DAOVolumes As New Global.Pedidos.DAO.Volumes
    Public Function ConsultarVolumePorDocumento(Documento As String)
        Return DAOVolumes.ConsultarVolumePorDocumento(Documento)
    End Function
End Class
End Namespace
