Namespace Global.SentProducto
    Public Class Producto
        Public txt_error As String
        Public Function ActualizarCostoStock(ByVal Fecha1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal Importe13 As String, ByVal p14 As Long, ByVal canDecimales As Integer, ByVal p16 As Boolean, ByVal p17 As Boolean, ByVal Importe18 As Decimal, ByVal PRODUCTO1 As String, ByVal PRODUCTO2 As String, ByVal PRODUCTO3 As String, ByVal condicion As String, ByVal condicionSucursal As String, ByVal p24 As String, ByVal p25 As Boolean, ByVal p26 As Boolean, ByVal p27 As Integer, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function CargarPrecio(ByVal CODPRODUCTO As Object, ByVal CANDECIMALESIMPORTE As String, ByVal EmpCodigo As Long, ByVal p4 As Integer) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long, ByVal p2 As Byte, ByVal filtro As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal parametro As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODPRODUCTO As Long, ByVal DESPRODUCTO As String, ByVal CODIGOBARRA As String, ByVal CODIGOORIGINAL As String, ByVal NUMFAMILIA As String, ByVal NUMLINEA As String, ByVal NUMRUBRO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function existenciasVencimientos(ByVal Tag As String, ByVal EmpCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal CODIGOBARRA As String, ByVal CODIGOORIGINAL As String, ByVal p3 As Long, ByVal p4 As Long, ByVal p5 As Long, ByVal p6 As Long, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal NUMCOLOR As String, ByVal EmpCodigo As Long, ByVal NUMTALLE As String, ByVal p13 As Long, ByVal p14 As Integer, ByVal p15 As Integer, ByVal p16 As String, ByVal p17 As Integer, ByVal p18 As Integer, ByVal CUENTAMERCADERIA As Object, ByVal CUENTAVENTA As Object, ByVal CUENTAVENTAPUBLICO As Object, ByVal CUENTACOSTO As Object, ByVal DESPRODUCTO As String, ByVal Fecha24 As String, ByVal PRODUCTOACTIVO As Double, ByVal Importe26 As String, ByVal Importe27 As String, ByVal Importe28 As String, ByVal Importe29 As String, ByVal Importe30 As String, ByVal Importe31 As String, ByVal Importe32 As String, ByVal Importe33 As String, ByVal Importe34 As String, ByVal Importe35 As String, ByVal Importe36 As String, ByVal Opcion37 As Integer, ByVal Opcion38 As Integer, ByVal p39 As String, ByVal NUMFAMILIA As String, ByVal NUMLINEA As String, ByVal NUMRUBRO As String, ByVal OBSERVACION As String, ByVal UsuCodigo As Long, ByVal p45 As Long, ByVal Opcion46 As Integer, ByVal CODEMBALAJE As Object, ByVal CODATRIBUTO1PRO As Object, ByVal CODATRIBUTO2PRO As Object, ByVal CODSEGMENTO As Object, ByVal Importe51 As String, ByVal Importe52 As String, ByVal CODLINEANEGOCIO As Object, ByVal CODCENTRO As Object, ByVal direccionImagen As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar_REGISTRANDO(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal cuatro As String, ByVal seis As String, ByVal siete As String, ByVal nueve As String, ByVal EmpCodigo As Long, ByVal p9 As String, ByVal p10 As Long, ByVal p11 As String, ByVal dieciseis As String, ByVal p13 As String, ByVal p14 As Integer, ByVal p15 As Integer, ByVal _28 As String, ByVal _30 As String, ByVal _29 As String, ByVal p19 As String, ByVal Fecha20 As String, ByVal _27 As String, ByVal p22 As String, ByVal p23 As String, ByVal p24 As String, ByVal _20 As String, ByVal _21 As String, ByVal p27 As String, ByVal ckseri As String, ByVal ckstock As String, ByVal cknegativo As String, ByVal UsuCodigo As Long, ByVal p32 As Long, ByVal _24 As String, ByVal _25 As String, ByVal cinco As String, ByVal catorce As String, ByVal _22 As String, ByVal _23 As String, ByVal _26 As String, ByVal p40 As String, ByVal p41 As String, ByVal p42 As String, ByVal p43 As String, ByVal p44 As String, ByVal p45 As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal p1 As Long, ByVal CODIGOORIGINAL As String, ByVal p3 As Long, ByVal p4 As Long, ByVal p5 As Long, ByVal p6 As Long, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal NUMCOLOR As String, ByVal EmpCodigo As Long, ByVal NUMTALLE As String, ByVal p13 As Long, ByVal p14 As Integer, ByVal p15 As Integer, ByVal p16 As String, ByVal p17 As Integer, ByVal p18 As Integer, ByVal CUENTAMERCADERIA As Object, ByVal CUENTAVENTA As Object, ByVal CUENTACOSTO As Object, ByVal CUENTAVENTAPUBLICO As Object, ByVal DESPRODUCTO As String, ByVal Fecha24 As String, ByVal PRODUCTOACTIVO As Double, ByVal Importe26 As String, ByVal Importe27 As String, ByVal Importe28 As String, ByVal Importe29 As String, ByVal Importe30 As String, ByVal Importe31 As String, ByVal Importe32 As String, ByVal Importe33 As String, ByVal Importe34 As String, ByVal Importe35 As String, ByVal Importe36 As String, ByVal Importe37 As String, ByVal Opcion38 As Integer, ByVal Opcion39 As Integer, ByVal CODIGOBARRA As String, ByVal NUMFAMILIA As String, ByVal NUMLINEA As String, ByVal NUMRUBRO As String, ByVal OBSERVACION As String, ByVal p45 As String, ByVal UsuCodigo As Long, ByVal p47 As Long, ByVal UsuNivel As Integer, ByVal Opcion49 As Integer, ByVal CODEMBALAJE As Object, ByVal CODATRIBUTO1PRO As Object, ByVal CODATRIBUTO2PRO As Object, ByVal CODSEGMENTO As Object, ByVal Importe54 As String, ByVal Importe55 As String, ByVal CODLINEANEGOCIO As Object, ByVal CODCENTRO As Object, ByVal direccionImagen As String) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
