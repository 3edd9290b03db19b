Imports SentProductoPrecio
Namespace Global.SentPromociones
    ''' <summary>
    ''' Reads and writes PROMOCIONES rows keyed by product or by sub-category. Each public pair of
    ''' methods differs only in the column name it hands to the private helpers: Clave builds the
    ''' key, Valida checks input, Alta inserts, Cambio updates and PromocionesVigentes finds
    ''' promotions in force.
    ''' </summary>
    Public Class Promociones
        ''' <summary>
        ''' Modo also decides where the sub-category columns come from: with modo 0, the promoted
        ''' product's own sub-category; with modo 1, the promotion's CODSUBCATEGORIA. Dates come
        ''' back as dd/mm/yyyy text, and the INNER JOIN on SUCURSAL leaves out promotions whose
        ''' branch has no row there.
        ''' </summary>
        Public Function CargarPROMOCIONES(ByVal CODIGO As Object, ByVal p2 As Integer, ByVal EmpCodigo As Long, ByVal modo As String) As DataSet
            ' The promotions of the product (modo 0) or of the sub-category (modo 1), in the grid's columns.
            Return BD.ABD.Consulta("SELECT S.NUMSUCURSAL AS numSUCURSAL, ISNULL(TC.NUMTIPOCLIENTE, '') AS NUMTIPOCLIENTE, ISNULL(SC.NUMSUBCATEGORIA, '') AS NUMSUBCATEGORIA, ISNULL(SC.DESSUBCATEGORIA, '') AS DESSUBCATEGORIA," & _
                " CONVERT(VARCHAR(10), PM.FECHADESDE, 103) AS DESDEFECHA, CONVERT(VARCHAR(10), PM.FECHAHASTA, 103) AS HASTAFECHA, ISNULL(M.NUMMONEDA, '') AS NumMoneda, PM.IMPORTE AS Importe," & _
                " ISNULL(PR.CODIGOBARRA, '') AS codigobarraREF, ISNULL(PR.DESPRODUCTO, '') AS desproductoREF, ISNULL(SR.NUMSUBCATEGORIA, '') AS NUMSUBCATEGORIAREF, ISNULL(SR.DESSUBCATEGORIA, '') AS DESSUBCATEGORIAREF," & _
                " PM.CANTIDADPRO AS CantidadPro, PM.PORCENTAJEDESCUENTO AS PorcentajeDescuento, PM.CANTIDADBON AS CantidadBon, PM.CODPROMOCION AS Codpromocion, PM.CANTIDADLIMITE AS CantidadLimite" & _
                " FROM PROMOCIONES PM INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PM.CODSUCURSAL LEFT JOIN TIPOCLIENTE TC ON TC.CODTIPOCLIENTE = PM.CODTIPOCLIENTE LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = PM.CODPRODUCTO" & _
                " LEFT JOIN SUBCATEGORIAPRODUCTO SC ON SC.CODSUBCATEGORIA = " & IIf(Val(modo) = 0, "P.CODSUBCATEGORIA", "PM.CODSUBCATEGORIA") & " LEFT JOIN MONEDA M ON M.CODMONEDA = PM.CODMONEDA" & _
                " LEFT JOIN PRODUCTOS PR ON PR.CODPRODUCTO = PM.CODPRODUCTOREF LEFT JOIN SUBCATEGORIAPRODUCTO SR ON SR.CODSUBCATEGORIA = PM.CODSUBCATEGORIAREF" & _
                " WHERE " & Campo(modo) & " = " & Val(CODIGO) & " AND PM.CODEMPRESA = " & EmpCodigo & " ORDER BY PM.FECHADESDE, S.NUMSUCURSAL, PM.CODPROMOCION")
        End Function
        ''' <summary>
        ''' The column from Campo loses its PM. prefix because this query has no alias. Codes equal
        ''' to 0 are left out, and each remaining code appears once, ascending.
        ''' </summary>
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long, ByVal modo As String) As DataSet
            ' The products (modo 0) or sub-categories (modo 1) that have promotions.
            Dim c As String = Campo(modo).Replace("PM.", "")
            Return BD.ABD.Consulta("SELECT DISTINCT " & c & " FROM PROMOCIONES WHERE " & c & " <> 0 AND CODEMPRESA = " & EmpCodigo & " ORDER BY " & c)
        End Function
        ''' <summary>
        ''' Any modo whose Val is not 0 reads SUBCATEGORIAPRODUCTO. That query adds an empty
        ''' CODIGOORIGINAL so both result sets end in a column of that name, though their other
        ''' three columns are named differently.
        ''' </summary>
        Public Function DsRecorrerDescripcion(ByVal CODIGO As Long, ByVal EmpCodigo As Long, ByVal modo As Object) As DataSet
            If Val(modo) = 0 Then Return BD.ABD.Consulta("SELECT CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, ISNULL(CODIGOORIGINAL, '') AS CODIGOORIGINAL FROM PRODUCTOS WHERE CODPRODUCTO = " & CODIGO & " AND CODEMPRESA = " & EmpCodigo)
            Return BD.ABD.Consulta("SELECT CODSUBCATEGORIA, NUMSUBCATEGORIA, DESSUBCATEGORIA, '' AS CODIGOORIGINAL FROM SUBCATEGORIAPRODUCTO WHERE CODSUBCATEGORIA = " & CODIGO & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>
        ''' With a CODPROMOCION other than 0, only that row is targeted; otherwise the code, start
        ''' date and end date must all match. A text that is not a date becomes NULL through PP.F,
        ''' which matches no row, so the call ends with False.
        ''' </summary>
        Public Function EliminarPROMOCIONES(ByVal CODPROMOCION As Double, ByVal CODIGO As Object, ByVal FECHADESDE As String, ByVal FECHAHASTA As String, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal modo As String) As Boolean
            ' The promotion chosen in the grid; without one, those of the code in that period.
            Dim donde As String = IIf(CODPROMOCION <> 0, "CODPROMOCION = " & CODPROMOCION, Campo(modo).Replace("PM.", "") & " = " & Val(CODIGO) & " AND FECHADESDE = " & PP.F(FECHADESDE) & " AND FECHAHASTA = " & PP.F(FECHAHASTA))
            ' Cambiar returns True even when a DELETE touches no row, so counting first is what
            ' lets a missing promotion come back as False instead of success.
            If CStr(PP.Valor("SELECT COUNT(*) FROM PROMOCIONES WHERE " & donde & " AND CODEMPRESA = " & EmpCodigo)) = "0" Then Return False
            Return PP.Cambiar("DELETE FROM PROMOCIONES WHERE " & donde & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>
        ''' Removes every promotion of the product in the company, whatever its branch, period or
        ''' customer type. Returns True even when no row existed, since only a SqlException makes
        ''' Cambiar return False.
        ''' </summary>
        Public Function EliminarTodo(ByVal CODPRODUCTO As Object, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long) As Boolean
            Return PP.Cambiar("DELETE FROM PROMOCIONES WHERE CODPRODUCTO = " & Val(CODPRODUCTO) & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>
        ''' True when at least one row has the whole key built by Clave. An empty quantity or
        ''' reference becomes 0 through PP.N, so it matches rows stored with 0 there.
        ''' </summary>
        Public Function ExisteDetallePROMOCIONES(ByVal CODPRODUCTO As Object, ByVal FECHADESDE As String, ByVal FECHAHASTA As String, ByVal CODSUCURSAL As Object, ByVal CODTIPOCLIENTE As Object, ByVal CANTIDADPRO As String, ByVal CODPRODUCTOREF As Object, ByVal CODSUBCATEGORIAREF As Object) As Boolean
            Return CStr(PP.Valor("SELECT COUNT(*) FROM PROMOCIONES WHERE " & Clave("CODPRODUCTO", CODPRODUCTO, FECHADESDE, FECHAHASTA, CODSUCURSAL, CODTIPOCLIENTE, CANTIDADPRO, CODPRODUCTOREF, CODSUBCATEGORIAREF))) <> "0"
        End Function
        ''' <summary>
        ''' Same test keyed on CODSUBCATEGORIA. Clave compares the dates by equality, so when either
        ''' date text cannot be read it becomes NULL and the answer is False.
        ''' </summary>
        Public Function ExisteDetallePROMOCIONES_subCat(ByVal CODSUBCATEGORIA As Object, ByVal FECHADESDE As String, ByVal FECHAHASTA As String, ByVal CODSUCURSAL As Object, ByVal CODTIPOCLIENTE As Object, ByVal CANTIDADPRO As String, ByVal CODPRODUCTOREF As Object, ByVal CODSUBCATEGORIAREF As Object) As Boolean
            Return CStr(PP.Valor("SELECT COUNT(*) FROM PROMOCIONES WHERE " & Clave("CODSUBCATEGORIA", CODSUBCATEGORIA, FECHADESDE, FECHAHASTA, CODSUCURSAL, CODTIPOCLIENTE, CANTIDADPRO, CODPRODUCTOREF, CODSUBCATEGORIAREF))) <> "0"
        End Function
        ''' <summary>
        ''' The reader returned is still open; the caller reads and closes it. FECHAPEDIDO must be
        ''' text CDate can read, or the call throws before any query runs.
        ''' </summary>
        Public Function ExisteProductoEnPromocion(ByVal p1 As Object, ByVal FECHAPEDIDO As String, ByVal Importe3 As Object, ByVal p4 As Object, ByVal CODSUCURSAL As Object, ByVal cod_tipo_cliente As Decimal) As SqlClient.SqlDataReader
            ' The promotions of a product in force on the day in a branch for a customer type (0: any),
            ' reached with the quantity bought, with the product they give (its price in list p4).
            Return PromocionesVigentes("PR.CODPRODUCTO = " & Val(p1), FECHAPEDIDO, Importe3, p4, CODSUCURSAL, cod_tipo_cliente)
        End Function
        ''' <summary>
        ''' The extra PR.CODSUBCATEGORIA &lt;&gt; 0 makes a code of 0, such as Val of a non-numeric
        ''' value, match nothing rather than every row whose sub-category column is 0.
        ''' </summary>
        Public Function ExisteSubCategoriaEnPromocion(ByVal codsubcatpromocion As Decimal, ByVal FECHAPEDIDO As String, ByVal txtcantidadtemp As Object, ByVal p4 As Object, ByVal CODSUCURSAL As Object, ByVal cod_tipo_cliente As Decimal) As SqlClient.SqlDataReader
            Return PromocionesVigentes("PR.CODSUBCATEGORIA = " & Val(codsubcatpromocion) & " AND PR.CODSUBCATEGORIA <> 0", FECHAPEDIDO, txtcantidadtemp, p4, CODSUCURSAL, cod_tipo_cliente)
        End Function
        ''' <summary>
        ''' EmpCodigo moves from first to last place in the call to Alta. False comes back when
        ''' Valida rejects the code, branch or dates, or when SQL refuses the INSERT.
        ''' </summary>
        Public Function Insertar(ByVal EmpCodigo As Long, ByVal CODPRODUCTO As Object, ByVal CODMONEDA As Object, ByVal IMPORTE As String, ByVal UsuCodigo As Long, ByVal FECHADESDE As String, ByVal FECHAHASTA As String, ByVal CODPRODUCTOREF As Object, ByVal CANTIDADPRO As String, ByVal CANTIDADBON As String, ByVal PORCENTAJEDESCUENTO As String, ByVal CODSUCURSAL As Object, ByVal CANTIDADLIMITE As String, ByVal CODSUBCATEGORIAREF As Object, ByVal CODTIPOCLIENTE As Object) As Boolean
            Return Alta("CODPRODUCTO", CODPRODUCTO, CODMONEDA, IMPORTE, UsuCodigo, FECHADESDE, FECHAHASTA, CODPRODUCTOREF, CANTIDADPRO, CANTIDADBON, PORCENTAJEDESCUENTO, CODSUCURSAL, CANTIDADLIMITE, CODSUBCATEGORIAREF, CODTIPOCLIENTE, EmpCodigo)
        End Function
        ''' <summary>
        ''' Same as Insertar, but the promotion is stored against CODSUBCATEGORIA.
        ''' </summary>
        Public Function Insertar_subCat(ByVal EmpCodigo As Long, ByVal CODSUBCATEGORIA As Object, ByVal CODMONEDA As Object, ByVal IMPORTE As String, ByVal UsuCodigo As Long, ByVal FECHADESDE As String, ByVal FECHAHASTA As String, ByVal CODPRODUCTOREF As Object, ByVal CANTIDADPRO As String, ByVal CANTIDADBON As String, ByVal PORCENTAJEDESCUENTO As String, ByVal CODSUCURSAL As Object, ByVal CANTIDADLIMITE As String, ByVal CODSUBCATEGORIAREF As Object, ByVal CODTIPOCLIENTE As Object) As Boolean
            Return Alta("CODSUBCATEGORIA", CODSUBCATEGORIA, CODMONEDA, IMPORTE, UsuCodigo, FECHADESDE, FECHAHASTA, CODPRODUCTOREF, CANTIDADPRO, CANTIDADBON, PORCENTAJEDESCUENTO, CODSUCURSAL, CANTIDADLIMITE, CODSUBCATEGORIAREF, CODTIPOCLIENTE, EmpCodigo)
        End Function
        ''' <summary>
        ''' A CODPROMOCION of 0 makes Cambio find the row by the full key, so the key fields passed
        ''' in then locate the row rather than change it.
        ''' </summary>
        Public Function Modificar(ByVal CODPROMOCION As Double, ByVal EmpCodigo As Long, ByVal CODPRODUCTO As Object, ByVal CODMONEDA As Object, ByVal IMPORTE As String, ByVal UsuCodigo As Long, ByVal FECHADESDE As String, ByVal FECHAHASTA As String, ByVal CODPRODUCTOREF As Object, ByVal CANTIDADPRO As String, ByVal CANTIDADBON As String, ByVal PORCENTAJEDESCUENTO As String, ByVal CODSUCURSAL As Object, ByVal CANTIDADLIMITE As String, ByVal CODSUBCATEGORIAREF As Object, ByVal CODTIPOCLIENTE As Object) As Boolean
            Return Cambio(CODPROMOCION, "CODPRODUCTO", CODPRODUCTO, CODMONEDA, IMPORTE, UsuCodigo, FECHADESDE, FECHAHASTA, CODPRODUCTOREF, CANTIDADPRO, CANTIDADBON, PORCENTAJEDESCUENTO, CODSUCURSAL, CANTIDADLIMITE, CODSUBCATEGORIAREF, CODTIPOCLIENTE)
        End Function
        Public Function Modificar_SubCat(ByVal CODPROMOCION As Double, ByVal EmpCodigo As Long, ByVal CODSUBCATEGORIA As Object, ByVal CODMONEDA As Object, ByVal IMPORTE As String, ByVal UsuCodigo As Long, ByVal FECHADESDE As String, ByVal FECHAHASTA As String, ByVal CODPRODUCTOREF As Object, ByVal CANTIDADPRO As String, ByVal CANTIDADBON As String, ByVal PORCENTAJEDESCUENTO As String, ByVal CODSUCURSAL As Object, ByVal CANTIDADLIMITE As String, ByVal CODSUBCATEGORIAREF As Object, ByVal CODTIPOCLIENTE As Object) As Boolean
            Return Cambio(CODPROMOCION, "CODSUBCATEGORIA", CODSUBCATEGORIA, CODMONEDA, IMPORTE, UsuCodigo, FECHADESDE, FECHAHASTA, CODPRODUCTOREF, CANTIDADPRO, CANTIDADBON, PORCENTAJEDESCUENTO, CODSUCURSAL, CANTIDADLIMITE, CODSUBCATEGORIAREF, CODTIPOCLIENTE)
        End Function

        ''' <summary>
        ''' The day matches inclusively: a promotion whose FECHADESDE and FECHAHASTA both fall on
        ''' the order day is returned, because the literal has no time and Alta stores dates through
        ''' PP.F at midnight. The customer type is compared by equality after CLng, so 0 finds only
        ''' rows stored with type 0. PRECIOVENTA is the reference product's highest price in the
        ''' list, or 0 when it has none there. A missing reference product falls back to the
        ''' promotion's currency, IVA 0 and coefficient 1.
        ''' </summary>
        Private Shared Function PromocionesVigentes(ByVal cual As String, ByVal fecha As String, ByVal cantidad As Object, ByVal lista As Object, ByVal sucursal As Object, ByVal tipoCliente As Decimal) As SqlClient.SqlDataReader
            ' CDate reads the text in the current culture and throws InvalidCastException when it
            ' is not a date. The yyyy-MM-dd literal does not depend on how the day was typed.
            Dim f As String = "'" & CDate(fecha).ToString("yyyy-MM-dd") & "'"
            ' A non-numeric quantity counts as 0, so only promotions with CANTIDADPRO of 0 or less
            ' come back. With 12, promotions needing 6 or 12 are returned, but not one needing 24.
            Dim c As Decimal = If(IsNumeric(cantidad), CDec(cantidad), 0)
            Return BD.ABD.Lector("SELECT PR.CODPROMOCION, PR.CODPRODUCTOREF, P.CODIGOBARRA AS CODIGOBARRAREF, P.DESPRODUCTO AS DESPRODUCTOREF, ISNULL(P.CODMONEDA, PR.CODMONEDA) AS CODMONEDAPRODUCTOREF," & _
                " ISNULL(P.COSTOPROMEDIO, 0) AS COSTOPPREF, ISNULL(P.ULTIMOCOSTO, 0) AS COSTOULTIMOREF, ISNULL(I.PORCENTAJEIVA, 0) AS PORIVAREF, ISNULL(I.COHEFICIENTE, 1) AS COHEFIREF, PR.CANTIDADPRO, PR.CANTIDADBON," & _
                " PR.CANTIDADLIMITE, PR.PORCENTAJEDESCUENTO AS PorcentajeDescuento, PR.FECHADESDE AS desdefecha, PR.FECHAHASTA AS hastafecha, ISNULL((SELECT MAX(X.PRECIOVENTA) FROM PRECIO X WHERE X.CODPRODUCTO = PR.CODPRODUCTOREF" & _
                " AND X.CODLISTA = " & Val(lista) & "), 0) AS PRECIOVENTA FROM PROMOCIONES PR LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = PR.CODPRODUCTOREF LEFT JOIN IVA I ON I.CODIVA = P.CODIVA" & _
                " WHERE " & cual & " AND PR.CODSUCURSAL = " & Val(sucursal) & " AND PR.CODTIPOCLIENTE = " & CLng(tipoCliente) & " AND " & f & " BETWEEN PR.FECHADESDE AND PR.FECHAHASTA" & _
                " AND PR.CANTIDADPRO <= " & c.ToString(Globalization.CultureInfo.InvariantCulture) & " ORDER BY PR.CODPROMOCION")
        End Function
        ' A promotion is for a product (modo 0) or a sub-category (modo 1).
        Private Function Campo(ByVal modo As Object) As String
            ' Any modo whose Val is 0, including empty or non-numeric text, selects the product
            ' column. Any other number, not only 1, selects the sub-category column.
            Return IIf(Val(modo) = 0, "PM.CODPRODUCTO", "PM.CODSUBCATEGORIA")
        End Function

        ' The same promotion: code, period, branch, customer type, quantity and what it gives.
        Private Function Clave(ByVal campo As String, ByVal codigo As Object, ByVal desde As String, ByVal hasta As String, ByVal sucursal As Object, ByVal tipoCliente As Object, ByVal cantidad As String, ByVal productoRef As Object, ByVal subCategoriaRef As Object) As String
            ' Values go through PP.N and dates through PP.F. For sucursal 2, tipoCliente Nothing
            ' and cantidad "", the text holds CODSUCURSAL = 2, CODTIPOCLIENTE = 0 and CANTIDADPRO
            ' = 0. The columns carry no alias, so the text fits queries on PROMOCIONES written
            ' without PM.
            Return campo & " = " & PP.N(codigo) & " AND FECHADESDE = " & PP.F(desde) & " AND FECHAHASTA = " & PP.F(hasta) & " AND CODSUCURSAL = " & PP.N(sucursal) & " AND CODTIPOCLIENTE = " & PP.N(tipoCliente) & _
                " AND CANTIDADPRO = " & PP.N(cantidad) & " AND CODPRODUCTOREF = " & PP.N(productoRef) & " AND CODSUBCATEGORIAREF = " & PP.N(subCategoriaRef)
        End Function

        ' Both dates must be dates, the period must not run backwards and the branch must be given.
        Private Function Valida(ByVal codigo As Object, ByVal desde As String, ByVal hasta As String, ByVal sucursal As Object) As Boolean
            Dim d, h As Date
            ' Code and branch pass through PP.N first, so "abc" becomes "0" and is rejected. A
            ' period starting and ending on the same day passes because h >= d. Amounts,
            ' quantities and customer type are not checked.
            Return Val(PP.N(codigo)) <> 0 AndAlso Val(PP.N(sucursal)) <> 0 AndAlso PP.EsFecha(desde, d) AndAlso PP.EsFecha(hasta, h) AndAlso h >= d
        End Function

        Private Function Alta(ByVal campo As String, ByVal codigo As Object, ByVal moneda As Object, ByVal importe As String, ByVal usuario As Long, ByVal desde As String, ByVal hasta As String, ByVal productoRef As Object, ByVal cantidad As String, ByVal bonificada As String, ByVal porcentaje As String, ByVal sucursal As Object, ByVal limite As String, ByVal subCategoriaRef As Object, ByVal tipoCliente As Object, ByVal empresa As Long) As Boolean
            ' Nothing is written when Valida fails, so False means either bad input or a refused
            ' statement; only a refused statement reaches the error output.
            If Not Valida(codigo, desde, hasta, sucursal) Then Return False
            ' The new CODPROMOCION comes from the same INSERT ... SELECT, as MAX over the whole
            ' table plus 1: with 41 as the highest, the row gets 42. An aggregate without GROUP BY
            ' yields one row even from an empty table, where ISNULL gives 1. No duplicate check
            ' happens here; the ExisteDetalle methods answer that separately.
            Return PP.Cambiar("INSERT INTO PROMOCIONES (CODPROMOCION, " & campo & ", CODSUCURSAL, CODTIPOCLIENTE, FECHADESDE, FECHAHASTA, CODMONEDA, IMPORTE, CODPRODUCTOREF, CODSUBCATEGORIAREF, CANTIDADPRO, PORCENTAJEDESCUENTO, CANTIDADBON, CANTIDADLIMITE, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                " SELECT ISNULL(MAX(CODPROMOCION), 0) + 1, " & PP.N(codigo) & ", " & PP.N(sucursal) & ", " & PP.N(tipoCliente) & ", " & PP.F(desde) & ", " & PP.F(hasta) & ", " & PP.N(moneda) & ", " & PP.N(importe) & ", " & _
                PP.N(productoRef) & ", " & PP.N(subCategoriaRef) & ", " & PP.N(cantidad) & ", " & PP.N(porcentaje) & ", " & PP.N(bonificada) & ", " & PP.N(limite) & ", " & usuario & ", GETDATE(), " & empresa & " FROM PROMOCIONES")
        End Function

        ' The promotion chosen in the grid, or without one the promotion with the same key.
        Private Function Cambio(ByVal promocion As Double, ByVal campo As String, ByVal codigo As Object, ByVal moneda As Object, ByVal importe As String, ByVal usuario As Long, ByVal desde As String, ByVal hasta As String, ByVal productoRef As Object, ByVal cantidad As String, ByVal bonificada As String, ByVal porcentaje As String, ByVal sucursal As Object, ByVal limite As String, ByVal subCategoriaRef As Object, ByVal tipoCliente As Object) As Boolean
            If Not Valida(codigo, desde, hasta, sucursal) Then Return False
            ' Only currency, amount, bonus quantity, percentage, limit, user and timestamp change;
            ' code, branch, customer type, dates, quantity and references stay as stored. When
            ' promocion is 0, those key values form the WHERE through Clave, and a key matching no
            ' row still returns True.
            Return PP.Cambiar("UPDATE PROMOCIONES SET CODMONEDA = " & PP.N(moneda) & ", IMPORTE = " & PP.N(importe) & ", CANTIDADBON = " & PP.N(bonificada) & ", PORCENTAJEDESCUENTO = " & PP.N(porcentaje) & _
                ", CANTIDADLIMITE = " & PP.N(limite) & ", CODUSUARIO = " & usuario & ", FECGRA = GETDATE() WHERE " & _
                IIf(promocion <> 0, "CODPROMOCION = " & promocion, Clave(campo, codigo, desde, hasta, sucursal, tipoCliente, cantidad, productoRef, subCategoriaRef)))
        End Function
    End Class
End Namespace
