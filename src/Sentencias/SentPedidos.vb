Namespace Global.SentPedidos
    Public Class Pedidos
        Public Function Eliminar(ByVal CODPEDIDO As Double, ByVal CODSUCURSAL As Object, ByVal dtDetalle As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal NUMPEDIDO As String, ByVal CODCOMPROBANTE As Object, ByVal CODMONEDA As Object, ByVal CODCLIENTE As Object, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal Fecha13 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal CODCLIENTE As Object, ByVal CODCOMPROBANTE As Object, ByVal NUMPEDIDO As String, ByVal Fecha8 As String, ByVal Importe9 As String, ByVal Importe10 As String, ByVal Importe11 As Object, ByVal Importe12 As Object, ByVal Importe13 As Object, ByVal Importe14 As String, ByVal p15 As String, ByVal CODVENDEDOR As Object, ByVal p17 As Integer, ByVal TIPOPEDIDO As String, ByVal dtDetalle As DataTable, ByVal IpMaquina As String, ByVal tipoprecio As Integer, ByVal DIRENVIO As String, ByVal IpMaquina2 As String, ByVal p24 As Object, ByVal CODLISTA As Object, ByVal NUMSUCURSAL As String, ByVal p27 As String, ByVal modalidad As Integer) As Long
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODPEDIDO As Double, ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal CODCLIENTE As Object, ByVal CODCOMPROBANTE As Object, ByVal NUMPEDIDO As String, ByVal Fecha9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As Object, ByVal Importe13 As Object, ByVal Importe14 As Object, ByVal Importe15 As String, ByVal p16 As String, ByVal CODVENDEDOR As Object, ByVal p18 As Integer, ByVal TIPOPEDIDO As String, ByVal dtDetalle As DataTable, ByVal IpMaquina As String, ByVal tipoprecio As Integer, ByVal DIRENVIO As String, ByVal IpMaquina2 As String, ByVal p25 As Object, ByVal CODLISTA As Object, ByVal NUMSUCURSAL As String, ByVal p28 As String, ByVal modalidad As Integer) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function OrdenPrioridad(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal EmpCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function Producto_Precio(ByVal CodProducto As Long, ByVal EmpCodigo As Long, ByVal CodSucursal As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function ProductosDatos(ByVal Codigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function RecorrerCodigo(ByVal EmpCodigo As Long, ByVal SucCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function RecorrerDescripcion(ByVal CODPEDIDO As Double, ByVal SucCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function RecorrerDetalle(ByVal CODPEDIDO As Double) As DataTable
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
