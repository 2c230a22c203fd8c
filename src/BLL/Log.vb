' Reads log entries by user, and inserts entries by passing caller-built SQL text unchanged to
' DAO.Log.InserirRegistro.
Namespace BLL
Public Class Log
    Dim DAOLog As New Global.Pedidos.DAO.Log
    Public Function ConsultarLogPorUsuario(usuario As String)
        Return DAOLog.ConsultarLogPorUsuario(usuario)
    End Function
    Public Function InserirLog(SQL As String)
        Return DAOLog.InserirRegistro(SQL)
    End Function
End Class
End Namespace
