Imports System.Data
Imports System.Data.SqlClient
Imports BD

Namespace Global.Funcion

    ''' <summary>
    ''' Lookups on one table. Most build
    '''   SELECT campo FROM tabla WHERE condicion = 'valor' AND CODEMPRESA = empresa
    ''' from their arguments as they come, so callers may widen each part: a condicion such as
    ''' "CODPRODUCTO = 5 AND NUMCAJA" before the quoted value, an empresa such as "1 AND
    ''' CODSUCURSAL = 2", or a trailing "----" that comments out what follows. The value is not
    ''' escaped; callers double its quotes themselves.
    ''' </summary>
    Partial Public Class Funcion

        Private Shared Function Donde(ByVal condicion As String, ByVal valor As Object) As String
            Return " WHERE " & condicion & " = '" & valor & "'"
        End Function

        ''' <summary>The first column of the first row found; 0 when there is none.</summary>
        Public Shared Function Validar_Tabla(ByVal campo As String, ByVal tabla As String, ByVal condicion As String, Optional ByVal valor As Object = "", Optional ByVal empresa As Object = "") As Object
            Return PrimerValor(Fila("SELECT " & campo & " FROM " & tabla & Donde(condicion, valor) & " AND CODEMPRESA = " & empresa))
        End Function

        ''' <summary>True when a row exists.</summary>
        Public Shared Function Validar_Tabla_cod_string(ByVal campo As String, ByVal tabla As String, ByVal condicion As String, ByVal valor As Object, ByVal empresa As Object) As Boolean
            Return Fila("SELECT " & campo & " FROM " & tabla & Donde(condicion, valor) & " AND CODEMPRESA = " & empresa) IsNot Nothing
        End Function

        Public Shared Function Validar_Tabla_Sin_Empresa(ByVal campo As String, ByVal tabla As String, ByVal condicion As String, ByVal valor As Object) As Object
            Return PrimerValor(Fila("SELECT " & campo & " FROM " & tabla & Donde(condicion, valor)))
        End Function

        ''' <summary>The row whose condicion value lies in rango, e.g. "CANTIDADDESDE AND CANTIDADHASTA".</summary>
        Public Shared Function Validar_Tabla_Con_Rangos(ByVal campo As String, ByVal tabla As String, ByVal condicion As String, ByVal rango As String) As Object
            Return PrimerValor(Fila("SELECT " & campo & " FROM " & tabla & " WHERE " & condicion & " BETWEEN " & rango))
        End Function

        ''' <summary>
        ''' The column as text without trailing spaces, "0" when no row is found or it is NULL. The
        ''' expression goes between parentheses, so "APELLIDO) + ' ' + RTRIM(NOMBRE" is valid, and
        ''' the last column of the row is the one returned.
        ''' </summary>
        Public Shared Function Descripcion_Tabla(ByVal campo As String, ByVal tabla As String, ByVal condicion As String, Optional ByVal valor As Object = "", Optional ByVal empresa As Object = "") As String
            Return Texto(Fila("SELECT (" & campo & ") FROM " & tabla & Donde(condicion, valor) & " AND CODEMPRESA = " & empresa))
        End Function

        Public Shared Function Descripcion_Tabla_sin_Empresa(ByVal campo As String, ByVal tabla As String, ByVal condicion As String, ByVal valor As Object) As String
            Return Texto(Fila("SELECT (" & campo & ") FROM " & tabla & Donde(condicion, valor)))
        End Function

        ''' <summary>
        ''' For joined tables: the company is taken from the first table, by its alias when it has
        ''' one ("COMPRAS c INNER JOIN ..." gives c.CODEMPRESA).
        ''' </summary>
        Public Shared Function Descripcion_TablaOtro(ByVal campo As String, ByVal tabla As String, ByVal condicion As String, ByVal valor As Object, ByVal empresa As Object) As String
            Dim p() As String = tabla.Replace(",", " ").Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim primera As String = p(0)
            If p.Length > 1 AndAlso Array.IndexOf(New String() {"INNER", "LEFT", "RIGHT", "FULL", "CROSS", "JOIN", "WHERE"}, p(1).ToUpper) < 0 Then primera = p(1)
            Return Texto(Fila("SELECT (" & campo & ") FROM " & tabla & Donde(condicion, valor) & " AND " & primera & ".CODEMPRESA = " & empresa))
        End Function

        ''' <summary>A numeric column as Decimal, 0 when there is none.</summary>
        Public Shared Function TraeImporte(ByVal campo As String, ByVal tabla As String, ByVal condicion As String, ByVal valor As Object, ByVal empresa As Object) As Decimal
            Dim v As Object = Validar_Tabla(campo, tabla, condicion, valor, empresa)
            If IsNumeric(v) Then Return CDec(v)
            Return 0
        End Function

        ''' <summary>The highest campo in tabla, which may carry its own WHERE; 0 when there is none.</summary>
        Public Shared Function Maximo(ByVal campo As String, ByVal tabla As String) As Long
            Return CLng(PrimerValor(Fila("SELECT MAX(" & campo & ") FROM " & tabla)))
        End Function

        Public Shared Function Cantidad_De_Registros(ByVal tabla As String) As Long
            Return CLng(PrimerValor(Fila("SELECT COUNT(*) FROM " & tabla)))
        End Function

        ''' <summary>The first value a query returns, as text; "" when it returns none or NULL.</summary>
        Public Shared Function ExecuteScalar(ByVal sql As String) As String
            Dim v As Object() = Fila(sql)
            If v Is Nothing OrElse IsDBNull(v(0)) Then Return ""
            Return CStr(v(0))
        End Function

        ''' <summary>The same, for the queries on the scanned-documents tables (MOVIIMAGEN*).</summary>
        Public Shared Function ExecuteScalar_Dig(ByVal sql As String) As String
            Return ExecuteScalar(sql)
        End Function

        ''' <summary>FECHAACTUALIZACION of the system: the version check at start.</summary>
        Public Shared Function FechaSistema(ByVal sistema As Long, ByVal empresa As Long) As SqlDataReader
            Return ABD.Lector("SELECT FECHAACTUALIZACION FROM SISTEMAS WHERE CODSISTEMAS = " & sistema & " AND CODEMPRESA = " & empresa)
        End Function

        ''' <summary>The companies, table "Table" with CODIGO and NOMBRE, for Acceso's combo.</summary>
        Public Shared Function Empresa() As DataSet
            Return ABD.Consulta("SELECT CODEMPRESA AS CODIGO, DESEMPRESA AS NOMBRE FROM EMPRESA ORDER BY CODEMPRESA")
        End Function

        ''' <summary>The branches of a company, table "Table" with CODIGO and NOMBRE.</summary>
        Public Shared Function Sucursal(ByVal empresa As Long) As DataSet
            Return ABD.Consulta("SELECT CODSUCURSAL AS CODIGO, DESSUCURSAL AS NOMBRE FROM SUCURSAL WHERE CODEMPRESA = " & empresa & " ORDER BY NUMSUCURSAL")
        End Function

        ''' <summary>
        ''' The default row of a table (its prioridad column holding 1), e.g. the main currency:
        ''' table "Table" with the code, number and description columns.
        ''' </summary>
        Public Shared Function Predeterminado(ByVal codigo As String, ByVal numero As String, ByVal descripcion As String, ByVal tabla As String, ByVal empresa As Object, ByVal prioridad As String) As DataSet
            Return ABD.Consulta("SELECT " & codigo & ", " & numero & ", " & descripcion & " FROM " & tabla & " WHERE " & prioridad & " = 1 AND CODEMPRESA = " & empresa)
        End Function

        ''' <summary>The number column of one row, table "Table" with NUMCODIGO.</summary>
        Public Shared Function DsRecorrerTabla(ByVal numero As String, ByVal tabla As String, ByVal codigo As String, ByVal valor As Object, ByVal empresa As Object) As DataSet
            Return ABD.Consulta("SELECT " & numero & " AS NUMCODIGO FROM " & tabla & Donde(codigo, valor) & " AND CODEMPRESA = " & empresa)
        End Function

