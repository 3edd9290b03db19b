' Report data for the screens of "Pedidos y acopio".
Namespace Global.SentInformes
    Partial Public Class Informes
        ''' <summary>
        ''' Builds the query by putting the caller's select list in front of a fixed FROM clause.
        ''' Each sheet is joined to the distinct sheet/order pairs of its detail, so an order listed
        ''' several times in one sheet still brings its lines once. Rows are limited to the current
        ''' company, then condiciones, then grupo. Both are appended as raw text, so each must be
        ''' empty or begin with a space and a clause such as " AND ..." or " GROUP BY ...". orden
        ''' must not be empty, since " ORDER BY " is always written.
        ''' </summary>
        Private Function Planilla(ByVal campos As String, ByVal condiciones As String, ByVal moneda As String, ByVal Titulo As Byte, ByVal orden As String, Optional ByVal grupo As String = "") As DataSet
            Dim ds As DataSet = BD.ABD.Consulta(campos & " FROM ACOPIO A INNER JOIN (SELECT DISTINCT CODACOPIO, CODPEDIDO FROM ACOPIODETALLE) AD ON AD.CODACOPIO = A.CODACOPIO INNER JOIN PEDIDO P ON P.CODPEDIDO = AD.CODPEDIDO" & _
                " INNER JOIN PEDIDODETALLE D ON D.CODPEDIDO = P.CODPEDIDO INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = D.CODPRODUCTO LEFT JOIN LINEANEGOCIO LN ON LN.CODLINEANEGOCIO = PR.CODLINEANEGOCIO" & _
                " LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = A.CODVENDEDOR LEFT JOIN CHOFERES CH ON CH.CODCHOFER = A.CODCHOFER" & _
                " LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = A.CODCOMPROBANTE WHERE A.CODEMPRESA = " & Stock.Principal.EmpCodigo & " " & condiciones & grupo & " ORDER BY " & orden)
            ' Renames the first table returned by Consulta, so the report can find the rows by
            ' name whatever name Consulta gave them.
            ds.Tables(0).TableName = "Planilla"
            ' A second table with a single row carries the values printed once at the top of the
            ' sheet.
            Dim t As DataTable = ds.Tables.Add("Cabecera")
            ' MONEDA gets the default string type; TITULO is typed Byte, so the Titulo argument
            ' goes in unchanged.
            t.Columns.Add("MONEDA") : t.Columns.Add("TITULO", GetType(Byte))
            t.Rows.Add(moneda, Titulo)
            Return ds
        End Function
        ''' <summary>
        ''' Only p2, condiciones and Titulo reach Planilla; p2 becomes the currency text in
        ''' Cabecera. IMPORTE is worked out per order line, so 3 units at a gross price of 12.50
        ''' give 37.50. The order sheet, then order, then line number keeps lines in the order they
        ''' were entered.
        ''' </summary>
        Public Function infPlanillaAcopioReparto(ByVal p1 As Object, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal p21 As String, ByVal p22 As String, ByVal p23 As String, ByVal p24 As String, ByVal Fecha25 As String, ByVal Fecha26 As String, ByVal condiciones As String, ByVal Titulo As Byte, ByVal p29 As String, ByVal p30 As String, ByVal p31 As String, ByVal p32 As String, ByVal p33 As String, ByVal p34 As String) As DataSet
            ' Every product line of the orders gathered in each sheet, for loading the truck.
            Return Planilla("SELECT A.NUMACOPIO, CONVERT(VARCHAR(10), A.FECHAACOPIO, 103) AS FECHAACOPIO, VE.NUMVENDEDOR, VE.DESVENDEDOR, CH.DESCHOFER, S.DESSUCURSAL, P.NUMPEDIDO, CL.NUMCLIENTE," & _
                " LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, PR.CODIGOBARRA, PR.DESPRODUCTO, D.CANTIDADPEDIDO, D.PRECIOVENTABRUTO, D.CANTIDADPEDIDO * D.PRECIOVENTABRUTO AS IMPORTE", _
                condiciones, p2, Titulo, "A.NUMACOPIO, P.NUMPEDIDO, D.LINEANUMERO")
        End Function
        ''' <summary>
        ''' The GROUP BY must name every column that is not summed, including the raw A.FECHAACOPIO
        ''' behind the formatted date. Without it, SQL Server rejects the CONVERT in the select
        ''' list. If one sheet has two orders for the same barcode, of 2 and 5 units at 10, this
        ''' gives CANTIDAD 7 and IMPORTE 70.
        ''' </summary>
        Public Function infPlanillaReparto(ByVal p1 As Object, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal p21 As String, ByVal p22 As String, ByVal p23 As String, ByVal p24 As String, ByVal Fecha25 As String, ByVal Fecha26 As String, ByVal condiciones As String, ByVal Titulo As Byte, ByVal p29 As String, ByVal p30 As String, ByVal p31 As String, ByVal p32 As String, ByVal p33 As String, ByVal p34 As String) As DataSet
            ' One row per product and sheet: what the delivery man takes in total.
            Return Planilla("SELECT A.NUMACOPIO, CONVERT(VARCHAR(10), A.FECHAACOPIO, 103) AS FECHAACOPIO, VE.NUMVENDEDOR, VE.DESVENDEDOR, CH.DESCHOFER, PR.CODIGOBARRA, PR.DESPRODUCTO," & _
                " SUM(D.CANTIDADPEDIDO) AS CANTIDAD, SUM(D.CANTIDADPEDIDO * D.PRECIOVENTABRUTO) AS IMPORTE", condiciones, p2, Titulo, _
                "A.NUMACOPIO, PR.CODIGOBARRA", " GROUP BY A.NUMACOPIO, A.FECHAACOPIO, VE.NUMVENDEDOR, VE.DESVENDEDOR, CH.DESCHOFER, PR.CODIGOBARRA, PR.DESPRODUCTO")
        End Function
    End Class
End Namespace
