' Holds one SQL Server connection for subclasses to share. Conectar opens a new one from a given
' connection string, or from the PosDBConnectionString setting if none is given. Desconectar
' closes it and reports failures through the Err event.
Imports System.Data.SqlClient
Imports System.Configuration
Public Class Conexiones
    Protected c As New SqlConnection
    Public Event Err(descripcion As String)
    ' función para conectar
    Public Function Conectar(Optional ByVal CadenaConexion = Nothing)
        Dim cadena As String
        If CadenaConexion = Nothing Then
            cadena = ConfigurationManager.ConnectionStrings("PosDBConnectionString").ConnectionString
        Else
            cadena = CadenaConexion
        End If

        ' Conectar returns True or throws, because failures while opening are not caught here;
        ' callers have to wrap the call.
        c = New SqlConnection(cadena)
        c.Open()
        Return True
    End Function
    ' función para desconectar
    Public Function Desconectar()
        Dim resultado As Boolean
        Try
            If c.State = ConnectionState.Open Then
                c.Close()
                resultado = True
            Else

                resultado = False
            End If
        Catch ex As Exception
            RaiseEvent Err(ex.Message)
            Resultado = False
        End Try

        Return resultado

    End Function
End Class
