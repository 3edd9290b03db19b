Namespace Global.sentMantenimientoPrecio
    Public Class sentMantenimientoPrecio
        Public Function CargarPrecio(ByVal CODPRODUCTO As Long, ByVal CANDECIMALESIMPORTE As String, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarPrecioTelefonia(ByVal CODPRODUCTO As Long, ByVal CANDECIMALESIMPORTE As String, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigoTelefonia(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODPRODUCTO As Object, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODPRODUCTO As Long, ByVal p2 As Long, ByVal p3 As Long, ByVal p4 As Long, ByVal p5 As Long, ByVal Importe6 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function EliminarTelefonia(ByVal CODPRODUCTO As Long, ByVal p2 As Long, ByVal p3 As Long, ByVal p4 As Long, ByVal p5 As Long, ByVal Importe6 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function EliminarTodo(ByVal CODPRODUCTO As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function EliminarTodoTelefonia(ByVal CODPRODUCTO As Long, ByVal EmpCodigo As Long, ByVal SucCodigo As Long, ByVal UsuCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ExisteDetallePrecio(ByVal CODPRODUCTO As Long, ByVal p2 As Long, ByVal EmpCodigo As Long, ByVal p4 As Long, ByVal p5 As Long, ByVal p6 As Long, ByVal p7 As Long, ByVal p8 As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ExisteDetallePrecioTelefonia(ByVal p1 As String, ByVal p2 As Long, ByVal EmpCodigo As Long, ByVal p4 As Long, ByVal p5 As Long, ByVal p6 As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal CODPRODUCTO As Long, ByVal p2 As Long, ByVal p3 As Long, ByVal p4 As Long, ByVal p5 As Long, ByVal p6 As Long, ByVal PrecioVentaNeto As String, ByVal listabase As String, ByVal porcentaje As String, ByVal redondeo As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal estado_generacion As Integer, ByVal PrecioVentaNetoPromocion As String, ByVal p15 As String, ByVal p16 As String, ByVal Importe17 As String, ByVal Importe18 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function InsertarTelefonia(ByVal CODPRODUCTO As Long, ByVal p2 As Long, ByVal p3 As Long, ByVal p4 As Long, ByVal p5 As Long, ByVal Importe6 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODPRODUCTO As Long, ByVal p2 As Long, ByVal p3 As Long, ByVal p4 As Long, ByVal p5 As Long, ByVal p6 As Long, ByVal PrecioVentaNeto As String, ByVal listabase As String, ByVal porcentaje As String, ByVal redondeo As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p13 As Integer, ByVal PrecioVentaNetoPromocion As String, ByVal p15 As String, ByVal p16 As String, ByVal Importe17 As String, ByVal Importe18 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ModificarTelefonia(ByVal CODPRODUCTO As Long, ByVal p2 As Long, ByVal p3 As Long, ByVal p4 As Long, ByVal p5 As Long, ByVal Importe6 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