#Region "Monedas"
        ' COTIZACION keeps, per currency and day (FECHAMOVIMIENTO), its selling (VENTA) and buying
        ' (COBRO) rate in the main currency, MONEDA1 of CONFIGURACION, whose rate is always 1.

        ''' <summary>
        ''' The rates of a currency on a day (dd/MM/yyyy; the latest one recorded up to that day):
        ''' table "Table" with one row, COTIZACION1VENTA/COMPRA in the main currency and
        ''' COTIZACION2VENTA/COMPRA the rates of the second currency (MONEDA2) that day, 0 without one.
        ''' No row when the currency has no rate.
        ''' </summary>
        Public Shared Function Moneda_Cotizacion(ByVal empresa As Object, ByVal moneda As Object, ByVal fecha As String) As DataSet
            Dim ds As New DataSet
            Dim t As DataTable = ds.Tables.Add("Table")
            For Each c As String In New String() {"COTIZACION1VENTA", "COTIZACION1COMPRA", "COTIZACION2VENTA", "COTIZACION2COMPRA"}
                t.Columns.Add(c, GetType(Decimal))
            Next
            Dim r1 As Decimal() = Tasa(empresa, "CODMONEDA = '" & moneda & "'", fecha)
            If r1 Is Nothing Then Return ds
            Dim r2 As Decimal() = Tasa(empresa, "NUMMONEDA = (SELECT MONEDA2 FROM CONFIGURACION WHERE CODEMPRESA = " & empresa & ")", fecha)
            If r2 Is Nothing Then r2 = New Decimal() {0, 0}
            t.Rows.Add(r1(0), r1(1), r2(0), r2(1))
            Return ds
        End Function

        ' {VENTA, COBRO} of the currency that cumple, or Nothing.
        Private Shared Function Tasa(ByVal empresa As Object, ByVal cumple As String, ByVal fecha As String) As Decimal()
            Dim v As Object() = Fila("SELECT TOP 1 M.CODMONEDA, CASE WHEN M.NUMMONEDA = C.MONEDA1 THEN 1 ELSE 0 END" & _
                " FROM MONEDA M INNER JOIN CONFIGURACION C ON C.CODEMPRESA = M.CODEMPRESA" & _
                " WHERE M." & cumple & " AND M.CODEMPRESA = " & empresa)
            If v Is Nothing Then Return Nothing
            If CInt(v(1)) = 1 Then Return New Decimal() {1, 1}
            v = Fila("SELECT TOP 1 VENTA, COBRO FROM COTIZACION WHERE CODMONEDA = " & v(0) & _
                " AND FECHAMOVIMIENTO <= CONVERT(DATETIME, '" & fecha & "', 103) AND CODEMPRESA = " & empresa & _
                " ORDER BY FECHAMOVIMIENTO DESC")
            If v Is Nothing OrElse IsDBNull(v(0)) OrElse IsDBNull(v(1)) Then Return Nothing
            Return New Decimal() {CDec(v(0)), CDec(v(1))}
        End Function

        ''' <summary>True when the main currency (MONEDA1) is kept with decimals.</summary>
        Public Shared Function DecimalPrincipal(ByVal empresa As Object) As Boolean
            Return CInt(PrimerValor(Fila("SELECT M.DECIMALES FROM MONEDA M INNER JOIN CONFIGURACION C ON C.MONEDA1 = M.NUMMONEDA AND C.CODEMPRESA = M.CODEMPRESA WHERE M.CODEMPRESA = " & empresa))) <> 0
        End Function

        Public Shared Function lista_moneda(ByVal empresa As Object) As SqlDataReader
            Return ABD.Lector("SELECT CODMONEDA, NUMMONEDA, DESMONEDA, PRIORIDAD FROM MONEDA WHERE CODEMPRESA = " & empresa & " ORDER BY NUMMONEDA")
        End Function
#End Region

        Public Shared Function lista_TipoCliente(ByVal empresa As Object) As SqlDataReader
            Return ABD.Lector("SELECT CODTIPOCLIENTE, DESTIPOCLIENTE AS TIPOCLIENTE FROM TIPOCLIENTE WHERE CODEMPRESA = " & empresa & " ORDER BY NUMTIPOCLIENTE")
        End Function

        ''' <summary>
        ''' The user's row (codigo, contraseña) when the password is right, checked as Acceso checks
        ''' it: the stored one read back by dbo.fnLeeClave against the typed one in capitals.
        ''' </summary>
        Public Shared Function usuarioEncry(ByVal usuario As String, ByVal contraseña As String, ByVal empresa As Object) As SqlDataReader
            Return ABD.Lector("SELECT CODUSUARIO AS codigo, '" & contraseña.Replace("'", "''") & "' AS contraseña FROM USUARIO" & _
                " WHERE DESUSUARIO = '" & usuario.Trim.ToUpper.Replace("'", "''") & "' AND CODEMPRESA = " & empresa & _
                " AND RTRIM(ISNULL(dbo.fnLeeClave(CONVERT(VARBINARY(8000),CONTRASEÑA ,0)),'')) = '" & contraseña.ToUpper.Replace("'", "''") & "'")
        End Function

        ''' <summary>
        ''' Sets the default flag of a table: prioridad := valor for the rows whose clave column
        ''' equals dato (dato may go on with " AND ..."), stamping user and date.
        ''' </summary>
        Public Shared Function EstablerPrioridad(ByVal tabla As String, ByVal usuario As Object, ByVal dato As Object, ByVal campoUsuario As String, ByVal campoFecha As String, ByVal clave As String, ByVal prioridad As String, ByVal valor As Integer) As Boolean
            Try
                ABD.Ejecutar("UPDATE " & tabla & " SET " & prioridad & " = " & valor & ", " & campoUsuario & " = " & usuario & ", " & campoFecha & " = GETDATE() WHERE " & clave & " = " & dato)
                Return True
            Catch ex As SqlException
                Console.Error.WriteLine("Funcion: " & ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Whether the user may use the module (MODULOS.DESMODULO) of the system: an administrator
        ''' (NIVELCUENTA 1) always may; anyone else needs a MODULOUSUARIO row with ACCESO 1, whose
        ''' NAVEGAR, ELIMINAR, BUSCAR, NUEVO and MODIFICAR flags then enable the form's buttons.
        ''' </summary>
        Public Shared Function Otorgarpermisos_sin_reporte(ByVal modulo As String, ByVal sistema As Object, ByVal usuario As Object, ByVal tablaModulos As String, ByVal tablaUsuario As String, ByVal tablaSistemas As String, ByVal tablaModuloUsuario As String, ByVal cmdAnterior As System.Windows.Forms.Control, ByVal cmdPrimero As System.Windows.Forms.Control, ByVal cmdSiguiente As System.Windows.Forms.Control, ByVal cmdUltimo As System.Windows.Forms.Control, ByVal cmdEliminar As System.Windows.Forms.Control, ByVal cmdBuscar As System.Windows.Forms.Control, ByVal cmdNuevo As System.Windows.Forms.Control, ByVal cmdModificar As System.Windows.Forms.Control, ByVal empresa As Object) As Boolean
            If CInt(PrimerValor(Fila("SELECT NIVELCUENTA FROM " & tablaUsuario & " WHERE CODUSUARIO = " & usuario & " AND CODEMPRESA = " & empresa))) = 1 Then Return True
            Dim v As Object() = Fila("SELECT MU.ACCESO, MU.NAVEGAR, MU.ELIMINAR, MU.BUSCAR, MU.NUEVO, MU.MODIFICAR FROM " & tablaModuloUsuario & " MU" & _
                " INNER JOIN " & tablaModulos & " M ON M.CODMODULO = MU.CODMODULO INNER JOIN " & tablaSistemas & " S ON S.CODSISTEMAS = M.CODSISTEMAS" & _
                " WHERE M.DESMODULO = '" & modulo.Replace("'", "''") & "' AND S.NUMSISTEMAS = '" & sistema & "' AND MU.CODUSUARIO = " & usuario & " AND MU.CODEMPRESA = " & empresa)
            If v Is Nothing OrElse Val(v(0) & "") <> 1 Then Return False
            Dim botones()() As System.Windows.Forms.Control = {New System.Windows.Forms.Control() {cmdAnterior, cmdPrimero, cmdSiguiente, cmdUltimo}, _
                New System.Windows.Forms.Control() {cmdEliminar}, New System.Windows.Forms.Control() {cmdBuscar}, _
                New System.Windows.Forms.Control() {cmdNuevo}, New System.Windows.Forms.Control() {cmdModificar}}
            For i As Integer = 0 To 4
                For Each b As System.Windows.Forms.Control In botones(i)
                    If b IsNot Nothing Then b.Enabled = (Val(v(i + 1) & "") = 1)
                Next
            Next
            Return True
        End Function

