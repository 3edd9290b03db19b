Namespace Global.SentVentas
    ''' <summary>
    ''' What the sale's data access shares: quoting, numbers and dates for T-SQL, queries, and one
    ''' transaction per save (Trans: an error rolls it back, is written to the error output and
    ''' gives Nothing). NI reads invariant numbers ("1234.5", TxtMonedaBase), NC the screen's
    ''' culture text ("1.234,5", the detail tables' columns).
    ''' </summary>
    Friend Module VS
        ''' <summary>
        ''' Every apostrophe is doubled so the text stays one T-SQL string literal: O'Neil becomes
        ''' 'O''Neil'. Nothing and DBNull give the bare keyword NULL, not a quoted text. Any other
        ''' object is passed through CStr first, so a number is quoted as well.
        ''' </summary>
        Function Q(ByVal v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return "NULL"
            Return "'" & CStr(v).Replace("'", "''") & "'"
        End Function
        ''' <summary>
        ''' A value that is not a String (Decimal, Double, Integer) is converted directly and
        ''' written with a dot. A String is first read as an invariant number, allowing an exponent,
        ''' so " 1234.5 " gives 1234.5 and "1E3" gives 1000. When that fails, NC reads it in the
        ''' current culture. Nothing and DBNull give 0, never NULL, so amount columns always receive
        ''' a number.
        ''' </summary>
        Function NI(ByVal v As Object) As String
            Dim d As Decimal
            If v Is Nothing OrElse IsDBNull(v) Then Return "0"
            If Not TypeOf v Is String Then Return Convert.ToDecimal(v).ToString(Globalization.CultureInfo.InvariantCulture)
            If Decimal.TryParse(CStr(v).Trim, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return d.ToString(Globalization.CultureInfo.InvariantCulture)
            Return NC(v)
        End Function
        ''' <summary>
        ''' IsNumeric and CDec use the current culture, so under a comma-decimal culture "1.234,5"
        ''' reads as 1234.5 and is written back as 1234.5. Text that is not numeric becomes 0
        ''' instead of raising an error.
        ''' </summary>
        Function NC(ByVal v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) OrElse Not IsNumeric(v) Then Return "0"
            Return CDec(v).ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
        ''' <summary>A code as T-SQL: NULL when it is empty or 0.</summary>
        Function Nul(ByVal v As Object) As String
            ' Val reads only the leading number, so "12abc" gives 12 and "abc" gives NULL. CLng
            ' rounds a fraction, so "3.6" gives 4. Ventas declares an identical private Nul, and
            ' that one is what its own code calls.
            If v Is Nothing OrElse IsDBNull(v) OrElse Val(v) = 0 Then Return "NULL"
            Return CStr(CLng(Val(v)))
        End Function
        ''' <summary>A date (dd/MM/yyyy) and an optional time of day as a T-SQL literal; NULL when no date.</summary>
        Function F(ByVal fecha As Object, Optional ByVal hora As Object = Nothing) As String
            ' A Date is used as given. Text is tried against the three day-first formats in the
            ' invariant culture, where d/M/yyyy also accepts a one-digit day and month. After that
            ' comes Date.TryParse in the current culture. Anything still unreadable gives NULL.
            Dim d, h As Date
            If fecha Is Nothing OrElse IsDBNull(fecha) Then Return "NULL"
            If TypeOf fecha Is Date Then
                d = fecha
            ElseIf Not Date.TryParseExact(CStr(fecha).Trim, New String() {"dd/MM/yyyy", "d/M/yyyy", "dd/MM/yyyy HH:mm:ss"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) AndAlso Not Date.TryParse(CStr(fecha), d) Then
                Return "NULL"
            End If
            ' The time of day comes from hora and replaces the date's own time. When hora is
            ' missing or unreadable, the date keeps its own time, which is midnight for the two
            ' text formats that carry none.
            If hora IsNot Nothing AndAlso Date.TryParse(CStr(hora), h) Then d = d.Date.Add(h.TimeOfDay)
            ' The literal is formatted with the invariant culture, so its text does not depend on
            ' the machine's settings.
            Return "'" & d.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'"
        End Function
        ''' <summary>
        ''' Only the first table of the result is returned, renamed to nombre ("Table" when none is
        ''' given).
        ''' </summary>
        Function Tabla(ByVal sql As String, Optional ByVal nombre As String = "Table") As DataTable
            Dim t As DataTable = BD.ABD.Consulta(sql).Tables(0)
            t.TableName = nombre
            Return t
        End Function
        ''' <summary>
        ''' The reader is handed to the caller as it is, and the caller reads and closes it.
        ''' </summary>
        Function Lector(ByVal sql As String) As SqlClient.SqlDataReader
            Return BD.ABD.Lector(sql)
        End Function
        ''' <summary>
        ''' The scalar runs on the transaction's own connection, so it sees rows written earlier in
        ''' the same transaction. No row or a NULL result gives 0 as an Integer, which callers
        ''' convert with CLng.
        ''' </summary>
        Function Valor(ByVal tr As SqlClient.SqlTransaction, ByVal sql As String) As Object
            Dim v As Object = New SqlClient.SqlCommand(sql, tr.Connection, tr).ExecuteScalar()
            If v Is Nothing OrElse IsDBNull(v) Then Return 0
            Return v
        End Function
        ''' <summary>
        ''' Returns the number of affected rows. MoverStock uses a result of 0 to decide to insert
        ''' instead.
        ''' </summary>
        Function Ejec(ByVal tr As SqlClient.SqlTransaction, ByVal sql As String) As Integer
            Return New SqlClient.SqlCommand(sql, tr.Connection, tr).ExecuteNonQuery()
        End Function
        ''' <summary>
        ''' The next key is MAX + 1, and 1 for an empty table; for example, a highest key of 41
        ''' gives 42. It is read inside the caller's transaction.
        ''' </summary>
        Function Sig(ByVal tr As SqlClient.SqlTransaction, ByVal campo As String, ByVal tabla As String) As Long
            Return CLng(Valor(tr, "SELECT ISNULL(MAX(" & campo & "), 0) + 1 FROM " & tabla))
        End Function
        ''' <summary>Runs trabajo in a transaction: its result, or Nothing when an SQL error rolls it back.</summary>
        Function Trans(ByVal trabajo As Func(Of SqlClient.SqlTransaction, Object)) As Object
            ' BeginTransaction is called at once, so Conectar must return an open connection.
            ' Using closes it after the commit or the rollback.
            Using cn As SqlClient.SqlConnection = BD.ABD.Conectar()
                Dim tr As SqlClient.SqlTransaction = cn.BeginTransaction()
                Try
                    ' trabajo must return something other than Nothing on success, because every
                    ' caller reads Nothing as failure.
                    Dim r As Object = trabajo(tr)
                    tr.Commit()
                    Return r
                Catch ex As Exception
                    Console.Error.WriteLine("SentVentas: " & ex.Message)
                    tr.Rollback()
                    Return Nothing
                End Try
            End Using
        End Function
        ''' <summary>The rows of a screen's table that are not deleted.</summary>
        Function Filas(ByVal t As DataTable) As DataRow()
            ' Nothing gives an empty array, so callers may pass a missing table. CurrentRows
            ' includes added and modified rows and leaves deleted ones out.
            If t Is Nothing Then Return New DataRow() {}
            Return t.Select("", "", DataViewRowState.CurrentRows)
        End Function
    End Module

    Public Class Ventas
        Public Function anular(ByVal p1 As Object, ByVal codSucursal As Long, ByVal dtDetalle As DataTable, ByVal dtCobranza As DataTable, ByVal p5 As Object, ByVal EmpCodigo As Long, ByVal p7 As String, ByVal p8 As Object, ByVal p9 As String, ByVal p10 As String, ByVal Fecha11 As String, ByVal p12 As String, ByVal Importe13 As String, ByVal UsuCodigo As Long, ByVal codingreso As Long) As Boolean
            ' Voids a sale: ESTADO 1, its stock and telephony items back, nothing left to collect, and its
            ' cash income (codingreso) void too.
            Return Trans(Function(tr)
                             ' Val reads the code from whatever p1 holds; text with no leading
                             ' number gives 0, which matches no sale.
                             Dim c As Long = CLng(Val(p1))
                             ' Only a sale of the company that is still valid (ESTADO 0) may be
                             ' voided. Otherwise the throw makes Trans roll back and anular return
                             ' False, so voiding twice never returns the stock a second time.
                             If CLng(Valor(tr, "SELECT COUNT(*) FROM VENTAS WHERE ESTADO = 0 AND CODVENTA = " & c & " AND CODEMPRESA = " & EmpCodigo)) = 0 Then Throw New InvalidOperationException()
                             ' Stock and telephony items are returned before ESTADO changes.
                             ' Devolver reads the lines from VENTASDETALLE, which stay in place
                             ' after a void.
                             Devolver(tr, c, EmpCodigo)
                             Ejec(tr, "UPDATE VENTAS SET ESTADO = 1, FECHAANULACION = GETDATE(), CODUSUARIOANULA = " & UsuCodigo & " WHERE CODVENTA = " & c)
                             ' Every instalment of the sale is closed with no balance left,
                             ' whatever had already been collected.
                             Ejec(tr, "UPDATE FACTURACOBRAR SET SALDOCUOTA = 0, ESTADO = 1 WHERE CODVENTA = " & c)
                             ' A codingreso of 0 or less means the sale has no cash income to
                             ' void.
                             If codingreso > 0 Then Ejec(tr, "UPDATE CAJAINGRESOS SET ESTADO = 1 WHERE CODINGRESO = " & codingreso)
                             Return True
                         End Function) IsNot Nothing
        End Function
        ''' <summary>
        ''' Ejecutar's row count tells whether a row matched. The result is False when the sale is
        ''' void, belongs to another company or does not exist.
        ''' </summary>
        Public Function AutorizarReimpresion(ByVal CODVENTA As Object, ByVal CODSUCURSAL As Object, ByVal CODCOMPROBANTE As Object, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long) As Boolean
            ' Allows a printed voucher to be printed once more (ESTADOIMPRESION back to 0); a void one is not.
            Return BD.ABD.Ejecutar("UPDATE VENTAS SET ESTADOIMPRESION = 0 WHERE ESTADO = 0 AND CODVENTA = " & Val(CODVENTA) & " AND CODEMPRESA = " & EmpCodigo) > 0
        End Function
        Public Function CambiarDatos(ByVal p1 As Long, ByVal codSucursal As Long, ByVal p3 As Object, ByVal EmpCodigo As Long, ByVal p5 As String, ByVal p6 As Object, ByVal p7 As Object, ByVal p8 As Object, ByVal Fecha9 As Object, ByVal p10 As String, ByVal Importe11 As String, ByVal UsuCodigo As Long, ByVal p13 As Long, ByVal Fecha14 As String, ByVal p15 As Long, ByVal opcion As Integer) As Boolean
            ' Changes an invoice's date (opcion 0: the day, keeping the time, and its instalments' due dates
            ' move with it) or its seller (opcion 1: p15).
            Dim c As Long = p1
            ' The code c is captured by the lambda, and every change runs in one transaction, so a
            ' failed date change leaves the instalments unchanged as well.
            Return Trans(Function(tr)
                             If opcion = 0 Then
                                 ' F reads Fecha14 day-first. Unreadable text raises an error, so
                                 ' nothing changes and the method returns False.
                                 Dim nueva As String = F(Fecha14)
                                 If nueva = "NULL" Then Throw New ArgumentException(Fecha14)
                                 ' The instalments move first, because their shift is measured
                                 ' against the sale's current FECHAVENTA before the next statement
                                 ' changes it. For example, with the sale on day 10 and a new date
                                 ' of day 15, DATEDIFF gives 5 and every due date moves 5 days
                                 ' later.
                                 Ejec(tr, "UPDATE FACTURACOBRAR SET FECHAVENCIMIENTO = DATEADD(DAY, DATEDIFF(DAY, (SELECT FECHAVENTA FROM VENTAS WHERE CODVENTA = " & c & "), " & nueva & "), FECHAVENCIMIENTO) WHERE CODVENTA = " & c)
                                 ' DATEADD by the whole-day difference changes the day but keeps
                                 ' FECHAVENTA's time of day. Assigning the literal directly would
                                 ' set the time to midnight.
                                 Ejec(tr, "UPDATE VENTAS SET FECHAVENTA = DATEADD(DAY, DATEDIFF(DAY, FECHAVENTA, " & nueva & "), FECHAVENTA), CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODVENTA = " & c & " AND CODEMPRESA = " & EmpCodigo)
                             Else
                                 ' A seller code of 0 is refused, so this path never leaves the
                                 ' sale without a seller.
                                 If p15 = 0 Then Throw New ArgumentException("vendedor")
                                 Ejec(tr, "UPDATE VENTAS SET CODVENDEDOR = " & p15 & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODVENTA = " & c & " AND CODEMPRESA = " & EmpCodigo)
                             End If
                             ' The True only marks success for Trans; a failure returns Nothing,
                             ' which becomes False.
                             Return True
                         End Function) IsNot Nothing
        End Function
        ''' <summary>
        ''' The products are filtered by company; the transfer is matched by its code alone.
        ''' </summary>
        Public Function CargarASR(ByVal p1 As Object, ByVal EmpCodigo As Long) As DataTable
            ' The products of a transfer to a sub-agent (ACR), to be invoiced.
            Return Tabla("SELECT P.CODIGOBARRA, TD.CODPRODUCTO, TD.CANTIDADTRANFERENCIA AS CANTIDAD FROM TRANSFERENCIASDETALLE TD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = TD.CODPRODUCTO" & _
                " WHERE TD.CODTRANSFERENCIA = " & Val(p1) & " AND P.CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>
        ''' Lin numbers the items 1, 2, ... by CODEQUIPO, and each item counts as quantity 1. The
        ''' table is named detEsn.
        ''' </summary>
        Public Function CargarDsn(ByVal CODVENTA As String) As DataTable
            ' The equipment (ESN) the sale sold.
            Return Tabla("SELECT ROW_NUMBER() OVER (ORDER BY E.CODEQUIPO) AS Lin, E.CODEQUIPO AS CodDsn, E.CODPRODUCTO AS CodProducto, P.DESPRODUCTO AS Descripcion, E.ESN, 1 AS Cantidad, E.CODSUCURSAL AS CodSucursal" & _
                " FROM EQUIPOSSTOCK E LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = E.CODPRODUCTO WHERE E.CODVENTA = " & Val(CODVENTA), "detEsn")
        End Function
        ''' <summary>
        ''' These are the same items as CargarDsn, with the stored columns only and no line number,
        ''' description or quantity.
        ''' </summary>
        Public Function CargarDsn_MODIFICADO(ByVal CODVENTA As Long) As DataTable
            Return Tabla("SELECT E.CODEQUIPO, E.CODPRODUCTO, E.ESN, E.CODSUCURSAL FROM EQUIPOSSTOCK E WHERE E.CODVENTA = " & CODVENTA & " ORDER BY E.CODEQUIPO")
        End Function
        ''' <summary>
        ''' Surname and name are joined with one space and trimmed, so a customer with no name shows
        ''' only the surname.
        ''' </summary>
        Public Function CargarOT(ByVal p1 As Object, ByVal EmpCodigo As Long) As DataTable
            ' The customer of a work order.
            Return Tabla("SELECT O.CODOT, O.NUMOT, O.CODCLIENTE, C.NUMCLIENTE, LTRIM(RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS CLIENTE FROM OTCABECERA O INNER JOIN CLIENTES C ON C.CODCLIENTE = O.CODCLIENTE" & _
                " WHERE O.CODOT = " & Val(p1) & " AND O.CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>
        ''' NUMPTY is text, so BETWEEN compares strings. The bounds are quoted with Q. Each TPY is
        ''' returned as its own row with quantity 1.
        ''' </summary>
        Public Function CargarRangos(ByVal CODVENTA As Double, ByVal CodigProducto As Long, ByVal Rango1 As String, ByVal Rango2 As String) As DataTable
            ' The TPYs of one range of the sale, one by one.
            Return Tabla("SELECT CODTPY AS CodTpy, CODPRODUCTO AS CodProducto, NUMPTY AS NumTpy, 1 AS Cantidad FROM TPYSTOCK WHERE CODVENTA = " & CODVENTA & " AND CODPRODUCTO = " & CodigProducto & _
                " AND NUMPTY BETWEEN " & Q(Rango1) & " AND " & Q(Rango2) & " ORDER BY NUMPTY", "RangosTpy")
        End Function
        ''' <summary>
        ''' The ranges come back in the order GuardarTelefonia numbered them (LIN), each with the
        ''' voucher number of the sale.
        ''' </summary>
        Public Function CargarRangosGenerados(ByVal CODVENTA As Double) As DataTable
            ' The TPY ranges the sale sold.
            Return Tabla("SELECT V.NUMVENTA, P.CODIGOBARRA AS CodigoBarra, T.CODPRODUCTO AS CodProducto, T.RANGO1 AS Rango1, T.RANGO2 AS Rango2, T.CANTIDAD AS Cantidad FROM VENTASTARJETAS T" & _
                " INNER JOIN VENTAS V ON V.CODVENTA = T.CODVENTA LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = T.CODPRODUCTO WHERE T.CODVENTA = " & CODVENTA & " ORDER BY T.LIN", "Rangos")
        End Function
        Public Function CargarSimCard(ByVal CODVENTA As Object) As DataTable
            ' The SIM cards the sale sold.
            Return Tabla("SELECT ROW_NUMBER() OVER (ORDER BY S.CODSIMCARD) AS Lin, S.CODSIMCARD AS CodSimcard, S.CODPRODUCTO AS CodProducto, P.DESPRODUCTO AS Descripcion, S.NUMSINCARD AS NUMSIMCARD, 1 AS Cantidad," & _
                " ISNULL(S.NUMTELEFONO, '') AS NumTelefono, S.CODSUCURSAL AS CodSucursal FROM SIMCCARDSTOCK S LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO WHERE S.CODVENTA = " & Val(CODVENTA), "SimCard")
        End Function
        ''' <summary>
        ''' The reader has one row holding CANTIDAD. Only items that are still free (ESTADO 0) are
        ''' counted, so a count equal to the size of the range means every number in it is
        ''' available.
        ''' </summary>
        Public Function CargarTarjetas(ByVal codigo As Long, ByVal p2 As String, ByVal p3 As String, ByVal sucursal As Long) As SqlClient.SqlDataReader
            ' How many TPYs of the product in stock at the branch lie in the range (NUMPTY desde..hasta).
            Return Lector("SELECT COUNT(*) AS CANTIDAD FROM TPYSTOCK WHERE CODPRODUCTO = " & codigo & " AND CODSUCURSAL = " & sucursal & " AND ESTADO = 0 AND NUMPTY BETWEEN " & Q(p2) & " AND " & Q(p3))
        End Function
        Public Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal p2 As String, ByVal p3 As String, ByVal sucursal As Long) As SqlClient.SqlDataReader
            ' LEN(NUMPTY) = Len(p2) keeps only numbers as long as the lower bound. A string
            ' comparison would otherwise let '100' fall between '1' and '2'.
            Return Lector("SELECT COUNT(*) AS CANTIDAD FROM TPYSTOCK WHERE CODPRODUCTO = " & codigo & " AND CODSUCURSAL = " & sucursal & " AND ESTADO = 0 AND LEN(NUMPTY) = " & Len(p2) & " AND NUMPTY BETWEEN " & Q(p2) & " AND " & Q(p3))
        End Function
        ''' <summary>
        ''' Unlike AutorizarReimpresion, this update does not look at ESTADO, so the flag is set on
        ''' a void sale too.
        ''' </summary>
        Public Sub Deshabilitar_Reimpresion(ByVal CODVENTA As Double, ByVal SucCodigo As Long, ByVal CODCOMPROBANTE As Object, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long)
            ' Once printed, the voucher may not be printed again until AutorizarReimpresion allows it.
            BD.ABD.Ejecutar("UPDATE VENTAS SET ESTADOIMPRESION = 1 WHERE CODVENTA = " & CODVENTA & " AND CODEMPRESA = " & EmpCodigo)
        End Sub
        ''' <summary>
        ''' A missing line code reads as -1 and a missing list as 0 and ''. CODMONEDA falls back to
        ''' the header's currency. FECHAVCTO is dd/MM/yyyy text (style 103) and '' when there is
        ''' none, the form F reads back.
        ''' </summary>
        Public Function drDetalle(ByVal CODVENTA As Double) As SqlClient.SqlDataReader
            ' The sale's lines as the screen loads them back (IVA: the line's %; DESC: its % discount).
            Return Lector("SELECT P.CODIGOBARRA, D.CODPRODUCTO, P.DESPRODUCTO, ISNULL(D.CODMONEDA, V.CODMONEDA) AS CODMONEDA, D.CODSUCURSAL, S.NUMSUCURSAL, ISNULL(D.NUMCELULAR, '') AS NUMCELULAR," & _
                " ISNULL(C.CLIENTEEXENTO, 0) AS CLIENTEEXENTO, ISNULL(D.CODLINEA, -1) AS CODLINEA, ISNULL(D.CODLISTA, 0) AS CODPRIORIDAD, ISNULL(D.NUMLISTA, '') AS NUMPRIORIDAD, D.CANTIDADVENTA, D.PRECIOVENTABRUTO," & _
                " D.PORIVA AS IVA, D.COHEFICIENTE, D.COSTOULTIMO, D.PORDESC AS [DESC], D.PRECIOVENTALISTA, D.COSTOPROMEDIO, ISNULL(CONVERT(VARCHAR(10), D.FECHAVCTO, 103), '') AS FECHAVCTO, ISNULL(D.LOTE, '') AS LOTE," & _
                " D.EXENTA, D.GRAVADA, D.IMPORTEIVA, D.DESCUENTO, D.PRECIOVENTANETO, D.LINEA, D.PORCENCOMI, D.CODVENTA FROM VENTASDETALLE D INNER JOIN VENTAS V ON V.CODVENTA = D.CODVENTA LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO" & _
                " LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = D.CODSUCURSAL LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE WHERE D.CODVENTA = " & CODVENTA & " ORDER BY D.LINEA")
        End Function
        ''' <summary>
        ''' MAX takes one value per product from its lines, so when lines of one product differ in
        ''' price or percentage, the highest one is reported. ORDER BY MIN(LINEA) keeps each product
        ''' where it first appeared.
        ''' </summary>
        Public Function drDetalleAgrupado(ByVal CODVENTA As Long) As SqlClient.SqlDataReader
            ' The sale's lines one per product (quantities added up), as a return takes them.
            Return Lector("SELECT D.CODVENTA, D.CODPRODUCTO, SUM(D.CANTIDADVENTA) AS CANTIDADVENTA, MAX(D.PORIVA) AS IVA, MAX(D.PORDESC) AS [DESC], MAX(D.PORCENCOMI) AS PORCENCOMI, MAX(ISNULL(D.CODMONEDA, V.CODMONEDA)) AS CODMONEDA," & _
                " MAX(D.PRECIOVENTABRUTO) AS PRECIOVENTABRUTO, MAX(D.PRECIOVENTANETO) AS PRECIOVENTANETO, MAX(D.PRECIOVENTALISTA) AS PRECIOVENTALISTA, MAX(D.COSTOULTIMO) AS COSTOULTIMO, MAX(D.COSTOPROMEDIO) AS COSTOPROMEDIO" & _
                " FROM VENTASDETALLE D INNER JOIN VENTAS V ON V.CODVENTA = D.CODVENTA WHERE D.CODVENTA = " & CODVENTA & " GROUP BY D.CODVENTA, D.CODPRODUCTO ORDER BY MIN(D.LINEA)")
        End Function
        ''' <summary>
        ''' The instalments come in order, with their due date as dd/MM/yyyy text and the balance
        ''' still owed.
        ''' </summary>
        Public Function drfaccob(ByVal CODVENTA As Double) As SqlClient.SqlDataReader
            Return Lector("SELECT NUMEROCUOTA AS cuota, IMPORTECUOTA AS importe, CONVERT(VARCHAR(10), FECHAVENCIMIENTO, 103) AS vencimiento, SALDOCUOTA FROM FACTURACOBRAR WHERE CODVENTA = " & CODVENTA & " ORDER BY NUMEROCUOTA")
        End Function
        ''' <summary>
        ''' CANTIDADPEN is the quantity ordered minus the quantity delivered, counting none
        ''' delivered as 0, and only lines with something left appear. For example, 10 ordered and 4
        ''' delivered gives 6. CANTIDADDIS adds up the branch's stock of the product and is 0 when
        ''' there is no row.
        ''' </summary>
        Public Function DsDetallePedidoNoCubierto(ByVal CODCLIENTE As Object, ByVal SucCodigo As Long, ByVal EmpCodigo As Long) As DataTable
            ' What the customer's orders still wait for (Estado "A": pending), with its price and costs.
            Return Tabla("SELECT 'A' AS Estado, D.LINEANUMERO AS LIN, D.CODPEDIDO, D.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, D.CANTIDADPEDIDO - ISNULL(D.CANTIDADENTREGADA, 0) AS CANTIDADPEN, D.PRECIOVENTABRUTO, D.PRECIOVENTABRUTO AS PRECIOVENTALISTA," & _
                " ISNULL((SELECT SUM(PS.CANTIDAD) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = D.CODPRODUCTO AND PS.CODSUCURSAL = " & SucCodigo & "), 0) AS CANTIDADDIS, P.COSTOPROMEDIO AS COSTOPP," & _
                " ISNULL(I.PORCENTAJEIVA, 0) AS IVA, ISNULL(I.COHEFICIENTE, 1) AS COHEFICIENTE, ISNULL(D.PORDESC, 0) AS DESCUENTO, P.PORCENCOMI, ISNULL(P.CODMONEDA, 1) AS CODMONEDA, P.ULTIMOCOSTO AS COSTOULTIMO, P.COSTOPROMEDIO" & _
                " FROM PEDIDO PE INNER JOIN PEDIDODETALLE D ON D.CODPEDIDO = PE.CODPEDIDO INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO LEFT JOIN IVA I ON I.CODIVA = P.CODIVA" & _
                " WHERE PE.CODCLIENTE = " & Val(CODCLIENTE) & " AND PE.CODSUCURSAL = " & SucCodigo & " AND PE.CODEMPRESA = " & EmpCodigo & " AND D.CANTIDADPEDIDO - ISNULL(D.CANTIDADENTREGADA, 0) > 0", "detPedidoNo")
        End Function
        ''' <summary>
        ''' The bank's name comes from a subquery with MAX, so a repeated bank code still yields one
        ''' value, and '' when no bank matches.
        ''' </summary>
        Public Function DsRecorrerCheque(ByVal p1 As String) As SqlClient.SqlDataReader
            Return Lector("SELECT C.CODFORMACOBRO, C.CODBANCO, ISNULL((SELECT MAX(B.DESBANCO) FROM BANCO B WHERE B.CODBANCO = C.CODBANCO), '') AS DESBANCO, C.NUMCHEQUE, ISNULL(C.CODESTADO, 0) AS CODESTADO," & _
                " ISNULL(C.LIBRADOR, '') AS LIBRADOR, ISNULL(CONVERT(VARCHAR(10), C.FECHAVENCIMIENTO, 103), '') AS VENCIMIENTO FROM CAJACHEQUESRECIBIDOS C WHERE C.CODINGRESO = " & Val(p1) & " ORDER BY C.CODFORMACOBRO")
        End Function
        ''' <summary>
        ''' Condicion is inserted as it stands after the company filter, so it must be empty or
        ''' begin with AND, and it may refer to V and TC.
        ''' </summary>
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long, ByVal Condicion As String) As DataTable
            ' The sales of the company in the order they were made; Condicion filters on TC (the voucher type).
            Return Tabla("SELECT V.CODVENTA FROM VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE WHERE V.CODEMPRESA = " & EmpCodigo & " " & Condicion & " ORDER BY V.CODVENTA", "CODIGO")
        End Function
        ''' <summary>
        ''' Seller and pre-sale seller both join VENDEDOR, under VE and VP. When CODPEDIDO is NULL,
        ''' NUMPEDIDO holds the F6 prompt; otherwise it holds 'PEDIDO ' followed by the order's
        ''' code.
        ''' </summary>
        Public Function DsRecorrerDescripcion(ByVal CODVENTA As Double) As DataTable
            ' The sale's header with the number and description of every code it holds.
            Return Tabla("SELECT V.CODVENTA, V.CODCLIENTE, C.NUMCLIENTE, LTRIM(RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS NOMBRECLIENTE, V.CODCOMPROBANTE, TC.NUMTIPOCOMPRO, TC.DESCOMPROBANTE," & _
                " V.NUMVENTATIMBRADO, V.NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, V.CODMONEDA, M.NUMMONEDA, M.DESMONEDA, V.CODVENDEDOR, VE.NUMVENDEDOR, VE.DESVENDEDOR," & _
                " V.ESTADO, V.CODVENDEDORPREVENTA, VP.NUMVENDEDOR AS NUMVENDEDORPREVENTA, VP.DESVENDEDOR AS DESVENDEDORPREVENTA, V.ESTADOIMPRESION, V.COTIZACION1, V.COTIZACION2," & _
                " V.TOTALEXENTA, V.TOTALGRAVADA, V.TOTALDESCUENTO, V.TOTALIVA, V.TOTALVENTA, V.TIPOVENTA, V.MODALIDADPAGO, V.PORCENTAJEDESCUENTO, V.IMPORTECOBRO, V.VUELTO, V.CODSUCURSAL, S.NUMSUCURSAL, S.DESSUCURSAL," & _
                " V.DIRENVIO, U.DESUSUARIO, ISNULL(V.TIMBRADO, '') AS TIMBRADO, V.CODPEDIDO, CASE WHEN V.CODPEDIDO IS NULL THEN 'F6 - FACTURAR PEDIDO' ELSE 'PEDIDO ' + CAST(V.CODPEDIDO AS VARCHAR(10)) END AS NUMPEDIDO" & _
                " FROM VENTAS V LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = V.CODMONEDA" & _
                " LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR LEFT JOIN VENDEDOR VP ON VP.CODVENDEDOR = V.CODVENDEDORPREVENTA LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL" & _
                " LEFT JOIN USUARIO U ON U.CODUSUARIO = V.CODUSUARIO WHERE V.CODVENTA = " & CODVENTA)
        End Function
        ''' <summary>
        ''' MOVIMIENTO 1 shows as DEBE and any other value as HABER. The table is named
        ''' dtTipoIngreso.
        ''' </summary>
        Public Function DsRecorrerDetalleTipoIngreso(ByVal CODVENTA As Double) As DataTable
            Return Tabla("SELECT T.LIN, T.CODVENTA, T.CODPLANCUENTA, PC.NUMPLANCUENTA, PC.DESPLANCUENTA, T.CODCENTRO, CC.NUMCENTRO, CC.DESCENTRO, T.IMPORTEEXENTA, T.IMPORTEGRAVADA, T.MOVIMIENTO," & _
                " CASE WHEN T.MOVIMIENTO = 1 THEN 'DEBE' ELSE 'HABER' END AS DESMOVIMIENTO, T.CODTIPOGASTO, TG.NUMTIPOGASTODET AS NUMTIPOGASTO, TG.DESTIPOGASTODET AS DESTIPOGASTO FROM VENTASTIPOINGRESO T" & _
                " LEFT JOIN PLANCUENTAS PC ON PC.CODPLANCUENTA = T.CODPLANCUENTA LEFT JOIN CENTROCOSTO CC ON CC.CODCENTRO = T.CODCENTRO LEFT JOIN TIPOGASTODET TG ON TG.CODTIPOGASTODET = T.CODTIPOGASTO" & _
                " WHERE T.CODVENTA = " & CODVENTA & " ORDER BY T.LIN", "dtTipoIngreso")
        End Function
        Public Function DsRecorrerFormasCobro(ByVal p1 As String) As SqlClient.SqlDataReader
            ' The forms of payment of a cash income (CODINGRESO of CAJAINGRESOS).
            Return Lector("SELECT F.CODFORMACOBRO, F.CODFORCOBRO, T.NUMFORCOBRO, F.CODMONEDA, M.NUMMONEDA AS MONEDA, F.COTIZACION1, F.COTIZACION2, F.IMPORTE AS IMPORTEFORMACOBRO FROM CAJAFORMACOBRO F" & _
                " LEFT JOIN TIPOFORMACOBRO T ON T.CODFORCOBRO = F.CODFORCOBRO LEFT JOIN MONEDA M ON M.CODMONEDA = F.CODMONEDA WHERE F.CODINGRESO = " & Val(p1) & " ORDER BY F.CODFORMACOBRO")
        End Function
        ''' <summary>
        ''' These are the credit notes used in a cash income, one per form-of-payment line, matched
        ''' by CODFORMACOBRO.
        ''' </summary>
        Public Function DsRecorrerNotaCredito(ByVal p1 As String) As SqlClient.SqlDataReader
            Return Lector("SELECT CODFORMACOBRO, NUMNOTACREDITO FROM CAJANOTACREDITO WHERE CODINGRESO = " & Val(p1) & " ORDER BY CODFORMACOBRO")
        End Function
        ''' <summary>
        ''' The card type's description comes from a subquery with MAX, and '' when the type is
        ''' unknown.
        ''' </summary>
        Public Function DsRecorrerTarjeta(ByVal p1 As String) As SqlClient.SqlDataReader
            Return Lector("SELECT C.CODFORMACOBRO, C.CODTARJETA, ISNULL((SELECT MAX(T.DESTARJETA) FROM TIPOTARJETA T WHERE T.CODTARJETA = C.CODTARJETA), '') AS DESTARJETA, ISNULL(C.NUMTARJETA, '') AS NUMTARJETA" & _
                " FROM CAJATARJETA C WHERE C.CODINGRESO = " & Val(p1) & " ORDER BY C.CODFORMACOBRO")
        End Function
        ''' <summary>
        ''' These are the sale's lines as stored, in line order, under the name detVentas.
        ''' </summary>
        Public Function dtDetalle(ByVal p1 As Long) As DataTable
            Return Tabla("SELECT D.LINEA, D.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, D.CODSUCURSAL, D.CANTIDADVENTA, D.PRECIOVENTABRUTO, D.EXENTA, D.GRAVADA, D.IMPORTEIVA, D.FECHAVCTO, D.LOTE" & _
                " FROM VENTASDETALLE D LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODVENTA = " & p1 & " ORDER BY D.LINEA", "detVentas")
        End Function
        ''' <summary>
        ''' Cuota, Importe and Vencimiento are the column names GuardarCuotas reads from
        ''' detCobranza, and Vencimiento is dd/MM/yyyy text, which F accepts. A table loaded here
        ''' can therefore be saved again as it is.
        ''' </summary>
        Public Function dtFacturaCobrar(ByVal p1 As Long) As DataTable
            Return Tabla("SELECT NUMEROCUOTA AS Cuota, IMPORTECUOTA AS Importe, SALDOCUOTA, CONVERT(VARCHAR(10), FECHAVENCIMIENTO, 103) AS Vencimiento FROM FACTURACOBRAR WHERE CODVENTA = " & p1 & " ORDER BY NUMEROCUOTA", "detCobranza")
        End Function
        ' The sales book of the session's company between two days (dd/MM/yyyy), as ControlHechauka compares it with
        ' the Hechauka sheet: TIPO 2 (a detail record), RUC without check digit (44444401 for none), NUMVENTA, NROTIMBRADO,
        ' TIPODOCUMENTO (1 invoice), FECHAVENTA, NOMBRE and the amounts in the main currency by IVA rate.
        Public Function dtLibroVenta(ByVal fecha_desde As String, ByVal fecha_hasta As String) As DataTable
            ' tasa builds one SUM that keeps only the lines of rate p. For example, tasa(10,
            ' "GRAVADA") adds up GRAVADA over the 10 % lines, and lines of any other rate count as
            ' 0. Multiplying by COTIZACION1 converts the sum.
            Dim tasa = Function(p As Integer, c As String) "ISNULL(SUM(CASE WHEN D.PORIVA = " & p & " THEN D." & c & " ELSE 0 END), 0) * V.COTIZACION1"
            ' RUC keeps what comes before the first '-'. Appending '-' lets CHARINDEX find one
            ' even when the RUC has none, so "1234567-8" gives "1234567" and "1234567" stays
            ' whole. The upper bound is the day after fecha_hasta and is exclusive, so sales made
            ' at any time on the last day count. Only ESTADO 5 is left out. Grouping per sale over
            ' a LEFT JOIN gives 0 amounts for a sale with no lines.
            Return BD.ABD.Consulta("SELECT 2 AS TIPO, CASE WHEN ISNULL(C.RUC, '') = '' THEN '44444401' ELSE LEFT(C.RUC, CHARINDEX('-', C.RUC + '-') - 1) END AS RUC," & _
                " V.NUMVENTA, ISNULL(V.TIMBRADO, '') AS NROTIMBRADO, '1' AS TIPODOCUMENTO, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA," & _
                " RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS NOMBRE, ISNULL(SUM(D.EXENTA), 0) * V.COTIZACION1 AS IMPORTEEXENTA," & _
                " " & tasa(10, "GRAVADA") & " AS TOTALVENTA10, " & tasa(10, "IMPORTEIVA") & " AS TOTALIVA10, " & tasa(5, "GRAVADA") & " AS TOTALVENTA5, " & tasa(5, "IMPORTEIVA") & " AS TOTALIVA5" & _
                " FROM VENTAS V LEFT OUTER JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE LEFT OUTER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA" & _
                " WHERE V.CODEMPRESA = " & Stock.Principal.EmpCodigo & " AND V.ESTADO NOT IN (5) AND V.FECHAVENTA >= CONVERT(DATETIME, '" & fecha_desde & "', 103)" & _
                " AND V.FECHAVENTA < DATEADD(DAY, 1, CONVERT(DATETIME, '" & fecha_hasta & "', 103))" & _
                " GROUP BY V.CODVENTA, V.NUMVENTA, V.TIMBRADO, V.FECHAVENTA, V.COTIZACION1, C.RUC, C.APELLIDO, C.NOMBRE ORDER BY V.FECHAVENTA, V.NUMVENTA").Tables(0)
        End Function
        Public Function eliminar(ByVal CODVENTA As Double, ByVal CODSUCURSAL As Object, ByVal detVentas As DataTable, ByVal detCobranza As DataTable, ByVal EmpCodigo As Long, ByVal CODMONEDA As Object, ByVal Importe7 As String, ByVal Importe8 As String, ByVal NUMVENTATIMBRADO As String, ByVal CODCOMPROBANTE As Object, ByVal UsuCodigo As Long, ByVal Fecha12 As String, ByVal Fecha13 As String, ByVal Importe14 As String, ByVal CODCLIENTE As Object) As Boolean
            ' Deletes a valid sale: its stock goes back to the branches, its telephony items back to stock,
            ' and its instalments, income split and cash income are deleted with it.
            Return Trans(Function(tr)
                             ' Devolver runs before Borrar because it reads VENTASDETALLE, which
                             ' Borrar deletes; in the reverse order nothing would go back to
                             ' stock. ESTADO is not checked here, so a void sale must go through
                             ' eliminarAnulado, or its stock would be added a second time.
                             Devolver(tr, CLng(CODVENTA), EmpCodigo)
                             Borrar(tr, CLng(CODVENTA))
                             Return True
                         End Function) IsNot Nothing
        End Function
        Public Function eliminarAnulado(ByVal CODVENTA As Double, ByVal CODSUCURSAL As Object, ByVal detVentas As DataTable, ByVal detCobranza As DataTable, ByVal EmpCodigo As Long, ByVal CODMONEDA As Object, ByVal Importe7 As String, ByVal Importe8 As String, ByVal NUMVENTATIMBRADO As String, ByVal CODCOMPROBANTE As Object, ByVal UsuCodigo As Long, ByVal Fecha12 As String, ByVal Fecha13 As String, ByVal Importe14 As String, ByVal CODCLIENTE As Object) As Boolean
            ' Deletes a void sale (its stock went back when it was voided).
            Return Trans(Function(tr)
                             ' Borrar removes the rows under the sale's code only. Telephony stock
                             ' rows stay, already freed by anular.
                             Borrar(tr, CLng(CODVENTA))
                             Return True
                         End Function) IsNot Nothing
        End Function
        Public Function ExisteCierre(ByVal ultimacaja As String, ByVal EmpCodigo As Long, ByVal Fecha3 As String, ByVal UsuNivel As Integer) As Boolean
            ' True when the till was closed on the day or later.
            If Val(ultimacaja) = 0 Then Return False
            ' An empty or 0 till number returns False without a query. An unreadable Fecha3 makes
            ' F give NULL, so the comparison is never true and the count is 0.
            Return CLng(BD.ABD.Consulta("SELECT COUNT(*) FROM CIERRECAJA WHERE NUMCAJA = " & Val(ultimacaja) & " AND CODEMPRESA = " & EmpCodigo & " AND FECHACIERRE >= " & F(Fecha3)).Tables(0).Rows(0)(0)) > 0
        End Function
        Public Function Existencia_total_Producto(ByVal p1 As Long, ByVal EmpCodigo As Long) As DataTable
            ' The product's stock in every branch that holds some (existencias adds the total line).
            Return Tabla("SELECT S.DESSUCURSAL AS Dessucursal, PS.CANTIDAD AS Cantidad FROM PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL" & _
                " WHERE PS.CODPRODUCTO = " & p1 & " AND PS.CANTIDAD <> 0 AND S.CODEMPRESA = " & EmpCodigo & " ORDER BY S.NUMSUCURSAL")
        End Function
        Public Function Insertar_reimpresion(ByVal CODVENTA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal SucCodigo As Integer, ByVal CODCOMPROBANTE As Object, ByVal NUMVENTA As Object) As Long
            ' Records the authorisation of a reprint; -1 when recorded.
            Dim r As Object = Trans(Function(tr)
                                        ' AUTORIZADO is 1 here and 0 in
                                        ' Insertar_reimpresion_venta. The key comes from Sig
                                        ' inside the same transaction as the insert.
                                        Ejec(tr, "INSERT INTO REIMPRESIONVENTA (CODREIMPRESION, CODVENTA, CODSUCURSAL, CODCOMPROBANTE, NUMVENTA, AUTORIZADO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & Sig(tr, "CODREIMPRESION", "REIMPRESIONVENTA") & ", " & _
                                            Val(CODVENTA) & ", " & SucCodigo & ", " & Val(CODCOMPROBANTE) & ", " & Q(NUMVENTA) & ", 1, " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")")
                                        Return -1
                                    End Function)
            ' Trans returns Nothing on failure, which becomes 0; the lambda's -1 only signals
            ' success.
            Return If(r Is Nothing, 0, -1)
        End Function
        Public Function Insertar_reimpresion_venta(ByVal CODVENTA As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal SucCodigo As Long, ByVal CODCOMPROBANTE As Integer, ByVal NUMVENTA As String) As Long
            ' Records a reprint; returns its number.
            Return Trans(Function(tr)
                             ' Returns the new CODREIMPRESION. On failure Trans gives Nothing,
                             ' which the Long result turns into 0.
                             Dim c As Long = Sig(tr, "CODREIMPRESION", "REIMPRESIONVENTA")
                             Ejec(tr, "INSERT INTO REIMPRESIONVENTA (CODREIMPRESION, CODVENTA, CODSUCURSAL, CODCOMPROBANTE, NUMVENTA, AUTORIZADO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & c & ", " & CODVENTA & ", " & SucCodigo & ", " & CODCOMPROBANTE & ", " & Q(NUMVENTA) & ", 0, " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")")
                             Return c
                         End Function)
        End Function
        Public Function InsertarNuevo(ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal Sucursal As String, ByVal Ip As String, ByVal CODCLIENTE As Object, ByVal CODCOMPROBANTE As Object, ByVal NUMVENTA As String, ByVal NUMVENTATIMBRADO As String, ByVal Fecha11 As String, ByVal Fecha12 As String, ByVal Importe13 As String, ByVal Importe14 As String, ByVal Importe15 As String, ByVal Importe16 As Object, ByVal Importe17 As Object, ByVal Importe18 As String, ByVal Importe19 As String, ByVal CODVENDEDOR As Object, ByVal CODVENDEDORPREVENTA As Object, ByVal Estado As Integer, ByVal TIPOVENTA As String, ByVal detVentas As DataTable, ByVal detCobranza As DataTable, ByVal MODALIDADPAGO As String, ByVal DIRENVIO As String, ByVal IpMaquina As String, ByVal NumCaja As Long, ByVal vuelto As Decimal, ByVal dtFormaCobro As DataTable, ByVal dtTipoIngreso As DataTable, ByVal dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal detTarjeta As DataTable, ByVal detDsn As DataTable, ByVal detSimcard As DataTable, ByVal p39 As Object, ByVal RANGOTICKET As Long, ByVal RANGOCOMPROBANTE As Long, ByVal Importe42 As String, ByVal p43 As Object, ByVal NROCEL As String, ByVal codcompro As Long, ByVal tim As String, ByVal p47 As Object, ByVal p48 As Object) As Long
            ' Saves a new sale: the header, its lines (taking their stock out of the branches), the
            ' instalments of a credit sale or the cash income of a cash one, and the number used in the
            ' seller's range. A number taken meanwhile gives the next free one. Returns CODVENTA, 0 when
            ' nothing was saved.
            Dim r As Object = Trans(Function(tr)
                ' The sale's code is MAX + 1, taken inside the transaction that writes the sale.
                Dim cod As Long = Sig(tr, "CODVENTA", "VENTAS")
                ' numero is the bare number stored in NUMVENTATIMBRADO, and num the full voucher
                ' number stored in NUMVENTA. Nothing reads as empty, and both are trimmed.
                Dim numero As String = If(NUMVENTATIMBRADO, "").Trim, num As String = If(NUMVENTA, "").Trim
                ' Val reads the leading digits of each code. MODALIDADPAGO 1 saves instalments
                ' below; any other value saves a cash income when there are forms of payment.
                Dim fecha As String = F(Fecha11, Fecha12), mon As Long = Val(CODMONEDA), cli As Long = Val(CODCLIENTE), modo As Integer = Val(MODALIDADPAGO)
                ' While the voucher number already exists for this voucher type, timbrado and
                ' company, the number is raised by one and num is rebuilt. A non-numeric number is
                ' saved as given even when it is taken. For example, with Sucursal "001", Ip "002"
                ' and numero 45 taken, numero becomes 46 and num becomes "0010020000046". With
                ' Sucursal and Ip both empty, num is just the number.
                Do While IsNumeric(numero) AndAlso CLng(Valor(tr, "SELECT COUNT(*) FROM VENTAS WHERE NUMVENTA = " & Q(num) & " AND CODCOMPROBANTE = " & Val(CODCOMPROBANTE) & " AND ISNULL(TIMBRADO, '') = " & Q(If(tim, "")) & " AND CODEMPRESA = " & EmpCodigo)) > 0
                    numero = CStr(CLng(numero) + 1)
                    num = If(Sucursal & Ip = "", numero, Sucursal & Ip & numero.PadLeft(7, "0"c))
                Loop
                ' The values follow the column list one by one. Importe13 and Importe14 are the
                ' two rates, Importe15 to Importe18 the exempt, taxed, IVA and discount totals,
                ' Importe42 the sale total and Importe19 the discount percentage. p48, p39, p43
                ' and p47 are the order, work order, transfer and cost centre, all through Nul, so
                ' 0 becomes NULL. IMPORTECOBRO is total plus change only for a cash sale with
                ' forms of payment: a total of 100000 with 20000 change records 120000. Otherwise
                ' it is 0.
                Ejec(tr, "INSERT INTO VENTAS (CODVENTA, NUMVENTA, NUMVENTATIMBRADO, TIMBRADO, SUCURSALTIMBRADO, PUNTOEXPEDICION, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODVENDEDORPREVENTA, CODMONEDA," & _
                    " FECHAVENTA, COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, TOTALVENTA, PORCENTAJEDESCUENTO, IMPORTECOBRO, VUELTO, TIPOVENTA, MODALIDADPAGO, DIRENVIO, NROCELULAR," & _
                    " ESTADO, ESTADOIMPRESION, CODPEDIDO, CODOT, CODTRANSFERENCIA, CODCENTRO, NUMCAJA, IPMAQUINA, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & Q(num) & ", " & Q(numero) & ", " & Q(tim) & ", " & _
                    Q(Sucursal) & ", " & Q(Ip) & ", " & Val(CODCOMPROBANTE) & ", " & Val(CODSUCURSAL) & ", " & cli & ", " & Nul(CODVENDEDOR) & ", " & Nul(CODVENDEDORPREVENTA) & ", " & mon & ", " & fecha & ", " & _
                    NI(Importe13) & ", " & NI(Importe14) & ", " & NI(Importe15) & ", " & NI(Importe16) & ", " & NI(Importe17) & ", " & NI(Importe18) & ", " & NI(Importe42) & ", " & NI(Importe19) & ", " & _
                    If(modo = 0 AndAlso Filas(dtFormaCobro).Length > 0, NI(Importe42) & " + " & NI(vuelto), "0") & ", " & NI(vuelto) & ", " & Q(TIPOVENTA) & ", " & modo & ", " & Q(DIRENVIO) & ", " & Q(NROCEL) & ", " & _
                    Estado & ", 0, " & Nul(p48) & ", " & Nul(p39) & ", " & Nul(p43) & ", " & Nul(p47) & ", " & NumCaja & ", " & Q(IpMaquina) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")")
                ' The lines are saved and their stock taken out before any payment. A failing line
                ' rolls back the header as well.
                GuardarDetalle(tr, cod, detVentas, EmpCodigo)
                ' A credit sale gets instalments. Otherwise a cash income is written only when
                ' dtFormaCobro has rows, so a cash sale without forms of payment gets neither.
                If modo = 1 Then
                    ' fecha is passed in so that an instalment without a readable due date falls
                    ' due on the sale's date.
                    GuardarCuotas(tr, cod, cli, mon, fecha, detCobranza, EmpCodigo)
                ElseIf Filas(dtFormaCobro).Length > 0 Then
                    ' The income amount is the sale total (Importe42), not the total plus change.
                    ' The change is stored beside it.
                    GuardarCaja(tr, cod, NumCaja, CODSUCURSAL, fecha, mon, Importe13, Importe14, Importe42, vuelto, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, UsuCodigo, EmpCodigo)
                End If
                ' The income split is saved even when the table is empty; GuardarTipoIngreso first
                ' clears what was under the code.
                GuardarTipoIngreso(tr, cod, dtTipoIngreso, EmpCodigo)
                ' Telephony items are marked as sold after the lines, in the same transaction, so
                ' a failure also leaves them free.
                GuardarTelefonia(tr, cod, detTarjeta, detDsn, detSimcard, EmpCodigo)
                ' Besides CODOT and CODTRANSFERENCIA on the header, the work order and the
                ' transfer are linked in their own tables. Borrar deletes those links with the
                ' sale.
                If Val(p39) <> 0 Then Ejec(tr, "INSERT INTO VENTASOT (CODVENTA, CODOT, CODEMPRESA) VALUES (" & cod & ", " & Val(p39) & ", " & EmpCodigo & ")")
                If Val(p43) <> 0 Then Ejec(tr, "INSERT INTO VENTASASR (CODVENTA, CODTRANSFERENCIA, CODEMPRESA) VALUES (" & cod & ", " & Val(p43) & ", " & EmpCodigo & ")")
                ' The seller's range only moves forward: ULTIMO takes the used number only when it
                ' is lower. With ULTIMO at 50, number 46 leaves it unchanged and number 51 sets it
                ' to 51. The range is matched by codcompro, not by CODCOMPROBANTE.
                If IsNumeric(numero) Then Ejec(tr, "UPDATE RANGOVENDEDOR SET ULTIMO = " & CLng(numero) & " WHERE CODVENDEDOR = " & Val(CODVENDEDOR) & " AND CODCOMPROBANTE = " & codcompro & " AND CODEMPRESA = " & EmpCodigo & " AND ULTIMO < " & CLng(numero))
                Return cod
            End Function)
            ' 0 means the transaction rolled back; any other value is the new CODVENTA.
            Return If(r Is Nothing, 0, CLng(r))
        End Function
        Public Function MODIFICAR(ByVal CODVENTA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal detCobranza As DataTable, ByVal dtFormaCobro As DataTable, ByVal dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal dtTipoIngreso As DataTable, ByVal MODALIDADPAGO As String, ByVal CODCOMPROBANTE As Object, ByVal NUMVENTA As String, ByVal Fecha14 As String, ByVal Fecha15 As String, ByVal Importe16 As String, ByVal Importe17 As String, ByVal CODMONEDA As Object, ByVal vuelto As Decimal, ByVal NumCaja As Long) As Boolean
            ' Changes a saved sale's header (voucher, number, date, rates, payment terms) with its instalments,
            ' cash income and income split, taken again from the screen.
            Return Trans(Function(tr)
                             ' The date and time are read again from the screen's texts through F,
                             ' in the same way InsertarNuevo reads them.
                             Dim c As Long = CLng(Val(CODVENTA)), fecha As String = F(Fecha14, Fecha15)
                             ' Lines, totals, customer and seller are left as they are; only the
                             ' header fields named here change.
                             Ejec(tr, "UPDATE VENTAS SET CODCOMPROBANTE = " & Val(CODCOMPROBANTE) & ", NUMVENTA = " & Q(NUMVENTA) & ", FECHAVENTA = " & fecha & ", COTIZACION1 = " & NI(Importe16) & ", COTIZACION2 = " & NI(Importe17) & _
                                 ", MODALIDADPAGO = " & Val(MODALIDADPAGO) & ", VUELTO = " & NI(vuelto) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODVENTA = " & c & " AND CODEMPRESA = " & EmpCodigo)
                             ' Payments are rebuilt after the header update, so CambiarCobro reads
                             ' the rates just written along with the stored currency and total.
                             CambiarCobro(tr, c, Val(MODALIDADPAGO), fecha, detCobranza, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, NumCaja, vuelto, UsuCodigo, EmpCodigo)
                             ' The income split is replaced as a whole, because GuardarTipoIngreso
                             ' deletes before inserting.
                             GuardarTipoIngreso(tr, c, dtTipoIngreso, EmpCodigo)
                             Return True
                         End Function) IsNot Nothing
        End Function
        Public Function MODIFICAR_CABECERA(ByVal CODVENTA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal detCobranza As DataTable, ByVal dtFormaCobro As DataTable, ByVal dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal MODALIDADPAGO As String, ByVal CODCOMPROBANTE As Object, ByVal NUMVENTA As String, ByVal Fecha13 As Date, ByVal Fecha14 As String, ByVal Importe15 As String, ByVal Importe16 As String, ByVal CODMONEDA As Object, ByVal vuelto As Decimal, ByVal NumCaja As Long, ByVal CODCLIENTE As Object) As Long
            ' The same for Ventas_modifica, which may also change the customer; -1 when saved.
            Dim r As Object = Trans(Function(tr)
                                        ' Fecha13 is a Date, so F uses it as it is, and Fecha14
                                        ' supplies the time of day.
                                        Dim c As Long = CLng(Val(CODVENTA)), fecha As String = F(Fecha13, Fecha14)
                                        ' CODCLIENTE is set as well. CambiarCobro runs afterwards,
                                        ' so new instalments take the new customer. The income
                                        ' split is not touched on this path.
                                        Ejec(tr, "UPDATE VENTAS SET CODCOMPROBANTE = " & Val(CODCOMPROBANTE) & ", NUMVENTA = " & Q(NUMVENTA) & ", FECHAVENTA = " & fecha & ", COTIZACION1 = " & NI(Importe15) & ", COTIZACION2 = " & NI(Importe16) & _
                                            ", MODALIDADPAGO = " & Val(MODALIDADPAGO) & ", CODCLIENTE = " & Val(CODCLIENTE) & ", VUELTO = " & NI(vuelto) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODVENTA = " & c & " AND CODEMPRESA = " & EmpCodigo)
                                        CambiarCobro(tr, c, Val(MODALIDADPAGO), fecha, detCobranza, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, NumCaja, vuelto, UsuCodigo, EmpCodigo)
                                        Return -1
                                    End Function)
            ' Trans returns Nothing on failure, which becomes 0; otherwise the result is -1.
            Return If(r Is Nothing, 0, -1)
        End Function
        ''' <summary>
        ''' Only DIRENVIO and the audit fields change. The result is 0 when no row of the company
        ''' matched, and -1 otherwise.
        ''' </summary>
        Public Function MODIFICAR_GIROS(ByVal CODVENTA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal detCobranza As DataTable, ByVal dtFormaCobro As DataTable, ByVal dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal MODALIDADPAGO As String, ByVal CODCOMPROBANTE As Object, ByVal NUMVENTA As String, ByVal Fecha13 As String, ByVal Importe14 As String, ByVal Importe15 As String, ByVal CODMONEDA As Object, ByVal vuelto As Decimal, ByVal NumCaja As Long, ByVal DIRENVIO As String) As Long
            ' Records a money transfer's reference (DIRENVIO) on the sale; -1 when saved.
            Return If(BD.ABD.Ejecutar("UPDATE VENTAS SET DIRENVIO = " & Q(DIRENVIO) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODVENTA = " & Val(CODVENTA) & " AND CODEMPRESA = " & EmpCodigo) > 0, -1, 0)
        End Function
        ''' <summary>
        ''' The reader includes the state, print state and payment mode, so the screen can filter
        ''' and act on each sale.
        ''' </summary>
        Public Function ObtenerFacturas(ByVal condicion As String, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            ' The sales the range screens work on (condicion: " AND ..." on V, the sale, C its customer, VEN its
            ' seller, TC its voucher type, S its branch), in the order of their numbers.
            Return Lector("SELECT V.CODVENTA, V.NUMVENTA, V.NUMVENTATIMBRADO, V.CODSUCURSAL, V.CODCOMPROBANTE, V.CODMONEDA, V.CODCLIENTE, V.FECHAVENTA, V.ESTADO, V.ESTADOIMPRESION, V.MODALIDADPAGO, TC.NUMTIPOCOMPRO," & _
                " LTRIM(RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS CLIENTE FROM VENTAS V LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE LEFT JOIN VENDEDOR VEN ON VEN.CODVENDEDOR = V.CODVENDEDOR" & _
                " LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL WHERE V.CODEMPRESA = " & EmpCodigo & " " & condicion & " ORDER BY V.NUMVENTA, V.CODVENTA")
        End Function
        ''' <summary>
        ''' The reader is empty when the work order has no labour amount.
        ''' </summary>
        Public Function ObtenerManoObra(ByVal p1 As Object) As SqlClient.SqlDataReader
            ' The labour of a work order, when it has any.
            Return Lector("SELECT IMPORTEMANOOBRA AS IMPORTE FROM OTCABECERA WHERE IMPORTEMANOOBRA <> 0 AND CODOT = " & Val(p1))
        End Function
        ''' <summary>
        ''' Rows are ordered by material request and then by product.
        ''' </summary>
        Public Function ObtenerPedidosMateriales(ByVal p1 As Object) As SqlClient.SqlDataReader
            ' The materials taken for a work order.
            Return Lector("SELECT CODOTPEDIDO, CODPRODUCTO, CANTIDAD FROM OTPEDIDO WHERE CODOT = " & Val(p1) & " ORDER BY CODOTPEDIDO, CODPRODUCTO")
        End Function
        Public Function ObtenerSubDetalles(ByVal p1 As Object, ByVal p2 As Integer, ByVal CodProducto As Object) As SqlClient.SqlDataReader
            ' The telephony items a transfer carried for a product: p2 0 TPY ranges, 1 SIM cards, 2 equipment.
            Dim donde As String = " WHERE CODTRANSFERENCIA = " & Val(p1) & " AND CODPRODUCTO = " & Val(CodProducto)
            Select Case p2
                Case 0
                    ' The transfer's TPYs are grouped into one range per product, with the lowest
                    ' and highest NUMPTY compared as text and how many there are. The count may be
                    ' smaller than the span between them.
                    Return Lector("SELECT CODPRODUCTO, MIN(NUMPTY) AS RANGO1, MAX(NUMPTY) AS RANGO2, COUNT(*) AS CANTIDAD FROM TPYSTOCK" & donde & " GROUP BY CODPRODUCTO")
                Case 1
                    Return Lector("SELECT CODPRODUCTO, CODSIMCARD, NUMSINCARD AS NUMSIMCARD FROM SIMCCARDSTOCK" & donde & " ORDER BY CODSIMCARD")
                ' Any p2 other than 0 or 1 reads equipment.
                Case Else
                    Return Lector("SELECT CODPRODUCTO, CODEQUIPO, ESN FROM EQUIPOSSTOCK" & donde & " ORDER BY CODEQUIPO")
            End Select
        End Function
        ''' <summary>
        ''' p1, p2 and p3 are column names and p4 a table name, placed in the SQL text as given.
        ''' Within the same ORDEN, p1 breaks ties.
        ''' </summary>
        Public Function OrdenPrioridad(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal EmpCodigo As Long) As DataTable
            ' The priorities of the price lists in the order they are tried (ORDEN 1 first).
            Return Tabla("SELECT " & p1 & ", " & p2 & ", " & p3 & " FROM " & p4 & " WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY ORDEN, " & p1)
        End Function
        ''' <summary>
        ''' The sale's branch comes first, then the priority's ORDEN (0 when the price has none),
        ''' then CODPRECIO. A search that stops at its first match therefore finds the branch's own
        ''' price before any other.
        ''' </summary>
        Public Function Producto_Precio(ByVal CodProducto As Long, ByVal EmpCodigo As Long, ByVal CodSucursal As Long) As DataTable
            ' Every price of the product (the screens pick by branch, list, currency and priority), the
            ' priorities in their order; a price with no promotion period gets an empty one.
            Return Tabla("SELECT PC.CODPRODUCTO, PC.CODLISTA, PC.CODMONEDA, PC.CODPRIORIDAD, PC.CODSUCURSAL, PC.CODTIPOCLIENTE, PC.PRECIOVENTA, PC.PRECIOPROMOCION, PC.CANTIDADDESDE, PC.CANTIDADHASTA," & _
                " ISNULL(PC.VIGENCIADESDE, CONVERT(DATETIME, '01/01/1900', 103)) AS VIGENCIADESDE, ISNULL(PC.VIGENCIAHASTA, CONVERT(DATETIME, '01/01/1900', 103)) AS VIGENCIAHASTA" & _
                " FROM PRECIO PC LEFT JOIN PRECIOPRIORIDAD PR ON PR.CODPRIORIDAD = PC.CODPRIORIDAD WHERE PC.CODPRODUCTO = " & CodProducto & " AND PC.CODEMPRESA = " & EmpCodigo & _
                " ORDER BY CASE WHEN PC.CODSUCURSAL = " & CodSucursal & " THEN 0 ELSE 1 END, ISNULL(PR.ORDEN, 0), PC.CODPRECIO")
        End Function
        Public Function Producto_Sucursal(ByVal codProducto As Long, ByVal codSucursal As Long) As SqlClient.SqlDataReader
            Return Lector("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & codProducto & " AND CODSUCURSAL = " & codSucursal)
        End Function
        ''' <summary>
        ''' HAVING SUM(...) IS NOT NULL leaves the reader empty, rather than giving a NULL row, when
        ''' the lot has no record. A blank or missing lote matches a NULL LOTE.
        ''' </summary>
        Public Function Producto_Sucursal_Vencimiento(ByVal p1 As Long, ByVal p2 As Object, ByVal Fecha3 As String, ByVal p4 As String) As SqlClient.SqlDataReader
            ' The stock of a lot (expiry date and lot number) of the product in a branch.
            Return Lector("SELECT SUM(CANTIDAD) AS CANTIDAD FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & p1 & " AND CODSUCURSAL = " & Val(p2) & _
                " AND FECHAVCTO = " & F(Fecha3) & " AND ISNULL(LOTE, '') = " & Q(If(p4, "").Trim) & " HAVING SUM(CANTIDAD) IS NOT NULL")
        End Function
        ''' <summary>
        ''' PRODUCTOSUCURSAL is joined with the branch in the ON clause, so a product with no stock
        ''' row there still comes back with its own costs. A branch cost of 0 also falls back to the
        ''' product's.
        ''' </summary>
        Public Function Productos_Datos(ByVal p1 As Object, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal TIPOVENTA As String, ByVal CODMONEDA As Object, ByVal FECHAVENTA As String) As DataTable
            ' The product as a sale line takes it: currency (the main one when it has none), costs (the
            ' branch's, else the product's), its IVA
            ' and its discount; CODLINEA -1 when it has no line.
            Return Tabla("SELECT P.CODPRODUCTO, P.DESPRODUCTO, ISNULL(P.CODMONEDA, (SELECT MAX(M.CODMONEDA) FROM MONEDA M, CONFIGURACION C WHERE M.NUMMONEDA = C.MONEDA1 AND M.CODEMPRESA = C.CODEMPRESA AND C.CODEMPRESA = " & EmpCodigo & ")) AS CODMONEDA," & _
                " CASE WHEN ISNULL(PS.ULTIMOCOSTO, 0) <> 0 THEN PS.ULTIMOCOSTO ELSE P.ULTIMOCOSTO END AS ULTIMOCOSTO, ISNULL(I.PORCENTAJEIVA, 0) AS PORCENTAJEIVA, ISNULL(I.COHEFICIENTE, 1) AS COHEFICIENTEIVA, ISNULL(D.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO," & _
                " ISNULL(P.CODLINEA, -1) AS CODLINEA, CASE WHEN ISNULL(PS.COSTOPROMEDIO, 0) <> 0 THEN PS.COSTOPROMEDIO ELSE P.COSTOPROMEDIO END AS COSTOPP FROM PRODUCTOS P LEFT JOIN IVA I ON I.CODIVA = P.CODIVA" & _
                " LEFT JOIN DESCUENTOPRODUCTO D ON D.CODDESCUENTO = P.CODDESCUENTO LEFT JOIN PRODUCTOSUCURSAL PS ON PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = " & Val(CODSUCURSAL) & _
                " WHERE P.CODPRODUCTO = " & Val(p1) & " AND P.CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>
        ''' LEFT JOINs keep the order's header when any of its codes matches no row. The table is
        ''' named PEDIDOS.
        ''' </summary>
        Public Function RecorrerDescripcionPedido(ByVal codPedido As Long) As DataTable
            ' The header of an order (PEDIDO) to be invoiced: its rates, price list (none: blank) and totals too.
            Return Tabla("SELECT P.CODPEDIDO, P.NUMPEDIDO, TC.NUMTIPOCOMPRO, P.CODVENDEDOR, V.NUMVENDEDOR, V.DESVENDEDOR, P.CODCLIENTE, C.NUMCLIENTE, LTRIM(RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS NOMBRECLIENTE," & _
                " ISNULL(P.DIRENVIO, '') AS DIRENVIO, P.CODMONEDA, M.NUMMONEDA, M.DESMONEDA, P.COTIZACION1, P.COTIZACION2, P.CODLISTA, ISNULL(L.NUMLISTA, '') AS NUMLISTA, ISNULL(L.DESLISTA, '') AS DESLISTA," & _
                " P.TOTALEXENTA, P.TOTALGRAVADA, P.TOTALDESCUENTO, P.TOTALIVA, P.TIPOPEDIDO FROM PEDIDO P LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE LEFT JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR" & _
                " LEFT JOIN CLIENTES C ON C.CODCLIENTE = P.CODCLIENTE LEFT JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA LEFT JOIN TIPOLISTA L ON L.CODLISTA = P.CODLISTA WHERE P.CODPEDIDO = " & codPedido, "PEDIDOS")
        End Function
        ''' <summary>
        ''' PORCENTAJEIVA is returned twice, the second time as IVA. A product with no rate gives 0
        ''' and a coefficient of 1.
        ''' </summary>
        Public Function RecorrerDetallePedido(ByVal codPedido As Long) As DataTable
            ' The lines of an order (PEDIDODETALLE) with what the sale's line needs of their products.
            Return Tabla("SELECT D.LINEANUMERO, D.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, D.CANTIDADPEDIDO, D.PRECIOVENTABRUTO, ISNULL(I.PORCENTAJEIVA, 0) AS PORCENTAJEIVA, ISNULL(I.PORCENTAJEIVA, 0) AS IVA," & _
                " ISNULL(I.COHEFICIENTE, 1) AS COHEFICIENTE, ISNULL(D.PORDESC, 0) AS [DESC], P.PORCENCOMI, ISNULL(P.CODMONEDA, 1) AS CODMONEDA, P.ULTIMOCOSTO AS COSTOULTIMO, P.COSTOPROMEDIO FROM PEDIDODETALLE D" & _
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO LEFT JOIN IVA I ON I.CODIVA = P.CODIVA WHERE D.CODPEDIDO = " & codPedido & " ORDER BY D.LINEANUMERO", "detallePedido")
        End Function
        ''' <summary>
        ''' Only lots with a quantity above 0 appear, and lots with the same expiry date are ordered
        ''' by lot.
        ''' </summary>
        Public Function RecorrerDetalleVencimientos(ByVal p1 As Object, ByVal p2 As Object) As DataTable
            ' The lots of a product in stock at a branch, the soonest to expire first.
            Return Tabla("SELECT CANTIDAD AS Cantidad, CONVERT(VARCHAR(10), FECHAVCTO, 103) AS fechavcto, LOTE AS lote FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CANTIDAD > 0 AND CODPRODUCTO = " & Val(p1) & _
                " AND CODSUCURSAL = " & Val(p2) & " ORDER BY FECHAVCTO, LOTE")
        End Function

        ' A code for an optional column: NULL for none (0).
        Private Shared Function Nul(ByVal v As Object) As String
            ' This follows the same rule as the module's Nul, and the class's own code calls this
            ' one.
            If v Is Nothing OrElse IsDBNull(v) OrElse Val(v) = 0 Then Return "NULL"
            Return CStr(CLng(Val(v)))
        End Function

        ' The sale's lines; each takes its quantity out of (signo -1) the stock of its branch.
        Private Shared Sub GuardarDetalle(ByVal tr As SqlClient.SqlTransaction, ByVal cod As Long, ByVal det As DataTable, ByVal emp As Long)
            Dim lin As Integer = 0
            For Each d As DataRow In Filas(det)
                lin += 1
                ' The rate text is used twice: once for PORIVA and once for COHEFICIENTE, which
                ' SQL computes from it.
                Dim iva As String = NC(d("PorIva"))
                ' The names in d are the screen's, not the table's. CodPrioridad and NumPrioridad
                ' fill CODLISTA and NUMLISTA, CodMonedaProducto fills CODMONEDA, Iva fills
                ' IMPORTEIVA and UltimoCosto fills COSTOULTIMO. Amounts pass through NC and are
                ' read in the current culture.
                Ejec(tr, "INSERT INTO VENTASDETALLE (CODVENTA, LINEA, CODPRODUCTO, CODLINEA, CODSUCURSAL, CODLISTA, NUMLISTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA," & _
                    " COSTOPROMEDIO, COSTOULTIMO, PORIVA, COHEFICIENTE, PORDESC, PORCENCOMI, DESCUENTO, EXENTA, GRAVADA, IMPORTEIVA, NUMCELULAR, CODPRODUCTOPROMOCION, FECHAVCTO, LOTE, CODEMPRESA) VALUES (" & _
                    cod & ", " & lin & ", " & Val(d("CodProducto")) & ", " & Val(d("CodLinea")) & ", " & Val(d("CodSucursal")) & ", " & Nul(d("CodPrioridad")) & ", " & Q(d("NumPrioridad")) & ", " & Nul(d("CodMonedaProducto")) & ", " & _
                    NC(d("Cantidad")) & ", " & NC(d("Precioventabruto")) & ", " & NC(d("Precioventaneto")) & ", " & NC(d("Precioventalista")) & ", " & NC(d("Costopromedio")) & ", " & NC(d("UltimoCosto")) & ", " & _
                    iva & ", 1 + " & iva & " / 100, " & NC(d("PorDesc")) & ", " & NC(d("Porcencomi")) & ", " & NC(d("Descuento")) & ", " & NC(d("Exenta")) & ", " & NC(d("Gravada")) & ", " & NC(d("Iva")) & ", " & _
                    Q(d("NumCelular")) & ", " & Nul(d("CodProductoPromocion")) & ", " & F(d("FechaVcto")) & ", " & Q(d("Lote")) & ", " & emp & ")")
                ' Each line's quantity leaves its own branch right after the line is written, with
                ' the line's expiry date and lot.
                MoverStock(tr, Val(d("CodProducto")), Val(d("CodSucursal")), NC(d("Cantidad")), d("FechaVcto"), d("Lote"), emp, -1)
            Next
        End Sub

        ' Adds signo * cantidad to the product's stock in a branch (only a product that keeps stock),
        ' and to the lot's when it is sold by expiry date.
        Private Shared Sub MoverStock(ByVal tr As SqlClient.SqlTransaction, ByVal prod As Long, ByVal suc As Long, ByVal cantidad As String, ByVal vence As Object, ByVal lote As Object, ByVal emp As Long, ByVal signo As Integer)
            ' The filter is shared by the branch update, its insert fallback and the lot update.
            Dim p As String = " WHERE CODPRODUCTO = " & prod & " AND CODSUCURSAL = " & suc
            ' A product without ACTUALIZARSTOCK = 1 leaves every stock figure untouched, the lot's
            ' included.
            If CLng(Valor(tr, "SELECT COUNT(*) FROM PRODUCTOS WHERE ACTUALIZARSTOCK = 1 AND CODPRODUCTO = " & prod)) = 0 Then Exit Sub
            ' When there is no PRODUCTOSUCURSAL row yet, one is created holding signo * cantidad,
            ' so selling 3 of a product never stocked there leaves -3.
            If Ejec(tr, "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + (" & signo & ") * " & cantidad & p) = 0 Then
                Ejec(tr, "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, CODEMPRESA) VALUES (" & prod & ", " & suc & ", (" & signo & ") * " & cantidad & ", " & emp & ")")
            End If
            ' Lots move only when a date is given and the product has MANEJAVENC = 1. Unlike the
            ' branch total, no lot row is created when none matches.
            If F(vence) <> "NULL" AndAlso CLng(Valor(tr, "SELECT COUNT(*) FROM PRODUCTOS WHERE MANEJAVENC = 1 AND CODPRODUCTO = " & prod)) > 0 Then
                ' An empty or DBNull lote matches a NULL LOTE through ISNULL on both sides.
                Ejec(tr, "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = CANTIDAD + (" & signo & ") * " & cantidad & p & " AND FECHAVCTO = " & F(vence) & " AND ISNULL(LOTE, '') = " & Q(If(IsDBNull(lote), "", lote)))
            End If
        End Sub

        ' The instalments of a credit sale (detCobranza: Cuota, Importe, Vencimiento).
        Private Shared Sub GuardarCuotas(ByVal tr As SqlClient.SqlTransaction, ByVal cod As Long, ByVal cli As Long, ByVal mon As Long, ByVal fecha As String, ByVal cuotas As DataTable, ByVal emp As Long)
            ' Existing instalments are deleted first, so each call replaces them. From
            ' InsertarNuevo there are none yet.
            Ejec(tr, "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod)
            For Each c As DataRow In Filas(cuotas)
                ' Vencimiento is dd/MM/yyyy text. An empty or unreadable value falls back to
                ' fecha, the sale's date.
                Dim vence As String = F(c("Vencimiento"))
                ' SALDOCUOTA starts equal to the amount, and ESTADO starts at 0, the value anular
                ' sets to 1.
                Ejec(tr, "INSERT INTO FACTURACOBRAR (CODVENTA, NUMEROCUOTA, CODCLIENTE, CODMONEDA, IMPORTECUOTA, SALDOCUOTA, FECHAVENCIMIENTO, ESTADO, CODEMPRESA) VALUES (" & cod & ", " & Val(c("Cuota")) & ", " & cli & ", " & mon & ", " & _
                    NC(c("Importe")) & ", " & NC(c("Importe")) & ", " & If(vence = "NULL", fecha, vence) & ", 0, " & emp & ")")
            Next
        End Sub

        ' The cash income of a cash sale at the till, with its forms of payment and their details.
        Private Shared Sub GuardarCaja(ByVal tr As SqlClient.SqlTransaction, ByVal cod As Long, ByVal caja As Long, ByVal suc As Object, ByVal fecha As String, ByVal mon As Long, ByVal cot1 As Object, ByVal cot2 As Object, ByVal total As Object, ByVal vuelto As Decimal, ByVal formas As DataTable, ByVal cheques As DataTable, ByVal tarjetas As DataTable, ByVal notas As DataTable, ByVal usu As Long, ByVal emp As Long)
            ' Every save gets a new CODINGRESO. CambiarCobro deletes the old income first, so a
            ' changed sale ends up with a different income number.
            Dim ing As Long = Sig(tr, "CODINGRESO", "CAJAINGRESOS")
            ' CODCOBRADOR is taken from the till's row. ESTADO 0 is the state anular turns into 1.
            Ejec(tr, "INSERT INTO CAJAINGRESOS (CODINGRESO, NUMCAJA, CODCOBRADOR, CODSUCURSAL, FECINGRESO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE, VUELTO, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & _
                ing & ", " & caja & ", (SELECT MAX(CODCOBRADOR) FROM CAJA WHERE NUMCAJA = " & caja & "), " & Val(suc) & ", " & fecha & ", " & mon & ", " & NI(cot1) & ", " & NI(cot2) & ", " & NI(total) & ", " & NI(vuelto) & ", 0, " & usu & ", GETDATE(), " & emp & ")")
            ' CAJAFACTURASCOBRADAS ties the income to the sale. Borrar and CambiarCobro find the
            ' income only through this row.
            Ejec(tr, "INSERT INTO CAJAFACTURASCOBRADAS (CODINGRESO, CODVENTA, IMPORTE, CODEMPRESA) VALUES (" & ing & ", " & cod & ", " & NI(total) & ", " & emp & ")")
            ' Linea is the form's number within the income (CODFORMACOBRO). Cheques, cards and
            ' credit notes refer to it through the same Linea.
            For Each f As DataRow In Filas(formas)
                Ejec(tr, "INSERT INTO CAJAFORMACOBRO (CODINGRESO, CODFORMACOBRO, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE, CODEMPRESA) VALUES (" & ing & ", " & Val(f("Linea")) & ", " & _
                    Val(f("CodForCobro")) & ", " & Val(f("CodMoneda")) & ", " & NC(f("Cotizacion1")) & ", " & NC(f("Cotizacion2")) & ", " & NC(f("ImporteFormaCobro")) & ", " & emp & ")")
            Next
            For Each c As DataRow In Filas(cheques)
                ' INSERT ... SELECT copies IMPORTE from the matching form of payment, so the forms
                ' must be written first. A cheque whose Linea has no form inserts nothing.
                Ejec(tr, "INSERT INTO CAJACHEQUESRECIBIDOS (CODINGRESO, CODFORMACOBRO, CODBANCO, NUMCHEQUE, CODESTADO, LIBRADOR, FECHAVENCIMIENTO, IMPORTE, CODEMPRESA) SELECT " & ing & ", " & Val(c("Linea")) & ", " & _
                    Val(c("CodBanco")) & ", " & Q(c("Numero")) & ", " & Val(c("CodEstado")) & ", " & Q(c("Librador")) & ", " & F(c("Vencimiento")) & ", IMPORTE, " & emp & " FROM CAJAFORMACOBRO WHERE CODINGRESO = " & ing & " AND CODFORMACOBRO = " & Val(c("Linea")))
            Next
            For Each t As DataRow In Filas(tarjetas)
                ' The card's amount is copied from its form of payment in the same way as a
                ' cheque's.
                Ejec(tr, "INSERT INTO CAJATARJETA (CODINGRESO, CODFORMACOBRO, CODTARJETA, NUMTARJETA, IMPORTE, CODEMPRESA) SELECT " & ing & ", " & Val(t("Linea")) & ", " & Val(t("CodTarjeta")) & ", " & Q(t("Numero")) & _
                    ", IMPORTE, " & emp & " FROM CAJAFORMACOBRO WHERE CODINGRESO = " & ing & " AND CODFORMACOBRO = " & Val(t("Linea")))
            Next
            For Each n As DataRow In Filas(notas)
                ' CODFORCOBRO is also copied from the form, so a credit note always carries its
                ' form's type.
                Ejec(tr, "INSERT INTO CAJANOTACREDITO (CODINGRESO, CODFORMACOBRO, CODFORCOBRO, NUMNOTACREDITO, IMPORTE, CODEMPRESA) SELECT " & ing & ", " & Val(n("Linea")) & ", CODFORCOBRO, " & Q(n("Numero")) & _
                    ", IMPORTE, " & emp & " FROM CAJAFORMACOBRO WHERE CODINGRESO = " & ing & " AND CODFORMACOBRO = " & Val(n("Linea")))
            Next
        End Sub

        ' The split of the sale's amount among income accounts (VentasTipoIngreso's table).
        Private Shared Sub GuardarTipoIngreso(ByVal tr As SqlClient.SqlTransaction, ByVal cod As Long, ByVal tipos As DataTable, ByVal emp As Long)
            ' The delete comes first, so each call replaces the whole split and LIN restarts at 1.
            Ejec(tr, "DELETE FROM VENTASTIPOINGRESO WHERE CODVENTA = " & cod)
            Dim lin As Integer = 0
            For Each t As DataRow In Filas(tipos)
                lin += 1
                ' The codes pass through Nul, so 0 becomes NULL. DsRecorrerDetalleTipoIngreso
                ' shows MOVIMIENTO 1 as DEBE.
                Ejec(tr, "INSERT INTO VENTASTIPOINGRESO (CODVENTA, LIN, CODPLANCUENTA, CODCENTRO, CODTIPOGASTO, IMPORTEEXENTA, IMPORTEGRAVADA, MOVIMIENTO, CODEMPRESA) VALUES (" & cod & ", " & lin & ", " & _
                    Nul(t("CODPLANCUENTA")) & ", " & Nul(t("CODCENTRO")) & ", " & Nul(t("CODTIPOGASTO")) & ", " & NC(t("IMPORTEEXENTA")) & ", " & NC(t("IMPORTEGRAVADA")) & ", " & Val(t("MOVIMIENTO")) & ", " & emp & ")")
            Next
        End Sub

        ' The telephony items of the sale leave the stock (ESTADO 1) with its CODVENTA: the equipment
        ' and SIM cards one by one, the TPYs by range (kept in VENTASTARJETAS).
        Private Shared Sub GuardarTelefonia(ByVal tr As SqlClient.SqlTransaction, ByVal cod As Long, ByVal tarjetas As DataTable, ByVal dsn As DataTable, ByVal sims As DataTable, ByVal emp As Long)
            Dim lin As Integer = 0
            For Each t As DataRow In Filas(tarjetas)
                lin += 1
                ' Each range is also kept in VENTASTARJETAS, numbered by lin, and
                ' CargarRangosGenerados reads it back from there.
                Ejec(tr, "INSERT INTO VENTASTARJETAS (CODVENTA, LIN, CODPRODUCTO, CODSUCURSAL, RANGO1, RANGO2, CANTIDAD, CODEMPRESA) VALUES (" & cod & ", " & lin & ", " & Val(t("CodProducto")) & ", " & _
                    Val(t("CodSucursal")) & ", " & Q(t("DesdeCodigo")) & ", " & Q(t("HastaCodigo")) & ", " & Val(t("Cantidad")) & ", " & emp & ")")
                ' Only free items (ESTADO 0) of that product and branch within the text range are
                ' taken, so an item already sold stays with its own sale.
                Ejec(tr, "UPDATE TPYSTOCK SET ESTADO = 1, CODVENTA = " & cod & " WHERE ESTADO = 0 AND CODPRODUCTO = " & Val(t("CodProducto")) & " AND CODSUCURSAL = " & Val(t("CodSucursal")) & _
                    " AND NUMPTY BETWEEN " & Q(t("DesdeCodigo")) & " AND " & Q(t("HastaCodigo")))
            Next
            For Each d As DataRow In Filas(dsn)
                ' Equipment is matched by its code alone.
                Ejec(tr, "UPDATE EQUIPOSSTOCK SET ESTADO = 1, CODVENTA = " & cod & " WHERE CODEQUIPO = " & Val(d("CodDsn")))
            Next
            For Each s As DataRow In Filas(sims)
                ' Q gives NULL for a missing number, and ISNULL then keeps the phone number
                ' already stored on the SIM card.
                Ejec(tr, "UPDATE SIMCCARDSTOCK SET ESTADO = 1, CODVENTA = " & cod & ", NUMTELEFONO = ISNULL(" & Q(s("NumTelefono")) & ", NUMTELEFONO) WHERE CODSIMCARD = " & Val(s("CodSimcard")))
            Next
        End Sub

        ' What a sale took out goes back: its lines' stock (signo +1) and its telephony items.
        Private Shared Sub Devolver(ByVal tr As SqlClient.SqlTransaction, ByVal cod As Long, ByVal emp As Long)
            Dim t As New DataTable
            ' The lines are loaded into a DataTable, so the reader is closed before the stock
            ' updates run on the same connection.
            Using dr As SqlClient.SqlDataReader = New SqlClient.SqlCommand("SELECT CODPRODUCTO, CODSUCURSAL, CANTIDADVENTA, FECHAVCTO, LOTE FROM VENTASDETALLE WHERE CODVENTA = " & cod, tr.Connection, tr).ExecuteReader()
                t.Load(dr)
            End Using
            For Each d As DataRow In t.Rows
                ' CANTIDADVENTA comes from the database as a number, so NI writes it with a dot
                ' whatever the culture. Each line gives its quantity back to its own branch and
                ' lot.
                MoverStock(tr, d("CODPRODUCTO"), d("CODSUCURSAL"), NI(d("CANTIDADVENTA")), d("FECHAVCTO"), d("LOTE"), emp, 1)
            Next
            For Each tabla As String In New String() {"TPYSTOCK", "EQUIPOSSTOCK", "SIMCCARDSTOCK"}
                ' Every telephony item holding this CODVENTA is freed, in each of the three stock
                ' tables.
                Ejec(tr, "UPDATE " & tabla & " SET ESTADO = 0, CODVENTA = NULL WHERE CODVENTA = " & cod)
            Next
        End Sub

        ' Deletes the sale with everything kept under its code.
        Private Shared Sub Borrar(ByVal tr As SqlClient.SqlTransaction, ByVal cod As Long)
            ' Income rows are found through CAJAFACTURASCOBRADAS, so these deletes must run before
            ' the next loop removes that table's rows. CAJAINGRESOS comes last among them.
            For Each tabla As String In New String() {"CAJAFORMACOBRO", "CAJACHEQUESRECIBIDOS", "CAJATARJETA", "CAJANOTACREDITO", "CAJAINGRESOS"}
                Ejec(tr, "DELETE FROM " & tabla & " WHERE CODINGRESO IN (SELECT CODINGRESO FROM CAJAFACTURASCOBRADAS WHERE CODVENTA = " & cod & ")")
            Next
            ' VENTAS is deleted last, after every row kept under its code. Telephony stock rows
            ' are not touched here.
            For Each tabla As String In New String() {"CAJAFACTURASCOBRADAS", "FACTURACOBRAR", "VENTASTIPOINGRESO", "VENTASTARJETAS", "VENTASOT", "VENTASASR", "VENTASDETALLE", "VENTAS"}
                Ejec(tr, "DELETE FROM " & tabla & " WHERE CODVENTA = " & cod)
            Next
        End Sub

        ' The sale's instalments (credit) or cash income (cash) taken again from the screen's tables.
        Private Shared Sub CambiarCobro(ByVal tr As SqlClient.SqlTransaction, ByVal cod As Long, ByVal modo As Integer, ByVal fecha As String, ByVal cuotas As DataTable, ByVal formas As DataTable, ByVal cheques As DataTable, ByVal tarjetas As DataTable, ByVal notas As DataTable, ByVal caja As Long, ByVal vuelto As Decimal, ByVal usu As Long, ByVal emp As Long)
            Dim v As New DataTable
            ' Customer, currency, branch, rates and total come from the stored header, which
            ' callers update just before this call.
            Using dr As SqlClient.SqlDataReader = New SqlClient.SqlCommand("SELECT CODCLIENTE, CODMONEDA, CODSUCURSAL, COTIZACION1, COTIZACION2, TOTALVENTA FROM VENTAS WHERE CODVENTA = " & cod, tr.Connection, tr).ExecuteReader()
                v.Load(dr)
            End Using
            ' Rows(0) requires the sale to exist. A missing CODVENTA raises an error, and Trans
            ' rolls everything back.
            Dim r As DataRow = v.Rows(0)
            ' The old cash income and instalments are removed whatever the new mode, so switching
            ' between credit and cash leaves nothing of the old terms.
            For Each tabla As String In New String() {"CAJAFORMACOBRO", "CAJACHEQUESRECIBIDOS", "CAJATARJETA", "CAJANOTACREDITO", "CAJAINGRESOS"}
                Ejec(tr, "DELETE FROM " & tabla & " WHERE CODINGRESO IN (SELECT CODINGRESO FROM CAJAFACTURASCOBRADAS WHERE CODVENTA = " & cod & ")")
            Next
            Ejec(tr, "DELETE FROM CAJAFACTURASCOBRADAS WHERE CODVENTA = " & cod)
            Ejec(tr, "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod)
            If modo = 1 Then
                ' The instalments take the stored customer and currency, not values from the
                ' screen.
                GuardarCuotas(tr, cod, r("CODCLIENTE"), r("CODMONEDA"), fecha, cuotas, emp)
            ElseIf Filas(formas).Length > 0 Then
                ' The cash income's amount is the stored TOTALVENTA, and its branch and rates are
                ' the header's.
                GuardarCaja(tr, cod, caja, r("CODSUCURSAL"), fecha, r("CODMONEDA"), r("COTIZACION1"), r("COTIZACION2"), r("TOTALVENTA"), vuelto, formas, cheques, tarjetas, notas, usu, emp)
            End If
        End Sub
    End Class
End Namespace
