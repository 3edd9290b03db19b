Imports SentProductoPrecio
Namespace Global.SentProducto
    ''' <summary>
    ''' Products: the PRODUCTOS row, its per-branch stock rows in PRODUCTOSUCURSAL and its PRECIO
    ''' prices. Insertar, Modificar and Eliminar change them and record each successful change
    ''' through Auditar. ActualizarCostoStock rebuilds stock and costs from the movement tables,
    ''' with Existencia working out each product and branch in memory. The other functions read
    ''' products, prices and lots.
    ''' </summary>
    Public Class Producto
        ''' <summary>
        ''' Gathers one line per product that Insertar_REGISTRANDO failed to add, each starting with
        ''' &gt;&gt;&gt; PRODUCTO and the barcode. Nothing here clears it, so it grows across calls.
        ''' </summary>
        Public txt_error As String
        ''' <summary>
        ''' condicion and condicionSucursal are appended to the WHERE as they come, so each must be
        ''' empty or start with AND; they may use the aliases P, F, L, R and S. Nothing is written
        ''' until every statement is built, and then all go to PP.Cambiar in one batch.
        ''' </summary>
        Public Function ActualizarCostoStock(ByVal Fecha1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal Importe13 As String, ByVal p14 As Long, ByVal canDecimales As Integer, ByVal p16 As Boolean, ByVal p17 As Boolean, ByVal Importe18 As Decimal, ByVal PRODUCTO1 As String, ByVal PRODUCTO2 As String, ByVal PRODUCTO3 As String, ByVal condicion As String, ByVal condicionSucursal As String, ByVal p24 As String, ByVal p25 As Boolean, ByVal p26 As Boolean, ByVal p27 As Integer, ByVal EmpCodigo As Long) As Boolean
            ' For the products (condicion: P, F, L, R) and branches (condicionSucursal: S) in the ranges, up to
            ' the day Fecha1: each branch's stock becomes what its movements imply (Existencia); a branch
            ' without a stock row for the product gets one; every branch takes the product's last cost; and
            ' the product's average cost becomes the average of its branches' average costs weighted by
            ' their stock (kept when no branch in the ranges has stock).
            Try
                ' A day that PP.F turns into NULL ends the run with False before any query.
                Dim dia As String = PP.F(Fecha1)
                If dia = "NULL" Then Return False
                ' The bound takes in the whole day Fecha1 whatever time is stored: a movement at
                ' 23:59 on that day is still before the next midnight. Every source is aliased X,
                ' so the same text also limits each source to the company.
                Dim hasta As String = " < DATEADD(DAY, 1, " & dia & ") AND X.CODEMPRESA = " & EmpCodigo
                ' Every unit moved up to that day, signed as the data classes move the stock: purchases (valid)
                ' and sales returns (not voided) in, sales (valid) and purchase returns out (purchases, sales and
                ' purchase returns only of products that keep stock), adjustments in (TIPOAJUSTE 1) or out,
                ' transfers (not voided) out of the origin and into the destination.
                Dim movimientos As DataTable = PP.Tabla( _
                    "SELECT D.CODPRODUCTO, ISNULL(D.CODSUCURSAL, X.CODSUCURSAL) AS CODSUCURSAL, X.FECHACOMPRA AS FECHA, D.CANTIDADCOMPRA AS CANTIDAD FROM COMPRAS X INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = X.CODCOMPRA" & _
                    " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE X.ESTADO = 0 AND P.ACTUALIZARSTOCK = 1 AND X.FECHACOMPRA" & hasta & _
                    " UNION ALL SELECT D.CODPRODUCTO, D.CODSUCURSAL, X.FECHAVENTA, -D.CANTIDADVENTA FROM VENTAS X INNER JOIN VENTASDETALLE D ON D.CODVENTA = X.CODVENTA" & _
                    " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE X.ESTADO = 0 AND P.ACTUALIZARSTOCK = 1 AND X.FECHAVENTA" & hasta & _
                    " UNION ALL SELECT D.CODPRODUCTO, ISNULL(D.CODSUCURSAL, X.CODSUCURSAL), X.FECHADEVOLUCION, D.CANTIDADDEVOLUCION FROM DEVOLUCION X INNER JOIN DEVOLUCIONDETALLE D ON D.CODDEVOLUCION = X.CODDEVOLUCION" & _
                    " WHERE X.ESTADO = 0 AND X.FECHADEVOLUCION" & hasta & _
                    " UNION ALL SELECT D.CODPRODUCTO, D.CODSUCURSAL, X.FECHADEVOLUCION, -D.CANTIDADDEVUELTA FROM DEVOLUCIONCOMPRA X INNER JOIN DEVOLUCIONCOMPRADETALLE D ON D.CODDEVOLUCION = X.CODDEVOLUCION" & _
                    " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE P.ACTUALIZARSTOCK = 1 AND X.FECHADEVOLUCION" & hasta & _
                    " UNION ALL SELECT D.CODPRODUCTO, X.CODSUCURSAL, X.FECHAAJUSTE, CASE WHEN X.TIPOAJUSTE = 1 THEN D.CANTIDADAJUSTE ELSE -D.CANTIDADAJUSTE END FROM AJUSTE X INNER JOIN AJUSTEDETALLE D ON D.CODAJUSTE = X.CODAJUSTE" & _
                    " WHERE X.FECHAAJUSTE" & hasta & _
                    " UNION ALL SELECT D.CODPRODUCTO, X.CODSUCURSAL, X.FECHATRANSFERENCIA, -D.CANTIDADTRANFERENCIA FROM TRANSFERENCIAS X INNER JOIN TRANSFERENCIASDETALLE D ON D.CODTRANSFERENCIA = X.CODTRANSFERENCIA" & _
                    " WHERE X.ESTADO = 0 AND X.FECHATRANSFERENCIA" & hasta & _
                    " UNION ALL SELECT D.CODPRODUCTO, X.SUCURSALDESTINO, X.FECHATRANSFERENCIA, D.CANTIDADTRANFERENCIA FROM TRANSFERENCIAS X INNER JOIN TRANSFERENCIASDETALLE D ON D.CODTRANSFERENCIA = X.CODTRANSFERENCIA" & _
                    " WHERE X.ESTADO = 0 AND X.FECHATRANSFERENCIA" & hasta)
                ' The closed counts (ESTADO 1) up to that day, with their lines (a general count may have none).
                Dim conteos As DataTable = PP.Tabla("SELECT X.CODSUCURSAL, X.FECHAINVENTARIO, X.TIPOINVENTARIO, D.CODPRODUCTO, D.CANTIDAD FROM INVENTARIO X" & _
                    " LEFT JOIN INVENTARIODETALLE D ON D.CODINVENTARIO = X.CODINVENTARIO WHERE X.ESTADO = 1 AND X.FECHAINVENTARIO" & hasta)
                ' One row per product and branch: the inner join to SUCURSAL on the company pairs
                ' every product with every branch. PRODUCTOSUCURSAL is left-joined, so CANTIDAD is
                ' DBNull when the pair has no stock row yet. FAMILIA, LINEA and RUBRO are joined
                ' only so condicion can filter on them.
                Dim t As DataTable = PP.Tabla("SELECT P.CODPRODUCTO, S.CODSUCURSAL, P.ULTIMOCOSTO, P.COSTOPROMEDIO, PS.CANTIDAD, PS.COSTOPROMEDIO AS COSTOSUCURSAL FROM PRODUCTOS P LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA" & _
                    " LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO INNER JOIN SUCURSAL S ON S.CODEMPRESA = P.CODEMPRESA" & _
                    " LEFT JOIN PRODUCTOSUCURSAL PS ON PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = S.CODSUCURSAL WHERE P.CODEMPRESA = " & EmpCodigo & " " & condicion & " " & condicionSucursal & " ORDER BY P.CODPRODUCTO")
                ' sql gathers the statements one per line. For each product, cantidad sums the
                ' positive stock and valor sums stock times the branch's average cost, for the
                ' weighted average.
                Dim sql As New System.Text.StringBuilder
                Dim cantidad As New Dictionary(Of Long, Decimal), valor As New Dictionary(Of Long, Decimal)
                For Each r As DataRow In t.Rows
                    Dim cod As Long = CLng(r("CODPRODUCTO"))
                    ' Worked out in memory from the movements and counts read once above, so the
                    ' same few queries serve every product and branch.
                    Dim stock As Decimal = Existencia(cod, CLng(r("CODSUCURSAL")), movimientos, conteos)
                    ' A branch without a stock row gets one with the computed stock and the
                    ' product's last and average costs; it does not enter the average below.
                    If IsDBNull(r("CANTIDAD")) Then
                        sql.Append("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, ULTIMOCOSTO, COSTOPROMEDIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & r("CODSUCURSAL") & ", " & PP.N(stock) & ", " & _
                            PP.N(r("ULTIMOCOSTO")) & ", " & PP.N(r("COSTOPROMEDIO")) & ", GETDATE(), " & EmpCodigo & ")" & vbCrLf)
                    Else
                        ' An existing row gets the new quantity and the product's last cost. Its
                        ' own average cost is left as it is and feeds the weighted average.
                        sql.Append("UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & PP.N(stock) & ", ULTIMOCOSTO = " & PP.N(r("ULTIMOCOSTO")) & ", FECGRA = GETDATE() WHERE CODPRODUCTO = " & cod & " AND CODSUCURSAL = " & r("CODSUCURSAL") & vbCrLf)
                        ' Only positive stock counts. Branch A with 10 at 100 and branch B with 30
                        ' at 120 give (1000 + 3600) / 40 = 115; a branch at 0 or below adds
                        ' nothing.
                        If stock > 0 Then
                            cantidad(cod) = If(cantidad.ContainsKey(cod), cantidad(cod), 0D) + stock
                            valor(cod) = If(valor.ContainsKey(cod), valor(cod), 0D) + stock * CDec(r("COSTOSUCURSAL"))
                        End If
                    End If
                Next
                ' A product with no positive stock in the rows read has no key here and keeps its
                ' average cost.
                For Each cod As Long In cantidad.Keys
                    ' The average is rounded to 5 decimals before PP.N writes it.
                    sql.Append("UPDATE PRODUCTOS SET COSTOPROMEDIO = " & PP.N(Math.Round(valor(cod) / cantidad(cod), 5)) & ", FECGRA = GETDATE() WHERE CODPRODUCTO = " & cod & vbCrLf)
                Next
                ' With no rows to touch, True comes back without a call to the database.
                Return sql.Length = 0 OrElse PP.Cambiar(sql.ToString)
            Catch ex As Exception
                ' Any error, from a query or a conversion, is written to standard error and
                ' returned as False. An error while the statements are still being built leaves
                ' the tables untouched, since the batch runs last.
                Console.Error.WriteLine("ActualizarCostoStock: " & ex.Message)
                Return False
            End Try
        End Function
        ''' <summary>
        ''' The stock of a product at a branch that the movements and closed counts give: the latest count
        ''' of the branch that covers the product (a general one, TIPOINVENTARIO 1, covers every product,
        ''' 0 for those it did not list; a partial one the products it lists) sets it, as its close did, to
        ''' what that day's counts list, and the movements of later days add to it. Without a count, all
        ''' the movements add up.
        ''' </summary>
        Private Shared Function Existencia(ByVal cod As Long, ByVal suc As Long, ByVal movimientos As DataTable, ByVal conteos As DataTable) As Decimal
            ' desde is the day of the latest count found so far. MinValue means there is none yet,
            ' so every movement counts.
            Dim desde As Date = Date.MinValue, stock As Decimal = 0
            ' The filter also lets through a general count's lines for other products. A general
            ' count with no lines comes as one row whose product is DBNull.
            For Each c As DataRow In conteos.Select("CODSUCURSAL = " & suc & " AND (TIPOINVENTARIO = 1 OR CODPRODUCTO = " & cod & ")")
                Dim dia As Date = CDate(c("FECHAINVENTARIO")).Date
                ' A later day starts over at 0, so only the latest day's counts set the stock.
                ' Rows can come in any order, because an earlier day neither resets nor adds.
                If dia > desde Then desde = dia : stock = 0
                ' Only this product's lines on that day add, so several counts on one day add up,
                ' and a general count that did not list the product leaves 0.
                If dia = desde AndAlso Not IsDBNull(c("CODPRODUCTO")) AndAlso CLng(c("CODPRODUCTO")) = cod Then stock += CDec(c("CANTIDAD"))
            Next
            For Each m As DataRow In movimientos.Select("CODPRODUCTO = " & cod & " AND CODSUCURSAL = " & suc)
                ' Only days strictly after the count add. Example: a count of 5 on day D, then +3
                ' and -1 on later days and +2 on D itself, gives 5 + 3 - 1 = 7.
                If CDate(m("FECHA")).Date > desde Then stock += CDec(m("CANTIDAD"))
            Next
            Return stock
        End Function
        ''' <summary>
        ''' A price whose list is not in TIPOLISTA gets the label TELEFONIA. Priority and IVA are
        ''' left-joined too, so a price without them is kept, with coefficient 1. Rows sort by the
        ''' priority's ORDEN, then by list number.
        ''' </summary>
        Public Function CargarPrecio(ByVal CODPRODUCTO As Object, ByVal CANDECIMALESIMPORTE As String, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Integer) As DataTable
            ' The product's prices in every list (CODSUCURSAL 0: of all branches), by priority; the gross
            ' price is the net one times the IVA coefficient.
            Return PP.Tabla("SELECT ISNULL(RTRIM(TL.NUMLISTA) + ' - ' + RTRIM(TL.DESLISTA), 'TELEFONIA') AS LISTAPRECIO, M.DESMONEDA AS MONEDA, PR.DESPRIORIDAD AS PRIORIDAD, PC.PRECIOVENTA AS PRECIONETO," & _
                " PC.PRECIOVENTA * ISNULL(I.COHEFICIENTE, 1) AS PRECIOBRUTO, PC.CODMONEDA FROM PRECIO PC INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PC.CODPRODUCTO LEFT JOIN TIPOLISTA TL ON TL.CODLISTA = PC.CODLISTA" & _
                " INNER JOIN MONEDA M ON M.CODMONEDA = PC.CODMONEDA LEFT JOIN PRECIOPRIORIDAD PR ON PR.CODPRIORIDAD = PC.CODPRIORIDAD LEFT JOIN IVA I ON I.CODIVA = P.CODIVA" & _
                " WHERE PC.CODPRODUCTO = " & Val(CODPRODUCTO) & " AND PC.CODEMPRESA = " & EmpCodigo & IIf(CODSUCURSAL <> 0, " AND PC.CODSUCURSAL = " & CODSUCURSAL, "") & " ORDER BY PR.ORDEN, TL.NUMLISTA")
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long, ByVal filtroPor As Byte, ByVal filtro As String) As DataTable
            ' filtroPor is the position in Producto's filter list: 1 family, 2 line, 3 rubro, 4 category,
            ' 5 sub-category, 6 brand; filtro the chosen code ("0": every product).
            Dim campos() As String = {"", "CODFAMILIA", "CODLINEA", "CODRUBRO", "CODCATEGORIA", "CODSUBCATEGORIA", "CODMARCA"}
            Dim donde As String = ""
            ' A position outside 1 to 6, or a filtro that Val reads as 0 (empty or non-numeric
            ' text included), leaves the query unfiltered. Example: filtroPor 3 with filtro 12
            ' adds AND CODRUBRO = 12.
            If filtroPor > 0 AndAlso filtroPor < campos.Length AndAlso Val(filtro) <> 0 Then donde = " AND " & campos(filtroPor) & " = " & Val(filtro)
            Return PP.Tabla("SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODEMPRESA = " & EmpCodigo & donde & " ORDER BY CODPRODUCTO", "CODIGO")
        End Function
        ''' <summary>
        ''' Code columns come as 0 when the product has none, while their number and description
        ''' come as NULL from the left joins. COLOR and TALLE are matched by number and company, so
        ''' their CODEMPRESA columns show whether the number was found.
        ''' </summary>
        Public Function DsRecorrerDescripcion(ByVal CODPRODUCTO As Long) As DataTable
            ' The product with the number and description of every code it refers to. CANTIDADUNIDAD is the
            ' quantity from which PORCENCANTIDAD % off applies; PRECIOIVA the last cost with IVA.
            Return PP.Tabla("SELECT P.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, P.CODIGOORIGINAL, ISNULL(P.CODPROVEEDOR, 0) AS CODPROVEEDOR, PR.NUMPROVEEDOR, RTRIM(PR.APELLIDO) + ' ' + RTRIM(ISNULL(PR.NOMBRE, '')) AS DESPROVEEDOR, P.IMAGEN," & _
                " ISNULL(P.CODFAMILIA, 0) AS CODFAMILIA, F.NUMFAMILIA, F.DESFAMILIA, ISNULL(P.CODLINEA, 0) AS CODLINEA, L.NUMLINEA, L.DESLINEA, ISNULL(P.CODRUBRO, 0) AS CODRUBRO, R.NUMRUBRO, R.DESRUBRO, ISNULL(P.CODCATEGORIA, 0) AS CODCATEGORIA, CA.NUMCATEGORIA, CA.DESCATEGORIA," & _
                " ISNULL(P.CODSUBCATEGORIA, 0) AS CODSUBCATEGORIA, SC.NUMSUBCATEGORIA, SC.DESSUBCATEGORIA, ISNULL(P.CODMARCA, 0) AS CODMARCA, MA.NUMMARCA, MA.DESMARCA, CO.CODEMPRESA AS CO_CODEMPRESA, P.NUMCOLOR, CO.DESCOLOR," & _
                " TA.CODEMPRESA AS TA_CODEMPRESA, P.NUMTALLE, TA.DESTALLE, ISNULL(P.CODMEDIDA, 0) AS CODMEDIDA, U.NUMMEDIDA, U.DESMEDIDA, P.OBSERVACION, ISNULL(P.CODESTADOPRODUCTO, 0) AS CODESTADOPRODUCTO, E.NUMESTADOPRODUCTO, E.DESESTADOPRODUCTO," & _
                " ISNULL(P.CODLINEANEGOCIO, 0) AS CODLINEANEGOCIO, LN.NUMLINEANEGOCIO, LN.DESLINEANEGOCIO, ISNULL(P.CODIVA, 0) AS CODIVA, I.NUMIVA, I.DESIVA, ISNULL(P.CODDESCUENTO, 0) AS CODDESCUENTO, D.NUMDESCUENTO, D.PORCENTAJEDESCUENTO," & _
                " CONVERT(VARCHAR(10), P.FECHAINGRESO, 103) AS FECHAINGRESO, P.PRODUCTOACTIVO, P.ACTUALIZARSTOCK, P.GARANTIA, P.MANEJAVENC," & _
                " ISNULL(P.CUENTAMERCADERIA, 0) AS CUENTAMERCADERIA, C1.NUMPLANCUENTA AS NUMPLANCUENTAMERCADERIA, C1.DESPLANCUENTA AS DESPLANCUENTAMERCADERIA, ISNULL(P.CUENTAVENTA, 0) AS CUENTAVENTA, C2.NUMPLANCUENTA AS NUMPLANCUENTAVENTA, C2.DESPLANCUENTA AS DESPLANCUENTAVENTA," & _
                " ISNULL(P.CUENTAVENTAPUBLICO, 0) AS CUENTAVENTAPUBLICO, C4.NUMPLANCUENTA AS NUMPLANCUENTAVENTAPUBLICO, C4.DESPLANCUENTA AS DESPLANCUENTAVENTAPUBLICO, ISNULL(P.CUENTACOSTO, 0) AS CUENTACOSTO, C3.NUMPLANCUENTA AS NUMPLANCUENTACOSTO, C3.DESPLANCUENTA AS DESPLANCUENTACOSTO," & _
                " ISNULL(P.CODEMBALAJE, 0) AS CODEMBALAJE, EM.NUMMEDIDA AS NUMEMBALAJE, EM.DESMEDIDA AS DESEMBALAJE, ISNULL(P.CODATRIBUTO1PRO, 0) AS CODATRIBUTO1PRO, A1.NUMATRIBUTO1PRO, A1.DESATRIBUTO1PRO, ISNULL(P.CODATRIBUTO2PRO, 0) AS CODATRIBUTO2PRO, A2.NUMATRIBUTO2PRO, A2.DESATRIBUTO2PRO," & _
                " ISNULL(P.CODSEGMENTO, 0) AS CODSEGMENTO, SE.NUMSEGMENTO, SE.DESSEGMENTO, ISNULL(P.CODCENTRO, 0) AS CODCENTRO, CC.NUMCENTRO, CC.DESCENTRO, ISNULL(P.CODMONEDA, 0) AS CODMONEDA, M.NUMMONEDA, M.DESMONEDA," & _
                " P.ULTIMOCOSTO * ISNULL(I.COHEFICIENTE, 1) AS PRECIOIVA, P.PORCENCOMI, P.COSTOANTERIOR, P.ULTIMOCOSTO, P.COSTOPROMEDIO, P.STOCKMINIMO, P.STOCKMAXIMO, P.PESOMINIMO, P.PESOMAXIMO," & _
                " P.CANTIDADMAYORISTA, P.STOCKPAQUETE, P.CANTIDAD AS CANTIDADUNIDAD, P.PORCENCANTIDAD, P.EMBALAJEESTADISTICO, P.UNIDADESTADISTICA" & _
                " FROM PRODUCTOS P LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = P.CODPROVEEDOR LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA" & _
                " LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO LEFT JOIN CATEGORIAPRODUCTO CA ON CA.CODCATEGORIA = P.CODCATEGORIA LEFT JOIN SUBCATEGORIAPRODUCTO SC ON SC.CODSUBCATEGORIA = P.CODSUBCATEGORIA" & _
                " LEFT JOIN MARCA MA ON MA.CODMARCA = P.CODMARCA LEFT JOIN COLOR CO ON CO.NUMCOLOR = P.NUMCOLOR AND CO.CODEMPRESA = P.CODEMPRESA LEFT JOIN TALLE TA ON TA.NUMTALLE = P.NUMTALLE AND TA.CODEMPRESA = P.CODEMPRESA" & _
                " LEFT JOIN UNIDADMEDIDA U ON U.CODMEDIDA = P.CODMEDIDA LEFT JOIN UNIDADMEDIDA EM ON EM.CODMEDIDA = P.CODEMBALAJE LEFT JOIN ESTADOPRODUCTO E ON E.CODESTADOPRODUCTO = P.CODESTADOPRODUCTO" & _
                " LEFT JOIN LINEANEGOCIO LN ON LN.CODLINEANEGOCIO = P.CODLINEANEGOCIO LEFT JOIN IVA I ON I.CODIVA = P.CODIVA LEFT JOIN DESCUENTOPRODUCTO D ON D.CODDESCUENTO = P.CODDESCUENTO" & _
                " LEFT JOIN PLANCUENTAS C1 ON C1.CODPLANCUENTA = P.CUENTAMERCADERIA LEFT JOIN PLANCUENTAS C2 ON C2.CODPLANCUENTA = P.CUENTAVENTA LEFT JOIN PLANCUENTAS C3 ON C3.CODPLANCUENTA = P.CUENTACOSTO" & _
                " LEFT JOIN PLANCUENTAS C4 ON C4.CODPLANCUENTA = P.CUENTAVENTAPUBLICO LEFT JOIN ATRIBUTO1PRO A1 ON A1.CODATRIBUTO1PRO = P.CODATRIBUTO1PRO LEFT JOIN ATRIBUTO2PRO A2 ON A2.CODATRIBUTO2PRO = P.CODATRIBUTO2PRO" & _
                " LEFT JOIN SEGMENTO SE ON SE.CODSEGMENTO = P.CODSEGMENTO LEFT JOIN CENTROCOSTO CC ON CC.CODCENTRO = P.CODCENTRO LEFT JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA" & _
                " WHERE P.CODPRODUCTO = " & CODPRODUCTO, "DESCRIPCION")
        End Function
        Public Function Eliminar(ByVal CODPRODUCTO As Long, ByVal DESPRODUCTO As String, ByVal CODIGOBARRA As String, ByVal CODIGOORIGINAL As String, ByVal NUMFAMILIA As String, ByVal NUMLINEA As String, ByVal NUMRUBRO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' A product with stock in any branch is kept; otherwise it goes with its stock rows and prices.
            If CDec(PP.Valor("SELECT COUNT(*) FROM PRODUCTOSUCURSAL WHERE CANTIDAD <> 0 AND CODPRODUCTO = " & CODPRODUCTO)) > 0 Then Return False
            ' Prices, stock rows and the product go in one PP.Cambiar batch, in that order. Only
            ' the product delete requires the company, and the audit entry follows only a
            ' successful batch. The check above counts any nonzero quantity, so negative stock
            ' also keeps the product.
            If Not PP.Cambiar("DELETE FROM PRECIO WHERE CODPRODUCTO = " & CODPRODUCTO & vbCrLf & "DELETE FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & CODPRODUCTO & vbCrLf & _
                "DELETE FROM PRODUCTOS WHERE CODPRODUCTO = " & CODPRODUCTO & " AND CODEMPRESA = " & EmpCodigo) Then Return False
            Auditar(UsuCodigo, "Eliminar", CODIGOBARRA, DESPRODUCTO, NUMFAMILIA, NUMLINEA, NUMRUBRO, EmpCodigo)
            Return True
        End Function
        Public Function existenciasVencimientos(ByVal Tag As String, ByVal EmpCodigo As Long) As DataSet
            ' The stock by lot of a product (Tag: its code; empty: of every product), soonest expiry first:
            ' table "Table" with the branch and lot as Dessucursal and the quantity as Cantidad.
            Dim donde As String = If(Val(Tag) <> 0, " AND V.CODPRODUCTO = " & Val(Tag), "")
            ' A Tag that Val reads as 0 (empty, 0 or text) lists every product. Lots with zero
            ' quantity are left out and negative ones shown. The lot is added to the label only
            ' when LOTE is neither NULL nor empty.
            Return BD.ABD.Consulta("SELECT RTRIM(S.DESSUCURSAL) + ' - ' + RTRIM(P.DESPRODUCTO) + ' - VENCE ' + CONVERT(VARCHAR(10), V.FECHAVCTO, 103) + CASE WHEN ISNULL(V.LOTE, '') = '' THEN '' ELSE ' - LOTE ' + V.LOTE END AS Dessucursal," & _
                " V.CANTIDAD AS Cantidad, V.CODPRODUCTO, P.CODIGOBARRA, V.CODSUCURSAL, V.FECHAVCTO, V.LOTE FROM PRODUCTOSUCURSALVENCIMIENTO V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL" & _
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = V.CODPRODUCTO WHERE V.CANTIDAD <> 0 AND V.CODEMPRESA = " & EmpCodigo & donde & " ORDER BY V.FECHAVCTO, S.NUMSUCURSAL")
        End Function
        Public Function Insertar(ByVal CODIGOBARRA As String, ByVal CODIGOORIGINAL As String, ByVal CODPROVEEDOR As Long, ByVal CODFAMILIA As Long, ByVal CODLINEA As Long, ByVal CODRUBRO As Long, ByVal CODCATEGORIA As String, ByVal CODSUBCATEGORIA As String, ByVal CODMARCA As String, ByVal NUMCOLOR As String, ByVal EmpCodigo As Long, ByVal NUMTALLE As String, ByVal p13 As Long, ByVal CODIVA As Integer, ByVal CODMEDIDA As Integer, ByVal CODESTADOPRODUCTO As String, ByVal CODMONEDA As Integer, ByVal CODDESCUENTO As Integer, ByVal CUENTAMERCADERIA As Object, ByVal CUENTAVENTA As Object, ByVal CUENTAVENTAPUBLICO As Object, ByVal CUENTACOSTO As Object, ByVal DESPRODUCTO As String, ByVal FECHAINGRESO As String, ByVal PRODUCTOACTIVO As Double, ByVal ULTIMOCOSTO As String, ByVal COSTOANTERIOR As String, ByVal PORCENCOMI As String, ByVal STOCKMINIMO As String, ByVal STOCKMAXIMO As String, ByVal PESOMINIMO As String, ByVal PESOMAXIMO As String, ByVal CANTIDADMAYORISTA As String, ByVal STOCKPAQUETE As String, ByVal CANTIDAD As String, ByVal PORCENCANTIDAD As String, ByVal ACTUALIZARSTOCK As Integer, ByVal MANEJAVENC As Integer, ByVal p39 As String, ByVal NUMFAMILIA As String, ByVal NUMLINEA As String, ByVal NUMRUBRO As String, ByVal OBSERVACION As String, ByVal UsuCodigo As Long, ByVal p45 As Long, ByVal GARANTIA As Integer, ByVal CODEMBALAJE As Object, ByVal CODATRIBUTO1PRO As Object, ByVal CODATRIBUTO2PRO As Object, ByVal CODSEGMENTO As Object, ByVal EMBALAJEESTADISTICO As String, ByVal UNIDADESTADISTICA As String, ByVal CODLINEANEGOCIO As Object, ByVal CODCENTRO As Object, ByVal direccionImagen As String) As Boolean
            ' A new product gets the next key, its average cost starts at the last cost, and it gets a stock
            ' row (PRODUCTOSUCURSAL, quantity 0) in every branch of the company. A code already used fails.
            If CStr(PP.Valor("SELECT COUNT(*) FROM PRODUCTOS WHERE CODIGOBARRA = " & PP.Q(CODIGOBARRA) & " AND CODEMPRESA = " & EmpCodigo)) <> "0" Then Return False
            ' The barcode check runs before the key is read, so a repeated barcode of the company
            ' fails first.
            Dim cod As Long = PP.Siguiente("PRODUCTOS", "CODPRODUCTO")
            ' costo, the last cost as PP.N writes it, fills ULTIMOCOSTO, COSTOPROMEDIO and both
            ' costs of every new stock row.
            Dim costo As String = PP.N(ULTIMOCOSTO)
            ' PRODUCTOACTIVO is written as 1 for any nonzero value and 0 otherwise. A failed
            ' insert returns False here, before any stock row or audit.
            If Not PP.Cambiar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, CODIGOORIGINAL, DESPRODUCTO, CODPROVEEDOR, CODFAMILIA, CODLINEA, CODRUBRO, CODCATEGORIA, CODSUBCATEGORIA, CODMARCA, NUMCOLOR, NUMTALLE, CODMEDIDA, CODESTADOPRODUCTO, CODIVA, CODMONEDA, CODDESCUENTO, " & _
                "CUENTAMERCADERIA, CUENTAVENTA, CUENTAVENTAPUBLICO, CUENTACOSTO, FECHAINGRESO, PRODUCTOACTIVO, ULTIMOCOSTO, COSTOANTERIOR, COSTOPROMEDIO, PORCENCOMI, STOCKMINIMO, STOCKMAXIMO, PESOMINIMO, PESOMAXIMO, CANTIDADMAYORISTA, STOCKPAQUETE, CANTIDAD, PORCENCANTIDAD, " & _
                "EMBALAJEESTADISTICO, UNIDADESTADISTICA, ACTUALIZARSTOCK, MANEJAVENC, GARANTIA, OBSERVACION, CODEMBALAJE, CODATRIBUTO1PRO, CODATRIBUTO2PRO, CODSEGMENTO, CODLINEANEGOCIO, CODCENTRO, IMAGEN, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & _
                cod & ", " & PP.Q(CODIGOBARRA) & ", " & PP.Q(CODIGOORIGINAL) & ", " & PP.Q(DESPRODUCTO) & ", " & CODPROVEEDOR & ", " & CODFAMILIA & ", " & CODLINEA & ", " & CODRUBRO & ", " & PP.N(CODCATEGORIA) & ", " & PP.N(CODSUBCATEGORIA) & ", " & PP.N(CODMARCA) & ", " & _
                PP.Q(NUMCOLOR) & ", " & PP.Q(NUMTALLE) & ", " & CODMEDIDA & ", " & PP.N(CODESTADOPRODUCTO) & ", " & CODIVA & ", " & CODMONEDA & ", " & CODDESCUENTO & ", " & PP.N(CUENTAMERCADERIA) & ", " & PP.N(CUENTAVENTA) & ", " & PP.N(CUENTAVENTAPUBLICO) & ", " & PP.N(CUENTACOSTO) & ", " & _
                PP.F(FECHAINGRESO) & ", " & IIf(PRODUCTOACTIVO <> 0, 1, 0) & ", " & costo & ", " & PP.N(COSTOANTERIOR) & ", " & costo & ", " & PP.N(PORCENCOMI) & ", " & PP.N(STOCKMINIMO) & ", " & PP.N(STOCKMAXIMO) & ", " & PP.N(PESOMINIMO) & ", " & PP.N(PESOMAXIMO) & ", " & _
                PP.N(CANTIDADMAYORISTA) & ", " & PP.N(STOCKPAQUETE) & ", " & PP.N(CANTIDAD) & ", " & PP.N(PORCENCANTIDAD) & ", " & PP.N(EMBALAJEESTADISTICO) & ", " & PP.N(UNIDADESTADISTICA) & ", " & ACTUALIZARSTOCK & ", " & MANEJAVENC & ", " & GARANTIA & ", " & PP.Q(OBSERVACION) & ", " & _
                PP.N(CODEMBALAJE) & ", " & PP.N(CODATRIBUTO1PRO) & ", " & PP.N(CODATRIBUTO2PRO) & ", " & PP.N(CODSEGMENTO) & ", " & PP.N(CODLINEANEGOCIO) & ", " & PP.N(CODCENTRO) & ", " & PP.Imagen(direccionImagen) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")") Then Return False
            ' One stock row for each branch of the company in SUCURSAL, written by a single INSERT
            ' ... SELECT.
            PP.Cambiar("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, ULTIMOCOSTO, COSTOPROMEDIO, CODUSUARIO, FECGRA, CODEMPRESA) SELECT " & cod & ", CODSUCURSAL, 0, " & costo & ", " & costo & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & " FROM SUCURSAL WHERE CODEMPRESA = " & EmpCodigo)
            ' Audited as Nuevo, with the barcode, the description and the family/line/rubro
            ' numbers.
            Auditar(UsuCodigo, "Nuevo", CODIGOBARRA, DESPRODUCTO, NUMFAMILIA, NUMLINEA, NUMRUBRO, EmpCodigo)
            Return True
        End Function
        Public Function Insertar_REGISTRANDO(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal cuatro As String, ByVal seis As String, ByVal siete As String, ByVal nueve As String, ByVal EmpCodigo As Long, ByVal p9 As String, ByVal p10 As Long, ByVal p11 As String, ByVal dieciseis As String, ByVal p13 As String, ByVal p14 As Integer, ByVal p15 As Integer, ByVal _28 As String, ByVal _30 As String, ByVal _29 As String, ByVal p19 As String, ByVal Fecha20 As String, ByVal _27 As String, ByVal p22 As String, ByVal p23 As String, ByVal p24 As String, ByVal _20 As String, ByVal _21 As String, ByVal p27 As String, ByVal ckseri As String, ByVal ckstock As String, ByVal cknegativo As String, ByVal UsuCodigo As Long, ByVal p32 As Long, ByVal _24 As String, ByVal _25 As String, ByVal cinco As String, ByVal catorce As String, ByVal _22 As String, ByVal _23 As String, ByVal _26 As String, ByVal p40 As String, ByVal p41 As String, ByVal p42 As String, ByVal p43 As String, ByVal p44 As String, ByVal p45 As Long) As Boolean
            ' A product read from a sheet (productosplanilla): barcode p1, article number p2, codes of supplier p3, family,
            ' line, category..., colour number, IVA p11, accounts (-1: none), description p19, entry date, active _27, net
            ' cost p22. Codes "" or 0 are left empty. True when the row was added; an error goes to txt_error.
            Dim c = Function(x As Object) If(Val(x & "") > 0, CStr(Val(x & "")), "NULL")
            ' Val reads a period as the decimal point whatever the culture and stops at the first
            ' character it cannot read. So 1234.5 stays 1234.5, while 1.234,5 becomes 1.234; the
            ' result fills both costs.
            Dim costo = Val(p22).ToString(Globalization.CultureInfo.InvariantCulture)
            ' Each row takes the current highest CODPRODUCTO plus one, so rows added one after
            ' another get consecutive keys.
            Dim cod = Funcion.Funcion.Maximo("CODPRODUCTO", "PRODUCTOS") + 1
            ' c turns a code into its number or NULL: 07 becomes 7, while empty text, 0 and an
            ' account's -1 become NULL. The colour number stays text, NULL when empty or 0.
            ' PRODUCTOACTIVO is Val(_27), p14 and p15 fill ACTUALIZARSTOCK and CONTROLASTOCK, and
            ' CODEMPRESA takes p32.
            Dim sql = "INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, CODIGOORIGINAL, DESPRODUCTO, CODPROVEEDOR, CODFAMILIA, CODLINEA, CODRUBRO, CODCATEGORIA, CODSUBCATEGORIA," & _
                " CODMARCA, NUMCOLOR, CODMEDIDA, CODIVA, CODMONEDA, CUENTAMERCADERIA, CUENTAVENTA, CUENTACOSTO, FECHAINGRESO, PRODUCTOACTIVO, ULTIMOCOSTO, COSTOPROMEDIO," & _
                " ACTUALIZARSTOCK, CONTROLASTOCK, CODATRIBUTO1PRO, CODATRIBUTO2PRO, CODSEGMENTO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & _
                SentOTTelecel.Planilla.Texto(p1) & ", " & SentOTTelecel.Planilla.Texto(p2) & ", " & SentOTTelecel.Planilla.Texto(p19) & ", " & c(p3) & ", " & c(cuatro) & ", " & c(seis) & ", " & _
                c(siete) & ", " & c(_24) & ", " & c(_25) & ", " & c(cinco) & ", " & If(nueve & "" = "" OrElse nueve = "0", "NULL", SentOTTelecel.Planilla.Texto(nueve)) & ", " & c(catorce) & ", " & _
                c(p11) & ", " & c(p13) & ", " & c(_28) & ", " & c(_30) & ", " & c(_29) & ", " & SentOTTelecel.Planilla.Fecha(Fecha20) & ", " & Val(_27) & ", " & costo & ", " & costo & ", " & _
                p14 & ", " & p15 & ", " & c(_22) & ", " & c(_23) & ", " & c(_26) & ", " & UsuCodigo & ", GETDATE(), " & p32 & ")"
            ' Only the insert is inside the Try, so a failing row is logged and the caller can go
            ' on with the next row.
            Try
                ' True when at least one row was written.
                Return BD.ABD.Ejecutar(sql) > 0
            Catch ex As Exception
                ' The barcode and description in the message let the row be found in the sheet.
                txt_error &= ">>> PRODUCTO [" & p1 & "] " & p19 & ": " & ex.Message & Environment.NewLine
                Return False
            End Try
        End Function
        Public Function Modificar(ByVal CODPRODUCTO As Long, ByVal CODIGOORIGINAL As String, ByVal CODPROVEEDOR As Long, ByVal CODFAMILIA As Long, ByVal CODLINEA As Long, ByVal CODRUBRO As Long, ByVal CODCATEGORIA As String, ByVal CODSUBCATEGORIA As String, ByVal CODMARCA As String, ByVal NUMCOLOR As String, ByVal EmpCodigo As Long, ByVal NUMTALLE As String, ByVal p13 As Long, ByVal CODIVA As Integer, ByVal CODMEDIDA As Integer, ByVal CODESTADOPRODUCTO As String, ByVal CODMONEDA As Integer, ByVal CODDESCUENTO As Integer, ByVal CUENTAMERCADERIA As Object, ByVal CUENTAVENTA As Object, ByVal CUENTACOSTO As Object, ByVal CUENTAVENTAPUBLICO As Object, ByVal DESPRODUCTO As String, ByVal FECHAINGRESO As String, ByVal PRODUCTOACTIVO As Double, ByVal ULTIMOCOSTO As String, ByVal COSTOANTERIOR As String, ByVal COSTOPROMEDIO As String, ByVal PORCENCOMI As String, ByVal STOCKMINIMO As String, ByVal STOCKMAXIMO As String, ByVal PESOMINIMO As String, ByVal PESOMAXIMO As String, ByVal CANTIDADMAYORISTA As String, ByVal STOCKPAQUETE As String, ByVal CANTIDAD As String, ByVal PORCENCANTIDAD As String, ByVal ACTUALIZARSTOCK As Integer, ByVal MANEJAVENC As Integer, ByVal CODIGOBARRA As String, ByVal NUMFAMILIA As String, ByVal NUMLINEA As String, ByVal NUMRUBRO As String, ByVal OBSERVACION As String, ByVal p45 As String, ByVal UsuCodigo As Long, ByVal p47 As Long, ByVal UsuNivel As Integer, ByVal GARANTIA As Integer, ByVal CODEMBALAJE As Object, ByVal CODATRIBUTO1PRO As Object, ByVal CODATRIBUTO2PRO As Object, ByVal CODSEGMENTO As Object, ByVal EMBALAJEESTADISTICO As String, ByVal UNIDADESTADISTICA As String, ByVal CODLINEANEGOCIO As Object, ByVal CODCENTRO As Object, ByVal direccionImagen As String) As Boolean
            ' Only an administrator (level 1) changes the average cost. The picture: a file that exists is
            ' stored, no path clears it, and a path whose file is gone keeps the stored one.
            Dim sql As String = "UPDATE PRODUCTOS SET CODIGOORIGINAL = " & PP.Q(CODIGOORIGINAL) & ", DESPRODUCTO = " & PP.Q(DESPRODUCTO) & ", CODPROVEEDOR = " & CODPROVEEDOR & ", CODFAMILIA = " & CODFAMILIA & ", CODLINEA = " & CODLINEA & ", CODRUBRO = " & CODRUBRO & _
                ", CODCATEGORIA = " & PP.N(CODCATEGORIA) & ", CODSUBCATEGORIA = " & PP.N(CODSUBCATEGORIA) & ", CODMARCA = " & PP.N(CODMARCA) & ", NUMCOLOR = " & PP.Q(NUMCOLOR) & ", NUMTALLE = " & PP.Q(NUMTALLE) & ", CODMEDIDA = " & CODMEDIDA & _
                ", CODESTADOPRODUCTO = " & PP.N(CODESTADOPRODUCTO) & ", CODIVA = " & CODIVA & ", CODMONEDA = " & CODMONEDA & ", CODDESCUENTO = " & CODDESCUENTO & ", CUENTAMERCADERIA = " & PP.N(CUENTAMERCADERIA) & ", CUENTAVENTA = " & PP.N(CUENTAVENTA) & _
                ", CUENTAVENTAPUBLICO = " & PP.N(CUENTAVENTAPUBLICO) & ", CUENTACOSTO = " & PP.N(CUENTACOSTO) & ", FECHAINGRESO = " & PP.F(FECHAINGRESO) & ", PRODUCTOACTIVO = " & IIf(PRODUCTOACTIVO <> 0, 1, 0) & ", ULTIMOCOSTO = " & PP.N(ULTIMOCOSTO) & _
                ", COSTOANTERIOR = " & PP.N(COSTOANTERIOR) & IIf(UsuNivel = 1, ", COSTOPROMEDIO = " & PP.N(COSTOPROMEDIO), "") & ", PORCENCOMI = " & PP.N(PORCENCOMI) & ", STOCKMINIMO = " & PP.N(STOCKMINIMO) & ", STOCKMAXIMO = " & PP.N(STOCKMAXIMO) & _
                ", PESOMINIMO = " & PP.N(PESOMINIMO) & ", PESOMAXIMO = " & PP.N(PESOMAXIMO) & ", CANTIDADMAYORISTA = " & PP.N(CANTIDADMAYORISTA) & ", STOCKPAQUETE = " & PP.N(STOCKPAQUETE) & ", CANTIDAD = " & PP.N(CANTIDAD) & ", PORCENCANTIDAD = " & PP.N(PORCENCANTIDAD) & _
                ", EMBALAJEESTADISTICO = " & PP.N(EMBALAJEESTADISTICO) & ", UNIDADESTADISTICA = " & PP.N(UNIDADESTADISTICA) & ", ACTUALIZARSTOCK = " & ACTUALIZARSTOCK & ", MANEJAVENC = " & MANEJAVENC & ", GARANTIA = " & GARANTIA & ", OBSERVACION = " & PP.Q(OBSERVACION) & _
                ", CODEMBALAJE = " & PP.N(CODEMBALAJE) & ", CODATRIBUTO1PRO = " & PP.N(CODATRIBUTO1PRO) & ", CODATRIBUTO2PRO = " & PP.N(CODATRIBUTO2PRO) & ", CODSEGMENTO = " & PP.N(CODSEGMENTO) & ", CODLINEANEGOCIO = " & PP.N(CODLINEANEGOCIO) & ", CODCENTRO = " & PP.N(CODCENTRO)
            ' In Visual Basic a Nothing string compares equal to empty, so Nothing clears the
            ' picture too.
            If direccionImagen = "" OrElse IO.File.Exists(direccionImagen) Then sql &= ", IMAGEN = " & PP.Imagen(direccionImagen)
            ' The update requires both the key and the company. CODIGOBARRA is not among the
            ' columns it sets; it serves only the audit text below.
            If Not PP.Cambiar(sql & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODPRODUCTO = " & CODPRODUCTO & " AND CODEMPRESA = " & EmpCodigo) Then Return False
            Auditar(UsuCodigo, "Modificar", CODIGOBARRA, DESPRODUCTO, NUMFAMILIA, NUMLINEA, NUMRUBRO, EmpCodigo)
            Return True
        End Function
        ''' <summary>
        ''' Records a change through SentAuditoria.Auditoria: the detail is code, description and
        ''' family/line/rubro, trimmed at the ends, and the branch comes from
        ''' Stock.Principal.SucCodigo. An audit error goes to standard error and is swallowed, so
        ''' the change stands and the caller still returns True.
        ''' </summary>
        Private Sub Auditar(ByVal usuario As Long, ByVal accion As String, ByVal codigo As String, ByVal descripcion As String, ByVal familia As String, ByVal linea As String, ByVal rubro As String, ByVal empresa As Long)
            Try
                Dim a As New SentAuditoria.Auditoria
                a.Insertar(usuario, "Producto", accion, (codigo & " " & descripcion & " " & familia & "/" & linea & "/" & rubro).Trim, Stock.Principal.SucCodigo, empresa)
            Catch ex As Exception
                Console.Error.WriteLine("Producto: " & ex.Message)
            End Try
        End Sub
    End Class
End Namespace
