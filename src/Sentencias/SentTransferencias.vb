Namespace Global.SentTransferencias
    Public Class Transferencias
        Public Sub ActualizarCodigo(ByVal p1 As Object, ByVal condicion As String, ByVal CodTransferencia As Long, ByVal CodSucVenta As Long, ByVal EmpCodigo As Long)
            Throw New NotImplementedException()
        End Sub
        Public Function anular(ByVal p1 As Object, ByVal codSucursal As Long, ByVal dtDetalle As DataTable, ByVal p4 As Object, ByVal EmpCodigo As Long, ByVal p6 As String, ByVal p7 As Object, ByVal p8 As Object, ByVal p9 As Object, ByVal Fecha10 As Object, ByVal Importe11 As String, ByVal UsuCodigo As Long, ByVal p13 As Object) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function CargarDsn(ByVal CODTRANSFERENCIA As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarRangos(ByVal CODTRANSFERENCIA As Double, ByVal CodigProducto As Long, ByVal Rango1 As String, ByVal Rango2 As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarRangosGenerados(ByVal CODTRANSFERENCIA As Double, ByVal p2 As Integer) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarSimCard(ByVal CODTRANSFERENCIA As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarSubdetalle(ByVal CODTRANSFERENCIA As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarSubdetalleOtro(ByVal CODTRANSFERENCIA As Double, ByVal p2 As Integer) As Decimal
            Throw New NotImplementedException()
        End Function
        Public Function CargarTarjetas(ByVal codigo As Long, ByVal p2 As String, ByVal p3 As String, ByVal sucursal As Long, ByVal p5 As Integer) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal p2 As String, ByVal p3 As String, ByVal CODSUCURSAL As Double) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function ContarRemisiones(ByVal p1 As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function drDetalle(ByVal CODTRANSFERENCIA As Double) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODTRANSFERENCIA As Double, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function dtDetalle(ByVal p1 As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODTRANSFERENCIA As Object, ByVal detTransferencias As DataTable, ByVal CODSUCURSAL As Long, ByVal SUCURSALDESTINO As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal Importe7 As String, ByVal Importe8 As String, ByVal CODCOMPROBANTE As Object, ByVal p10 As Integer, ByVal Fecha11 As String, ByVal NUMTRANSFERENCIA As String, ByVal Total As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function GenerarRemisiones(ByVal p1 As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal CodDepDestino As Long, ByVal SUCURSALDESTINO As Long, ByVal CodComprobante As Object, ByVal NumeroFactura As String, ByVal Fecha5 As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal detTransferencias As DataTable, ByVal IpMaquina As String, ByVal dtTarjeta As DataTable, ByVal DtDsn As DataTable, ByVal DtSimcard As DataTable, ByVal NumeroSugerido As String, ByVal Cantidad As String, ByVal ASR As Boolean, ByVal Observacion As String) As Long
            Throw New NotImplementedException()
        End Function
        Public Sub Insertar_No_Cubiertos(ByVal detNoCubierto As DataTable)
            Throw New NotImplementedException()
        End Sub
        Public Function Insertar_NUEVOCOPIA(ByVal CODSUCURSAL As Object, ByVal SUCURSALDESTINO As Object, ByVal CODCOMPROBANTE As Object, ByVal NUMTRANSFERENCIA As String, ByVal Fecha5 As String, ByVal CODMONEDA As Object, ByVal Importe7 As String, ByVal Importe8 As String, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal detTransferencias As DataTable, ByVal IpMaquina As String, ByVal detTarjeta As DataTable, ByVal detDsn As DataTable, ByVal detSimcard As DataTable, ByVal NumeroSugerido As String, ByVal Importe17 As String, ByVal ASR As Boolean, ByVal REFERENCIA As String, ByVal tim As String, ByVal CODCHOFER As Object, ByVal detNoCubierto As DataTable, ByVal CODCLIENTE As Object, ByVal conAcopio As Long) As Long
            Throw New NotImplementedException()
        End Function
        Public Function Modificar_NUEVO(ByVal CODTRANSFERENCIA As String, ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal SUCURSALDESTINO As Object, ByVal CODCOMPROBANTE As Object, ByVal NUMTRANSFERENCIA As String, ByVal Fecha9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal detTransferencias As DataTable, ByVal CODCHOFER As Object, ByVal CODCLIENTE As Object, ByVal conAcopio As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ModificarOtro(ByVal CODTRANSFERENCIA As Long, ByVal CODMONEDA As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Long, ByVal SUCURSALDESTINO As Long, ByVal CODCOMPROBANTE As Long, ByVal NUMTRANSFERENCIA As String, ByVal Fecha9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal detTransferencias As DataTable, ByVal detTarjeta As DataTable, ByVal detDsn As DataTable, ByVal detSimcard As DataTable, ByVal detTarjetaModificacion As DataTable, ByVal detEquipoModificacion As DataTable, ByVal detTpy As DataTable, ByVal CARGAEXPRES As Long, ByVal CodLineaTarjeta As Long, ByVal CodLineaSimCard As Long, ByVal CodLineaDsn As Long, ByVal REFERENCIA As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ObtenerGiros(ByVal p1 As Object, ByVal condicion As String, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function ObtenerTransferencias(ByVal condicion As String, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            ' The transfers of the company that condicion (" AND ..." on T) picks, by number.
            Return BD.ABD.Lector("SELECT T.CODTRANSFERENCIA, T.NUMTRANSFERENCIA, T.FECHATRANSFERENCIA, T.CODSUCURSAL, T.SUCURSALDESTINO, T.ESTADO FROM TRANFERENCIA T WHERE T.CODEMPRESA = " & EmpCodigo & " " & condicion & " ORDER BY T.NUMTRANSFERENCIA")
        End Function
        Public Function Producto_Sucursal(ByVal CODPRODUCTO As Long, ByVal CODSUCURSAL As Integer) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function Producto_Sucursal_Vencimientos(ByVal codProducto As Double, ByVal CODSUCURSAL As Object) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function Productos_Datos(ByVal Codigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function RecuperarGiros(ByVal p1 As Object, ByVal p2 As Object, ByVal Fecha3 As String, ByVal Fecha4 As String, ByVal p5 As Object) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function VerificarDisponibilidadParaEliminar(ByVal p1 As Long, ByVal CODTRANSFERENCIA As Double, ByVal p3 As Integer) As DataTable
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
