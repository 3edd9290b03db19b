Namespace Global.sentSucursalLimiteProd
    Public Class sentSucursalLimiteProd
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODSUCURSAL As Long, ByVal CODPRODUCTO As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODSUCURSAL As Long, ByVal DESSUCURSAL As String, ByVal CODPRODUCTO As Long, ByVal DESPRODUCTO As String, ByVal Importe5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal CODSUCURSAL As Long, ByVal CODPRODUCTO As Long, ByVal Importe3 As String, ByVal DESSUCURSAL As String, ByVal DESPRODUCTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODSUCURSAL As Long, ByVal DESSUCURSAL As String, ByVal CODPRODUCTO As Long, ByVal DESPRODUCTO As String, ByVal Importe5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
