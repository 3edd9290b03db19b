' Report data for the screens of "Precios, costos y promociones".
Namespace Global.SentInformes
    Partial Public Class Informes
        ''' <summary>
        ''' A blank or all-space orden leaves out the ORDER BY, and the rows come back in whatever
        ''' order the server gives. Padding works this way: RTRIM of client 9 becomes nineteen zeros
        ''' then 9, which sorts before 10 as text. Because every join is INNER, a client discount
        ''' whose client, product or discount row is missing is dropped from the report.
        ''' </summary>
        Public Function infDescuentoClienteProducto(ByVal orden As String) As DataSet
            ' orden: " NUMCLIENTE, NUMPRODUCTO " and the like; ORDEN* are the numbers padded for numeric order.
            Return Datos("DESCUENTOCLIENTEPRODUCTO", "SELECT C.NUMCLIENTE, RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS DESCLIENTE, P.CODIGOBARRA AS NUMPRODUCTO, P.DESPRODUCTO, D.NUMDESCUENTO, D.PORCENTAJEDESCUENTO," & _
                " RIGHT('00000000000000000000' + RTRIM(C.NUMCLIENTE), 20) AS ORDENCLIENTE, RIGHT('00000000000000000000' + RTRIM(P.CODIGOBARRA), 20) AS ORDENPRODUCTO" & _
                " FROM DESCUENTOCLIENTEPRODUCTO DCP INNER JOIN CLIENTES C ON C.CODCLIENTE = DCP.CODCLIENTE INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = DCP.CODPRODUCTO INNER JOIN DESCUENTOPRODUCTO D ON D.CODDESCUENTO = DCP.CODDESCUENTO" & _
                " WHERE DCP.CODEMPRESA = " & empCodigo & IIf(Trim(orden) = "", "", " ORDER BY " & orden))
        End Function
        ''' <summary>
        ''' Any tipo other than 1 sorts by percentage, not only 0. Discounts with the same
        ''' percentage are then ordered by their number as text.
        ''' </summary>
        Public Function infDescuentoProducto(ByVal tipo As Integer) As DataSet
            ' tipo 1: by number (padded, so 9 comes before 10); 0: by percentage.
            Return Datos("DESCUENTOPRODUCTO", "SELECT NUMDESCUENTO, PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO WHERE CODEMPRESA = " & empCodigo & _
                IIf(tipo = 1, " ORDER BY RIGHT('0000000000' + RTRIM(NUMDESCUENTO), 10)", " ORDER BY PORCENTAJEDESCUENTO, NUMDESCUENTO"))
        End Function
        ''' <summary>
        ''' condicion is appended right after the company filter, so it must be empty or start with
        ''' " AND". orden follows the fixed branch, customer type and currency keys, which is why it
        ''' starts with a comma. PRECIOBRUTO multiplies the net price by the product's IVA
        ''' coefficient: 100 with 1.21 gives 121. A product with no IVA row gets 1, so its gross
        ''' equals its net. The ISNULLs turn a missing customer type, list or priority into an empty
        ''' string, which sorts before any number.
        ''' </summary>
        Public Function InfListaPrecioTelefonia(ByVal sucursal1 As String, ByVal sucursal2 As String, ByVal prodDesde As String, ByVal prodHasta As String, ByVal familia1 As String, ByVal familia2 As String, ByVal linea1 As String, ByVal linea2 As String, ByVal rubro1 As String, ByVal rubro2 As String, ByVal tipoCliente1 As String, ByVal tipoCliente2 As String, ByVal moneda1 As String, ByVal moneda2 As String, ByVal PRODUCTO1 As String, ByVal PRODUCTO2 As String, ByVal PRODUCTO3 As String, ByVal canTitulos As Byte, ByVal tipo As Integer, ByVal condicion As String, ByVal orden As String) As DataSet
            ' Every price (net and with IVA) of the products in the ranges, per branch, customer type and
            ' currency; orden adds ", CODIGO", ", ORDENCODIGO" (numeric) or ", DESCRIPCION". The ranges and
            ' the names of the three classifications head the report (Cabecera).
            Dim ds As DataSet = BD.ABD.Consulta("SELECT S.NUMSUCURSAL, S.DESSUCURSAL, ISNULL(T.NUMTIPOCLIENTE, '') AS NUMTIPOCLIENTE, ISNULL(T.DESTIPOCLIENTE, '') AS DESTIPOCLIENTE, M.NUMMONEDA, M.DESMONEDA," & _
                " ISNULL(TL.DESLISTA, '') AS DESLISTA, ISNULL(PR.NUMPRIORIDAD, '') AS NUMPRIORIDAD, P.CODIGOBARRA AS CODIGO, P.DESPRODUCTO AS DESCRIPCION, RIGHT('00000000000000000000' + RTRIM(P.CODIGOBARRA), 20) AS ORDENCODIGO," & _
                " ISNULL(F.DESFAMILIA, '') AS DESFAMILIA, ISNULL(L.DESLINEA, '') AS DESLINEA, ISNULL(R.DESRUBRO, '') AS DESRUBRO, PC.PRECIOVENTA AS PRECIONETO, PC.PRECIOVENTA * ISNULL(I.COHEFICIENTE, 1) AS PRECIOBRUTO" & _
                " FROM PRECIO PC INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PC.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PC.CODSUCURSAL INNER JOIN MONEDA M ON M.CODMONEDA = PC.CODMONEDA" & _
                " LEFT JOIN TIPOCLIENTE T ON T.CODTIPOCLIENTE = PC.CODTIPOCLIENTE LEFT JOIN TIPOLISTA TL ON TL.CODLISTA = PC.CODLISTA LEFT JOIN PRECIOPRIORIDAD PR ON PR.CODPRIORIDAD = PC.CODPRIORIDAD" & _
                " LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO LEFT JOIN IVA I ON I.CODIVA = P.CODIVA" & _
                " WHERE PC.CODEMPRESA = " & empCodigo & " " & condicion & " ORDER BY S.NUMSUCURSAL, NUMTIPOCLIENTE, M.NUMMONEDA" & orden)
            ' The header values are passed as alternating name and value items. Adding a field
            ' means adding both, or every later pair shifts. canTitulos is widened to Integer
            ' before it goes in.
            Return InfArmar(ds, empCodigo, Funcion.Funcion.Descripcion_Tabla("DESEMPRESA", "EMPRESA", "CODEMPRESA", empCodigo, empCodigo), New Object() {"Sucursal", InfRango(sucursal1, sucursal2), "Producto", InfRango(prodDesde, prodHasta), _
                "Familia", InfRango(familia1, familia2), "Linea", InfRango(linea1, linea2), "Rubro", InfRango(rubro1, rubro2), "TipoCliente", InfRango(tipoCliente1, tipoCliente2), "Moneda", InfRango(moneda1, moneda2), _
                "Producto1", PRODUCTO1, "Producto2", PRODUCTO2, "Producto3", PRODUCTO3, "Titulos", CInt(canTitulos)})
        End Function
        ''' <summary>
        ''' Any tipo other than 1 sorts by description. Missing start or end dates come back as
        ''' empty strings; the others use style 103, dd/mm/yyyy.
        ''' </summary>
        Public Function infPrecioPrioridad(ByVal tipo As Integer) As DataSet
            ' tipo 1: by number; 0: by description. ORDEN is the order the priorities are tried in.
            Return Datos("PRECIOPRIORIDAD", "SELECT NUMPRIORIDAD, DESPRIORIDAD, ORDEN, ESTADO, ISNULL(CONVERT(VARCHAR(10), FECHADESDE, 103), '') AS FECHADESDE, ISNULL(CONVERT(VARCHAR(10), FECHAHASTA, 103), '') AS FECHAHASTA" & _
                " FROM PRECIOPRIORIDAD WHERE CODEMPRESA = " & empCodigo & IIf(tipo = 1, " ORDER BY RIGHT('0000000000' + RTRIM(NUMPRIORIDAD), 10)", " ORDER BY DESPRIORIDAD"))
        End Function
    End Class
End Namespace
