' Report data for the screens of "Informes de ventas, compras y clientes" (helpers and conventions:
' SentInformes.InformesExistencias.vb). Sales: V VENTAS (ESTADO 0 valid, 1 void), VD VENTASDETALLE,
' TC TIPOCOMPROBANTE, CL CLIENTES, VE VENDEDOR; a line's amount with IVA is EXENTA + GRAVADA, net of
' IVA without IMPORTEIVA, in the sale's currency (COTIZACION1 takes it to the main one).
Namespace Global.SentInformes
    Partial Public Class Informes

#Region "Ayudas de ventas"
        Friend Const InfDesdeVentas As String = " FROM VENTAS V INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA" & _
            " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL" & _
            " LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE" & _
            " LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR" & InfJoinProducto

        ''' <summary>A sale line's amount in the report's currency: net of IVA, or with it (bruto).</summary>
        Friend Shared Function InfImporteVenta(ByVal bruto As Boolean, ByVal cotizacion As String) As String
            Return "(VD.EXENTA + VD.GRAVADA" & If(bruto, "", " - VD.IMPORTEIVA") & ") * V.COTIZACION1 / " & InfTasa(cotizacion)
        End Function

        ''' <summary>The months of a year as Numero1..Numero12 and their total as Numero13.</summary>
        Friend Shared Function InfPorMes(ByVal fecha As String, ByVal valor As String, ByVal decimales As Object) As String
            Dim s As String = ""
            For m As Integer = 1 To 12
                s &= ", ROUND(SUM(CASE WHEN MONTH(" & fecha & ") = " & m & " THEN " & valor & " ELSE 0 END), " & Val(decimales) & ") AS Numero" & m
            Next
            Return s & ", ROUND(SUM(" & valor & "), " & Val(decimales) & ") AS Numero13"
        End Function

        ' Sales per product and month; alfabetico sorts by description, otherwise by code.
        Private Function EstadisticoVentas(ByVal valor As String, ByVal decimales As Object, ByVal condicion As String, ByVal alfabetico As Boolean, ByVal ParamArray criterios() As Object) As DataSet
            Return InfDatos("SELECT P.CODIGOBARRA AS Campo1, P.DESPRODUCTO AS Campo2, F.DESFAMILIA AS Campo3, L.DESLINEA AS Campo4, R.DESRUBRO AS Campo5" & _
                InfPorMes("V.FECHAVENTA", valor, decimales) & InfDesdeVentas & " WHERE V.CODEMPRESA = " & empCodigo & " AND V.ESTADO = 0 " & condicion & _
                " GROUP BY P.CODIGOBARRA, P.DESPRODUCTO, F.DESFAMILIA, L.DESLINEA, R.DESRUBRO ORDER BY " & If(alfabetico, "2, 1", "1"), criterios)
        End Function
#End Region

