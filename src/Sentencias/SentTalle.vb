Namespace Global.SentTalle
    Public Class Talle
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal NUMTALLE As String, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal NUMTALLE As String, ByVal DESTALLE As String, ByVal PRODUCTO5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMTALLE As String, ByVal DESTALLE As String, ByVal PRODUCTO5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal NUMTALLE As String, ByVal DESTALLE As String, ByVal PRODUCTO5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
