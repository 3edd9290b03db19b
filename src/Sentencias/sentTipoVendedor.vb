Namespace Global.sentTipoVendedor
    Public Class SentTipoVendedor
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODTIPOVENDEDOR As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODTIPOVENDEDOR As Long, ByVal NUMTIPOVENDEDOR As String, ByVal DESTIPOVENDEDOR As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMTIPOVENDEDOR As String, ByVal DESTIPOVENDEDOR As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODTIPOVENDEDOR As Long, ByVal NUMTIPOVENDEDOR As String, ByVal DESTIPOVENDEDOR As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
