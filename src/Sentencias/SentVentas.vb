Namespace Global.SentVentas
    Public Class Ventas
        Public Function anular(ByVal p1 As Object, ByVal codSucursal As Long, ByVal dtDetalle As DataTable, ByVal dtCobranza As DataTable, ByVal p5 As Object, ByVal EmpCodigo As Long, ByVal p7 As String, ByVal p8 As Object, ByVal p9 As String, ByVal p10 As String, ByVal Fecha11 As String, ByVal p12 As String, ByVal Importe13 As String, ByVal UsuCodigo As Long, ByVal codingreso As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function AutorizarReimpresion(ByVal CODVENTA As Object, ByVal CODSUCURSAL As Object, ByVal CODCOMPROBANTE As Object, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function CambiarDatos(ByVal p1 As Long, ByVal codSucursal As Long, ByVal p3 As Object, ByVal EmpCodigo As Long, ByVal p5 As String, ByVal p6 As Object, ByVal p7 As Object, ByVal p8 As Object, ByVal Fecha9 As Object, ByVal p10 As String, ByVal Importe11 As String, ByVal UsuCodigo As Long, ByVal p13 As Long, ByVal Fecha14 As String, ByVal p15 As Long, ByVal opcion As Integer) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function CargarASR(ByVal p1 As Object, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarDsn(ByVal CODVENTA As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarDsn_MODIFICADO(ByVal CODVENTA As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarOT(ByVal p1 As Object, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarRangos(ByVal CODVENTA As Double, ByVal CodigProducto As Long, ByVal Rango1 As String, ByVal Rango2 As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarRangosGenerados(ByVal CODVENTA As Double) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarSimCard(ByVal CODVENTA As Object) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarTarjetas(ByVal codigo As Long, ByVal p2 As String, ByVal p3 As String, ByVal sucursal As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal p2 As String, ByVal p3 As String, ByVal sucursal As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Sub Deshabilitar_Reimpresion(ByVal CODVENTA As Double, ByVal SucCodigo As Long, ByVal CODCOMPROBANTE As Object, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long)
            Throw New NotImplementedException()
        End Sub
        Public Function drDetalle(ByVal CODVENTA As Double) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function drDetalleAgrupado(ByVal CODVENTA As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function drfaccob(ByVal CODVENTA As Double) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function DsDetallePedidoNoCubierto(ByVal CODCLIENTE As Object, ByVal SucCodigo As Long, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCheque(ByVal p1 As String) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long, ByVal Condicion As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODVENTA As Double) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDetalleTipoIngreso(ByVal CODVENTA As Double) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerFormasCobro(ByVal p1 As String) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerNotaCredito(ByVal p1 As String) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerTarjeta(ByVal p1 As String) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function dtDetalle(ByVal p1 As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function dtFacturaCobrar(ByVal p1 As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function dtLibroVenta(ByVal fecha_desde As String, ByVal fecha_hasta As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function eliminar(ByVal CODVENTA As Double, ByVal CODSUCURSAL As Object, ByVal detVentas As DataTable, ByVal detCobranza As DataTable, ByVal EmpCodigo As Long, ByVal CODMONEDA As Object, ByVal Importe7 As String, ByVal Importe8 As String, ByVal NUMVENTATIMBRADO As String, ByVal CODCOMPROBANTE As Object, ByVal UsuCodigo As Long, ByVal Fecha12 As String, ByVal Fecha13 As String, ByVal Importe14 As String, ByVal CODCLIENTE As Object) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function eliminarAnulado(ByVal CODVENTA As Double, ByVal CODSUCURSAL As Object, ByVal detVentas As DataTable, ByVal detCobranza As DataTable, ByVal EmpCodigo As Long, ByVal CODMONEDA As Object, ByVal Importe7 As String, ByVal Importe8 As String, ByVal NUMVENTATIMBRADO As String, ByVal CODCOMPROBANTE As Object, ByVal UsuCodigo As Long, ByVal Fecha12 As String, ByVal Fecha13 As String, ByVal Importe14 As String, ByVal CODCLIENTE As Object) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ExisteCierre(ByVal ultimacaja As String, ByVal EmpCodigo As Long, ByVal Fecha3 As String, ByVal UsuNivel As Integer) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Existencia_total_Producto(ByVal p1 As Long, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Insertar_reimpresion(ByVal CODVENTA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal SucCodigo As Integer, ByVal CODCOMPROBANTE As Object, ByVal NUMVENTA As Object) As Long
            Throw New NotImplementedException()
        End Function
        Public Function Insertar_reimpresion_venta(ByVal CODVENTA As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal SucCodigo As Long, ByVal CODCOMPROBANTE As Integer, ByVal NUMVENTA As String) As Long
            Throw New NotImplementedException()
        End Function
        Public Function InsertarNuevo(ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal Sucursal As String, ByVal Ip As String, ByVal CODCLIENTE As Object, ByVal CODCOMPROBANTE As Object, ByVal NUMVENTA As String, ByVal NUMVENTATIMBRADO As String, ByVal Fecha11 As String, ByVal Fecha12 As String, ByVal Importe13 As String, ByVal Importe14 As String, ByVal Importe15 As String, ByVal Importe16 As Object, ByVal Importe17 As Object, ByVal Importe18 As String, ByVal Importe19 As String, ByVal CODVENDEDOR As Object, ByVal CODVENDEDORPREVENTA As Object, ByVal Estado As Integer, ByVal TIPOVENTA As String, ByVal detVentas As DataTable, ByVal detCobranza As DataTable, ByVal MODALIDADPAGO As String, ByVal DIRENVIO As String, ByVal IpMaquina As String, ByVal NumCaja As Long, ByVal vuelto As Decimal, ByVal dtFormaCobro As DataTable, ByVal dtTipoIngreso As DataTable, ByVal dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal detTarjeta As DataTable, ByVal detDsn As DataTable, ByVal detSimcard As DataTable, ByVal p39 As Object, ByVal RANGOTICKET As Long, ByVal RANGOCOMPROBANTE As Long, ByVal Importe42 As String, ByVal p43 As Object, ByVal NROCEL As String, ByVal codcompro As Long, ByVal tim As String, ByVal p47 As Object, ByVal p48 As Object) As Long
            Throw New NotImplementedException()
        End Function
        Public Function MODIFICAR(ByVal CODVENTA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal detCobranza As DataTable, ByVal dtFormaCobro As DataTable, ByVal dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal dtTipoIngreso As DataTable, ByVal MODALIDADPAGO As String, ByVal CODCOMPROBANTE As Object, ByVal NUMVENTA As String, ByVal Fecha14 As String, ByVal Fecha15 As String, ByVal Importe16 As String, ByVal Importe17 As String, ByVal CODMONEDA As Object, ByVal vuelto As Decimal, ByVal NumCaja As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function MODIFICAR_CABECERA(ByVal CODVENTA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal detCobranza As DataTable, ByVal dtFormaCobro As DataTable, ByVal dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal MODALIDADPAGO As String, ByVal CODCOMPROBANTE As Object, ByVal NUMVENTA As String, ByVal Fecha13 As Date, ByVal Fecha14 As String, ByVal Importe15 As String, ByVal Importe16 As String, ByVal CODMONEDA As Object, ByVal vuelto As Decimal, ByVal NumCaja As Long, ByVal CODCLIENTE As Object) As Long
            Throw New NotImplementedException()
        End Function
        Public Function MODIFICAR_GIROS(ByVal CODVENTA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal detCobranza As DataTable, ByVal dtFormaCobro As DataTable, ByVal dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal MODALIDADPAGO As String, ByVal CODCOMPROBANTE As Object, ByVal NUMVENTA As String, ByVal Fecha13 As String, ByVal Importe14 As String, ByVal Importe15 As String, ByVal CODMONEDA As Object, ByVal vuelto As Decimal, ByVal NumCaja As Long, ByVal DIRENVIO As String) As Long
            Throw New NotImplementedException()
        End Function
        Public Function ObtenerFacturas(ByVal condicion As String, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function ObtenerManoObra(ByVal p1 As Object) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function ObtenerPedidosMateriales(ByVal p1 As Object) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function ObtenerSubDetalles(ByVal p1 As Object, ByVal p2 As Integer, ByVal CodProducto As Object) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function OrdenPrioridad(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Producto_Precio(ByVal CodProducto As Long, ByVal EmpCodigo As Long, ByVal CodSucursal As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Producto_Sucursal(ByVal codProducto As Long, ByVal codSucursal As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function Producto_Sucursal_Vencimiento(ByVal p1 As Long, ByVal p2 As Object, ByVal Fecha3 As String, ByVal p4 As String) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function Productos_Datos(ByVal p1 As Object, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal TIPOVENTA As String, ByVal CODMONEDA As Object, ByVal FECHAVENTA As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function RecorrerDescripcionPedido(ByVal codPedido As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function RecorrerDetallePedido(ByVal codPedido As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function RecorrerDetalleVencimientos(ByVal p1 As Object, ByVal p2 As Object) As DataTable
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
