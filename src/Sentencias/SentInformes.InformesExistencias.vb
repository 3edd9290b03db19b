' Report data for the screens of "Informes de existencias y movimientos", and the helpers that the
' report data of "Informes de ventas, compras y clientes" shares with them.
'
' Each report is a DataSet with a "Detalle" table (the rows, from one query that the screen's
' condition is appended to after its own WHERE) and a "Cabecera" table (one row: the company, the
' ranges and options the screen passed). The screens' conditions name the tables by these aliases:
' P PRODUCTOS, F FAMILIA, L LINEA, R RUBRO, PR PROVEEDOR, LN LINEANEGOCIO, I IVA, S SUCURSAL,
' PS PRODUCTOSUCURSAL (stock per depot). Amounts are kept in the main currency (MONEDA1) and shown
' in the report's currency: divided by the rate the screen passes (cotización in the main one).
Imports System.Globalization

Namespace Global.SentInformes
    Partial Public Class Informes

#Region "Ayudas"
        ''' <summary>The report: Detalle from sql, Cabecera from the company and the name/value pairs.</summary>
        Friend Function InfDatos(ByVal sql As String, ByVal ParamArray criterios() As Object) As DataSet
            Return InfArmar(BD.ABD.Consulta(sql), empCodigo, empDescripcion, criterios)
        End Function

        Friend Shared Function InfArmar(ByVal ds As DataSet, ByVal empresa As Long, ByVal descripcion As String, ByVal criterios() As Object) As DataSet
            ds.Tables(0).TableName = "Detalle"
            Dim c As DataTable = ds.Tables.Add("Cabecera")
            Dim fila As New List(Of Object) From {empresa, descripcion}
            c.Columns.Add("EmpCodigo", GetType(Long))
            c.Columns.Add("EmpDescripcion")
            For i As Integer = 0 To criterios.Length - 2 Step 2
                Dim v As Object = If(criterios(i + 1), "")
                c.Columns.Add(CStr(criterios(i)), v.GetType)
                fila.Add(v)
            Next
            c.Rows.Add(fila.ToArray)
            Return ds
        End Function

        ''' <summary>A range as the report heads it: "desde - hasta", or "" when both are empty.</summary>
        Friend Shared Function InfRango(ByVal desde As String, ByVal hasta As String) As String
            If Trim(desde) = "" AndAlso Trim(hasta) = "" Then Return ""
            Return Trim(desde) & " - " & Trim(hasta)
        End Function

        ''' <summary>An amount typed on a screen (current culture) as SQL text; 1 when it is empty or 0.</summary>
        Friend Shared Function InfTasa(ByVal texto As String) As String
            Dim n As Decimal
            If Not Decimal.TryParse(texto, NumberStyles.Number, CultureInfo.CurrentCulture, n) OrElse n = 0 Then n = 1
            Return n.ToString(CultureInfo.InvariantCulture)
        End Function

        ''' <summary>The product's catalogues, for the screens' F, L, R, PR and LN conditions.</summary>
        Friend Const InfJoinProducto As String = " LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA" & _
            " LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO" & _
            " LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = P.CODPROVEEDOR" & _
            " LEFT JOIN LINEANEGOCIO LN ON LN.CODLINEANEGOCIO = P.CODLINEANEGOCIO "

        ' The columns of the detailed stock reports: depot (Campo9/10 and Campo12/13), its branch
        ' (Campo15), product (Campo1/2 and Campo7/8), groups, supplier, serial number (Campo16);
        ' CODIGO, DESCRIPCION and ORDENFECHAINGRESO are the keys the screens' order names, ORDENCODIGO
        ' the code in numeric order (tipo 1).
        Private Shared Function CamposExistencia(ByVal serie As String) As String
            Return "S.NUMSUCURSAL AS Campo9, S.DESSUCURSAL AS Campo10, S.NUMSUCURSAL AS Campo12," & _
                " S.DESSUCURSAL AS Campo13, ISNULL(SP.DESSUCURSAL, S.DESSUCURSAL) AS Campo15, P.CODIGOBARRA AS Campo1," & _
                " P.DESPRODUCTO AS Campo2, F.NUMFAMILIA AS Campo3, F.DESFAMILIA AS Campo4, L.DESLINEA AS Campo5, R.DESRUBRO AS Campo6," & _
                " P.CODIGOBARRA AS Campo7, P.DESPRODUCTO AS Campo8, RTRIM(PR.APELLIDO) AS Campo11, LN.DESLINEANEGOCIO AS Campo14," & _
                " " & serie & " AS Campo16, P.CODIGOBARRA AS CODIGO, P.DESPRODUCTO AS DESCRIPCION, P.FECHAINGRESO AS ORDENFECHAINGRESO," & _
                " RIGHT('00000000000000000000' + RTRIM(P.CODIGOBARRA), 20) AS ORDENCODIGO"
        End Function

        Private Const DesdeExistencia As String = " FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO" & _
            " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL LEFT JOIN SUCURSAL SP ON SP.CODSUCURSAL = S.CODSUCURSALPERTENECE" & InfJoinProducto

        ' The telephony items kept one by one, with their serial number (SERIE): handsets by ESN,
        ' SIM cards and TPYs; ESTADO 0 while in stock at CODSUCURSAL.
        Private Const Equipos As String = "SELECT CODPRODUCTO, CODSUCURSAL, ESN AS SERIE, ESTADO, CODVENTA, CODAJUSTE, CODINVENTARIO, CODCOMPRA, FECGRA FROM EQUIPOSSTOCK"
        Private Const Tpys As String = "SELECT CODPRODUCTO, CODSUCURSAL, NUMPTY AS SERIE, ESTADO, CODVENTA, CODAJUSTE, CODINVENTARIO, CODCOMPRA, FECGRA FROM TPYSTOCK"
        Private Const Series As String = "(" & Equipos & " UNION ALL SELECT CODPRODUCTO, CODSUCURSAL, NUMSINCARD, ESTADO, CODVENTA, CODAJUSTE, CODINVENTARIO, CODCOMPRA, FECGRA" & _
            " FROM SIMCCARDSTOCK UNION ALL " & Tpys & ") SE INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = SE.CODPRODUCTO"

        ' The items of SE in stock at S, with the depot's stock row (PS) the screens' conditions name.
        Private Const DesdeSeries As String = " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = SE.CODSUCURSAL LEFT JOIN SUCURSAL SP ON SP.CODSUCURSAL = S.CODSUCURSALPERTENECE" & _
            " LEFT JOIN PRODUCTOSUCURSAL PS ON PS.CODPRODUCTO = SE.CODPRODUCTO AND PS.CODSUCURSAL = SE.CODSUCURSAL" & InfJoinProducto

        ' A detailed stock query added up per depot and product (the serial numbers left out).
        Private Const PorProducto As String = "Campo9, Campo10, Campo12, Campo13, Campo15, Campo1, Campo2, Campo3, Campo4, Campo5, Campo6, Campo7, Campo8, Campo11, Campo14, CODIGO, DESCRIPCION, ORDENFECHAINGRESO, ORDENCODIGO"
        Private Shared Function Sumar(ByVal sql As String) As String
            Return "SELECT " & PorProducto & ", '' AS Campo16, SUM(Numero1) AS Numero1 FROM (" & sql & ") X GROUP BY " & PorProducto
        End Function

        ' The breaks the screen ticked (PRODUCTO1..3: family, line, group) go before its order; with
        ' tipo 1 (numeric order) the code is ordered by ORDENCODIGO.
        Private Shared Function Cortes(ByVal familia As Byte, ByVal linea As Byte, ByVal rubro As Byte, ByVal orden As String, Optional ByVal tipo As Integer = 0) As String
            Return If(familia = 1, ", Campo4", "") & If(linea = 1, ", Campo5", "") & If(rubro = 1, ", Campo6", "") & If(tipo = 1, orden.Replace(", CODIGO", ", ORDENCODIGO"), orden)
        End Function