#Region "Ventas"
        ''' <summary>
        ''' What a customer owes up to a day (dd/MM/yyyy), in the main currency: its credit sales
        ''' (MODALIDADPAGO 1, not annulled) less what was collected on them.
        ''' </summary>
        Public Shared Function TraeSaldoCliente(ByVal cliente As Object, ByVal empresa As Object, ByVal fecha As String) As Decimal
            Dim ventas As String = "FROM VENTAS V WHERE V.CODCLIENTE = " & Val(cliente & "") & " AND V.CODEMPRESA = " & empresa & _
                " AND V.MODALIDADPAGO = 1 AND V.ESTADO NOT IN (5) AND V.FECHAVENTA <= CONVERT(DATETIME, '" & fecha & "', 103)"
            Dim v As Object = PrimerValor(Fila("SELECT ISNULL((SELECT SUM((V.TOTALEXENTA + V.TOTALGRAVADA + V.TOTALIVA - V.TOTALDESCUENTO) * V.COTIZACION1) " & ventas & "), 0)" & _
                " - ISNULL((SELECT SUM(CF.IMPORTE * CI.COTIZACION1) FROM CAJAFACTURASCOBRADAS CF INNER JOIN CAJAINGRESOS CI ON CI.CODINGRESO = CF.CODINGRESO" & _
                " WHERE CF.CODVENTA IN (SELECT V.CODVENTA " & ventas & ")), 0)"))
            Return CDec(v)
        End Function

        ''' <summary>
        ''' How much of the bonus product was already given away in a promotion's period at the
        ''' branch: the sale lines of producto bonificado for producto, in sales not annulled.
        ''' </summary>
        Public Shared Function TraeTotalBonificado(ByVal productoBonificado As Object, ByVal sucursal As Object, ByVal empresa As Object, ByVal desde As Object, ByVal hasta As Object, ByVal producto As Object) As Decimal
            Return CDec(PrimerValor(Fila("SELECT ISNULL(SUM(D.CANTIDADVENTA), 0) FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA" & _
                " WHERE D.CODPRODUCTO = " & Val(productoBonificado & "") & " AND D.CODPRODUCTOPROMOCION = " & Val(producto & "") & _
                " AND V.CODSUCURSAL = " & Val(sucursal & "") & " AND V.CODEMPRESA = " & empresa & " AND V.ESTADO NOT IN (5)" & _
                " AND V.FECHAVENTA BETWEEN CONVERT(DATETIME, '" & Fecha103(desde) & "', 103) AND CONVERT(DATETIME, '" & Fecha103(hasta) & " 23:59:59', 103)")))
        End Function

        Private Shared Function Fecha103(ByVal d As Object) As String
            If IsDate(d) Then Return CDate(d).ToString("dd/MM/yyyy")
            Return CStr(d & "")
        End Function

        ''' <summary>Suppliers sharing one agent number (NUMEROTOL): every row of each repeated number.</summary>
        Public Shared Function VerificaDuplicadosProveedores(ByVal empresa As Object) As SqlDataReader
            Return ABD.Lector("SELECT NUMPROVEEDOR, APELLIDO, NUMEROTOL FROM PROVEEDOR WHERE CODEMPRESA = " & empresa & _
                " AND NUMEROTOL IN (SELECT NUMEROTOL FROM PROVEEDOR WHERE CODEMPRESA = " & empresa & " AND NUMEROTOL <> ''" & _
                " GROUP BY NUMEROTOL HAVING COUNT(*) > 1) ORDER BY NUMEROTOL, NUMPROVEEDOR")
        End Function

        ''' <summary>Customers tied to the same supplier (agent): every row of each repeated one.</summary>
        Public Shared Function VerificaDuplicadosClientes(ByVal empresa As Object) As SqlDataReader
            Return ABD.Lector("SELECT C.NUMCLIENTE, C.APELLIDO, P.NUMPROVEEDOR AS PROVEEDOR FROM CLIENTES C INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR" & _
                " WHERE C.CODEMPRESA = " & empresa & " AND C.CODPROVEEDOR IN (SELECT CODPROVEEDOR FROM CLIENTES WHERE CODEMPRESA = " & empresa & _
                " GROUP BY CODPROVEEDOR HAVING COUNT(*) > 1) ORDER BY P.NUMPROVEEDOR, C.NUMCLIENTE")
        End Function
#End Region

    End Class

End Namespace
