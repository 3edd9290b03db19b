Namespace Global.SentCobranzas
    Public Class Cobranzas
        Public Function Cobranzas_FacturaAfectada(ByVal CODCOBRANZA As String, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function Cobranzas_FormaCobro(ByVal CODCOBRANZA As Object, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function Cobranzas_PagareAfectado(ByVal CODCOBRANZA As String, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function Debitos_Cliente(ByVal CODCLIENTE As Object, ByVal EmpCodigo As Long, ByVal MONEDARECIBO As Object) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function Debitos_ClienteFactura(ByVal CODVENTA As Long, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long, ByVal p2 As Object, ByVal p3 As Object) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CodCobranza As Double, ByVal EmpCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODCOBRANZA As String, ByVal detFactura As DataTable) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar_Recibo(ByVal UsuCodigo As Long, ByVal CODSUCURSAL As Long, ByVal EmpCodigo As Long, ByVal CODCOMPROBANTE As Long, ByVal NUMCOMPROBANTE As String, ByVal TIPCOBRO As String, ByVal FECHACOBRO As String, ByVal Importe8 As Object, ByVal MONEDARECIBO As Long, ByVal Importe10 As String, ByVal Importe11 As String, ByVal CODCLIENTE As Object, ByVal CODCOBRADOR As Object, ByVal detFormaCobro As DataTable, ByVal detFactura As DataTable, ByVal detCheque As DataTable, ByVal detTarjeta As DataTable, ByVal detNCredito As DataTable, ByVal detDefinido As DataTable, ByVal cantdecimalRecibo As Integer, ByVal Importe21 As String, ByVal FECHAPROCESO As String, ByVal Importe23 As String) As Long
            Throw New NotImplementedException()
        End Function
        Public Function PAGARE_CUOTAS(ByVal p1 As Object, ByVal CUOTACONSALDO As String, ByVal EmpCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function Pagares(ByVal p1 As Long, ByVal EmpCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function Ventas_Debitos(ByVal p1 As Long, ByVal EmpCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function Ventas_Debitos_Cuotas(ByVal Cuota As String, ByVal EmpCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
