Namespace Global.SentPaganzas
    Public Class Paganzas
        Public Function DatosFacturas(ByVal sqlCodDebito As Long, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Debitos_Proveedor(ByVal CODPROVEEDOR As Object, ByVal EmpCodigo As Long, ByVal MONEDARECIBO As Object) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function Debitos_ProveedorFactura(ByVal p1 As Object, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long, ByVal p2 As Integer, ByVal p3 As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODPAGANZAS As Double, ByVal EmpCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODPAGANZAS As String, ByVal detFactura As DataTable, ByVal CODSUCURSAL As Long, ByVal EmpCodigo As Long, ByVal CODPROVEEDOR As Long, ByVal CODCOMPROBANTE As Long, ByVal NUMCOMPROBANTE As String, ByVal MONEDARECIBO As Long, ByVal Importe9 As String, ByVal Importe10 As String, ByVal UsuCodigo As Long, ByVal FECHAPAGO As String, ByVal Importe13 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar_Recibo(ByVal UsuCodigo As Long, ByVal CODSUCURSAL As Long, ByVal EmpCodigo As Long, ByVal CODCOMPROBANTE As Long, ByVal NUMCOMPROBANTE As String, ByVal TIPPAGO As String, ByVal FECHAPAGO As String, ByVal Importe8 As String, ByVal MONEDARECIBO As Long, ByVal Importe10 As String, ByVal Importe11 As String, ByVal CODPROVEEDOR As Long, ByVal detFormaPago As DataTable, ByVal detFactura As DataTable, ByVal detCheque As DataTable, ByVal cantdecimalRecibo As Integer, ByVal Importe17 As String, ByVal Importe18 As String) As Long
            Throw New NotImplementedException()
        End Function
        Public Function Paganzas_FacturaAfectada(ByVal CODPAGANZAS As String, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function Paganzas_FormaPago(ByVal CODPAGANZAS As Object, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function Ventas_Debitos(ByVal p1 As Object, ByVal EmpCodigo As Long, ByVal p3 As String) As DataSet
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
