Namespace Global.SentTipoComprobante
    Public Class TipoComprobante
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODCOMPROBANTE As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODCOMPROBANTE As Long, ByVal NUMTIPOCOMPRO As String, ByVal DESCOMPROBANTE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMTIPOCOMPRO As String, ByVal DESCOMPROBANTE As String, ByVal COMPRAS As Double, ByVal VENTAS As Double, ByVal COBROS As Double, ByVal PAGOS As Double, ByVal INVENTARIO As Double, ByVal p8 As Integer, ByVal p9 As Integer, ByVal NCREDITO As Double, ByVal NDEBITO As Double, ByVal OTROS As Double, ByVal CODPLANCUENTA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CONTROLTIMBRADO As Double, ByVal RANGOPORSUCURSAL As Double) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODCOMPROBANTE As Long, ByVal NUMTIPOCOMPRO As String, ByVal DESCOMPROBANTE As String, ByVal COMPRAS As Double, ByVal VENTAS As Double, ByVal COBROS As Double, ByVal PAGOS As Double, ByVal INVENTARIO As Double, ByVal p9 As Integer, ByVal p10 As Integer, ByVal NCREDITO As Double, ByVal NDEBITO As Double, ByVal OTROS As Double, ByVal CODPLANCUENTA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CONTROLTIMBRADO As Double, ByVal RANGOPORSUCURSAL As Double) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
