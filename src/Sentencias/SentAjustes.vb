Namespace Global.SentAjustes
    Public Class Ajustes
        ' State of the detail line being edited: Llenar while a new line is filled in, Modificar while a line is changed.
        Public Enum ESt_Detalle
            Llenar = 0
            Modificar = 2
        End Enum
        Public Function CargarDsn(ByVal CODAJUSTE As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarRangosGenerados(ByVal CODAJUSTE As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarSimCard(ByVal CODAJUSTE As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal p2 As String, ByVal p3 As String, ByVal sucursal As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function CargarTpy(ByVal CODAJUSTE As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function drDetalle(ByVal CODAJUSTE As Double) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODAJUSTE As Double, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function eliminar(ByVal CODAJUSTE As Double, ByVal CODSUCURSAL As Long, ByVal detAjustes As DataTable, ByVal TIPOAJUSTE As Double, ByVal EmpCodigo As Long, ByVal CODCOMPROBANTE As Object, ByVal Importe7 As String, ByVal Importe8 As String, ByVal Importe9 As String, ByVal Fecha10 As String, ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal NUMAJUSTE As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Long, ByVal CODCOMPROBANTE As Object, ByVal NUMAJUSTE As String, ByVal Fecha7 As String, ByVal Importe8 As String, ByVal Importe9 As String, ByVal CODCONCEPTO As Object, ByVal TIPOAJUSTE As String, ByVal Importe12 As String, ByVal detAjustes As DataTable, ByVal IpMaquina As String, ByVal detDsn As DataTable, ByVal detSimcard As DataTable, ByVal detTarjetas As DataTable, ByVal Fecha18 As String) As Long
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODAJUSTE As String, ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Long, ByVal CODCOMPROBANTE As Object, ByVal NUMAJUSTE As String, ByVal Fecha8 As String, ByVal Importe9 As String, ByVal Importe10 As String, ByVal CODCONCEPTO As Object, ByVal TIPOAJUSTE As Object, ByVal Importe13 As String, ByVal detAjustes As DataTable, ByVal Fecha15 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Producto_Sucursal(ByVal p1 As Long, ByVal CODSUCURSAL As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function Productos_Datos(ByVal p1 As Object, ByVal EmpCodigo As Long, ByVal SucCodigo As Long, ByVal tipocliente As Long, ByVal CODMONEDA As Object) As DataTable
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
