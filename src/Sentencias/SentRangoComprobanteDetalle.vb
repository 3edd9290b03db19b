Namespace Global.SentRangoComprobanteDetalle
    Public Class SentRangoComprobanteDetalle
        Public Function CargarDetPc(ByVal EmpCodigo As Long, ByVal IP As String, ByVal CODSUCURSAL As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarDetPcPROVEEDORTIMBRADO(ByVal EmpCodigo As Long, ByVal CODPROVEEDOR As Object) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarDetPcPROVEEDORTIMBRADO_BUSCAR(ByVal EmpCodigo As Long, ByVal CODPROVEEDOR As Object) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarDetPcRANGOSACTIVOS(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarDetPcRANGOSACTIVOS_BUSCAR(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Long, ByVal IP As String, ByVal p4 As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function EliminarPROVEEDORTIMBRADO(ByVal EmpCodigo As Long, ByVal CODPROVEEDOR As Object, ByVal p3 As String, ByVal UsuCodigo As Long, ByVal p5 As String, ByVal p6 As String, ByVal Fecha7 As String, ByVal p8 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function EliminarRANGOSACTIVOS(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal p3 As Object, ByVal CODRANGO As Long, ByVal p5 As String, ByVal UsuCodigo As Long, ByVal p7 As String, ByVal p8 As String, ByVal Fecha9 As String, ByVal Fecha10 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ExisteDetPc(ByVal IP As String, ByVal CODSUCURSAL As Long, ByVal EmpCodigo As Long, ByVal p4 As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Long, ByVal IP As String, ByVal p4 As Long, ByVal p5 As Long, ByVal p6 As Long, ByVal p7 As Long, ByVal p8 As String, ByVal UsuCodigo As Long, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function InsertarPROVEEDORTIMBRADO(ByVal EmpCodigo As Long, ByVal CODPROVEEDOR As Object, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal UsuCodigo As Long, ByVal p7 As String, ByVal Fecha8 As String, ByVal activo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function InsertarRANGOSACTIVOS(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal p3 As Object, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal UsuCodigo As Long, ByVal p9 As String, ByVal p10 As String, ByVal Fecha11 As String, ByVal activo As Long, ByVal p13 As String, ByVal Fecha14 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Long, ByVal IP As String, ByVal p4 As Long, ByVal p5 As Long, ByVal p6 As Long, ByVal p7 As Long, ByVal p8 As String, ByVal UsuCodigo As Long, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ModificarPROVEEDORTIMBRADO(ByVal EmpCodigo As Long, ByVal CODPROVEEDOR As Object, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal UsuCodigo As Long, ByVal p7 As String, ByVal Fecha8 As String, ByVal activo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ModificarRANGOSACTIVOS(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal p3 As Object, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal UsuCodigo As Long, ByVal p9 As String, ByVal p10 As String, ByVal Fecha11 As String, ByVal activo As Long, ByVal CODRANGO As Long, ByVal p14 As String, ByVal Fecha15 As String) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
