Namespace Global.sentTipoCliente
    Public Class TipoCliente
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODTIPOCLIENTE As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODTIPOCLIENTE As Long, ByVal NUMTIPOCLIENTE As String, ByVal DESTIPOCLIENTE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMTIPOCLIENTE As String, ByVal DESTIPOCLIENTE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODTIPOCLIENTE As Long, ByVal NUMTIPOCLIENTE As String, ByVal DESTIPOCLIENTE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
