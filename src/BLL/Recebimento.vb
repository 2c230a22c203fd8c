' Looks up receivable titles for one customer by title number or origin number, or lists all open
' titles within a date period, each forwarded to DAO.Recebimento.
Namespace BLL
Public Class Recebimento
    Dim DAORecebimento As New Global.Pedidos.DAO.Recebimento
    ''' <summary>
    ''' The customer code is an Integer here, although other BLL classes take customer codes as
    ''' text.
    ''' </summary>
    Public Function ConsultarTítuloPorNúmero(CódigoDoCliente As Integer, NúmeroDoTítulo As String)
        Return DAORecebimento.ConsultarTituloPorNúmero(CódigoDoCliente, NúmeroDoTítulo)
    End Function
    Public Function ConsultarTítuloPorNúmeroOrigem(CódigoDoCliente As Integer, NúmeroOrigem As String)
        Return DAORecebimento.ConsultarTituloPorNúmeroOrigem(CódigoDoCliente, NúmeroOrigem)
    End Function
    Public Function ConsultarTitulosEmAberto(CódigoDoCliente As Integer, PeríodoInicial As Date, PeríodoFinal As Date)
        Return DAORecebimento.ConsultarTitulosEmAberto(CódigoDoCliente, PeríodoInicial, PeríodoFinal)
    End Function
End Class
End Namespace
