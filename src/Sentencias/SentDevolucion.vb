Namespace Global.SentDevolucion
    ''' <summary>
    ''' Data access for customer returns. Each method builds SQL text with the values concatenated
    ''' in, then hands it to BD.ABD: Ejecutar for writes, Consulta for tables and Lector for
    ''' readers. Every write also moves stock in PRODUCTOSUCURSAL. insertar and Modificar add the
    ''' returned units back, while anular, eliminar and Modificar take them out again.
    ''' </summary>
    Public Class Devolucion
        ''' <summary>
        ''' The header update and one stock update per row of dtDetalle are joined with vbCrLf and
        ''' sent as a single Ejecutar batch. The stock taken out comes from dtDetalle, not from what
        ''' the database holds, so its rows need CANTIDAD, CODPRODUCTO and CODSUCURSAL columns,
        ''' which is the shape DsRecorrerDescripcionA returns. An empty table voids the header only.
        ''' Any exception gives False.
        ''' </summary>
        Public Function anular(ByVal p1 As Object, ByVal codSucursal As Long, ByVal dtDetalle As DataTable, ByVal p4 As Object, ByVal EmpCodigo As Long, ByVal p6 As String, ByVal p7 As Object, ByVal p8 As Object, ByVal p9 As Object, ByVal Fecha10 As Object, ByVal Importe11 As String, ByVal UsuCodigo As Long) As Boolean
            ' Marks the return voided (ESTADO 1) and takes the returned units out of stock again.
            Try
                ' Val turns non-numeric text into 0, which matches no return. Only the header
                ' update is limited to EmpCodigo; the stock updates are not.
                Dim sql As String = "UPDATE DEVOLUCION SET ESTADO = 1, CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODDEVOLUCION = " & Val(p1) & " AND CODEMPRESA = " & EmpCodigo & vbCrLf
                For Each r As DataRow In dtDetalle.Rows
                    ' Str always writes a period as the decimal separator and a leading space for
                    ' positive values, so 2.5 becomes "CANTIDAD -  2.5", which SQL reads
                    ' correctly.
                    sql &= "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & Str(r("CANTIDAD")) & " WHERE CODPRODUCTO = " & r("CODPRODUCTO") & " AND CODSUCURSAL = " & r("CODSUCURSAL") & vbCrLf
                Next
                BD.ABD.Ejecutar(sql)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' The result is one row with CANTIDADDEVUELTA. ISNULL makes it 0 when the sale has no
        ''' active return of the product.
        ''' </summary>
        Public Function cantidad_devuelta(ByVal CODVENTA As Object, ByVal p2 As Object) As SqlClient.SqlDataReader
            ' Units of the product already returned against the sale (voided returns left out).
            Return BD.ABD.Lector("SELECT ISNULL(SUM(D.CANTIDADDEVOLUCION), 0) AS CANTIDADDEVUELTA FROM DEVOLUCIONDETALLE D INNER JOIN DEVOLUCION V ON V.CODDEVOLUCION = D.CODDEVOLUCION WHERE V.ESTADO = 0 AND V.CODVENTA = " & Val(CODVENTA) & " AND D.CODPRODUCTO = " & Val(p2))
        End Function
        ''' <summary>
        ''' CargarDsn, CargarSimCard and CargarTpy each pass a type letter and the grid's column
        ''' names. insertar calls GrabarSeries with the same letter and column pairs, so loading and
        ''' saving must stay in step.
        ''' </summary>
        Public Function CargarDsn(ByVal CODDEVOLUCION As Object) As DataTable
            Return Series(CODDEVOLUCION, "E", "CodDsn", "ESN", "")
        End Function
        Public Function CargarSimCard(ByVal CODDEVOLUCION As Object) As DataTable
            ' Only SIM cards add the phone number. The extra text starts with a comma because it
            ' is appended right after the Cantidad column.
            Return Series(CODDEVOLUCION, "S", "CodSimcard", "NUMSIMCARD", ", ISNULL(S.NUMTELEFONO, '') AS NumTelefono")
        End Function
        Public Function CargarTpy(ByVal CODDEVOLUCION As Object) As DataTable
            Return Series(CODDEVOLUCION, "T", "CodTpy", "NUMTPY", "")
        End Function
        ''' <summary>
        ''' colCodigo and colNumero become column aliases. CODPRODUCTO and CANTIDAD are cast to
        ''' VARCHAR so the table matches the grid's text columns. The LEFT JOIN keeps a serial whose
        ''' product row is missing, with Descripcion left null. Rows come back in the LINEA order
        ''' that GrabarSeries gave them.
        ''' </summary>
        Private Function Series(ByVal cod As Object, ByVal tipo As String, ByVal colCodigo As String, ByVal colNumero As String, ByVal extra As String) As DataTable
            ' The serials of one kind saved with the return, in the columns of the screen's own grid table.
            Return BD.ABD.Consulta("SELECT S.LINEA AS Lin, CAST(S.CODPRODUCTO AS VARCHAR(20)) AS CodProducto, S.CODIGO AS " & colCodigo & ", P.DESPRODUCTO AS Descripcion, S.NUMERO AS " & colNumero & ", CAST(S.CANTIDAD AS VARCHAR(20)) AS Cantidad" & extra & _
                " FROM DEVOLUCIONSERIE S LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO WHERE S.TIPO = '" & tipo & "' AND S.CODDEVOLUCION = " & Val(cod) & " ORDER BY S.LINEA").Tables(0)
        End Function
        Private Sub GrabarSeries(ByVal cod As Long, ByVal det As DataTable, ByVal tipo As String, ByVal colCodigo As String, ByVal colNumero As String, ByVal EmpCodigo As Long)
            If det Is Nothing Then Exit Sub
            Dim sql As String = "", lin As Integer = 0
            For Each r As DataRow In det.Rows
                ' Reading a field of a row marked Deleted throws, so these rows must be skipped
                ' before any value is read.
                If r.RowState = DataRowState.Deleted Then Continue For
                lin += 1
                ' Appending "" turns DBNull into empty text, and single quotes are doubled.
                ' Cantidad 0, or anything Num cannot parse (which it returns as "0"), is stored as
                ' 1.
                sql &= "INSERT INTO DEVOLUCIONSERIE (CODDEVOLUCION, TIPO, LINEA, CODIGO, CODPRODUCTO, NUMERO, CANTIDAD, NUMTELEFONO, CODEMPRESA) VALUES (" & cod & ", '" & tipo & "', " & lin & ", '" & Replace(r(colCodigo) & "", "'", "''") & "', " & Val(r("CodProducto") & "") & ", '" & Replace(r(colNumero) & "", "'", "''") & "', " & _
                    IIf(Num(r("Cantidad")) = "0", "1", Num(r("Cantidad"))) & ", '" & IIf(det.Columns.Contains("NumTelefono"), Replace(r("NumTelefono") & "", "'", "''"), "") & "', " & EmpCodigo & ")" & vbCrLf
            Next
            ' Each serial type goes out as its own batch. Nothing is sent when every row was
            ' deleted.
            If sql <> "" Then BD.ABD.Ejecutar(sql)
        End Sub
        ''' <summary>
        ''' The reader is shaped like the screen's line grid. FECHAVCTO and LOTE are always empty
        ''' text. COHEFICIENTE is derived from the line's PORIVA. A line without a currency takes
        ''' the header's. A return without a customer gives CLIENTEEXENTO 0. The INNER JOIN to
        ''' PRODUCTOS drops lines whose product row is missing.
        ''' </summary>
        Public Function drDetalle(ByVal CODDEVOLUCION As Double) As SqlClient.SqlDataReader
            Return BD.ABD.Lector("SELECT D.CODPRODUCTO, ISNULL(P.CODLINEA, 0) AS CODLINEA, P.CODIGOBARRA, P.DESPRODUCTO, '' AS FECHAVCTO, '' AS LOTE, ISNULL(C.CLIENTEEXENTO, 0) AS CLIENTEEXENTO, D.CANTIDADDEVOLUCION AS CANTIDADDEVUELTA, D.PRECIOVENTABRUTO AS PRECIOBRUTO, D.PORIVA AS IVA," & _
                " ISNULL(D.CODMONEDA, V.CODMONEDA) AS CODMONEDA, (100 + D.PORIVA) / 100 AS COHEFICIENTE, D.COSTOULTIMO, D.COSTOPROMEDIO, D.PORDESC AS [DESC] FROM DEVOLUCIONDETALLE D INNER JOIN DEVOLUCION V ON V.CODDEVOLUCION = D.CODDEVOLUCION" & _
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE WHERE D.CODDEVOLUCION = " & CODDEVOLUCION & " ORDER BY D.LINEA")
        End Function
        ''' <summary>
        ''' Codes come in ascending order, for moving through the company's returns one by one.
        ''' </summary>
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return BD.ABD.Consulta("SELECT CODDEVOLUCION FROM DEVOLUCION WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODDEVOLUCION").Tables(0)
        End Function
        ''' <summary>
        ''' Every lookup is a LEFT JOIN, so a missing seller, sale or comprobante still returns the
        ''' header, with ISNULL filling in 0 or empty text. The date comes back as dd/mm/yyyy text
        ''' (style 103), the same form insertar converts with style 103.
        ''' </summary>
        Public Function DsRecorrerDescripcion(ByVal CODDEVOLUCION As Double) As DataTable
            Return BD.ABD.Consulta("SELECT D.CODDEVOLUCION, D.NUMDEVOLUCION, D.CODCOMPROBANTE, TC.NUMTIPOCOMPRO, TC.DESCOMPROBANTE, D.CODSUCURSAL, S.NUMSUCURSAL, S.DESSUCURSAL, D.CODCLIENTE, C.NUMCLIENTE, RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS NOMBRECLIENTE, ISNULL(D.CODVENDEDOR, 0) AS CODVENDEDOR, ISNULL(VE.NUMVENDEDOR, '') AS NUMVENDEDOR, ISNULL(VE.DESVENDEDOR, '') AS DESVENDEDOR, D.CODMONEDA, M.NUMMONEDA, M.DESMONEDA, CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, D.COTIZACION1, D.COTIZACION2," & _
                " ISNULL(D.CODVENTA, 0) AS CODVENTA, ISNULL(V.NUMVENTA, '') AS NUMVENTA, ISNULL(V.CODCOMPROBANTE, 0) AS CODCOMPROBANTEVENTA, ISNULL(TV.NUMTIPOCOMPRO, '') AS NUMCOMPROBANTEVENTA, ISNULL(TV.DESCOMPROBANTE, '') AS DESCOMPROBANTEVENTA, D.TOTALEXENTA, D.TOTALGRAVADA, D.TOTALIVA, D.TOTALDESCUENTO, D.TOTALDEVOLUCION, D.ESTADO, ISNULL(D.TIMBRADO, '') AS TIMBRADO" & _
                " FROM DEVOLUCION D LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = D.CODSUCURSAL LEFT JOIN CLIENTES C ON C.CODCLIENTE = D.CODCLIENTE LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = D.CODVENDEDOR LEFT JOIN MONEDA M ON M.CODMONEDA = D.CODMONEDA" & _
                " LEFT JOIN VENTAS V ON V.CODVENTA = D.CODVENTA LEFT JOIN TIPOCOMPROBANTE TV ON TV.CODCOMPROBANTE = V.CODCOMPROBANTE WHERE D.CODDEVOLUCION = " & CODDEVOLUCION).Tables(0)
        End Function
        ''' <summary>
        ''' The columns CODPRODUCTO, CANTIDAD and CODSUCURSAL are exactly what anular reads from
        ''' dtDetalle. A line without its own branch takes the header's.
        ''' </summary>
        Public Function DsRecorrerDescripcionA(ByVal p1 As Long) As DataTable
            Return BD.ABD.Consulta("SELECT D.CODPRODUCTO, D.CANTIDADDEVOLUCION AS CANTIDAD, ISNULL(D.CODSUCURSAL, V.CODSUCURSAL) AS CODSUCURSAL FROM DEVOLUCIONDETALLE D INNER JOIN DEVOLUCION V ON V.CODDEVOLUCION = D.CODDEVOLUCION WHERE D.CODDEVOLUCION = " & p1 & " ORDER BY D.LINEA").Tables(0)
        End Function
        ''' <summary>
        ''' The lines to reverse are read from the database, not from detDevolucion. One batch runs
        ''' in this order: stock subtractions, then deleting serials, lines and finally the header,
        ''' so the header goes after the rows that point to it. Any exception gives False.
        ''' </summary>
        Public Function eliminar(ByVal CODDEVOLUCION As Double, ByVal CODSUCURSAL As Object, ByVal detDevolucion As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODMONEDA As Object, ByVal CODCOMPROBANTE As Object, ByVal Importe8 As String, ByVal Importe9 As String, ByVal Fecha10 As String, ByVal Importe11 As String, ByVal NUMDEVOLUCION As String) As Boolean
            ' Deletes the return and takes its returned units out of the branch's stock again.
            Try
                Dim sql As String = ""
                ' Fields are read by position, r(0) to r(2), so the order of this SELECT list must
                ' not change. A line with no branch falls back to the CODSUCURSAL passed in.
                For Each r As DataRow In BD.ABD.Consulta("SELECT CODPRODUCTO, CANTIDADDEVOLUCION, ISNULL(CODSUCURSAL, " & Val(CODSUCURSAL) & ") FROM DEVOLUCIONDETALLE WHERE CODDEVOLUCION = " & CODDEVOLUCION).Tables(0).Rows
                    ' Trim drops the leading space that Str puts before positive numbers.
                    sql &= "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & Str(r(1)).Trim & " WHERE CODPRODUCTO = " & r(0) & " AND CODSUCURSAL = " & r(2) & vbCrLf
                Next
                ' Only the header delete checks EmpCodigo; the serial and line deletes match on
                ' the return code alone.
                BD.ABD.Ejecutar(sql & "DELETE FROM DEVOLUCIONSERIE WHERE CODDEVOLUCION = " & CODDEVOLUCION & vbCrLf & "DELETE FROM DEVOLUCIONDETALLE WHERE CODDEVOLUCION = " & CODDEVOLUCION & vbCrLf & _
                    "DELETE FROM DEVOLUCION WHERE CODDEVOLUCION = " & CODDEVOLUCION & " AND CODEMPRESA = " & EmpCodigo)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' The steps run in order, each as its own Ejecutar call: new code, header, lines with
        ''' their stock, the three serial types, then the seller's range. An exception at any step
        ''' returns 0.
        ''' </summary>
        Public Function insertar(ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal CODCLIENTE As Object, ByVal CODCOMPROBANTE As Integer, ByVal NUMDEVOLUCION As String, ByVal Fecha8 As String, ByVal Importe9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal Importe13 As String, ByVal Importe14 As String, ByVal Importe15 As String, ByVal CODVENTA As Object, ByVal Importe17 As String, ByVal detDevolucion As DataTable, ByVal IpMaquina As String, ByVal CODVENDEDOR As Object, ByVal detDsn As DataTable, ByVal detSimcard As DataTable, ByVal detTarjetas As DataTable, ByVal p24 As String, ByVal NumsucursalTimb As String, ByVal ipboleta As String, ByVal TimbradoVendedor As String) As Long
            ' Saves the return (header, lines) and puts the returned units back into the branch's stock; gives its new code, 0 on failure.
            Try
                ' The next code is the highest across every company plus 1, or 1 when the table is
                ' empty.
                Dim cod As Long = Val(BD.ABD.Consulta("SELECT ISNULL(MAX(CODDEVOLUCION), 0) + 1 FROM DEVOLUCION").Tables(0).Rows(0)(0))
                ' A seller or sale of 0 is stored as NULL, and Fecha8 must be dd/mm/yyyy text.
                ' Importe9 to Importe15 map in order to COTIZACION1, COTIZACION2, TOTALEXENTA,
                ' TOTALGRAVADA, TOTALIVA, TOTALDEVOLUCION and TOTALDESCUENTO. Val reads only a
                ' period as the decimal separator, so "12.5" is stored as 12.5. ESTADO 0 marks the
                ' return active, which is the state cantidad_devuelta counts.
                BD.ABD.Ejecutar("INSERT INTO DEVOLUCION (CODDEVOLUCION, NUMDEVOLUCION, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODVENTA, CODMONEDA, FECHADEVOLUCION, COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDEVOLUCION, TOTALDESCUENTO, TIMBRADO, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & _
                    cod & ", '" & NUMDEVOLUCION.Replace("'", "''") & "', " & CODCOMPROBANTE & ", " & Val(CODSUCURSAL) & ", " & Val(CODCLIENTE) & ", " & IIf(Val(CODVENDEDOR) = 0, "NULL", Val(CODVENDEDOR)) & ", " & IIf(Val(CODVENTA) = 0, "NULL", Val(CODVENTA)) & ", " & Val(CODMONEDA) & ", CONVERT(DATETIME, '" & Fecha8 & "', 103), " & _
                    Str(Val(Importe9)).Trim & ", " & Str(Val(Importe10)).Trim & ", " & Str(Val(Importe11)).Trim & ", " & Str(Val(Importe12)).Trim & ", " & Str(Val(Importe13)).Trim & ", " & Str(Val(Importe14)).Trim & ", " & Str(Val(Importe15)).Trim & ", '" & Replace(TimbradoVendedor & "", "'", "''") & "', 0, " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")")
                ' Lines, and their stock increase, are written before the serials.
                GrabarDetalle(cod, CODSUCURSAL, CODMONEDA, detDevolucion, EmpCodigo)
                GrabarSeries(cod, detDsn, "E", "CodDsn", "ESN", EmpCodigo)
                GrabarSeries(cod, detSimcard, "S", "CodSimcard", "NUMSIMCARD", EmpCodigo)
                GrabarSeries(cod, detTarjetas, "T", "CodTpy", "NUMTPY", EmpCodigo)
                ' p24 is written as the seller's last used number for this comprobante, but only
                ' when both it and the seller are greater than 0.
                If Val(p24) > 0 AndAlso Val(CODVENDEDOR) > 0 Then BD.ABD.Ejecutar("UPDATE RANGOVENDEDOR SET ULTIMO = " & Val(p24) & " WHERE CODCOMPROBANTE = " & CODCOMPROBANTE & " AND CODVENDEDOR = " & Val(CODVENDEDOR) & " AND CODEMPRESA = " & EmpCodigo)
                Return cod
            Catch ex As Exception
                Return 0
            End Try
        End Function
        ''' <summary>
        ''' Rows that are deleted or have Eliminado other than 0 are skipped, and lines are
        ''' renumbered from 1. Each line's INSERT is followed by a stock increase in the header
        ''' branch, and everything goes out as one batch. An UPDATE finds no row for a product that
        ''' has no PRODUCTOSUCURSAL row in that branch, so that stock is left untouched.
        ''' </summary>
        Private Sub GrabarDetalle(ByVal cod As Long, ByVal CODSUCURSAL As Object, ByVal CODMONEDA As Object, ByVal det As DataTable, ByVal EmpCodigo As Long)
            Dim sql As String = "", lin As Integer = 0
            For Each r As DataRow In det.Rows
                If r.RowState = DataRowState.Deleted OrElse Val(r("Eliminado") & "") <> 0 Then Continue For
                lin += 1
                ' The quantity is converted once, so the stored line and the stock increase always
                ' use the same text.
                Dim cant As String = Num(r("Cantidad"))
                ' UltimoCosto is stored as COSTOULTIMO, PorIva as PORIVA and Iva as IMPORTEIVA. A
                ' DBNull line currency takes the header currency.
                sql &= "INSERT INTO DEVOLUCIONDETALLE (CODDEVOLUCION, LINEA, CODPRODUCTO, CODSUCURSAL, CANTIDADDEVOLUCION, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, PORIVA, PORDESC, DESCUENTO, PORCENCOMI, EXENTA, GRAVADA, IMPORTEIVA, CODMONEDA, CODEMPRESA) VALUES (" & _
                    cod & ", " & lin & ", " & r("CodProducto") & ", " & Val(CODSUCURSAL) & ", " & cant & ", " & Num(r("Precioventabruto")) & ", " & Num(r("Precioventaneto")) & ", " & Num(r("Precioventalista")) & ", " & Num(r("Costopromedio")) & ", " & Num(r("UltimoCosto")) & ", " & _
                    Num(r("PorIva")) & ", " & Num(r("PorDesc")) & ", " & Num(r("Descuento")) & ", " & Num(r("Porcencomi")) & ", " & Num(r("Exenta")) & ", " & Num(r("Gravada")) & ", " & Num(r("Iva")) & ", " & IIf(IsDBNull(r("CodMoneda")), Val(CODMONEDA), r("CodMoneda")) & ", " & EmpCodigo & ")" & vbCrLf & _
                    "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cant & " WHERE CODPRODUCTO = " & r("CodProducto") & " AND CODSUCURSAL = " & Val(CODSUCURSAL) & vbCrLf
            Next
            If sql <> "" Then BD.ABD.Ejecutar(sql)
        End Sub
        ''' <summary>
        ''' The text is parsed in the current culture and written in the invariant one. In a culture
        ''' that uses a comma decimal, "1.234,5" becomes "1234.5". DBNull or text that cannot be
        ''' parsed gives "0".
        ''' </summary>
        Private Shared Function Num(ByVal v As Object) As String
            ' The grid keeps amounts as text in the current culture.
            Dim d As Decimal
            If IsDBNull(v) OrElse Not Decimal.TryParse(CStr(v), d) Then Return "0"
            Return d.ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
        ''' <summary>
        ''' The first batch takes out the stock of the old lines as stored, deletes those lines and
        ''' rewrites the header. GrabarDetalle then adds the new lines and their stock in a second
        ''' batch. For example, an old quantity of 3 and a new one of 5 give a net change of +2.
        ''' Serials are not touched.
        ''' </summary>
        Public Function Modificar(ByVal CODDEVOLUCION As Object, ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal CODCLIENTE As Object, ByVal CODCOMPROBANTE As Integer, ByVal NUMDEVOLUCION As String, ByVal Fecha9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal Importe13 As String, ByVal Importe14 As String, ByVal Importe15 As String, ByVal Importe16 As String, ByVal CODVENTA As Object, ByVal Importe18 As String, ByVal detDevolucion As DataTable, ByVal CODVENDEDOR As Object) As Boolean
            ' Takes the old lines' units out of stock again, rewrites header and lines, and puts the new lines' units back.
            Try
                Dim cod As Long = Val(CODDEVOLUCION), sql As String = ""
                ' The old lines are reversed in their own branch, but the new ones go to the
                ' header branch, so changing the branch moves stock between the two.
                For Each r As DataRow In BD.ABD.Consulta("SELECT CODPRODUCTO, CANTIDADDEVOLUCION, ISNULL(CODSUCURSAL, " & Val(CODSUCURSAL) & ") AS CODSUCURSAL FROM DEVOLUCIONDETALLE WHERE CODDEVOLUCION = " & cod).Tables(0).Rows
                    sql &= "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & Str(r(1)).Trim & " WHERE CODPRODUCTO = " & r(0) & " AND CODSUCURSAL = " & r(2) & vbCrLf
                Next
                ' Importe10 to Importe16 map in order to COTIZACION1, COTIZACION2, TOTALEXENTA,
                ' TOTALGRAVADA, TOTALIVA, TOTALDEVOLUCION and TOTALDESCUENTO.
                BD.ABD.Ejecutar(sql & "DELETE FROM DEVOLUCIONDETALLE WHERE CODDEVOLUCION = " & cod & vbCrLf & _
                    "UPDATE DEVOLUCION SET NUMDEVOLUCION = '" & NUMDEVOLUCION.Replace("'", "''") & "', CODCOMPROBANTE = " & CODCOMPROBANTE & ", CODSUCURSAL = " & Val(CODSUCURSAL) & ", CODCLIENTE = " & Val(CODCLIENTE) & ", CODVENDEDOR = " & IIf(Val(CODVENDEDOR) = 0, "NULL", Val(CODVENDEDOR)) & ", CODVENTA = " & IIf(Val(CODVENTA) = 0, "NULL", Val(CODVENTA)) & _
                    ", CODMONEDA = " & Val(CODMONEDA) & ", FECHADEVOLUCION = CONVERT(DATETIME, '" & Fecha9 & "', 103), COTIZACION1 = " & Str(Val(Importe10)).Trim & ", COTIZACION2 = " & Str(Val(Importe11)).Trim & ", TOTALEXENTA = " & Str(Val(Importe12)).Trim & ", TOTALGRAVADA = " & Str(Val(Importe13)).Trim & ", TOTALIVA = " & Str(Val(Importe14)).Trim & ", TOTALDEVOLUCION = " & Str(Val(Importe15)).Trim & _
                    ", TOTALDESCUENTO = " & Str(Val(Importe16)).Trim & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODDEVOLUCION = " & cod & " AND CODEMPRESA = " & EmpCodigo)
                GrabarDetalle(cod, CODSUCURSAL, CODMONEDA, detDevolucion, EmpCodigo)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' The defaults are currency 1 when unset, IVA 0 with coefficient 1 when there is no IVA
        ''' row, and a discount that is always 0. Products are limited to the company.
        ''' </summary>
        Public Function Productos_Datos(ByVal CodProd As Long, ByVal EmpCodigo As Long) As DataTable
            Return BD.ABD.Consulta("SELECT P.DESPRODUCTO, ISNULL(P.CODMONEDA, 1) AS CODMONEDA, P.ULTIMOCOSTO, P.COSTOPROMEDIO, ISNULL(I.PORCENTAJEIVA, 0) AS PORCENTAJEIVA, ISNULL(I.COHEFICIENTE, 1) AS COHEFICIENTEIVA, 0 AS PORCENTAJEDESCUENTO, P.PRODUCTOACTIVO, ISNULL(P.CODLINEA, 0) AS CODLINEA" & _
                " FROM PRODUCTOS P LEFT JOIN IVA I ON I.CODIVA = P.CODIVA WHERE P.CODPRODUCTO = " & CodProd & " AND P.CODEMPRESA = " & EmpCodigo).Tables(0)
        End Function
        ''' <summary>
        ''' Only installments with a positive balance count, giving one row per sale with the sum of
        ''' its open balances.
        ''' </summary>
        Public Function SaldoCliente(ByVal CODCLIENTE As Long, ByVal EmpCodigo As Long, ByVal Fecha3 As String) As SqlClient.SqlDataReader
            ' What the customer still owes on its credit invoices.
            Return BD.ABD.Lector("SELECT F.CODVENTA, SUM(F.SALDOCUOTA) AS SALDOCLIENTE FROM FACTURACOBRAR F WHERE F.SALDOCUOTA > 0 AND F.CODCLIENTE = " & CODCLIENTE & " AND F.CODEMPRESA = " & EmpCodigo & " GROUP BY F.CODVENTA")
        End Function
    End Class
End Namespace
