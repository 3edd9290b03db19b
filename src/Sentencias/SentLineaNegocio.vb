Namespace Global.SentLineaNegocio
    Public Class LineaNegocio
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODLINEA As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODLINEA As Long, ByVal NUMLINEA As String, ByVal DESLINEA As String, ByVal PRODUCTO2 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMLINEA As String, ByVal DESLINEA As String, ByVal p3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODLINEA As Long, ByVal NUMLINEA As String, ByVal DESLINEA As String, ByVal p4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
