Namespace Global.sentCotizaciones
    Public Class Cotizaciones
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODMONEDA As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODMONEDA As Long, ByVal NUMMONEDA As String, ByVal Fecha3 As String, ByVal Importe4 As String, ByVal Importe5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal CODMONEDA As Long, ByVal NUMMONEDA As String, ByVal Fecha3 As String, ByVal Importe4 As String, ByVal Importe5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODMONEDA As Object, ByVal NUMMONEDA As String, ByVal Fecha3 As String, ByVal Importe4 As String, ByVal Importe5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
