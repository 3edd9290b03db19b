Imports SentProductoPrecio
Namespace Global.sentMantenimientoPrecio
    ''' <summary>
    ''' PRECIO holds two kinds of rows: list prices, where CODLISTA is not 0, and telephony prices,
    ''' where CODLISTA is 0 and the price depends on customer type. Each method stays within one
    ''' kind by testing CODLISTA. Donde builds the WHERE clause on product, branch, list, currency,
    ''' priority and, optionally, customer type, and Existe counts the rows that clause matches.
    ''' </summary>
    Public Class sentMantenimientoPrecio
        ''' <summary>
        ''' The net and gross columns both come from PRECIOVENTA, and both promotion columns from
        ''' PRECIOPROMOCION. With no IVA row, COHEFICIENTE is 1, so gross equals net. Dates come
        ''' back as dd/mm/yyyy text (style 103), or empty when NULL. A price whose branch, list or
        ''' currency row is missing is dropped. CANDECIMALESIMPORTE is not used.
        ''' </summary>
        Public Function CargarPrecio(ByVal CODPRODUCTO As Long, ByVal CANDECIMALESIMPORTE As String, ByVal EmpCodigo As Long) As DataTable
            ' The product's list prices (CODLISTA <> 0) in the grid's column order; the screen works the
            ' gross prices out of the IVA coefficient and the currency's decimals.
            Return PP.Tabla("SELECT S.NUMSUCURSAL, TL.NUMLISTA, TL.DESLISTA, M.NUMMONEDA, PR.NUMPRIORIDAD, ISNULL(TC.NUMTIPOCLIENTE, '') AS NUMTIPOCLIENTE, PC.PRECIOVENTA AS PRECIOVENTANETO," & _
                " PC.PRECIOVENTA AS PRECIOVENTABRUTO, PC.PRECIOPROMOCION, PC.PRECIOPROMOCION AS PRECIOVENTABRUTOPROMOCION, ISNULL(CONVERT(VARCHAR(10), PC.VIGENCIADESDE, 103), '') AS VIGENCIADESDE," & _
                " ISNULL(CONVERT(VARCHAR(10), PC.VIGENCIAHASTA, 103), '') AS VIGENCIAHASTA, PC.CANTIDADDESDE, PC.CANTIDADHASTA, M.DECIMALES, ISNULL(I.COHEFICIENTE, 1) AS COHEFICIENTE" & _
                " FROM PRECIO PC INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PC.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PC.CODSUCURSAL INNER JOIN TIPOLISTA TL ON TL.CODLISTA = PC.CODLISTA" & _
                " INNER JOIN MONEDA M ON M.CODMONEDA = PC.CODMONEDA LEFT JOIN PRECIOPRIORIDAD PR ON PR.CODPRIORIDAD = PC.CODPRIORIDAD LEFT JOIN TIPOCLIENTE TC ON TC.CODTIPOCLIENTE = PC.CODTIPOCLIENTE" & _
                " LEFT JOIN IVA I ON I.CODIVA = P.CODIVA WHERE PC.CODLISTA <> 0 AND PC.CODPRODUCTO = " & CODPRODUCTO & " AND PC.CODEMPRESA = " & EmpCodigo & " ORDER BY S.NUMSUCURSAL, TL.NUMLISTA, PR.ORDEN", "RESULTADO")
        End Function
        ''' <summary>
        ''' This has the same structure as CargarPrecio, but rows are ordered by customer type
        ''' instead of list, and no gross or date columns are returned. CANDECIMALESIMPORTE is not
        ''' used.
        ''' </summary>
        Public Function CargarPrecioTelefonia(ByVal CODPRODUCTO As Long, ByVal CANDECIMALESIMPORTE As String, ByVal EmpCodigo As Long) As DataTable
            ' Telephony prices are kept per customer type, with no price list (CODLISTA 0).
            Return PP.Tabla("SELECT S.NUMSUCURSAL, ISNULL(TC.NUMTIPOCLIENTE, '') AS NUMTIPOCLIENTE, ISNULL(TC.DESTIPOCLIENTE, '') AS DESTIPOCLIENTE, M.NUMMONEDA, PR.NUMPRIORIDAD, PC.PRECIOVENTA" & _
                " FROM PRECIO PC INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PC.CODSUCURSAL INNER JOIN MONEDA M ON M.CODMONEDA = PC.CODMONEDA LEFT JOIN PRECIOPRIORIDAD PR ON PR.CODPRIORIDAD = PC.CODPRIORIDAD" & _
                " LEFT JOIN TIPOCLIENTE TC ON TC.CODTIPOCLIENTE = PC.CODTIPOCLIENTE WHERE PC.CODLISTA = 0 AND PC.CODPRODUCTO = " & CODPRODUCTO & " AND PC.CODEMPRESA = " & EmpCodigo & _
                " ORDER BY S.NUMSUCURSAL, TC.NUMTIPOCLIENTE, PR.ORDEN", "RESULTADO")
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' DISTINCT is needed because a product can have several list-price rows, and this
            ' should return each product once.
            Return PP.Tabla("SELECT DISTINCT CODPRODUCTO FROM PRECIO WHERE CODLISTA <> 0 AND CODEMPRESA = " & EmpCodigo & " ORDER BY CODPRODUCTO", "CODIGO")
        End Function
        Public Function DsRecorrerCodigoTelefonia(ByVal EmpCodigo As Long) As DataTable
            ' This is the telephony counterpart of DsRecorrerCodigo: products that have at least
            ' one row with CODLISTA 0.
            Return PP.Tabla("SELECT DISTINCT CODPRODUCTO FROM PRECIO WHERE CODLISTA = 0 AND CODEMPRESA = " & EmpCodigo & " ORDER BY CODPRODUCTO", "CODIGO")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODPRODUCTO As Object, ByVal EmpCodigo As Long) As DataTable
            ' Val converts the Object to a number. For example, "12" and "12abc" both give 12, and
            ' text with no leading digits gives 0.
            Return PP.Tabla("SELECT CODPRODUCTO, CODIGOBARRA, DESPRODUCTO FROM PRODUCTOS WHERE CODPRODUCTO = " & Val(CODPRODUCTO) & " AND CODEMPRESA = " & EmpCodigo, "DESCRIPCION")
        End Function
        Public Function Eliminar(ByVal CODPRODUCTO As Long, ByVal CODLISTA As Long, ByVal CODMONEDA As Long, ByVal CODPRIORIDAD As Long, ByVal CODSUCURSAL As Long, ByVal Importe6 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Passing -1 makes Donde leave out customer type in both the check and the DELETE, so
            ' the rows for every customer type are removed. AndAlso skips the DELETE and returns
            ' False when nothing matches. Importe6 and UsuCodigo are not used.
            Return Existe(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODMONEDA, CODPRIORIDAD, -1, EmpCodigo) AndAlso PP.Cambiar("DELETE FROM PRECIO" & Donde(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODMONEDA, CODPRIORIDAD, -1, EmpCodigo))
        End Function
        Public Function EliminarTelefonia(ByVal CODPRODUCTO As Long, ByVal CODTIPOCLIENTE As Long, ByVal CODMONEDA As Long, ByVal CODPRIORIDAD As Long, ByVal CODSUCURSAL As Long, ByVal Importe6 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The WHERE clause is built inline with list 0 and always includes customer type. This
            ' is the same match Donde makes when tipoCliente is 0 or more.
            Return PP.Cambiar("DELETE FROM PRECIO WHERE CODLISTA = 0 AND CODPRODUCTO = " & CODPRODUCTO & " AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & " AND CODMONEDA = " & CODMONEDA & _
                " AND CODPRIORIDAD = " & CODPRIORIDAD & " AND CODSUCURSAL = " & CODSUCURSAL & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function EliminarTodo(ByVal CODPRODUCTO As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' This removes every list price of the product in the company, across all branches.
            ' Telephony rows are kept.
            Return PP.Cambiar("DELETE FROM PRECIO WHERE CODLISTA <> 0 AND CODPRODUCTO = " & CODPRODUCTO & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>
        ''' The parameters are ordered differently from EliminarTodo: company comes before branch,
        ''' and user comes last. UsuCodigo is not used.
        ''' </summary>
        Public Function EliminarTodoTelefonia(ByVal CODPRODUCTO As Long, ByVal EmpCodigo As Long, ByVal SucCodigo As Long, ByVal UsuCodigo As Long) As Boolean
            ' The product's telephony prices in the user's branch.
            Return PP.Cambiar("DELETE FROM PRECIO WHERE CODLISTA = 0 AND CODPRODUCTO = " & CODPRODUCTO & " AND CODSUCURSAL = " & SucCodigo & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function ExisteDetallePrecio(ByVal CODPRODUCTO As Long, ByVal CODSUCURSAL As Long, ByVal EmpCodigo As Long, ByVal CODLISTA As Long, ByVal CODMONEDA As Long, ByVal p6 As Long, ByVal CODPRIORIDAD As Long, ByVal CODTIPOCLIENTE As Long) As Boolean
            ' This reorders the arguments into Existe's order. p6 is not used.
            Return Existe(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODMONEDA, CODPRIORIDAD, CODTIPOCLIENTE, EmpCodigo)
        End Function
        Public Function ExisteDetallePrecioTelefonia(ByVal CODPRODUCTO As String, ByVal CODSUCURSAL As Long, ByVal EmpCodigo As Long, ByVal CODTIPOCLIENTE As Long, ByVal CODMONEDA As Long, ByVal CODPRIORIDAD As Long) As Boolean
            ' The product code arrives as text and is converted with Val; the list is fixed at 0.
            Return Existe(Val(CODPRODUCTO), CODSUCURSAL, 0, CODMONEDA, CODPRIORIDAD, CODTIPOCLIENTE, EmpCodigo)
        End Function
        Public Function Insertar(ByVal CODPRODUCTO As Long, ByVal CODLISTA As Long, ByVal CODMONEDA As Long, ByVal CODPRIORIDAD As Long, ByVal CODTIPOCLIENTE As Long, ByVal CODSUCURSAL As Long, ByVal PrecioVentaNeto As String, ByVal listabase As String, ByVal porcentaje As String, ByVal redondeo As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal estado_generacion As Integer, ByVal PrecioVentaNetoPromocion As String, ByVal VIGENCIADESDE As String, ByVal VIGENCIAHASTA As String, ByVal CANTIDADDESDE As String, ByVal CANTIDADHASTA As String) As Boolean
            ' The amounts come as the screen's text (current culture); the list's rule, kept with the price, as
            ' its lookup gives it (SQL form).
            Return PP.Cambiar("INSERT INTO PRECIO (CODPRECIO, CODPRODUCTO, CODLISTA, CODMONEDA, CODPRIORIDAD, CODSUCURSAL, CODTIPOCLIENTE, PRECIOVENTA, PRECIOPROMOCION, VIGENCIADESDE, VIGENCIAHASTA, CANTIDADDESDE, CANTIDADHASTA," & _
                " CODLISTABASE, PORCENTAJE, REDONDEO, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA) SELECT ISNULL(MAX(CODPRECIO), 0) + 1, " & CODPRODUCTO & ", " & CODLISTA & ", " & CODMONEDA & ", " & CODPRIORIDAD & ", " & CODSUCURSAL & ", " & _
                CODTIPOCLIENTE & ", " & PP.NT(PrecioVentaNeto) & ", " & PP.NT(PrecioVentaNetoPromocion) & ", " & PP.F(VIGENCIADESDE) & ", " & PP.F(VIGENCIAHASTA) & ", " & PP.NT(CANTIDADDESDE) & ", " & PP.NT(CANTIDADHASTA) & ", " & _
                PP.N(listabase) & ", " & PP.N(porcentaje) & ", " & PP.N(redondeo) & ", " & estado_generacion & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & " FROM PRECIO")
        End Function
        Public Function InsertarTelefonia(ByVal CODPRODUCTO As Long, ByVal CODTIPOCLIENTE As Long, ByVal CODMONEDA As Long, ByVal CODPRIORIDAD As Long, ByVal CODSUCURSAL As Long, ByVal PRECIOVENTA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The key is computed the same MAX + 1 way as in Insertar. Only the price is filled,
            ' through PP.N rather than PP.NT. Promotion, validity dates, quantities and list rule
            ' are left out.
            Return PP.Cambiar("INSERT INTO PRECIO (CODPRECIO, CODPRODUCTO, CODLISTA, CODMONEDA, CODPRIORIDAD, CODSUCURSAL, CODTIPOCLIENTE, PRECIOVENTA, CODUSUARIO, FECGRA, CODEMPRESA) SELECT ISNULL(MAX(CODPRECIO), 0) + 1, " & _
                CODPRODUCTO & ", 0, " & CODMONEDA & ", " & CODPRIORIDAD & ", " & CODSUCURSAL & ", " & CODTIPOCLIENTE & ", " & PP.N(PRECIOVENTA) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & " FROM PRECIO")
        End Function
        Public Function Modificar(ByVal CODPRODUCTO As Long, ByVal CODLISTA As Long, ByVal CODMONEDA As Long, ByVal CODPRIORIDAD As Long, ByVal CODSUCURSAL As Long, ByVal CODTIPOCLIENTE As Long, ByVal PrecioVentaNeto As String, ByVal listabase As String, ByVal porcentaje As String, ByVal redondeo As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p13 As Integer, ByVal PrecioVentaNetoPromocion As String, ByVal VIGENCIADESDE As String, ByVal VIGENCIAHASTA As String, ByVal CANTIDADDESDE As String, ByVal CANTIDADHASTA As String) As Boolean
            ' The identifying columns are never changed because they only appear in the WHERE
            ' clause. p13 is not used, so ESTADO keeps its current value.
            Return PP.Cambiar("UPDATE PRECIO SET PRECIOVENTA = " & PP.NT(PrecioVentaNeto) & ", PRECIOPROMOCION = " & PP.NT(PrecioVentaNetoPromocion) & ", VIGENCIADESDE = " & PP.F(VIGENCIADESDE) & ", VIGENCIAHASTA = " & PP.F(VIGENCIAHASTA) & _
                ", CANTIDADDESDE = " & PP.NT(CANTIDADDESDE) & ", CANTIDADHASTA = " & PP.NT(CANTIDADHASTA) & ", CODLISTABASE = " & PP.N(listabase) & ", PORCENTAJE = " & PP.N(porcentaje) & ", REDONDEO = " & PP.N(redondeo) & _
                ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE()" & Donde(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODMONEDA, CODPRIORIDAD, CODTIPOCLIENTE, EmpCodigo))
        End Function
        Public Function ModificarTelefonia(ByVal CODPRODUCTO As Long, ByVal CODTIPOCLIENTE As Long, ByVal CODMONEDA As Long, ByVal CODPRIORIDAD As Long, ByVal CODSUCURSAL As Long, ByVal PRECIOVENTA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Passing list 0 to Donde restricts the update to telephony rows.
            Return PP.Cambiar("UPDATE PRECIO SET PRECIOVENTA = " & PP.N(PRECIOVENTA) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE()" & Donde(CODPRODUCTO, CODSUCURSAL, 0, CODMONEDA, CODPRIORIDAD, CODTIPOCLIENTE, EmpCodigo))
        End Function
        ' The price of a product in a branch, list, currency, priority and customer type (-1: any type).
        Private Function Donde(ByVal producto As Long, ByVal sucursal As Long, ByVal lista As Long, ByVal moneda As Long, ByVal prioridad As Long, ByVal tipoCliente As Long, ByVal empresa As Long) As String
            ' For example, Donde(5, 2, 3, 1, 4, -1, 7) gives " WHERE CODPRODUCTO = 5 AND
            ' CODSUCURSAL = 2 AND CODLISTA = 3 AND CODMONEDA = 1 AND CODPRIORIDAD = 4 AND
            ' CODEMPRESA = 7". A tipoCliente of 0 adds "CODTIPOCLIENTE = 0", so 0 filters for a
            ' real type. The leading space lets the result follow a table name directly.
            Return " WHERE CODPRODUCTO = " & producto & " AND CODSUCURSAL = " & sucursal & " AND CODLISTA = " & lista & " AND CODMONEDA = " & moneda & " AND CODPRIORIDAD = " & prioridad & _
                IIf(tipoCliente >= 0, " AND CODTIPOCLIENTE = " & tipoCliente, "") & " AND CODEMPRESA = " & empresa
        End Function

        Private Function Existe(ByVal producto As Long, ByVal sucursal As Long, ByVal lista As Long, ByVal moneda As Long, ByVal prioridad As Long, ByVal tipoCliente As Long, ByVal empresa As Long) As Boolean
            ' The result is True when at least one row matches; the count from PP.Valor is
            ' compared as text with "0".
            Return CStr(PP.Valor("SELECT COUNT(*) FROM PRECIO" & Donde(producto, sucursal, lista, moneda, prioridad, tipoCliente, empresa))) <> "0"
        End Function
    End Class
End Namespace
