' Reads order statuses by code or description, and inserts or updates a code-status pair, all
' through one DAO.StatusPedido instance.
Namespace BLL
Public Class StatusPedido
    Dim DAOStatusDoPedido As New Global.Pedidos.DAO.StatusPedido

    Public Function ConsultarStatusPorCodigo(codigo As String)
        Return DAOStatusDoPedido.consultarStatusPorCodigo(codigo)
    End Function
    Public Function ConsultarStatusPorDescricao(descrição As String)
        Return DAOStatusDoPedido.consultarStatusPorDescrição(descrição)
    End Function
    ''' <summary>
    ''' Insert and update pass the DAO's Boolean straight back, while the lookups above return
    ''' untyped Object.
    ''' </summary>
    Public Function InserirStatus(codigo As String, status As String) As Boolean
        Return DAOStatusDoPedido.InserirStatus(codigo, status)
    End Function
    Public Function AtualizarStatus(codigo As String, status As String) As Boolean
        Return DAOStatusDoPedido.AtualizarStatus(codigo, status)
    End Function
End Class
End Namespace
