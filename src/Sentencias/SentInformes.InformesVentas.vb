' Report data for the screens of "Informes de ventas, compras y clientes" (helpers and conventions:
' SentInformes.InformesExistencias.vb). Sales: V VENTAS (ESTADO 0 valid, 1 void), VD VENTASDETALLE,
' TC TIPOCOMPROBANTE, CL CLIENTES, VE VENDEDOR; a line's amount with IVA is EXENTA + GRAVADA, net of
' IVA without IMPORTEIVA, in the sale's currency (COTIZACION1 takes it to the main one).
Imports System.Globalization

Namespace Global.SentInformes
    Partial Public Class Informes

#Region "Ayudas de ventas"
        ''' <summary>
        ''' Builds the SQL for the sales, purchase, customer, supplier and profit reports of
        ''' Informes and for the two rankings of Graficos. Each public method turns its screen's
        ''' ranges into one query plus criterion pairs (a label, then its value), which InfDatos,
        ''' InfArmar or Ranking receive. The shared pieces are the FROM clauses InfDesdeVentas and
        ''' InfDesdeCompras, the amount expressions InfImporteVenta and InfImporteCompra, and
        ''' InfPorMes's monthly columns. The private builders EstadisticoVentas, EstadisticoCompras,
        ''' Facturas and Rentabilidad compose them, and Rentabilidad reads the union that
        ''' MovimientosRenta returns. Every condition string is appended right after a fixed WHERE
        ''' term, so it must begin with its own connector such as AND.
        ''' </summary>
        Friend Const InfDesdeVentas As String = " FROM VENTAS V INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA" & _
            " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL" & _
            " LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE" & _
            " LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR" & InfJoinProducto

        ''' <summary>A sale line's amount in the report's currency: net of IVA, or with it (bruto).</summary>
        Friend Shared Function InfImporteVenta(ByVal bruto As Boolean, ByVal cotizacion As String) As String
            ' Only the IVA term changes between the two variants. Example: EXENTA 50, GRAVADA 110
            ' and IMPORTEIVA 10 give 160 bruto or 150 net, times the sale's COTIZACION1, divided
            ' by whatever InfTasa returns for the report's rate. The parentheses make the currency
            ' factors apply to the whole sum.
            Return "(VD.EXENTA + VD.GRAVADA" & If(bruto, "", " - VD.IMPORTEIVA") & ") * V.COTIZACION1 / " & InfTasa(cotizacion)
        End Function

        ''' <summary>The months of a year as Numero1..Numero12 and their total as Numero13.</summary>
        Friend Shared Function InfPorMes(ByVal fecha As String, ByVal valor As String, ByVal decimales As Object) As String
            ' Text of 13 SELECT columns to append after the caller's own columns, so it starts
            ' with a comma.
            Dim s As String = ""
            ' MONTH gives 1..12, so each row lands in exactly one NumeroN. If the date range spans
            ' more than one year, the same month of different years adds into the same column.
            For m As Integer = 1 To 12
                ' Val turns the decimals argument, which may be a String or a number, into the
                ' ROUND precision; a non-numeric value gives 0 decimals. Example, m = 3: the
                ' column sums valor only for rows dated in March.
                s &= ", ROUND(SUM(CASE WHEN MONTH(" & fecha & ") = " & m & " THEN " & valor & " ELSE 0 END), " & Val(decimales) & ") AS Numero" & m
            Next
            ' Numero13 sums every row without a month test, so it equals Numero1 + ... + Numero12
            ' before rounding.
            Return s & ", ROUND(SUM(" & valor & "), " & Val(decimales) & ") AS Numero13"
        End Function

        ' Sales per product and month; alfabetico sorts by description, otherwise by code.
        Private Function EstadisticoVentas(ByVal valor As String, ByVal decimales As Object, ByVal condicion As String, ByVal alfabetico As Boolean, ByVal ParamArray criterios() As Object) As DataSet
            ' Only valid sales (ESTADO 0) count. The GROUP BY lists the five descriptive columns,
            ' so a product gets one row per distinct family, line and rubro combination. ORDER BY
            ' "2, 1" sorts by description and breaks ties by bar code; "1" sorts by bar code
            ' alone. criterios goes to InfDatos unchanged.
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
            ' decimales = 1 selects the amount with IVA (labelled Bruto); any other value gives
            ' the net amount (Neto). Importe19 is both the rate passed to InfTasa and the
            ' Cotizacion shown in the criteria. CANDECIMALESCANTIDAD, a String here, sets the
            ' rounding through InfPorMes's Val.
            Return EstadisticoVentas(InfImporteVenta(decimales = 1, Importe19), CANDECIMALESCANTIDAD, condicion, orden = 0, "Sucursal", InfRango(p1, p2), "Familia", InfRango(p4, p5), _
                "LineaNegocio", InfRango(p6, p7), "Linea", InfRango(p9, p10), "Rubro", InfRango(p12, p13), "Producto", InfRango(p14, p15), _
                "Fecha", InfRango(Fecha16, Fecha17), "Moneda", p18, "Cotizacion", Importe19, "Importe", If(decimales = 1, "Bruto", "Neto"), "TituloTodasPaginas", todo)
        End Function

        ' Sales per seller and month, per product too when Analitico is 0 (detailed); SinDetalle 0
        ' takes amounts net of IVA, 1 with it.
        Public Function infEstadisticoVentasVendedor(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal PRODUCTO1 As String, ByVal p10 As String, ByVal p11 As String, ByVal PRODUCTO2 As String, ByVal p13 As String, ByVal p14 As String, ByVal PRODUCTO3 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal Fecha20 As String, ByVal Fecha21 As String, ByVal p22 As String, ByVal Importe23 As String, ByVal CANDECIMALESCANTIDAD As String, ByVal condicion As String, ByVal Orden1 As Byte, ByVal Detallado As Byte, ByVal SinDetalle As Byte, ByVal Analitico As Byte, ByVal Graficos As Byte, ByVal UnaPagina As Byte) As DataSet
            ' When summarised, the product columns become empty strings, so the result keeps the
            ' same five Campo columns in both formats.
            Dim producto As String = If(Analitico = 0, "P.CODIGOBARRA", "''") & " AS Campo3, " & If(Analitico = 0, "P.DESPRODUCTO", "''") & " AS Campo4"
            ' The GROUP BY grows by the product columns only in the detailed format. This gives
            ' one row per seller and product, or one per seller. Because VENDEDOR is a LEFT JOIN,
            ' sales with no seller group together under a NULL seller.
            Dim grupo As String = "VE.NUMVENDEDOR, VE.DESVENDEDOR, TCL.DESTIPOVENDEDOR" & If(Analitico = 0, ", P.CODIGOBARRA, P.DESPRODUCTO", "")
            ' TCL is joined after InfDesdeVentas, since its condition reads VE. ORDER BY 1, 3
            ' sorts by seller number, then by product code; in the summarised format the second
            ' key is always ''.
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
            ' Tail shared by the four amount columns. For example, "ROUND(V.TOTALEXENTA" followed
            ' by t becomes ROUND(V.TOTALEXENTA * V.COTIZACION1 / rate, decimals), with t also
            ' supplying the closing parenthesis.
            Dim t As String = " * V.COTIZACION1 / " & InfTasa(cotizacion) & ", " & decimales & ")"
            ' Style 103 formats the date as dd/mm/yyyy text. MODALIDADPAGO 1 shows CREDITO, and
            ' any other value, NULL included, shows CONTADO. In the name, ' ' + RTRIM(NOMBRE) is
            ' NULL when NOMBRE is NULL, so ISNULL drops it and no trailing space is left. anuladas
            ' reads ESTADO 1 and adds the annulment date and the user from the USUARIO join. Rows
            ' sort by date, then number.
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
            ' Sends exporta_costo as both the conversion rate and the Cotizacion criterion. The
            ' Vendedor range appears only in this variant's criteria.
            Return Facturas(True, exporta_costo.ToString, canDecimales, condiciones, "Fecha", InfRango(Fecha1, Fecha2), "Sucursal", InfRango(p12, p13), _
                "Numero", InfRango(p5, p6), "TipoComprobante", InfRango(p14, p15), "Vendedor", InfRango(p17, p18), "Moneda", DESMONEDA, "Cotizacion", exporta_costo)
        End Function

        Public Function InfFacturasEmitidas(ByVal Fecha1 As String, ByVal Fecha2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal CODMONEDA As Object, ByVal DESMONEDA As String, ByVal p9 As String, ByVal p10 As String, ByVal cotizacion As Decimal, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal canDecimales As Integer, ByVal condiciones As String) As DataSet
            ' Same query as the annulled list, but over ESTADO 0, without the annulment columns
            ' and without a Vendedor criterion.
            Return Facturas(False, cotizacion.ToString, canDecimales, condiciones, "Fecha", InfRango(Fecha1, Fecha2), "Sucursal", InfRango(p12, p13), _
                "Numero", InfRango(p5, p6), "TipoComprobante", InfRango(p14, p15), "Moneda", DESMONEDA, "Cotizacion", cotizacion)
        End Function

        ' What each customer bought in the range: invoices, units and, with Opcion18, the amount.
        Public Function InfResumenComprasCliente(ByVal p1 As String, ByVal Importe2 As String, ByVal canDecimales As Integer, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal Opcion18 As Boolean, ByVal Contenido As Byte, ByVal Tipo As Byte, ByVal condicion As String) As DataSet
            ' The join to VENTASDETALLE repeats each invoice once per line, so FACTURAS uses
            ' COUNT(DISTINCT V.CODVENTA). INNER JOIN CLIENTES leaves out sales with no customer,
            ' and INNER JOIN MONEDA lets conditions filter on M. IMPORTE always includes IVA. Tipo
            ' 0 sorts by customer name, otherwise by number. The GROUP BY lists APELLIDO and
            ' NOMBRE because CLIENTE is built from them.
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
            ' ORDENCLIENTE, ORDENDNI and ORDENTOL pad to ten characters so that text order follows
            ' numeric order. For example, 42 becomes '0000000042' and sorts before '0000000100',
            ' while unpadded '100' would sort before '42'. ORDENFECHAINGRESO keeps the real date
            ' for sorting next to the dd/mm/yyyy text. A non-empty orden has its first character
            ' dropped: ",ORDENCLIENTE" becomes ORDER BY ORDENCLIENTE, and an empty one sorts by
            ' column 1.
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
            ' Same padding idea as the customer list: PROVEEDOR and ORDENRUC are ten-character
            ' zero-padded keys, and ORDENFECHA is the raw FECGRA. orden follows the same rule of
            ' dropping its first character, with "1" used when it is empty.
            Return InfDatos("SELECT P.NUMPROVEEDOR, RTRIM(P.APELLIDO) + ISNULL(' ' + RTRIM(P.NOMBRE), '') AS DESPROVEEDOR, P.RUC, P.NUMCEDULA AS DNI," & _
                " P.DIRECCION, P.TELEFONO, Z.DESZONA, CONVERT(VARCHAR(10), P.FECGRA, 103) AS FECHA, P.FECGRA AS ORDENFECHA," & _
                " RIGHT('0000000000' + RTRIM(P.NUMPROVEEDOR), 10) AS PROVEEDOR, RIGHT('0000000000' + RTRIM(P.RUC), 10) AS ORDENRUC" & _
                " FROM PROVEEDOR P LEFT JOIN ZONA Z ON Z.CODZONA = P.CODZONA WHERE P.CODEMPRESA = " & empCodigo & " " & condicion & _
                " ORDER BY " & If(orden = "", "1", orden.Substring(1)), _
                "Proveedor", InfRango(p1, p2), "Fecha", InfRango(Fecha3, Fecha4), "Zona", InfRango(desZona1, desZona2), "TituloTodasPaginas", titulo)
        End Function
#End Region

#Region "Estadísticos de compras"
        ' Purchases: C COMPRAS, CD COMPRASDETALLE; a line's amount with IVA is CANTIDADCOMPRA *
        ' COSTOBRUTO, net of it divided by (100 + IVA) / 100, in the purchase's currency.
        Friend Const InfDesdeCompras As String = " FROM COMPRAS C INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = C.CODCOMPRA" & _
            " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = CD.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL" & InfJoinProducto

        Friend Shared Function InfImporteCompra(ByVal bruto As Boolean, ByVal cotizacion As String) As String
            ' Net of IVA divides out the line's rate. Example: 2 units at COSTOBRUTO 110 with IVA
            ' 10 give 220 bruto, or 220 * 100 / 110 = 200 net. Both are then multiplied by the
            ' purchase's COTIZACION1 and divided by InfTasa's value.
            Return "CD.CANTIDADCOMPRA * CD.COSTOBRUTO" & If(bruto, "", " * 100 / (100 + CD.IVA)") & " * C.COTIZACION1 / " & InfTasa(cotizacion)
        End Function

        ' Purchases per product and month; alfabetico sorts by description, otherwise by code.
        Private Function EstadisticoCompras(ByVal valor As String, ByVal decimales As Object, ByVal condicion As String, ByVal alfabetico As Boolean, ByVal ParamArray criterios() As Object) As DataSet
            ' Mirrors EstadisticoVentas over COMPRAS: only ESTADO 0 purchases, monthly columns
            ' from FECHACOMPRA, and the same orders, "2, 1" by description or "1" by code.
            Return InfDatos("SELECT P.CODIGOBARRA AS Campo1, P.DESPRODUCTO AS Campo2, F.DESFAMILIA AS Campo3, L.DESLINEA AS Campo4, R.DESRUBRO AS Campo5" & _
                InfPorMes("C.FECHACOMPRA", valor, decimales) & InfDesdeCompras & " WHERE C.CODEMPRESA = " & empCodigo & " AND C.ESTADO = 0 " & condicion & _
                " GROUP BY P.CODIGOBARRA, P.DESPRODUCTO, F.DESFAMILIA, L.DESLINEA, R.DESRUBRO ORDER BY " & If(alfabetico, "2, 1", "1"), criterios)
        End Function

        Public Function infEstadisticoComprasCantidad(ByVal p1 As String, ByVal p2 As String, ByVal PRODUCTO1 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal CANDECIMALESCANTIDAD As Integer, ByVal condicion As String, ByVal vtitulo As Byte, ByVal vorden As Byte) As DataSet
            ' vorden 0 sorts alphabetically; vtitulo is only passed as the TituloTodasPaginas
            ' criterion.
            Return EstadisticoCompras("CD.CANTIDADCOMPRA", CANDECIMALESCANTIDAD, condicion, vorden = 0, "Sucursal", InfRango(p1, p2), "Familia", InfRango(p4, p5), _
                "LineaNegocio", InfRango(p6, p7), "Linea", InfRango(p9, p10), "Rubro", InfRango(p12, p13), "Producto", InfRango(p14, p15), _
                "Fecha", InfRango(Fecha16, Fecha17), "TituloTodasPaginas", vtitulo)
        End Function

        Public Function infEstadisticoComprasImporte(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal PRODUCTO1 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal p18 As String, ByVal Importe19 As String, ByVal CANDECIMALESCANTIDAD As String, ByVal condicion As String, ByVal ckBox As Byte, ByVal RdOrden As Byte, ByVal RdImporte As Byte) As DataSet
            ' RdImporte 1 selects the amount with IVA (Bruto), anything else the net one. Here the
            ' line-of-business range comes from p3..p4 and the family range from p6..p7, an order
            ' different from the sales variant.
            Return EstadisticoCompras(InfImporteCompra(RdImporte = 1, Importe19), CANDECIMALESCANTIDAD, condicion, RdOrden = 0, "Sucursal", InfRango(p1, p2), _
                "LineaNegocio", InfRango(p3, p4), "Familia", InfRango(p6, p7), "Linea", InfRango(p9, p10), "Rubro", InfRango(p12, p13), "Producto", InfRango(p14, p15), _
                "Fecha", InfRango(Fecha16, Fecha17), "Moneda", p18, "Cotizacion", Importe19, "Importe", If(RdImporte = 1, "Bruto", "Neto"), "TituloTodasPaginas", ckBox)
        End Function
#End Region

#Region "Control de rentabilidad"
        ' The movements behind the profit, in the main currency, one query over VENTAS and COMPRAS
        ' whose columns (NUMSUCURSAL, NUMPLAN, NUMCENTRO ...) the screen's conditions name: the sales
        ' net of IVA on the product's sales account, their cost (units by average cost) on its cost
        ' account, and the expenses (purchases of goods that keep no stock, net of IVA) on its cost
        ' account and the purchase's cost centre. condVentas applies to the first two, condGastos to
        ' the expenses.
        Private Shared Function MovimientosRenta(ByVal empresa As Long, ByVal condVentas As String, ByVal condGastos As String) As String
            ' Columns that the three branches share, listed in the same order in each. ISNULL
            ' turns a missing cost centre or line of business into '', so such rows group and
            ' compare as empty text rather than NULL.
            Dim comunes As String = "S.NUMSUCURSAL, S.DESSUCURSAL, ISNULL(CC.NUMCENTRO, '') AS NUMCENTRO, ISNULL(CC.DESCENTRO, '') AS DESCENTRO, ISNULL(LN.DESLINEANEGOCIO, '') AS DIVISION, "
            ' Ends in "P." on purpose: the caller appends CUENTAVENTA or CUENTACOSTO, so the same
            ' joins attach the product's sales account or its cost account. The cost centre is the
            ' sale's own, or the product's when the sale has none.
            Dim ventas As String = " FROM VENTAS V INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO" & _
                " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN CENTROCOSTO CC ON CC.CODCENTRO = ISNULL(V.CODCENTRO, P.CODCENTRO)" & _
                " LEFT JOIN LINEANEGOCIO LN ON LN.CODLINEANEGOCIO = P.CODLINEANEGOCIO LEFT JOIN PLANCUENTAS PC ON PC.CODPLANCUENTA = P."
            ' Placed before comunes in every branch, so all three SELECTs line up column by column
            ' for UNION ALL.
            Dim plan As String = "ISNULL(PC.NUMPLANCUENTA, '') AS NUMPLAN, ISNULL(PC.DESPLANCUENTA, '') AS DESPLAN, "
            ' Each branch is wrapped as SELECT * FROM (...) X WHERE 1 = 1 so its condition can
            ' name aliased columns like NUMPLAN, and can start with AND. Sales are positive, while
            ' cost and expenses are negated, so summing IMPORTE gives the profit. The column names
            ' come from the first branch. The "1 ", "2 " and "3 " prefixes make ORDER BY GRUPO
            ' list sales, cost and expenses in that order. Amounts are in the main currency here.
            Return "(SELECT * FROM (SELECT V.FECHAVENTA AS FECHA, V.NUMVENTA AS COMPROBANTE, P.DESPRODUCTO AS DETALLE, '1 VENTAS' AS GRUPO, " & plan & comunes & _
                "(VD.EXENTA + VD.GRAVADA - VD.IMPORTEIVA) * V.COTIZACION1 AS IMPORTE" & ventas & "CUENTAVENTA WHERE V.ESTADO = 0 AND V.CODEMPRESA = " & empresa & _
                ") X WHERE 1 = 1 " & condVentas & " UNION ALL SELECT * FROM (SELECT V.FECHAVENTA, V.NUMVENTA, P.DESPRODUCTO, '2 COSTO DE VENTAS', " & plan & comunes & _
                "-VD.CANTIDADVENTA * VD.COSTOPROMEDIO" & ventas & "CUENTACOSTO WHERE V.ESTADO = 0 AND V.CODEMPRESA = " & empresa & _
                ") X WHERE 1 = 1 " & condVentas & " UNION ALL SELECT * FROM (SELECT C.FECHACOMPRA, C.NUMCOMPRA, P.DESPRODUCTO, '3 GASTOS', " & plan & comunes & _
                "-CD.CANTIDADCOMPRA * CD.COSTOBRUTO * 100 / (100 + CD.IVA) * C.COTIZACION1 FROM COMPRAS C INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = C.CODCOMPRA" & _
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = CD.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL" & _
                " LEFT JOIN CENTROCOSTO CC ON CC.CODCENTRO = C.CODCENTRO LEFT JOIN LINEANEGOCIO LN ON LN.CODLINEANEGOCIO = P.CODLINEANEGOCIO" & _
                " LEFT JOIN PLANCUENTAS PC ON PC.CODPLANCUENTA = P.CUENTACOSTO WHERE C.ESTADO = 0 AND P.ACTUALIZARSTOCK = 0 AND C.CODEMPRESA = " & empresa & _
                ") X WHERE 1 = 1 " & condGastos & ") M"
        End Function

        ' The profit of the period Fecha14..Fecha15. Summarised (detalle False) by TipoFormato: 0
        ' simple (group, account, cost centre), 1 the same with the year to date beside it (IMPORTE2),
        ' 2 beside the period Fecha23..Fecha24, 3 by account, 4 by group, 5 by division; Total 1 splits
        ' it by branch. With detalle, every movement. TipoDiv 1..5 keeps one division (DIVISION, the
        ' product's line of business). Amounts in the report's currency.
        Private Function Rentabilidad(ByVal detalle As Boolean, ByVal EmpCodigo As Long, ByVal EmpDescripcion As String, ByVal moneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal sucursal1 As String, ByVal sucursal2 As String, ByVal centro1 As String, ByVal centro2 As String, ByVal fecha1 As String, ByVal fecha2 As String, ByVal condiciones As String, ByVal condicionesVentas As String, ByVal titulo As Byte, ByVal formato As Byte, ByVal fecha3 As String, ByVal fecha4 As String, ByVal division As Byte, ByVal porSucursal As Byte) As DataSet
            ' An empty or unreadable end date means today.
            Dim hasta As Date = If(IsDate(fecha2), CDate(fecha2), Today)
            ' An empty start date falls back to 01/01/1900, so in practice the period begins with
            ' the earliest movement.
            Dim periodo As String = EntreFechas(If(fecha1 = "", "01/01/1900", fecha1), hasta.ToString("dd/MM/yyyy"))
            ' The second range feeds IMPORTE2. Format 1 runs from 1 January of hasta's year to
            ' hasta. Format 2 uses fecha3..fecha4 only when both are filled in. Otherwise "1 = 0"
            ' is never true, so IMPORTE2 is 0 and DIFERENCIA equals IMPORTE.
            Dim otro As String = If(formato = 1, EntreFechas("01/01/" & hasta.Year, hasta.ToString("dd/MM/yyyy")), If(formato = 2 AndAlso fecha3 <> "" AndAlso fecha4 <> "", EntreFechas(fecha3, fecha4), "1 = 0"))
            ' Index 0 is empty, so division values 1..5 line up with the five names.
            Dim divisiones() As String = {"", "TELEFONIA", "MASIVO", "OPERACIONES TECNICAS", "DTH", "RED"}
            ' The WHERE applies to M, so FECHA and DIVISION are the union's columns. Rows from
            ' either range are read, and the CASE sums split them later. Example: division 3 adds
            ' DIVISION LIKE '%OPERACIONES TECNICAS%'; 0 or 6 and above add no filter.
            Dim donde As String = " WHERE (" & periodo & " OR " & otro & ")" & If(division > 0 AndAlso division < 6, " AND DIVISION LIKE '%" & divisiones(division) & "%'", "")
            ' Closes a ROUND opened by the caller, converting from the main currency by the
            ' report's rate.
            Dim tasa As String = " / " & InfTasa(cotizacion) & ", " & decimales & ")"
            Dim sql As String
            ' The detailed list removes " OR " plus the second range from the WHERE, so only
            ' movements of the main period appear, each one rounded on its own.
            If detalle Then
                sql = "SELECT FECHA, COMPROBANTE, DETALLE, GRUPO, NUMPLAN, DESPLAN, NUMSUCURSAL, DESSUCURSAL, NUMCENTRO, DESCENTRO, DIVISION, ROUND(IMPORTE" & tasa & " AS IMPORTE" & _
                    " FROM " & MovimientosRenta(EmpCodigo, condicionesVentas, condiciones) & donde.Replace(" OR " & otro, "") & " ORDER BY GRUPO, NUMPLAN, FECHA, COMPROBANTE"
            Else
                ' Columns actually grouped; they serve as both the GROUP BY and the ORDER BY.
                Dim usadas As New List(Of String)
                Dim columnas As String = ""
                ' Every format returns all eight key columns in the same order, so the result
                ' shape stays fixed for the report and for GuardarRenta.
                For Each c As String In New String() {"GRUPO", "NUMPLAN", "DESPLAN", "NUMSUCURSAL", "DESSUCURSAL", "NUMCENTRO", "DESCENTRO", "DIVISION"}
                    ' Choose picks by formato + 1, and its arguments are evaluated every time.
                    ' Formats 0, 1, 2 and 6 keep every key. Format 3 drops NUMCENTRO and
                    ' DESCENTRO, format 4 keeps only GRUPO, and format 5 keeps GRUPO and DIVISION.
                    ' The branch columns are also kept only when porSucursal is 1.
                    Dim va As Boolean = Choose(formato + 1, True, True, True, Not c.Contains("CENTRO"), c = "GRUPO", c = "GRUPO" OrElse c = "DIVISION", True) _
                        AndAlso (porSucursal = 1 OrElse Not c.Contains("SUCURSAL"))
                    If va Then usadas.Add(c)
                    ' A dropped key becomes a constant '' AS name, so it needs no GROUP BY entry.
                    ' Example, format 4 with porSucursal 0: "GRUPO, '' AS NUMPLAN, ..., '' AS
                    ' DIVISION, " and GROUP BY GRUPO.
                    columnas &= If(va, c, "'' AS " & c) & ", "
                Next
                ' Sums only the main period's rows, rounded after the sum rather than row by row.
                Dim importe As String = "ROUND(SUM(CASE WHEN " & periodo & " THEN IMPORTE ELSE 0 END)" & tasa
                Dim importe2 As String = "ROUND(SUM(CASE WHEN " & otro & " THEN IMPORTE ELSE 0 END)" & tasa
                ' DIFERENCIA repeats both rounded expressions rather than referring to their
                ' aliases, because a SELECT cannot use its own aliases. The result is the main
                ' period less the comparison one.
                sql = "SELECT " & columnas & importe & " AS IMPORTE, " & importe2 & " AS IMPORTE2, " & importe & " - " & importe2 & " AS DIFERENCIA FROM " & _
                    MovimientosRenta(EmpCodigo, condicionesVentas, condiciones) & donde & " GROUP BY " & String.Join(", ", usadas) & " ORDER BY " & String.Join(", ", usadas)
            End If
            Return InfArmar(BD.ABD.Consulta(sql), EmpCodigo, EmpDescripcion, New Object() {"Sucursal", InfRango(sucursal1, sucursal2), "CentroCosto", InfRango(centro1, centro2), _
                "Fecha", InfRango(fecha1, fecha2), "FechaComparativa", If(formato = 2, InfRango(fecha3, fecha4), ""), "Moneda", moneda, "Cotizacion", cotizacion, _
                "Formato", If(detalle, "Detallado", Choose(formato + 1, "Simple", "Acumulativo", "Comparativo", "Resumido por Cuenta", "Resumido General", "Resumido por Division")), _
                "Division", If(division > 0 AndAlso division < 6, divisiones(division), "Todos"), "TituloTodasPaginas", titulo})
        End Function

        Private Shared Function EntreFechas(ByVal desde As String, ByVal hasta As String) As String
            ' Doubling single quotes keeps each date inside its SQL literal. The bounds 00:00:00
            ' and 23:59:59 make both end days count whole.
            Return "FECHA BETWEEN CAST('" & desde.Replace("'", "''") & " 00:00:00' AS DATETIME) AND CAST('" & hasta.Replace("'", "''") & " 23:59:59' AS DATETIME)"
        End Function

        ' Guardar Datos: the rows of the report's Detalle replace the user's saved ones in tabla
        ' (DWRENTA: the summary; DWRENTADETALLE: the movements), numbered by LINEA.
        Private Function GuardarRenta(ByVal tabla As String, ByVal ds As DataSet, ByVal usuario As Long, ByVal empresa As Long) As Boolean
            ' DWRENTA stores the summary keys with IMPORTE and IMPORTE2, but not DIFERENCIA; any
            ' other table name takes the movement columns of the detailed list.
            Dim columnas() As String = If(tabla = "DWRENTA", New String() {"GRUPO", "NUMPLAN", "DESPLAN", "NUMSUCURSAL", "DESSUCURSAL", "NUMCENTRO", "DESCENTRO", "DIVISION", "IMPORTE", "IMPORTE2"}, _
                New String() {"FECHA", "COMPROBANTE", "DETALLE", "GRUPO", "NUMPLAN", "DESPLAN", "NUMSUCURSAL", "DESSUCURSAL", "NUMCENTRO", "DESCENTRO", "DIVISION", "IMPORTE"})
            Try
                ' If ds has no table named Detalle, t is Nothing and the next access throws, which
                ' the Catch turns into False.
                Dim t As DataTable = ds.Tables("Detalle")
                ' The DELETE goes first in the same batch, so saving again replaces this user's
                ' rows for the company instead of adding to them.
                Dim sql As New System.Text.StringBuilder("DELETE FROM " & tabla & " WHERE CODUSUARIO = " & usuario & " AND CODEMPRESA = " & empresa & vbCrLf)
                For i As Integer = 0 To t.Rows.Count - 1
                    Dim nombres As String = "", valores As String = ""
                    For Each c As String In columnas
                        ' Columns missing from the table are left out of both lists. For example,
                        ' a detailed result saved into DWRENTA has no IMPORTE2, so that column is
                        ' not named.
                        If t.Columns.Contains(c) Then
                            Dim v As Object = t.Rows(i)(c)
                            nombres &= ", " & c
                            ' DBNull becomes NULL, and a Date becomes CONVERT with style 103 from
                            ' dd/MM/yyyy HH:mm:ss text. A String is quoted with its single quotes
                            ' doubled. Anything else uses the invariant culture, so 1234.5 is
                            ' written with a point whatever the machine's settings.
                            valores &= ", " & If(IsDBNull(v), "NULL", If(TypeOf v Is Date, "CONVERT(DATETIME, '" & CDate(v).ToString("dd/MM/yyyy HH:mm:ss") & "', 103)", _
                                If(TypeOf v Is String, "'" & CStr(v).Replace("'", "''") & "'", Convert.ToString(v, CultureInfo.InvariantCulture))))
                        End If
                    Next
                    ' LINEA numbers the rows 1..n in the table's current order, and FECGRA takes
                    ' the server's time.
                    sql.AppendLine("INSERT INTO " & tabla & " (CODUSUARIO, LINEA" & nombres & ", FECGRA, CODEMPRESA) VALUES (" & usuario & ", " & i + 1 & valores & ", GETDATE(), " & empresa & ")")
                Next
                ' The whole batch, DELETE and every INSERT, goes to the database in one call. With
                ' zero rows it only deletes.
                BD.ABD.Ejecutar(sql.ToString)
                Return True
            Catch ex As Exception
                ' Failures are reported on standard error and surface to the caller only as False.
                Console.Error.WriteLine("GuardarRenta: " & ex.Message)
                Return False
            End Try
        End Function
#End Region

    End Class
End Namespace

Namespace Global.ReportesGraficos
    ' The rankings with their chart: Detalle with the ranked rows and, when the chart is asked for,
    ' "Grafico" with its kind (TIPO: 0 bars, 1 line, 2 pie) and the label and value of each bar.
    Partial Public Class Graficos

        ''' <summary>
        ''' Runs sql through InfArmar and numbers the rows of Detalle, optionally adding a chart
        ''' table. The query's ORDER BY decides the ranking, so the first row gets POSICION 1 and
        ''' ties still get consecutive positions.
        ''' </summary>
        Private Function Ranking(ByVal sql As String, ByVal grafico As Boolean, ByVal tipo As Byte, ByVal ParamArray criterios() As Object) As DataSet
            Dim ds As DataSet = SentInformes.Informes.InfArmar(BD.ABD.Consulta(sql), empCodigo, empDescripcion, criterios)
            Dim d As DataTable = ds.Tables("Detalle")
            ' SetOrdinal(0) puts POSICION first, which moves every query column one place to the
            ' right.
            d.Columns.Add("POSICION", GetType(Integer)).SetOrdinal(0)
            For i As Integer = 0 To d.Rows.Count - 1
                d.Rows(i)("POSICION") = i + 1
            Next
            If grafico Then
                Dim g As DataTable = ds.Tables.Add("Grafico")
                ' ETIQUETA has no type given, so it is a String column.
                g.Columns.Add("TIPO", GetType(Byte)) : g.Columns.Add("ETIQUETA") : g.Columns.Add("VALOR", GetType(Decimal))
                For Each r As DataRow In d.Rows
                    ' One chart point per ranked row: the label is r(2), the third column of
                    ' Detalle counted after POSICION was put first, and the value is the VALOR
                    ' column, which every query feeding Ranking must therefore return.
                    g.Rows.Add(tipo, r(2), r("VALOR"))
                Next
            End If
            Return ds
        End Function

        ' The products sold most (SinMov 0) or least (1) in units, the first p19 of them.
        Public Function infRankingProductosVendidos(ByVal p1 As String, ByVal p2 As String, ByVal PRODUCTO1 As String, ByVal p4 As String, ByVal p5 As String, ByVal PRODUCTO2 As String, ByVal p7 As String, ByVal p8 As String, ByVal PRODUCTO3 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal Fecha14 As String, ByVal Fecha15 As String, ByVal p16 As Integer, ByVal condicion As String, ByVal PaginaNro As Byte, ByVal p19 As Integer, ByVal SinMov As Byte, ByVal Grafico As Byte, ByVal Tipo As Byte) As DataSet
            ' TOP takes at least 1, so p19 of 0 or less still returns one product. Products sort
            ' by units, descending when SinMov is 0, then by code. IMPORTE is the net amount with
            ' "1" passed as the rate. The chart appears only when Grafico is 1.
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
            ' The sale net of IVA, with "1" as the rate, wrapped in ISNULL so a seller with no
            ' lines gets 0 instead of NULL.
            Dim venta As String = "ISNULL(SUM(" & SentInformes.Informes.InfImporteVenta(False, "1") & "), 0)"
            ' Cost is units times average cost, taken to the main currency by COTIZACION1.
            Dim costo As String = "ISNULL(SUM(VD.CANTIDADVENTA * VD.COSTOPROMEDIO * V.COTIZACION1), 0)"
            ' Criterion 0 is profit as an amount. Criterion 1 is profit over cost as a percentage
            ' with two decimals, for example venta 150 and costo 100 give 50.00. A cost of 0
            ' yields 0 instead of dividing by zero.
            Dim valor As String = If(criterio = 0, venta & " - " & costo, "CASE WHEN " & costo & " = 0 THEN 0 ELSE ROUND((" & venta & " - " & costo & ") * 100 / " & costo & ", 2) END")
            ' The query starts from VENDEDOR with LEFT JOINs, and V.ESTADO = 0 sits in the ON
            ' clause, so voided sales drop out while the seller row stays. The ranking always gets
            ' a bar chart (True, 0). TOP takes at least 1 from Val(p21), and rows sort by VALOR,
            ' highest first when tipo is 0, then by seller number.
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
