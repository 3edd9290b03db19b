Namespace Global.SentDevolucionCompra
    Public Class DevolucionCompra
        Public Function cantidad_devuelta(ByVal CODCOMPRA As Object, ByVal CODPRODUCTO As Object) As Decimal
            Throw New NotImplementedException()
        End Function
        Public Function CargarEsn(ByVal CODDEVOLUCION As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarRangos(ByVal CODDEVOLUCION As Double, ByVal CodigProducto As Long, ByVal Rango1 As String, ByVal Rango2 As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarRangosGenerados(ByVal CODDEVOLUCION As Double) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarSimCard(ByVal p1 As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarTarjetas(ByVal codigo As Long, ByVal p2 As String, ByVal p3 As String, ByVal sucursal As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal p2 As String, ByVal p3 As String, ByVal sucursal As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODDEVOLUCION As Double) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDetalle(ByVal CODDEVOLUCION As Double) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function eliminar(ByVal CODDEVOLUCION As Double, ByVal CODSUCURSAL As Object, ByVal detDevolucion As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODMONEDA As Object, ByVal CODCOMPROBANTE As Object, ByVal Importe8 As String, ByVal Importe9 As String, ByVal Fecha10 As String, ByVal Importe11 As String, ByVal NUMDEVOLUCION As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function insertar(ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal CODPROVEEDOR As Object, ByVal CODCOMPROBANTE As Object, ByVal NUMDEVOLUCION As String, ByVal NROTIMBRADO As String, ByVal Fecha9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal Importe13 As Object, ByVal Importe14 As Object, ByVal Importe15 As String, ByVal Importe16 As String, ByVal CODCOMPRA As Object, ByVal Importe18 As String, ByVal detDevolucion As DataTable, ByVal IpMaquina As String, ByVal detSimcard As DataTable, ByVal detDsn As DataTable, ByVal detTarjeta As DataTable) As Long
            Throw New NotImplementedException()
        End Function
        Public Function ProductoDatos(ByVal p1 As Object) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function SaldoFactura(ByVal CODCOMPRA As Long) As Decimal
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
