' Report data for the screens of "Ajustes e inventario".
Namespace Global.SentInformes
    Partial Public Class Informes
        ''' <summary>The adjustment voucher: "Ajuste" (header beside each line) and "Series" (its TPY ranges, ESNs and SIM cards).</summary>
        Public Function ImpAjuste(ByVal CODAJUSTE As Double, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long) As DataSet
            ' CLng rounds a fractional code to the nearest whole number, halves to even (12.5
            ' gives 12), and c is reused in every WHERE below.
            Dim c As Long = CLng(CODAJUSTE), ds As New DataSet
            ' Inner joins drop an adjustment with no detail lines, and the header columns repeat
            ' on each line; TIPOAJUSTE 1 reads 'EN MAS', any other value 'EN MENOS', and IMPORTE
            ' is quantity times last cost, e.g. 3 × 10.5 = 31.5. Copy detaches the table, since a
            ' DataTable still in the query's DataSet cannot be added to ds.
            Dim a As DataTable = BD.ABD.Consulta("SELECT A.NUMAJUSTE, CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS FECHA, S.DESSUCURSAL AS SUCURSAL, ISNULL(T.DESCOMPROBANTE, '') AS COMPROBANTE," & _
                " ISNULL(C.DESCONCEPTO, '') AS CONCEPTO, CASE A.TIPOAJUSTE WHEN 1 THEN 'EN MAS' ELSE 'EN MENOS' END AS TIPO, ISNULL(M.DESMONEDA, '') AS MONEDA, A.TOTALCOSTOAJUSTE AS TOTAL, D.LINEA," & _
                " RTRIM(P.CODIGOBARRA) AS CODIGO, P.DESPRODUCTO AS DESCRIPCION, D.CANTIDADAJUSTE AS CANTIDAD, D.COSTOULTIMO AS COSTO, D.CANTIDADAJUSTE * D.COSTOULTIMO AS IMPORTE" & _
                " FROM AJUSTE A INNER JOIN AJUSTEDETALLE D ON D.CODAJUSTE = A.CODAJUSTE INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL" & _
                " LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = A.CODCOMPROBANTE LEFT JOIN CONCEPTO C ON C.CODCONCEPTO = A.CODCONCEPTO LEFT JOIN MONEDA M ON M.CODMONEDA = A.CODMONEDA" & _
                " WHERE A.CODAJUSTE = " & c & " ORDER BY D.LINEA").Tables(0).Copy
            a.TableName = "Ajuste"
            ds.Tables.Add(a)
            ' TPY numbers are grouped by product and length, so MIN and MAX compare text of equal
            ' length: '0098' to '0102' gives 'TPY 0098 - 0102', while '99' and '100' stay in
            ' separate ranges. The CARGAEXPRES product is left out; ESNs and SIM cards give one
            ' row each, and UNION ALL keeps duplicates.
            Dim s As DataTable = BD.ABD.Consulta("SELECT T.CODPRODUCTO, 'TPY ' + MIN(T.NUMPTY) + ' - ' + MAX(T.NUMPTY) AS SERIE FROM TPYSTOCK T INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = T.CODPRODUCTO" & _
                " WHERE T.CODAJUSTE = " & c & " AND P.CODLINEA = " & TARJETAS & " AND T.CODPRODUCTO <> " & CARGAEXPRES & " GROUP BY T.CODPRODUCTO, LEN(T.NUMPTY)" & _
                " UNION ALL SELECT E.CODPRODUCTO, 'ESN ' + E.ESN FROM EQUIPOSSTOCK E INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = E.CODPRODUCTO WHERE E.CODAJUSTE = " & c & " AND P.CODLINEA = " & ESN & _
                " UNION ALL SELECT S.CODPRODUCTO, 'SIM ' + S.NUMSINCARD FROM SIMCCARDSTOCK S INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO WHERE S.CODAJUSTE = " & c & " AND P.CODLINEA = " & SIMCARD).Tables(0).Copy
            s.TableName = "Series"
            ds.Tables.Add(s)
            Return ds
        End Function
        ''' <summary>
        ''' p18 &amp; "" turns Nothing into an empty string before Cortes, whose result loses its
        ''' leading commas and spaces, e.g. ", DESCRIPCION" becomes "DESCRIPCION"; an empty result
        ''' falls back to CODIGO.
        ''' </summary>
        Public Function infTomaInventario(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal PRODUCTO1 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal Fecha14 As String, ByVal Fecha15 As String, ByVal ifecha As Byte, ByVal condicion As String, ByVal p18 As Object, ByVal p19 As Byte, ByVal i As Byte, ByVal k As Byte, ByVal g As Byte) As DataSet
            ' The count sheet: the active products that keep stock, with the user's branch stock, by the screen's breaks and order.
            Dim orden As String = Cortes(i, k, g, p18 & "").Trim.TrimStart(","c).Trim
            ' ORDENCODIGO left-pads the barcode with zeros to 20 characters, e.g. '123' becomes
            ' seventeen zeros then '123', so numeric codes sort by value; stock is the user's
            ' branch via the LEFT JOIN, 0 where it has no row. The aliases F, L, R and LN come
            ' from InfJoinProducto, and condicion must begin with AND.
            Return InfDatos("SELECT P.CODIGOBARRA AS CODIGO, P.DESPRODUCTO AS DESCRIPCION, ISNULL(F.DESFAMILIA, '') AS Campo4, ISNULL(L.DESLINEA, '') AS Campo5, ISNULL(R.DESRUBRO, '') AS Campo6," & _
                " ISNULL(LN.DESLINEANEGOCIO, '') AS LINEANEGOCIO, ISNULL(PS.CANTIDAD, 0) AS EXISTENCIA, RIGHT('00000000000000000000' + P.CODIGOBARRA, 20) AS ORDENCODIGO, P.FECHAINGRESO AS ORDENFECHAINGRESO" & _
                " FROM PRODUCTOS P LEFT JOIN PRODUCTOSUCURSAL PS ON PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = " & Global.Stock.Principal.SucCodigo & InfJoinProducto & _
                " WHERE P.CODEMPRESA = " & empCodigo & " AND P.PRODUCTOACTIVO = 1 AND P.ACTUALIZARSTOCK = 1 " & condicion & " ORDER BY " & If(orden = "", "CODIGO", orden), _
                "Producto", InfRango(p1, p2), "LineaNegocio", InfRango(p3, p4), "Titulo1", PRODUCTO1, "Familia", InfRango(p6, p7), "Titulo2", PRODUCTO2, "Linea", InfRango(p9, p10), _
                "Titulo3", PRODUCTO3, "Rubro", InfRango(p12, p13), "FechaIngreso", InfRango(Fecha14, Fecha15), "TituloTodasPaginas", ifecha, "Orden", If(p19 = 0, "Alfabético", "Numérico"))
        End Function
    End Class
End Namespace
