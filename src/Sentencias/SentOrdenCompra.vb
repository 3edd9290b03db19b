Namespace Global.SentOrdenCompra
    Public Class OrdenCompra
        Public Function drDetalle(ByVal CODORDENCOMPRA As Double) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODORDENCOMPRA As Double, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function eliminar(ByVal p1 As Long, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal CODSUCURSAL As Long, ByVal CODMONEDA As Long, ByVal NUMORDENCOMPRA As String, ByVal Fecha7 As String, ByVal CODCOMPROBANTE As Long, ByVal Importe9 As String, ByVal Importe10 As String, ByVal detOrdenCompra As DataTable, ByVal Importe12 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function insertar(ByVal CODMONEDA As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Integer, ByVal CODPROVEEDOR As Long, ByVal p6 As Integer, ByVal CODTRANSPORTE As Long, ByVal CODCOMPROBANTE As Integer, ByVal NUMORDENCOMPRA As String, ByVal Fecha10 As String, ByVal PLAZO As String, ByVal Importe12 As String, ByVal Importe13 As String, ByVal detOrdenCompra As DataTable, ByVal IpMaquina As String, ByVal Importe16 As String, ByVal NUMRESPONSABLE As String) As Long
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODORDENCOMPRA As Long, ByVal CODMONEDA As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Long, ByVal CODPROVEEDOR As Long, ByVal CODCOMPROBANTE As Long, ByVal NUMORDENCOMPRA As String, ByVal Fecha9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal CODTRANSPORTE As Long, ByVal ESTADO As Integer, ByVal PLAZO As String, ByVal detOrdenCompra As DataTable, ByVal Importe16 As String, ByVal NUMRESPONSABLE As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Productos_Datos(ByVal coincidencia As Long, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