#Region "Estadísticos de ventas"
        Public Function infEstadisticoVentasCantidad(ByVal p1 As String, ByVal p2 As String, ByVal PRODUCTO1 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal CANDECIMALESCANTIDAD As Integer, ByVal condicion As String, ByVal TODAS As Byte, ByVal ORDEN As Byte, ByVal p22 As Object) As DataSet
            Return EstadisticoVentas("VD.CANTIDADVENTA", CANDECIMALESCANTIDAD, condicion, ORDEN = 0, "Sucursal", InfRango(p1, p2), "Familia", InfRango(p4, p5), _
                "LineaNegocio", InfRango(p6, p7), "Linea", InfRango(p9, p10), "Rubro", InfRango(p12, p13), "Producto", InfRango(p14, p15), _
                "Fecha", InfRango(Fecha16, Fecha17), "TituloTodasPaginas", TODAS, "Ventas", Choose(Val(p22) + 2, "Todos", "Mayoristas", "Minoristas", "Todos"))
        End Function

        Public Function infEstadisticoVentasImporte(ByVal p1 As String, ByVal p2 As String, ByVal PRODUCTO1 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal p18 As String, ByVal Importe19 As String, ByVal CANDECIMALESCANTIDAD As String, ByVal condicion As String, ByVal todo As Byte, ByVal orden As Byte, ByVal decimales As Byte) As DataSet
            Return EstadisticoVentas(InfImporteVenta(decimales = 1, Importe19), CANDECIMALESCANTIDAD, condicion, orden = 0, "Sucursal", InfRango(p1, p2), "Familia", InfRango(p4, p5), _
                "LineaNegocio", InfRango(p6, p7), "Linea", InfRango(p9, p10), "Rubro", InfRango(p12, p13), "Producto", InfRango(p14, p15), _
                "Fecha", InfRango(Fecha16, Fecha17), "Moneda", p18, "Cotizacion", Importe19, "Importe", If(decimales = 1, "Bruto", "Neto"), "TituloTodasPaginas", todo)
        End Function

        ' Sales per seller and month, per product too when Analitico is 0 (detailed); SinDetalle 0
        ' takes amounts net of IVA, 1 with it.
        Public Function infEstadisticoVentasVendedor(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal PRODUCTO1 As String, ByVal p10 As String, ByVal p11 As String, ByVal PRODUCTO2 As String, ByVal p13 As String, ByVal p14 As String, ByVal PRODUCTO3 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal Fecha20 As String, ByVal Fecha21 As String, ByVal p22 As String, ByVal Importe23 As String, ByVal CANDECIMALESCANTIDAD As String, ByVal condicion As String, ByVal Orden1 As Byte, ByVal Detallado As Byte, ByVal SinDetalle As Byte, ByVal Analitico As Byte, ByVal Graficos As Byte, ByVal UnaPagina As Byte) As DataSet
            Dim producto As String = If(Analitico = 0, "P.CODIGOBARRA", "''") & " AS Campo3, " & If(Analitico = 0, "P.DESPRODUCTO", "''") & " AS Campo4"
            Dim grupo As String = "VE.NUMVENDEDOR, VE.DESVENDEDOR, TCL.DESTIPOVENDEDOR" & If(Analitico = 0, ", P.CODIGOBARRA, P.DESPRODUCTO", "")
            Return InfDatos("SELECT VE.NUMVENDEDOR AS Campo1, VE.DESVENDEDOR AS Campo2, " & producto & ", TCL.DESTIPOVENDEDOR AS Campo5" & _
                InfPorMes("V.FECHAVENTA", InfImporteVenta(SinDetalle = 1, Importe23), CANDECIMALESCANTIDAD) & InfDesdeVentas & _
                " LEFT JOIN TIPOVENDEDOR TCL ON TCL.CODTIPOVENDEDOR = VE.CODTIPOVENDEDOR LEFT JOIN UNIDADMEDIDA U ON U.CODMEDIDA = P.CODMEDIDA" & _
                " WHERE V.CODEMPRESA = " & empCodigo & " AND V.ESTADO = 0 " & condicion & " GROUP BY " & grupo & " ORDER BY 1, 3", _
                "Sucursal", InfRango(p1, p2), "Vendedor", InfRango(p3, p4), "TipoVendedor", InfRango(p5, p6), "LineaNegocio", InfRango(p7, p8), _
                "Familia", InfRango(p10, p11), "Linea", InfRango(p13, p14), "Rubro", InfRango(p16, p17), "Producto", InfRango(p18, p19), _
                "Fecha", InfRango(Fecha20, Fecha21), "Moneda", p22, "Cotizacion", Importe23, "Importe", If(SinDetalle = 1, "Bruto", "Neto"), _
                "Formato", If(Analitico = 0, "Detallado", "Resumido"))
        End Function
#End Region

