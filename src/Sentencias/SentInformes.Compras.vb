' Report data for the screens of "Compras".
Namespace Global.SentInformes
    Partial Public Class Informes
        ''' <summary>The order's printout: one row per line (table Detalle) with the order's heading, supplier and totals.</summary>
        Public Function ImpOrdenCompra(ByVal CODORDENCOMPRA As Long) As DataSet
            ' One query returns the order's heading, supplier and totals repeated on every line,
            ' sorted by LINEA. Inner joins drop any line whose product, supplier, voucher type,
            ' branch or currency is missing, while transport and responsible are left joins that
            ' come out as ''. The responsible is matched by number within the order's company.
            ' TOTAL is the line's quantity times its cost.
            Return Datos("Detalle", "SELECT O.NUMORDENCOMPRA, CONVERT(VARCHAR(10), O.FECHAORDEN, 103) AS FECHAORDEN, T.DESCOMPROBANTE, S.DESSUCURSAL, P.NUMPROVEEDOR," & _
                " RTRIM(P.APELLIDO) + ' ' + ISNULL(RTRIM(P.NOMBRE), '') AS PROVEEDOR, ISNULL(P.RUC, '') AS RUC, ISNULL(P.DIRECCION, '') AS DIRECCION, ISNULL(P.TELEFONO, '') AS TELEFONO," & _
                " M.DESMONEDA, ISNULL(O.PLAZO, '') AS PLAZO, ISNULL(TR.DESTRANSPORTE, '') AS DESTRANSPORTE, ISNULL(R.DESRESPONSABLE, '') AS DESRESPONSABLE, O.TOTALORDEN," & _
                " D.LINEA, PR.CODIGOBARRA, PR.DESPRODUCTO, D.CANTIDAD, D.COSTO, D.PORCENTAJEIVA, D.CANTIDAD * D.COSTO AS TOTAL" & _
                " FROM ORDENCOMPRA O INNER JOIN ORDENCOMPRADETALLE D ON D.CODORDENCOMPRA = O.CODORDENCOMPRA INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = D.CODPRODUCTO" & _
                " INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = O.CODPROVEEDOR INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = O.CODCOMPROBANTE INNER JOIN SUCURSAL S ON S.CODSUCURSAL = O.CODSUCURSAL" & _
                " INNER JOIN MONEDA M ON M.CODMONEDA = O.CODMONEDA LEFT JOIN TIPOTRANSPORTE TR ON TR.CODTRANSPORTE = O.CODTRANSPORTE" & _
                " LEFT JOIN RESPONSABLE R ON R.NUMRESPONSABLE = O.NUMRESPONSABLE AND R.CODEMPRESA = O.CODEMPRESA WHERE O.CODORDENCOMPRA = " & CODORDENCOMPRA & " ORDER BY D.LINEA")
        End Function

        ''' <summary>
        ''' The returns to suppliers (DEVOLUCIONCOMPRA D, lines DD, products P with business line LN,
        ''' suppliers PR, branches S) that meet condiciones, a row per line; the amounts in the
        ''' currency p1 (a return in another currency is converted at its rate and Importe3).
        ''' </summary>
        Public Function InfMovimientoDevolucionCompra(ByVal p1 As Long, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal Fecha21 As String, ByVal Fecha22 As String, ByVal condiciones As String, ByVal imprimepagetitle As Byte) As DataSet
            ' tasa is Importe3 as SQL text. The same text is the divisor in f and the Cotizacion
            ' criterion printed with the report.
            Dim tasa As String = SentOTTelecel.Planilla.Numero(Importe3)
            ' A rate of "0" becomes 1, so the division in f never divides by zero.
            If tasa = "0" Then tasa = "1"
            ' f is 1 for returns already in currency p1, otherwise the return's COTIZACION1 over
            ' tasa. With COTIZACION1 7000 and tasa 7000 the amounts stay as they are; with tasa 1
            ' they are multiplied by 7000.
            Dim f As String = "CASE WHEN D.CODMONEDA = " & p1 & " THEN 1 ELSE D.COTIZACION1 / " & tasa & " END"
            ' COSTO (gross cost) and TOTAL (exempt plus taxed less discount) are scaled by f and
            ' rounded to canDecimales inside SQL, so any totals add already rounded values.
            ' condiciones is appended raw after the company filter and must begin with AND.
            ' Returns lacking a supplier, branch or voucher type are dropped by the inner joins.
            Dim ds As DataSet = BD.ABD.Consulta("SELECT S.NUMSUCURSAL, S.DESSUCURSAL, CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, T.NUMTIPOCOMPRO, D.NUMDEVOLUCION," & _
                " PR.NUMPROVEEDOR, RTRIM(PR.APELLIDO) + ' ' + ISNULL(RTRIM(PR.NOMBRE), '') AS PROVEEDOR, ISNULL(LN.NUMLINEANEGOCIO, '') AS NUMLINEANEGOCIO, ISNULL(LN.DESLINEANEGOCIO, '') AS DESLINEANEGOCIO," & _
                " P.CODIGOBARRA, P.DESPRODUCTO, DD.CANTIDADDEVUELTA AS CANTIDAD, ROUND(DD.COSTOBRUTO * " & f & ", " & canDecimales & ") AS COSTO," & _
                " ROUND((DD.EXENTA + DD.GRAVADA - DD.DESCUENTO) * " & f & ", " & canDecimales & ") AS TOTAL" & _
                " FROM DEVOLUCIONCOMPRA D INNER JOIN DEVOLUCIONCOMPRADETALLE DD ON DD.CODDEVOLUCION = D.CODDEVOLUCION INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = DD.CODPRODUCTO" & _
                " LEFT JOIN LINEANEGOCIO LN ON LN.CODLINEANEGOCIO = P.CODLINEANEGOCIO INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = D.CODPROVEEDOR" & _
                " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = D.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = D.CODCOMPROBANTE" & _
                " WHERE D.CODEMPRESA = " & empCodigo & " " & condiciones & " ORDER BY D.FECHADEVOLUCION, D.NUMDEVOLUCION, DD.LINEA")
            ' Criteria go as name, value pairs. Each range pairs a parameter with the one two
            ' places on (p5 with p7, p6 with p8), because code and description bounds alternate.
            ' imprimepagetitle is passed as an Integer.
            Return InfArmar(ds, empCodigo, empDescripcion, New Object() {"Moneda", p2, "Cotizacion", tasa, "Sucursal", InfRango(p5, p7), "DesSucursal", InfRango(p6, p8), _
                "LineaNegocio", InfRango(p9, p11), "DesLineaNegocio", InfRango(p10, p12), "Proveedor", InfRango(p13, p15), "DesProveedor", InfRango(p14, p16), _
                "Producto", InfRango(p17, p19), "DesProducto", InfRango(p18, p20), "Fecha", InfRango(Fecha21, Fecha22), "TituloTodasLasPaginas", CInt(imprimepagetitle)})
        End Function
    End Class
End Namespace
