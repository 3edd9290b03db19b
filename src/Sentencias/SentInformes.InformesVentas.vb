' Report data for the screens of "Informes de ventas, compras y clientes".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function infEstadisticoComprasCantidad(ByVal p1 As String, ByVal p2 As String, ByVal PRODUCTO1 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal CANDECIMALESCANTIDAD As Integer, ByVal condicion As String, ByVal vtitulo As Byte, ByVal vorden As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infEstadisticoComprasImporte(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal PRODUCTO1 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal p18 As String, ByVal Importe19 As String, ByVal CANDECIMALESCANTIDAD As String, ByVal condicion As String, ByVal ckBox As Byte, ByVal RdOrden As Byte, ByVal RdImporte As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infEstadisticoVentasCantidad(ByVal p1 As String, ByVal p2 As String, ByVal PRODUCTO1 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal CANDECIMALESCANTIDAD As Integer, ByVal condicion As String, ByVal TODAS As Byte, ByVal ORDEN As Byte, ByVal p22 As Object) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infEstadisticoVentasImporte(ByVal p1 As String, ByVal p2 As String, ByVal PRODUCTO1 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal p18 As String, ByVal Importe19 As String, ByVal CANDECIMALESCANTIDAD As String, ByVal condicion As String, ByVal todo As Byte, ByVal orden As Byte, ByVal decimales As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infEstadisticoVentasVendedor(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal PRODUCTO1 As String, ByVal p10 As String, ByVal p11 As String, ByVal PRODUCTO2 As String, ByVal p13 As String, ByVal p14 As String, ByVal PRODUCTO3 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal Fecha20 As String, ByVal Fecha21 As String, ByVal p22 As String, ByVal Importe23 As String, ByVal CANDECIMALESCANTIDAD As String, ByVal condicion As String, ByVal Orden1 As Byte, ByVal Detallado As Byte, ByVal SinDetalle As Byte, ByVal Analitico As Byte, ByVal Graficos As Byte, ByVal UnaPagina As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfFacturasAnuladas(ByVal Fecha1 As String, ByVal Fecha2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal DESMONEDA As String, ByVal p8 As String, ByVal p9 As String, ByVal exporta_costo As Decimal, ByVal CODMONEDA As Object, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal canDecimales As Integer, ByVal p17 As String, ByVal p18 As String, ByVal condiciones As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfFacturasEmitidas(ByVal Fecha1 As String, ByVal Fecha2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal CODMONEDA As Object, ByVal DESMONEDA As String, ByVal p9 As String, ByVal p10 As String, ByVal cotizacion As Decimal, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal canDecimales As Integer, ByVal condiciones As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoClientes(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal Fecha9 As String, ByVal Fecha10 As String, ByVal desZona1 As String, ByVal desZona2 As String, ByVal RangoDsc As Byte, ByVal condicion As String, ByVal orden As String, ByVal Stock As Byte, ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoProveedores(ByVal p1 As String, ByVal p2 As String, ByVal Fecha3 As String, ByVal Fecha4 As String, ByVal desZona1 As String, ByVal desZona2 As String, ByVal titulo As Byte, ByVal condicion As String, ByVal orden As String, ByVal p10 As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfResumenComprasCliente(ByVal p1 As String, ByVal Importe2 As String, ByVal canDecimales As Integer, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal Opcion18 As Boolean, ByVal Contenido As Byte, ByVal Tipo As Byte, ByVal condicion As String) As DataSet
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