#Region "Facturas y clientes"
        ' The invoices of the range, one row each, amounts in the report's currency.
        Private Function Facturas(ByVal anuladas As Boolean, ByVal cotizacion As String, ByVal decimales As Integer, ByVal condiciones As String, ByVal ParamArray criterios() As Object) As DataSet
            Dim t As String = " * V.COTIZACION1 / " & InfTasa(cotizacion) & ", " & decimales & ")"
            Return InfDatos("SELECT CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHA, V.NUMVENTA AS NUMFACTURA, TC.DESCOMPROBANTE AS TIPOCOMPROBANTE," & _
                " S.DESSUCURSAL AS SUCURSAL, CL.NUMCLIENTE, RTRIM(CL.APELLIDO) + ISNULL(' ' + RTRIM(CL.NOMBRE), '') AS CLIENTE, CL.RUC, VE.DESVENDEDOR AS VENDEDOR," & _
                " CASE V.MODALIDADPAGO WHEN 1 THEN 'CREDITO' ELSE 'CONTADO' END AS CONDICION, ROUND(V.TOTALEXENTA" & t & " AS EXENTA," & _
                " ROUND(V.TOTALGRAVADA" & t & " AS GRAVADA, ROUND(V.TOTALIVA" & t & " AS IVA, ROUND(V.TOTALVENTA" & t & " AS TOTAL" & _
                If(anuladas, ", CONVERT(VARCHAR(10), V.FECHAANULACION, 103) AS FECHAANULACION, U.DESUSUARIO AS ANULADOPOR", "") & _
                " FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE" & _
                " LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR LEFT JOIN USUARIO U ON U.CODUSUARIO = V.CODUSUARIOANULA" & _
                " WHERE V.CODEMPRESA = " & empCodigo & " AND V.ESTADO = " & If(anuladas, 1, 0) & " " & condiciones & " ORDER BY V.FECHAVENTA, V.NUMVENTA", criterios)
        End Function

        Public Function InfFacturasAnuladas(ByVal Fecha1 As String, ByVal Fecha2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal DESMONEDA As String, ByVal p8 As String, ByVal p9 As String, ByVal exporta_costo As Decimal, ByVal CODMONEDA As Object, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal canDecimales As Integer, ByVal p17 As String, ByVal p18 As String, ByVal condiciones As String) As DataSet
            Return Facturas(True, exporta_costo.ToString, canDecimales, condiciones, "Fecha", InfRango(Fecha1, Fecha2), "Sucursal", InfRango(p12, p13), _
                "Numero", InfRango(p5, p6), "TipoComprobante", InfRango(p14, p15), "Vendedor", InfRango(p17, p18), "Moneda", DESMONEDA, "Cotizacion", exporta_costo)
        End Function

        Public Function InfFacturasEmitidas(ByVal Fecha1 As String, ByVal Fecha2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal CODMONEDA As Object, ByVal DESMONEDA As String, ByVal p9 As String, ByVal p10 As String, ByVal cotizacion As Decimal, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal canDecimales As Integer, ByVal condiciones As String) As DataSet
            Return Facturas(False, cotizacion.ToString, canDecimales, condiciones, "Fecha", InfRango(Fecha1, Fecha2), "Sucursal", InfRango(p12, p13), _
                "Numero", InfRango(p5, p6), "TipoComprobante", InfRango(p14, p15), "Moneda", DESMONEDA, "Cotizacion", cotizacion)
        End Function

        ' What each customer bought in the range: invoices, units and, with Opcion18, the amount.
        Public Function InfResumenComprasCliente(ByVal p1 As String, ByVal Importe2 As String, ByVal canDecimales As Integer, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal Opcion18 As Boolean, ByVal Contenido As Byte, ByVal Tipo As Byte, ByVal condicion As String) As DataSet
            Return InfDatos("SELECT CL.NUMCLIENTE, RTRIM(CL.APELLIDO) + ISNULL(' ' + RTRIM(CL.NOMBRE), '') AS CLIENTE, COUNT(DISTINCT V.CODVENTA) AS FACTURAS," & _
                " SUM(VD.CANTIDADVENTA) AS CANTIDAD" & If(Opcion18, ", ROUND(SUM(" & InfImporteVenta(True, Importe2) & "), " & canDecimales & ") AS IMPORTE", "") & _
                " FROM VENTAS V INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA INNER JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE" & _
                " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL INNER JOIN MONEDA M ON M.CODMONEDA = V.CODMONEDA" & _
                " WHERE V.CODEMPRESA = " & empCodigo & " AND V.ESTADO = 0 " & condicion & " GROUP BY CL.NUMCLIENTE, CL.APELLIDO, CL.NOMBRE ORDER BY " & If(Tipo = 0, "2", "1"), _
                "Sucursal", InfRango(p5, p7), "Cliente", InfRango(p9, p11), "Moneda", InfRango(p13, p15), "Fecha", InfRango(Fecha16, Fecha17), _
                "MonedaInforme", p1, "Cotizacion", Importe2, "TituloTodasPaginas", Contenido)
        End Function

        ' The customers of the ranges. Stock 0 (all the data) adds the address, phones and credit;
        ' tipo 1 sorts the numbers as numbers (ORDENCLIENTE).
        Public Function infRangoClientes(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal Fecha9 As String, ByVal Fecha10 As String, ByVal desZona1 As String, ByVal desZona2 As String, ByVal RangoDsc As Byte, ByVal condicion As String, ByVal orden As String, ByVal Stock As Byte, ByVal tipo As Integer) As DataSet
            Return InfDatos("SELECT C.NUMCLIENTE, RTRIM(C.APELLIDO) + ISNULL(' ' + RTRIM(C.NOMBRE), '') AS DESCLIENTE, C.RUC, C.NUMCEDULA AS DNI," & _
                If(Stock = 0, " C.DIRECCION, C.TELEFONO, C.LIMCREDITO, C.DIASVENCIMIENTO,", "") & " Z.DESZONA, TC.DESTIPOCLIENTE, V.DESVENDEDOR, CO.DESCOBRADOR," & _
                " PR.NUMEROTOL AS NROTOL, CONVERT(VARCHAR(10), C.FECHAINGRESO, 103) AS FECHAINGRESO, C.FECHAINGRESO AS ORDENFECHAINGRESO," & _
                " RIGHT('0000000000' + RTRIM(C.NUMCLIENTE), 10) AS ORDENCLIENTE, RIGHT('0000000000' + RTRIM(C.NUMCEDULA), 10) AS ORDENDNI," & _
                " RIGHT('0000000000' + RTRIM(PR.NUMEROTOL), 10) AS ORDENTOL FROM CLIENTES C LEFT JOIN ZONA Z ON Z.CODZONA = C.CODZONA" & _
                " LEFT JOIN TIPOCLIENTE TC ON TC.CODTIPOCLIENTE = C.CODTIPOCLIENTE LEFT JOIN VENDEDOR V ON V.CODVENDEDOR = C.CODVENDEDOR" & _
                " LEFT JOIN COBRADOR CO ON CO.CODCOBRADOR = C.CODCOBRADOR LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR" & _
                " WHERE C.CODEMPRESA = " & empCodigo & " " & condicion & " ORDER BY " & If(orden = "", "1", orden.Substring(1)), _
                "Cliente", InfRango(p1, p2), "TipoCliente", InfRango(p3, p4), "Vendedor", InfRango(p5, p6), "Cobrador", InfRango(p7, p8), _
                "FechaIngreso", InfRango(Fecha9, Fecha10), "Zona", InfRango(desZona1, desZona2), "TituloTodasPaginas", RangoDsc, "TodosLosDatos", Stock = 0)
        End Function

        Public Function infRangoProveedores(ByVal p1 As String, ByVal p2 As String, ByVal Fecha3 As String, ByVal Fecha4 As String, ByVal desZona1 As String, ByVal desZona2 As String, ByVal titulo As Byte, ByVal condicion As String, ByVal orden As String, ByVal p10 As Byte) As DataSet
            Return InfDatos("SELECT P.NUMPROVEEDOR, RTRIM(P.APELLIDO) + ISNULL(' ' + RTRIM(P.NOMBRE), '') AS DESPROVEEDOR, P.RUC, P.NUMCEDULA AS DNI," & _
                " P.DIRECCION, P.TELEFONO, Z.DESZONA, CONVERT(VARCHAR(10), P.FECGRA, 103) AS FECHA, P.FECGRA AS ORDENFECHA," & _
                " RIGHT('0000000000' + RTRIM(P.NUMPROVEEDOR), 10) AS PROVEEDOR, RIGHT('0000000000' + RTRIM(P.RUC), 10) AS ORDENRUC" & _
                " FROM PROVEEDOR P LEFT JOIN ZONA Z ON Z.CODZONA = P.CODZONA WHERE P.CODEMPRESA = " & empCodigo & " " & condicion & _
                " ORDER BY " & If(orden = "", "1", orden.Substring(1)), _
                "Proveedor", InfRango(p1, p2), "Fecha", InfRango(Fecha3, Fecha4), "Zona", InfRango(desZona1, desZona2), "TituloTodasPaginas", titulo)
        End Function
