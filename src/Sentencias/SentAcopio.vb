Namespace Global.SentAcopio
    Public Class Acopio
        Public Function CargarVendedores(ByVal EmpCodigo As Long, ByVal sucursalPertenece As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function DsConciliar(ByVal condicion As String, ByVal EmpCodigo As Long, ByVal CODACOPIO As Integer) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODACOPIO As Long, ByVal dtDetalle As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal NUMACOPIO As String, ByVal CODCOMPROBANTE As Object, ByVal Fecha7 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function InsertarAcopio(ByVal CODCOMPROBANTE As Object, ByVal CODSUCURSAL As Object, ByVal IpMaquina As String, ByVal CODVENDEDOR As Object, ByVal FECHAACOPIO As String, ByVal detConci As DataTable, ByVal p7 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODCHOFER As Object, ByVal detNoCubierto As DataTable) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ModificarAcopio(ByVal CODACOPIO As Object, ByVal detConci As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal NUMACOPIO As String, ByVal CODCOMPROBANTE As Object, ByVal FECHAACOPIO As String, ByVal detNoCubierto As DataTable) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Producto_Sucursal(ByVal codproducto As Long, ByVal CODSUCURSAL As Object) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function rango2(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal CODCOMPROBANTE As Object, ByVal EmpCodigo As Long, ByVal p6 As String) As String
            Throw New NotImplementedException()
        End Function
        Public Function RecorrerCodigo(ByVal EmpCodigo As Long, ByVal SucCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function RecorrerDescripcion(ByVal CODACOPIO As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function RecorrerDetalle(ByVal CODACOPIO As Long) As DataTable
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