#End Region

#Region "Stock valorizado"
        Public Function InfStockValorizadoConOpciones(ByVal Fecha1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal Importe17 As String, ByVal p18 As Object, ByVal canDecimales As Integer, ByVal stockConCero As Boolean, ByVal Opcion21 As Boolean, ByVal Importe22 As String, ByVal PRODUCTO1 As String, ByVal PRODUCTO2 As String, ByVal PRODUCTO3 As String, ByVal condicion As String, ByVal condicionSucursal As String, ByVal p28 As String, ByVal Opcion29 As Boolean, ByVal Opcion30 As Boolean, ByVal p31 As Integer) As DataSet
            Return StockValorizado(Fecha1, InfRango(p2, p3), InfRango(p4, p5), InfRango(p6, p7), InfRango(p8, p9), InfRango(p10, p11), InfRango(p12, p13), InfRango(p14, p15), p16, Importe17, canDecimales, stockConCero, Opcion21, condicion, condicionSucursal, Opcion29, Opcion30, p31)
        End Function

        ''' <summary>The former layout: the same data by branch, without the supplier range.</summary>
        Public Function InfStockValorizadoConOpcionesAnterior(ByVal Fecha1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal Importe15 As String, ByVal p16 As Object, ByVal canDecimales As Integer, ByVal stockConCero As Boolean, ByVal Opcion19 As Boolean, ByVal Importe20 As String, ByVal PRODUCTO1 As String, ByVal PRODUCTO2 As String, ByVal PRODUCTO3 As String, ByVal condicion As String, ByVal condicionSucursal As String, ByVal p26 As String, ByVal Opcion27 As Boolean, ByVal Opcion28 As Boolean, ByVal p29 As Integer) As DataSet
            Return StockValorizado(Fecha1, InfRango(p2, p3), "", InfRango(p4, p5), InfRango(p6, p7), InfRango(p8, p9), InfRango(p10, p11), InfRango(p12, p13), p14, Importe15, canDecimales, stockConCero, Opcion19, condicion, condicionSucursal, Opcion27, Opcion28, p29)
        End Function

        ' Stock of each depot valued at its last cost (ultimoCosto) or average cost (the product's when
        ' the depot has none), in the report's currency; cero keeps rows without stock. tipo groups it: 1 by the goods account
        ' (CUENTAMERCADERIA), 2 by branch and depot, 3 by group (PRODUCTO1: the family). resumen adds
        ' the totals per group ("Resumen"); without detalle the Detalle table is left empty.
        Private Function StockValorizado(ByVal fecha As String, ByVal sucursal As String, ByVal proveedor As String, ByVal lineaNegocio As String, ByVal familia As String, ByVal linea As String, ByVal rubro As String, ByVal producto As String, ByVal moneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal ultimoCosto As Boolean, ByVal cero As Boolean, ByVal condicion As String, ByVal condicionSucursal As String, ByVal resumen As Boolean, ByVal detalle As Boolean, ByVal tipo As Integer) As DataSet
            Dim c As String = If(ultimoCosto, "ULTIMOCOSTO", "COSTOPROMEDIO")
            Dim costo As String = "ROUND(ISNULL(NULLIF(PS." & c & ", 0), P." & c & ") / " & InfTasa(cotizacion) & ", " & decimales & ")"
            Dim grupo As String = If(tipo = 1, "ISNULL(PC.NUMPLANCUENTA, '')", If(tipo = 3, "ISNULL(F.DESFAMILIA, '')", "ISNULL(SP.DESSUCURSAL, S.DESSUCURSAL)"))
            Dim desde As String = DesdeExistencia & " LEFT JOIN IVA I ON I.CODIVA = P.CODIVA LEFT JOIN PLANCUENTAS PC ON PC.CODPLANCUENTA = P.CUENTAMERCADERIA" & _
                " WHERE P.CODEMPRESA = " & empCodigo & If(cero, "", " AND PS.CANTIDAD <> 0 ") & condicion & condicionSucursal
            Dim ds As DataSet = InfDatos("SELECT " & grupo & " AS GRUPO, ISNULL(PC.DESPLANCUENTA, '') AS CUENTA, " & CamposExistencia("''") & _
                ", PS.CANTIDAD AS Numero1, PS.CANTIDAD * " & costo & " AS Numero2, " & costo & " AS Numero4" & desde & _
                If(detalle, "", " AND 1 = 0") & " ORDER BY GRUPO, Campo15, Campo12, Campo7", _
                "Fecha", fecha, "Sucursal", sucursal, "Proveedor", proveedor, "LineaNegocio", lineaNegocio, "Familia", familia, _
                "Linea", linea, "Rubro", rubro, "Producto", producto, "Moneda", moneda, "Cotizacion", cotizacion, _
                "Costo", If(ultimoCosto, "Último Costo", "Costo Promedio"), "Agrupado", If(tipo = 1, "Cuenta Contable", If(tipo = 3, "Grupo", "Sucursal")))
            If resumen Then
                Dim t As DataTable = BD.ABD.Consulta("SELECT " & grupo & " AS GRUPO, SUM(PS.CANTIDAD) AS Numero1, SUM(PS.CANTIDAD * " & costo & ") AS Numero2" & _
                    desde & " GROUP BY " & grupo & " ORDER BY 1").Tables(0).Copy
                t.TableName = "Resumen"
                ds.Tables.Add(t)
            End If
            Return ds
        End Function
#End Region

#Region "Movimientos"
        ' Each sale line of the ranges: date, number, branch, customer, seller, product, units, unit
        ' price and amount with IVA in the report's currency.
        Public Function InfMovimientoVenta(ByVal p1 As Object, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal p21 As String, ByVal p22 As String, ByVal p23 As String, ByVal p24 As String, ByVal p25 As String, ByVal p26 As String, ByVal p27 As String, ByVal p28 As String, ByVal Fecha29 As String, ByVal Fecha30 As String, ByVal condiciones As String, ByVal mostrar As Byte) As DataSet
            Dim importe As String = "ROUND(" & InfImporteVenta(True, Importe3) & ", " & canDecimales & ")"
            Return InfDatos("SELECT CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHA, V.NUMVENTA, S.DESSUCURSAL AS SUCURSAL, CL.NUMCLIENTE," & _
                " RTRIM(CL.APELLIDO) + ISNULL(' ' + RTRIM(CL.NOMBRE), '') AS CLIENTE, VE.DESVENDEDOR AS VENDEDOR, P.CODIGOBARRA AS CODIGO, P.DESPRODUCTO AS DESCRIPCION," & _
                " VD.CANTIDADVENTA AS CANTIDAD, CASE WHEN VD.CANTIDADVENTA = 0 THEN 0 ELSE " & importe & " / VD.CANTIDADVENTA END AS PRECIO, " & importe & " AS IMPORTE" & _
                InfDesdeVentas & " WHERE V.CODEMPRESA = " & empCodigo & " AND V.ESTADO = 0 " & condiciones & " ORDER BY V.FECHAVENTA, V.NUMVENTA, VD.LINEA", _
                "Sucursal", InfRango(p6, p8), "LineaNegocio", InfRango(p18, p20), "Vendedor", InfRango(p14, p16), "Cliente", InfRango(p10, p12), _
                "Producto", InfRango(p22, p24), "Proveedor", InfRango(p26, p28), "Fecha", InfRango(Fecha29, Fecha30), "Moneda", p2, "Cotizacion", Importe3, "TituloTodasPaginas", mostrar)
        End Function

        ' Each line of the inventory counts of the ranges (I INVENTARIO), valued at its average cost.
        Public Function InfMovimientoInventario(ByVal p1 As Long, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal Fecha17 As String, ByVal Fecha18 As String, ByVal condiciones As String, ByVal OpcTitulo As Byte) As DataSet
            Return InfDatos("SELECT CONVERT(VARCHAR(10), I.FECHAINVENTARIO, 103) AS FECHA, I.NUMINVENTARIO, S.DESSUCURSAL AS SUCURSAL," & _
                " CASE I.TIPOINVENTARIO WHEN 1 THEN 'GENERAL' ELSE 'PARCIAL' END AS TIPO, P.CODIGOBARRA AS CODIGO, P.DESPRODUCTO AS DESCRIPCION, D.CANTIDAD," & _
                " ROUND(D.COSTOPROMEDIO / " & InfTasa(Importe3) & ", " & canDecimales & ") AS COSTO, ROUND(D.CANTIDAD * D.COSTOPROMEDIO / " & InfTasa(Importe3) & ", " & canDecimales & ") AS IMPORTE" & _
                " FROM INVENTARIO I INNER JOIN INVENTARIODETALLE D ON D.CODINVENTARIO = I.CODINVENTARIO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = I.CODSUCURSAL" & _
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO" & InfJoinProducto & "WHERE I.CODEMPRESA = " & empCodigo & " " & condiciones & _
                " ORDER BY I.FECHAINVENTARIO, I.NUMINVENTARIO, D.LINEA", _
                "Sucursal", InfRango(p6, p8), "LineaNegocio", InfRango(p10, p12), "Producto", InfRango(p14, p16), "Fecha", InfRango(Fecha17, Fecha18), _
                "Moneda", p2, "Cotizacion", Importe3, "TituloTodasPaginas", OpcTitulo)
        End Function
#End Region

#Region "Control de carga"
        ' The adjustments of the ranges (A AJUSTE, C CONCEPTO, T TIPOCOMPROBANTE, M MONEDA): one row
        ' each with its units and cost, or one per line with mostrardetalle; the cost is the average
        ' (mostrarcosto 0) or the last one, in the report's currency.
        Public Function infControlCargaAjustes(ByVal p1 As Long, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal Fecha19 As String, ByVal Fecha20 As String, ByVal condiciones As String, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long, ByVal mostrardetalle As Byte, ByVal mostratit As Byte, ByVal mostrarcosto As Byte, ByVal Fecha29 As String, ByVal Fecha30 As String, ByVal p31 As String, ByVal p32 As String, ByVal p33 As String, ByVal p34 As String) As DataSet
            Dim costo As String = "ROUND(D." & If(mostrarcosto = 0, "COSTOPROMEDIO", "COSTOULTIMO") & " / " & InfTasa(Importe3) & ", " & canDecimales & ")"
            Dim cabecera As String = "A.NUMAJUSTE, CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103), CONVERT(VARCHAR(10), A.FECHAVENCIMIENTO, 103), S.DESSUCURSAL, T.DESCOMPROBANTE, C.DESCONCEPTO, M.DESMONEDA, A.TIPOAJUSTE, A.FECHAAJUSTE"
            Dim columnas As String = "A.NUMAJUSTE, CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS FECHA, CONVERT(VARCHAR(10), A.FECHAVENCIMIENTO, 103) AS VENCIMIENTO," & _
                " S.DESSUCURSAL AS SUCURSAL, T.DESCOMPROBANTE AS COMPROBANTE, C.DESCONCEPTO AS CONCEPTO, M.DESMONEDA AS MONEDA, CASE A.TIPOAJUSTE WHEN 1 THEN 'EN MAS' ELSE 'EN MENOS' END AS TIPO"
            Return InfDatos("SELECT " & columnas & If(mostrardetalle = 1, ", P.CODIGOBARRA AS CODIGO, P.DESPRODUCTO AS DESCRIPCION, D.CANTIDADAJUSTE AS CANTIDAD, " & costo & " AS COSTO, D.CANTIDADAJUSTE * " & costo & " AS IMPORTE", _
                ", SUM(D.CANTIDADAJUSTE) AS CANTIDAD, SUM(D.CANTIDADAJUSTE * " & costo & ") AS IMPORTE") & _
                " FROM AJUSTE A INNER JOIN AJUSTEDETALLE D ON D.CODAJUSTE = A.CODAJUSTE INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO" & _
                " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = A.CODCOMPROBANTE" & _
                " LEFT JOIN CONCEPTO C ON C.CODCONCEPTO = A.CODCONCEPTO LEFT JOIN MONEDA M ON M.CODMONEDA = A.CODMONEDA WHERE A.CODEMPRESA = " & empCodigo & " " & condiciones & _
                If(mostrardetalle = 1, " ORDER BY A.FECHAAJUSTE, A.NUMAJUSTE, D.LINEA", " GROUP BY " & cabecera & " ORDER BY A.FECHAAJUSTE, A.NUMAJUSTE"), _
                "Sucursal", InfRango(p6, p8), "Comprobante", InfRango(p10, p12), "Numero", InfRango(p13, p14), "Moneda", InfRango(p16, p18), _
                "Concepto", InfRango(p32, p34), "Fecha", InfRango(Fecha19, Fecha20), "Vencimiento", InfRango(Fecha29, Fecha30), _
                "MonedaInforme", p2, "Cotizacion", Importe3, "Costo", If(mostrarcosto = 0, "Promedio", "Unitario"), "TituloTodasPaginas", mostratit)
        End Function

        ' Each line of the inventory counts of the ranges, valued at its average cost.
        Public Function infControlCargaInventario(ByVal p1 As Object, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal Fecha19 As String, ByVal Fecha20 As String, ByVal condiciones As String, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal total As Byte, ByVal mostrar As Byte, ByVal saltopagina As Byte) As DataSet
            Dim costo As String = "ROUND(D.COSTOPROMEDIO / " & InfTasa(Importe3) & ", " & canDecimales & ")"
            Return InfDatos("SELECT I.NUMINVENTARIO, CONVERT(VARCHAR(10), I.FECHAINVENTARIO, 103) AS FECHA, S.DESSUCURSAL AS SUCURSAL, T.DESCOMPROBANTE AS COMPROBANTE," & _
                " M.DESMONEDA AS MONEDA, CASE I.TIPOINVENTARIO WHEN 1 THEN 'GENERAL' ELSE 'PARCIAL' END AS TIPO, P.CODIGOBARRA AS CODIGO, P.DESPRODUCTO AS DESCRIPCION," & _
                " D.CANTIDAD, " & costo & " AS COSTO, D.CANTIDAD * " & costo & " AS IMPORTE FROM INVENTARIO I INNER JOIN INVENTARIODETALLE D ON D.CODINVENTARIO = I.CODINVENTARIO" & _
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = I.CODSUCURSAL" & _
                " LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = I.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = I.CODMONEDA" & _
                " WHERE I.CODEMPRESA = " & empCodigo & " " & condiciones & " ORDER BY I.FECHAINVENTARIO, I.NUMINVENTARIO, D.LINEA", _
                "Sucursal", InfRango(p6, p8), "Comprobante", InfRango(p10, p12), "Numero", InfRango(p13, p14), "Moneda", InfRango(p16, p18), _
                "Fecha", InfRango(Fecha19, Fecha20), "MonedaInforme", p2, "Cotizacion", Importe3, "TituloTodasPaginas", mostrar)
        End Function
        ' The purchases of the ranges (C COMPRAS, PRO PROVEEDOR, T TIPOCOMPROBANTE, M MONEDA; the
        ' screen filters verified ones and in-house goods, f FAMILIA): one row each with its units and
        ' cost, or one per line with Opcion27. The cost is the product's average (costo 0) or the
        ' line's, in the report's currency; pda keeps the purchases loaded from a handheld.
        Public Function infControlCargaCompras(ByVal p1 As Object, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal Fecha21 As String, ByVal Fecha22 As String, ByVal condiciones As String, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal Opcion27 As Boolean, ByVal grupo As Byte, ByVal costo As Byte, ByVal pda As Byte, ByVal compras As Byte) As DataSet
            Dim c As String = "ROUND(" & If(costo = 0, "P.COSTOPROMEDIO", "CD.COSTOBRUTO * C.COTIZACION1") & " / " & InfTasa(Importe3) & ", " & canDecimales & ")"
            Dim columnas As String = "C.NUMCOMPRA, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHA, S.DESSUCURSAL AS SUCURSAL, T.DESCOMPROBANTE AS COMPROBANTE," & _
                " PRO.NUMPROVEEDOR, RTRIM(PRO.APELLIDO) + ISNULL(' ' + RTRIM(PRO.NOMBRE), '') AS PROVEEDOR, M.DESMONEDA AS MONEDA, CASE C.VERIFICADO WHEN 1 THEN 'SI' ELSE 'NO' END AS VERIFICADO"
            Return InfDatos("SELECT " & columnas & If(Opcion27, ", P.CODIGOBARRA AS CODIGO, P.DESPRODUCTO AS DESCRIPCION, CD.CANTIDADCOMPRA AS CANTIDAD, " & c & " AS COSTO, CD.CANTIDADCOMPRA * " & c & " AS IMPORTE", _
                ", SUM(CD.CANTIDADCOMPRA) AS CANTIDAD, SUM(CD.CANTIDADCOMPRA * " & c & ") AS IMPORTE") & _
                " FROM COMPRAS C INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = CD.CODPRODUCTO" & _
                " LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL INNER JOIN PROVEEDOR PRO ON PRO.CODPROVEEDOR = C.CODPROVEEDOR" & _
                " LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = C.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA" & _
                " WHERE C.CODEMPRESA = " & empCodigo & If(pda = 1, " AND C.PDA = 1 ", " ") & condiciones & _
                If(Opcion27, " ORDER BY C.FECHACOMPRA, C.NUMCOMPRA, CD.LINEA", " GROUP BY C.NUMCOMPRA, C.FECHACOMPRA, S.DESSUCURSAL, T.DESCOMPROBANTE, PRO.NUMPROVEEDOR, PRO.APELLIDO, PRO.NOMBRE, M.DESMONEDA, C.VERIFICADO ORDER BY C.FECHACOMPRA, C.NUMCOMPRA"), _
                "Sucursal", InfRango(p6, p8), "Proveedor", InfRango(p10, p12), "Comprobante", InfRango(p14, p16), "Moneda", InfRango(p18, p20), _
                "Fecha", InfRango(Fecha21, Fecha22), "MonedaInforme", p2, "Cotizacion", Importe3, "Costo", If(costo = 0, "Promedio", "Unitario"), _
                "Compras", Choose(compras + 1, "No Verificadas", "Verificadas", "Todas"), "SoloConPDA", pda = 1, "TituloTodasPaginas", grupo)
        End Function
#End Region

#Region "Existencias"
        ' Stock of each depot (PS), its branch, product and groups. Text1 repeats the title; Text2..4
        ' break by family, line and group; with Opcion27 one row per serialized item in stock.
        Public Function infRangoExistenciaDetallado(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal PRODUCTO1 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal PRODUCTO2 As String, ByVal p13 As String, ByVal p14 As String, ByVal PRODUCTO3 As String, ByVal p16 As String, ByVal p17 As String, ByVal Fecha18 As String, ByVal Fecha19 As String, ByVal Text1 As Byte, ByVal condicion As String, ByVal orden As String, ByVal tipo As Integer, ByVal Text2 As Byte, ByVal Text3 As Byte, ByVal Text4 As Byte, ByVal Opcion27 As Boolean) As DataSet
            Return InfDatos(If(Opcion27, "SELECT " & CamposExistencia("SE.SERIE") & ", 1 AS Numero1 FROM " & Series & DesdeSeries & " WHERE SE.ESTADO = 0 AND ", _
                "SELECT " & CamposExistencia("''") & ", PS.CANTIDAD AS Numero1" & DesdeExistencia & " WHERE ") & "P.CODEMPRESA = " & empCodigo & " " & condicion & _
                " ORDER BY Campo15, Campo9" & Cortes(Text2, Text3, Text4, orden, tipo) & ", Campo16", _
                "Sucursal", InfRango(p1, p2), "Proveedor", InfRango(p3, p4), "Producto", InfRango(p5, p6), "Familia", InfRango(p8, p9), _
                "LineaNegocio", InfRango(p10, p11), "Linea", InfRango(p13, p14), "Rubro", InfRango(p16, p17), "FechaIngreso", InfRango(Fecha18, Fecha19), _
                "TituloTodasPaginas", Text1, "SoloConSerie", Opcion27)
        End Function

        ' The same per branch (S, not a depot): the stock of its depots (ESTADO2 = 1 and belonging
        ' to it) added up, for every product, so that products without stock show 0; with Opcion27
        ' the serialized items in those depots.
        Public Function infRangoExistenciaDetallado2(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal PRODUCTO1 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal PRODUCTO2 As String, ByVal p13 As String, ByVal p14 As String, ByVal PRODUCTO3 As String, ByVal p16 As String, ByVal p17 As String, ByVal Fecha18 As String, ByVal Fecha19 As String, ByVal cant As Byte, ByVal condicion As String, ByVal orden As String, ByVal tipo As Integer, ByVal c2 As Byte, ByVal c3 As Byte, ByVal c4 As Byte, ByVal Opcion27 As Boolean) As DataSet
            Dim resto As String = " LEFT JOIN SUCURSAL SP ON SP.CODSUCURSAL = S.CODSUCURSALPERTENECE" & InfJoinProducto & " WHERE "
            Return InfDatos(If(Opcion27, "SELECT " & CamposExistencia("SE.SERIE") & ", 1 AS Numero1 FROM " & Series & " INNER JOIN SUCURSAL SD ON SD.CODSUCURSAL = SE.CODSUCURSAL AND SD.ESTADO2 = 1" & _
                " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = SD.CODSUCURSALPERTENECE" & resto & "SE.ESTADO = 0 AND ", _
                "SELECT " & CamposExistencia("''") & ", ISNULL((SELECT SUM(PSS.CANTIDAD) FROM PRODUCTOSUCURSAL PSS INNER JOIN SUCURSAL SUC ON SUC.CODSUCURSAL = PSS.CODSUCURSAL" & _
                " WHERE SUC.CODSUCURSALPERTENECE = S.CODSUCURSAL AND SUC.ESTADO2 = 1 AND PSS.CODPRODUCTO = P.CODPRODUCTO), 0) AS Numero1" & _
                " FROM PRODUCTOS P INNER JOIN SUCURSAL S ON S.CODEMPRESA = P.CODEMPRESA AND S.ESTADO2 = 0" & resto) & _
                "P.CODEMPRESA = " & empCodigo & " " & condicion & " ORDER BY Campo15, Campo9" & Cortes(c2, c3, c4, orden, tipo) & ", Campo16", _
                "Sucursal", InfRango(p1, p2), "Proveedor", InfRango(p3, p4), "Producto", InfRango(p5, p6), "Familia", InfRango(p8, p9), _
                "LineaNegocio", InfRango(p10, p11), "Linea", InfRango(p13, p14), "Rubro", InfRango(p16, p17), "FechaIngreso", InfRango(Fecha18, Fecha19), _
                "TituloTodasPaginas", cant, "SoloConSerie", Opcion27)
        End Function

        ' The stock of each depot rebuilt to the day Fecha26 from the items kept one by one: TPYs
        ' (corte 0) or handsets (1) that had come in by then (their purchase or inventory count, else
        ' the day they were recorded) and had not gone out (sold or adjusted) before its end. One row per
        ' item with Opcion25, else the count per depot and product.
        Public Function infRangoExistenciaDetalladoReconstruido(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal PRODUCTO1 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal PRODUCTO2 As String, ByVal p11 As String, ByVal p12 As String, ByVal PRODUCTO3 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal sum As Byte, ByVal condicion As String, ByVal orden As String, ByVal tipo As Integer, ByVal cat As Byte, ByVal linn As Byte, ByVal fecCorte As Byte, ByVal Opcion25 As Boolean, ByVal Fecha26 As String, ByVal corte As Integer) As DataSet
            Dim fin As String = "CAST('" & Fecha26.Replace("'", "''") & " 23:59:59' AS DATETIME)"
            Dim sql As String = "SELECT " & CamposExistencia("SE.SERIE") & ", 1 AS Numero1 FROM (" & If(corte = 0, Tpys, Equipos) & ") SE INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = SE.CODPRODUCTO" & _
                DesdeSeries & " LEFT JOIN VENTAS VV ON VV.CODVENTA = SE.CODVENTA AND VV.ESTADO = 0 LEFT JOIN AJUSTE AA ON AA.CODAJUSTE = SE.CODAJUSTE" & _
                " LEFT JOIN INVENTARIO II ON II.CODINVENTARIO = SE.CODINVENTARIO LEFT JOIN COMPRAS CC ON CC.CODCOMPRA = SE.CODCOMPRA" & _
                " WHERE P.CODEMPRESA = " & empCodigo & " AND ISNULL(CC.FECHACOMPRA, ISNULL(II.FECHAINVENTARIO, SE.FECGRA)) <= " & fin & _
                " AND (SE.ESTADO = 0 OR ISNULL(VV.FECHAVENTA, AA.FECHAAJUSTE) > " & fin & ") " & condicion
            Return InfDatos(If(Opcion25, sql, Sumar(sql)) & " ORDER BY Campo15, Campo12" & Cortes(cat, linn, fecCorte, orden, tipo) & ", Campo16", _
                "Sucursal", InfRango(p1, p2), "Producto", InfRango(p3, p4), "Familia", InfRango(p6, p7), "LineaNegocio", InfRango(p8, p9), _
                "Linea", InfRango(p11, p12), "Rubro", InfRango(p14, p15), "FechaIngreso", InfRango(Fecha16, Fecha17), "Fecha", Fecha26, _
                "TipoProducto", If(corte = 0, "TPY", "Equipos"), "TituloTodasPaginas", sum, "SoloConSerie", Opcion25)
        End Function

        ' The stock in each seller's depot (VENDEDOR.CODSUCURSALPRODUCTO; PSV its stock row), by
        ' description (tipo 0) or code; "Total" adds it up per product.
        Public Function infExistenciaTotalVendedores(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal Fecha7 As String, ByVal Fecha8 As String, ByVal orden As Byte, ByVal condicion As String, ByVal tipo As Integer) As DataSet
            Dim desde As String = " FROM PRODUCTOSUCURSAL PSV INNER JOIN VENDEDOR V ON V.CODSUCURSALPRODUCTO = PSV.CODSUCURSAL INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PSV.CODPRODUCTO" & _
                " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PSV.CODSUCURSAL WHERE P.CODEMPRESA = " & empCodigo & " " & condicion
            Dim ds As DataSet = InfDatos("SELECT P.CODIGOBARRA AS CODIGO, P.DESPRODUCTO AS DESCRIPCION, V.NUMVENDEDOR, V.DESVENDEDOR AS VENDEDOR, S.DESSUCURSAL AS DEPOSITO, PSV.CANTIDAD" & _
                desde & " ORDER BY " & If(tipo = 0, "2, 1", "1") & ", 3", _
                "Sucursal", InfRango(p1, p2), "Producto", InfRango(p3, p4), "Vendedor", InfRango(p5, p6), "FechaIngreso", InfRango(Fecha7, Fecha8), "TituloTodasPaginas", orden)
            Dim t As DataTable = BD.ABD.Consulta("SELECT P.CODIGOBARRA AS CODIGO, P.DESPRODUCTO AS DESCRIPCION, SUM(PSV.CANTIDAD) AS CANTIDAD" & desde & _
                " GROUP BY P.CODIGOBARRA, P.DESPRODUCTO ORDER BY " & If(tipo = 0, "2, 1", "1")).Tables(0).Copy
            t.TableName = "Total"
            ds.Tables.Add(t)
            Return ds
        End Function
        ' The differences between the counts (C INVENTARIO, FECHACIERRE its date) and the stock:
        ' before closing (p16 0: open counts against the depot's stock now) or after (1: closed
        ' counts against the stock the close replaced, STOCKANTERIOR; none recorded, no difference).
        ' Valued at the count's average cost; Orden 0 by code, 1 by description.
        Public Function infRangoDiferenciaInventario(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal Fecha9 As String, ByVal Fecha10 As String, ByVal p11 As String, ByVal p12 As String, ByVal condiciones As String, ByVal checkTitulo As Byte, ByVal Orden As Byte, ByVal p16 As Integer, ByVal Pre As Byte) As DataSet
            Dim sistema As String = If(p16 = 0, "ISNULL(PS.CANTIDAD, 0)", "ISNULL(D.STOCKANTERIOR, D.CANTIDAD)")
            Return InfDatos("SELECT S.NUMSUCURSAL, S.DESSUCURSAL AS SUCURSAL, CONVERT(VARCHAR(10), C.FECHACIERRE, 103) AS FECHA, C.NUMINVENTARIO, P.CODIGOBARRA AS CODIGO," & _
                " P.DESPRODUCTO AS DESCRIPCION, F.DESFAMILIA AS FAMILIA, D.CANTIDAD AS CONTADO, " & sistema & " AS SISTEMA, D.CANTIDAD - " & sistema & " AS DIFERENCIA," & _
                " D.COSTOPROMEDIO AS COSTO, (D.CANTIDAD - " & sistema & ") * D.COSTOPROMEDIO AS IMPORTE" & _
                " FROM (SELECT I.*, I.FECHAINVENTARIO AS FECHACIERRE FROM INVENTARIO I) C INNER JOIN INVENTARIODETALLE D ON D.CODINVENTARIO = C.CODINVENTARIO" & _
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL" & _
                " LEFT JOIN PRODUCTOSUCURSAL PS ON PS.CODPRODUCTO = D.CODPRODUCTO AND PS.CODSUCURSAL = C.CODSUCURSAL" & InfJoinProducto & _
                " WHERE C.CODEMPRESA = " & empCodigo & " AND C.ESTADO = " & If(p16 = 0, 0, 1) & " " & condiciones & _
                " ORDER BY S.NUMSUCURSAL, " & If(Orden = 0, "5", "6") & ", C.FECHACIERRE", _
                "Sucursal", InfRango(p1, p2), "Familia", InfRango(p3, p4), "Linea", InfRango(p5, p6), "Producto", InfRango(p7, p8), _
                "Rubro", InfRango(p11, p12), "Fecha", InfRango(Fecha9, Fecha10), "Cierre", If(p16 = 0, "Pre", "Post"), "TituloTodasPaginas", checkTitulo)
        End Function
#End Region

    End Class
End Namespace
