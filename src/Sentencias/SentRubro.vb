Namespace Global.SentRubro
    Public Class Rubro
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODRUBRO As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODRUBRO As Long, ByVal NUMRUBRO As String, ByVal DESRUBRO As String, ByVal PRODUCTO3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMRUBRO As String, ByVal DESRUBRO As String, ByVal PRODUCTO3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODRUBRO As Long, ByVal NUMRUBRO As String, ByVal DESRUBRO As String, ByVal PRODUCTO3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
