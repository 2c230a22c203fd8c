Namespace BLL
Public Class Região
    Dim DAORegião As New Global.Pedidos.DAO.Região
    Public Function ConsultarRegiãoPorCódigo(CódigoDaRegião As Double) As Object
        Return DAORegião.consultarRegiãoPorCódigo(CódigoDaRegião)
    End Function

    ''' <summary>
    ''' The code lookup takes a Double and the description lookup a text; both return Object for
    ''' callers to cast.
    ''' </summary>
    Public Function ConsultarRegiãoPorDescrição(DescriçãoDaRegião As String) As Object
        Return DAORegião.consultarRegiãoPorDescricao(DescriçãoDaRegião)
    End Function
End Class
End Namespace
