' Looks up customers by code, name or CNPJ, each forwarding its text argument unchanged to the one
' DAO.clientes instance held by each object.
Namespace BLL
Public Class Clientes
 
    Dim DAOClientes As New Global.Pedidos.DAO.clientes
    ''' <summary>
    ''' Callers must cast the Object result to whatever type the DAO returns.
    ''' </summary>
    Public Function ConsultarClientePorCódigo(CódigoDoCliente As String) As Object
        Return DAOClientes.consultarClientePorCódigo(CódigoDoCliente)
    End Function
    Public Function ConsultarClientePorNome(NomeDoCliente As String) As Object
        Return DAOClientes.consultarClientePorNome(NomeDoCliente)
    End Function
    Public Function ConsultarClientePorCNPJ(cgc As String) As Object
        Return DAOClientes.consultarClientePorCNPJ(cgc)
    End Function
End Class
End Namespace
