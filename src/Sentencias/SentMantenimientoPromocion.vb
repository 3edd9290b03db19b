Namespace Global.SentMantenimientoPromocion
    Public Class sentMantenimientoPromocion
        Public Function CargarPrecio(ByVal CODPRODUCTO As Long, ByVal CANDECIMALESIMPORTE As String, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsGeneracion(ByVal Fecha1 As String, ByVal Fecha2 As String, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODPRODUCTO As Object, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODPRODUCTO As Long, ByVal p2 As Long, ByVal Fecha3 As String, ByVal Fecha4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function EliminarTodo(ByVal CODPRODUCTO As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ExisteDetallePrecio(ByVal CODPRODUCTO As Long, ByVal CODSUCURSAL As Long, ByVal EmpCodigo As Long, ByVal Fecha4 As String, ByVal Fecha5 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal CODPRODUCTO As Long, ByVal CODSUCURSAL As Long, ByVal Fecha3 As String, ByVal Fecha4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODPRODUCTO As Long, ByVal p2 As Long, ByVal Fecha3 As String, ByVal Fecha4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