#End Region
        Public Function infEstadisticoComprasCantidad(ByVal p1 As String, ByVal p2 As String, ByVal PRODUCTO1 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal CANDECIMALESCANTIDAD As Integer, ByVal condicion As String, ByVal vtitulo As Byte, ByVal vorden As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infEstadisticoComprasImporte(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal PRODUCTO1 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal p18 As String, ByVal Importe19 As String, ByVal CANDECIMALESCANTIDAD As String, ByVal condicion As String, ByVal ckBox As Byte, ByVal RdOrden As Byte, ByVal RdImporte As Byte) As DataSet
            Throw New NotImplementedException()
        End Function

    End Class
End Namespace

Namespace Global.ReportesGraficos
    ' The rankings with their chart: Detalle with the ranked rows and, when the chart is asked for,
    ' "Grafico" with its kind (TIPO: 0 bars, 1 line, 2 pie) and the label and value of each bar.
    Partial Public Class Graficos

        Private Function Ranking(ByVal sql As String, ByVal grafico As Boolean, ByVal tipo As Byte, ByVal ParamArray criterios() As Object) As DataSet
            Dim ds As DataSet = SentInformes.Informes.InfArmar(BD.ABD.Consulta(sql), empCodigo, empDescripcion, criterios)
            Dim d As DataTable = ds.Tables("Detalle")
            d.Columns.Add("POSICION", GetType(Integer)).SetOrdinal(0)
            For i As Integer = 0 To d.Rows.Count - 1
                d.Rows(i)("POSICION") = i + 1
            Next
            If grafico Then
                Dim g As DataTable = ds.Tables.Add("Grafico")
                g.Columns.Add("TIPO", GetType(Byte)) : g.Columns.Add("ETIQUETA") : g.Columns.Add("VALOR", GetType(Decimal))
                For Each r As DataRow In d.Rows
                    g.Rows.Add(tipo, r(2), r("VALOR"))
                Next
            End If
            Return ds
        End Function

        ' The products sold most (SinMov 0) or least (1) in units, the first p19 of them.
        Public Function infRankingProductosVendidos(ByVal p1 As String, ByVal p2 As String, ByVal PRODUCTO1 As String, ByVal p4 As String, ByVal p5 As String, ByVal PRODUCTO2 As String, ByVal p7 As String, ByVal p8 As String, ByVal PRODUCTO3 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal Fecha14 As String, ByVal Fecha15 As String, ByVal p16 As Integer, ByVal condicion As String, ByVal PaginaNro As Byte, ByVal p19 As Integer, ByVal SinMov As Byte, ByVal Grafico As Byte, ByVal Tipo As Byte) As DataSet
            Return Ranking("SELECT TOP " & Math.Max(p19, 1) & " P.CODIGOBARRA AS CODIGO, P.DESPRODUCTO AS DESCRIPCION, SUM(VD.CANTIDADVENTA) AS VALOR," & _
                " SUM(" & SentInformes.Informes.InfImporteVenta(False, "1") & ") AS IMPORTE" & SentInformes.Informes.InfDesdeVentas & _
                " WHERE V.CODEMPRESA = " & empCodigo & " AND V.ESTADO = 0 " & condicion & " GROUP BY P.CODIGOBARRA, P.DESPRODUCTO" & _
                " ORDER BY 3" & If(SinMov = 0, " DESC", "") & ", 1", Grafico = 1, Tipo, _
                "Sucursal", SentInformes.Informes.InfRango(p1, p2), "Familia", SentInformes.Informes.InfRango(p4, p5), "Linea", SentInformes.Informes.InfRango(p7, p8), _
                "Rubro", SentInformes.Informes.InfRango(p10, p11), "Producto", SentInformes.Informes.InfRango(p12, p13), "Fecha", SentInformes.Informes.InfRango(Fecha14, Fecha15), _
                "Cantidad", p19, "Venta", If(SinMov = 0, "Mayor", "Menor"), "TituloTodasPaginas", PaginaNro)
        End Function

        ' The sellers by profit (net sale less its cost, main currency): the amount (criterio 0) or its
        ' percentage over the cost (1); the highest (tipo 0) or lowest (1) p21 of them. Sellers
        ' without sales in the range count with 0.
        Public Function infRankingVendedoresUtilidad(ByVal p1 As String, ByVal p2 As String, ByVal PRODUCTO1 As String, ByVal p4 As String, ByVal p5 As String, ByVal PRODUCTO2 As String, ByVal p7 As String, ByVal p8 As String, ByVal PRODUCTO3 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal Fecha14 As String, ByVal Fecha15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As Integer, ByVal condicion As String, ByVal flag As Byte, ByVal p21 As Object, ByVal tipo As Byte, ByVal criterio As Byte) As DataSet
            Dim venta As String = "ISNULL(SUM(" & SentInformes.Informes.InfImporteVenta(False, "1") & "), 0)"
            Dim costo As String = "ISNULL(SUM(VD.CANTIDADVENTA * VD.COSTOPROMEDIO * V.COTIZACION1), 0)"
            Dim valor As String = If(criterio = 0, venta & " - " & costo, "CASE WHEN " & costo & " = 0 THEN 0 ELSE ROUND((" & venta & " - " & costo & ") * 100 / " & costo & ", 2) END")
            Return Ranking("SELECT TOP " & Math.Max(CInt(Val(p21)), 1) & " VE.NUMVENDEDOR AS CODIGO, VE.DESVENDEDOR AS DESCRIPCION, " & valor & " AS VALOR," & _
                " " & venta & " AS VENTA, " & costo & " AS COSTO FROM VENDEDOR VE LEFT JOIN VENTAS V ON V.CODVENDEDOR = VE.CODVENDEDOR AND V.ESTADO = 0" & _
                " LEFT JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO" & _
                " LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL" & SentInformes.Informes.InfJoinProducto & _
                " WHERE VE.CODEMPRESA = " & empCodigo & " " & condicion & " GROUP BY VE.NUMVENDEDOR, VE.DESVENDEDOR ORDER BY 3" & If(tipo = 0, " DESC", "") & ", 1", True, 0, _
                "Sucursal", SentInformes.Informes.InfRango(p1, p2), "Familia", SentInformes.Informes.InfRango(p4, p5), "Linea", SentInformes.Informes.InfRango(p7, p8), _
                "Rubro", SentInformes.Informes.InfRango(p10, p11), "Producto", SentInformes.Informes.InfRango(p12, p13), "Fecha", SentInformes.Informes.InfRango(Fecha14, Fecha15), _
                "Vendedor", SentInformes.Informes.InfRango(p16, p17), "Cantidad", p21, "Utilidad", If(tipo = 0, "Mayor", "Menor"), _
                "Criterio", If(criterio = 0, "Importe", "%"), "TituloTodasPaginas", flag)
        End Function
    End Class
End Namespace
