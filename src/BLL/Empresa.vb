Namespace BLL
Public Class Empresa
    Dim DAOEmpresa As New Global.Pedidos.DAO.Empresa
    ''' <summary>
    ''' Declared As Object, so callers must cast the result to the data layer's type.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(CodigoDaEmpresa As String) As Object
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)
    End Function
    ''' <summary>
    ''' Retorna Objeto de Empresa pela descrição (rs) da empresa
    ''' </summary>
    ''' <param name="fantasia">Nome da EMpresa</param>
    ''' <returns>retorna dados da empresa</returns>
    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        ' No return type is declared, so this also returns Object.
        Return DAOEmpresa.ConsultarEmpresaPorFantasia(fantasia)
    End Function
    Public Function ConsultarListaDeEmpresas() As Object
        MySql = "select * from Empresa where ativo is NULL or ativo ='S' "
        Return DAOEmpresa.ConsultarListaDeEmpresas
    End Function
End Class
End Namespace
