Namespace Global.SentRangoComprobante
    Public Class RangoComprobante
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigoPROVEEDORTIMBRADO(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigoRANGOSACTIVOS(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODSUCURSAL As Object, ByVal IP As Object, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcionPROVEEDORTIMBRADO(ByVal CODPROVEEDOR As Object, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcionPROVEEDORTIMBRADO_BUSCAR(ByVal CODPROVEEDOR As Object, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcionRANGOSACTIVOS(ByVal CODSUCURSAL As Object, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcionRANGOSACTIVOS_BUSCAR(ByVal CODSUCURSAL As Object, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal IP As String, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal IP As String, ByVal DESCRIPCION As String, ByVal NOMBRE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal IP As String, ByVal NOMBRE As String, ByVal DESCRIPCION As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function PANTALLA_RANGOS(ByVal CODPROVEEDOR As Object, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function recorrer_PROVEEDORTIMBRADO(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function recorrer_RANGOSACTIVOS(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
