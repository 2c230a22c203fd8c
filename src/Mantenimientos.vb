' Runs database reads and writes against PosDB on top of Conexiones. VerPedido and VerCliente run
' parameterized lookups by order id, each on a connection of its own. Consultar, Insertar,
' Actualizar and Eliminar run caller-supplied SQL text on the inherited connection, opened by
' Conectar and closed by Desconectar. Every method closes its connection in Finally and reports
' exceptions through this class's Err event instead of throwing them.
Imports System.Data.SqlClient
Imports System.Configuration
Public Class Mantenimientos
    Inherits Conexiones
    Private comm As New SqlConnection
    Private varconexion As New SqlConnection
    ''' <summary>
    ''' Declared again here, so handlers on this class receive the query errors; errors inside
    ''' Desconectar still go to the Conexiones event.
    ''' </summary>
    Public Event Err(descripcion As String)
    ' Filtro 
    Public Function VerPedido(NuPedido As String) As DataTable
        Try
            Dim strsql As String = "SELECT Codigo,PedDesProd,PedCantidad,PedPrecio,PedNeto  FROM [PosDB].[dbo].[PedidoenEsperaDet] where PedidoId = @PedidoId order by PedDesProd"

            Dim cadena As String
            cadena = ConfigurationManager.ConnectionStrings("PosDBConnectionString").ConnectionString

            comm = New SqlConnection(cadena)
            comm.Open()
            Dim cmdPedido As SqlCommand = New SqlCommand(strsql, comm)
            cmdPedido.CommandType = CommandType.Text
            cmdPedido.Parameters.AddWithValue("@PedidoId", NuPedido)
            Dim readerDet As SqlDataReader = cmdPedido.ExecuteReader
            Dim dt As New DataTable
            ' Load reads the reader to the end, so the table stays usable after the connection is
            ' closed in Finally.
            dt.Load(readerDet)
            Return dt
        Catch ex As Exception
            RaiseEvent Err(ex.Message)
            ' Callers get Nothing on failure, whereas Consultar returns an empty table.
            Return Nothing
        Finally
            comm.Close()
            ' Desconectar also closes the inherited connection if another method left it open.
            Desconectar()
        End Try
    End Function

    Public Function VerCliente(NuPedido As String) As String
        Dim nomcliente As String = ""
        Dim fecentrega As String = ""
        Dim cadena As String
        cadena = ConfigurationManager.ConnectionStrings("PosDBConnectionString").ConnectionString
        Try
            varconexion = New SqlConnection(cadena)
            varconexion.Open()
            Dim da As New SqlDataAdapter("SELECT PedClienteNam, PedFecEntrega FROM [PosDB].[dbo].[PedidoenEspera] where PedidoId = @PedidoId", varconexion)
            da.SelectCommand.Parameters.AddWithValue("@PedidoId", NuPedido)
            Dim dt As New DataTable
            da.Fill(dt)
            ' With no matching order, or on an error, the returned name stays an empty string.
            If dt.Rows.Count > 0 Then
                nomcliente = Trim(dt.Rows(0)("PedClienteNam").ToString)
                fecentrega = Trim(dt.Rows(0)("PedFecEntrega").ToString)
            End If
        Catch ex As Exception
            RaiseEvent Err(ex.Message)

        Finally
            varconexion.Close()
            Desconectar()
        End Try

        Return nomcliente
    End Function
    ' Funcion para consultar
    Public Function Consultar(ByVal consulta As String) As DataTable
        Dim dt As New DataTable
        Try

            ' conectar
            If Conectar() Then
                Dim dta As New SqlCommand(consulta, c)
                Dim data As New SqlDataAdapter(dta)
                data.Fill(dt)
            End If

        Catch ex As Exception
            RaiseEvent Err(ex.Message)

        Finally
            Desconectar()
        End Try

        Return dt
    End Function
    ' Función para insertar
    Public Function Insertar(ByVal consulta As String) As Boolean
        Dim resultado As Boolean
        Try
            If Conectar() Then
                Dim cmdInsertar As New SqlCommand(consulta, c)
                cmdInsertar.ExecuteNonQuery()
                ' True means ExecuteNonQuery finished, even if it affected zero rows.
                resultado = True
            Else
                resultado = False
            End If

        Catch ex As Exception
            RaiseEvent Err(ex.Message)
            resultado = False

        Finally
            Desconectar()
        End Try

        Return resultado
    End Function
    ' Función para actualizar
    Public Function Actualizar(ByVal consulta As String) As Boolean
        Dim resultado As Boolean
        Try
            If Conectar() Then
                Dim cmdActualizar As New SqlCommand(consulta, c)
                ' Same flow as Insertar; success does not depend on how many rows changed.
                cmdActualizar.ExecuteNonQuery()
                resultado = True
            Else
                resultado = False
            End If

        Catch ex As Exception
            RaiseEvent Err(ex.Message)
            resultado = False

        Finally
            Desconectar()
        End Try

        Return resultado
    End Function
    ' Función para eliminar
    Public Function Eliminar(ByVal consulta As String) As Boolean
        Dim resultado As Boolean
        Try
            If Conectar() Then
                Dim cmdEliminar As New SqlCommand(consulta, c)
                ' Same flow as Insertar; any failure from Conectar or from the command yields
                ' False.
                cmdEliminar.ExecuteNonQuery()
                resultado = True
            Else
                resultado = False
            End If

        Catch ex As Exception
            RaiseEvent Err(ex.Message)
            resultado = False

        Finally
            Desconectar()
        End Try

        Return resultado
    End Function
End Class
