' Report data for the screens of "Impresión de comprobantes y cierre de ticket".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function ImpfacturaFenlazo(ByVal CODVENTA As Object, ByVal canDecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long) As DataSet
            ' Factura reads only its first three arguments and tarjetas, simcard and esn, so
            ' CARGAEXPRES has no effect. The empty title leaves TITULO blank.
            Return Factura(CODVENTA, canDecimales, "", TARJETAS, SIMCARD, ESN)
        End Function
        Public Function ImpfacturaTorvelixAuto(ByVal codventa As Object, ByVal candecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long, ByVal Titulo As String) As DataSet
            ' Titulo ends up in the TITULO column of every Factura row.
            Return Factura(codventa, candecimales, Titulo, TARJETAS, SIMCARD, ESN)
        End Function
        Public Function ImpRangoTransferencia(ByVal condicion As String, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long) As DataSet
            ' condicion goes to Remision as donde, so it can be a transfer number or an " AND ..."
            ' condition. The header table is named "Transferencia".
            Return Remision(condicion, "Transferencia")
        End Function
        ''' <summary>
        ''' Each party's four fields are joined with single spaces, so empty fields leave runs of
        ''' spaces. An empty desde makes the timbrado line read " - FechaValidez". A blank DIRENVIO
        ''' is dropped by Ticket.
        ''' </summary>
        Public Sub ImprimirBoletaGiros(ByVal nomImpresora As String, ByVal codventa As Long, ByVal SucCodigo As Long, ByVal DesCobrador As String, ByVal CANDECIMALESIMPORTE As String, ByVal EmpCodigo As Long, ByVal p7 As String, ByVal PuertoTicket As String, ByVal NroTimbrado As String, ByVal FechaValidez As String, ByVal p11 As String, ByVal para As String, ByVal cccd As String, ByVal ccnomape As String, ByVal cctelef As String, ByVal para1 As String, ByVal cccd1 As String, ByVal ccnomape1 As String, ByVal cctelef1 As String, ByVal DIRENVIO As String, ByVal p21 As String)
            ' A money transfer's ticket: the sale's ticket with the sender's and the receiver's data.
            Imprimir(nomImpresora, Ticket(codventa, CANDECIMALESIMPORTE, DesCobrador, NroTimbrado, "", FechaValidez, New String() {"REMITENTE: " & Join(New String() {para, cccd, ccnomape, cctelef}, " "), _
                "DESTINATARIO: " & Join(New String() {para1, cccd1, ccnomape1, cctelef1}, " "), DIRENVIO}))
        End Sub
        Public Sub ImprimirBoletaGirosRecibo(ByVal nomImpresora As String, ByVal codventa As Long, ByVal SucCodigo As Long, ByVal DesCobrador As String, ByVal CANDECIMALESIMPORTE As String, ByVal EmpCodigo As Long, ByVal p7 As String, ByVal PuertoTicket As String, ByVal NroTimbrado As String, ByVal FechaValidez As String, ByVal p11 As String, ByVal numero_credencial As String, ByVal numero As String, ByVal telefono As String, ByVal nombre_completo As String, ByVal DIRENVIO As String, ByVal p17 As String)
            ' Adds a single RECIBIDO POR line and the delivery address after the sale's lines.
            Imprimir(nomImpresora, Ticket(codventa, CANDECIMALESIMPORTE, DesCobrador, NroTimbrado, "", FechaValidez, New String() {"RECIBIDO POR: " & Join(New String() {numero_credencial, numero, telefono, nombre_completo}, " "), DIRENVIO}))
        End Sub
        ''' <summary>
        ''' With Nothing as extras, the ticket ends with the total in words and, when given, the
        ''' cashier.
        ''' </summary>
        Public Sub ImprimirBoletaVenta(ByVal nomImpresora As String, ByVal codventa As Double, ByVal SucCodigo As Long, ByVal DesCobrador As String, ByVal candecimales As Object, ByVal EmpCodigo As Long, ByVal p7 As String, ByVal PuertoTicket As String, ByVal NroTimbrado As String, ByVal FechaValidez As String, ByVal FechaInicioValidez As String, ByVal p12 As String, ByVal p13 As String)
            ' The sale's ticket: header, lines and totals as text lines, printed on nomImpresora.
            Imprimir(nomImpresora, Ticket(codventa, candecimales, DesCobrador, NroTimbrado, FechaInicioValidez, FechaValidez, Nothing))
        End Sub

        ''' <summary>
        ''' A sale's invoice: table Factura (one row: header, customer, totals, total in words and the
        ''' copy's title), table Detalle (its lines; IVA 5 and 10 apart) and table Series (the TPY
        ''' ranges, ESNs and SIM cards of the lines of those product lines), with the company.
        ''' </summary>
        Friend Function Factura(ByVal codventa As Object, ByVal decimales As Integer, ByVal titulo As String, ByVal tarjetas As Long, ByVal simcard As Long, ByVal esn As Long) As DataSet
            ' Val followed by CLng accepts either a number or numeric text. CLng rounds to the
            ' nearest whole number, so 12.6 becomes 13.
            Dim c As Long = CLng(Val(codventa))
            ' decimales is written into every ROUND. TOTALGRAVADA includes its IVA. MODALIDADPAGO
            ' 1 means CREDITO and any other value CONTADO, while ESTADO 1 marks the sale ANULADA.
            ' Ticket later reads an EMPRESA table from this same DataSet.
            Dim ds As DataSet = Datos("Factura", "SELECT V.CODVENTA, V.NUMVENTA, V.NUMVENTATIMBRADO, ISNULL(V.TIMBRADO, '') AS TIMBRADO, V.FECHAVENTA, TC.NUMTIPOCOMPRO, TC.DESCOMPROBANTE," & _
                " CASE V.MODALIDADPAGO WHEN 1 THEN 'CREDITO' ELSE 'CONTADO' END AS CONDICION, C.NUMCLIENTE, LTRIM(RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS CLIENTE, ISNULL(C.RUC, '') AS RUC," & _
                " ISNULL(C.DIRECCION, '') AS DIRECCION, ISNULL(C.TELEFONO, '') AS TELEFONO, ISNULL(V.DIRENVIO, '') AS DIRENVIO, ISNULL(VE.DESVENDEDOR, '') AS VENDEDOR, M.DESMONEDA AS MONEDA, S.DESSUCURSAL AS SUCURSAL," & _
                " ROUND(V.TOTALEXENTA, " & decimales & ") AS TOTALEXENTA, ROUND(V.TOTALGRAVADA + V.TOTALIVA, " & decimales & ") AS TOTALGRAVADA, ROUND(V.TOTALIVA, " & decimales & ") AS TOTALIVA," & _
                " ROUND(V.TOTALDESCUENTO, " & decimales & ") AS TOTALDESCUENTO, ROUND(V.TOTALVENTA, " & decimales & ") AS TOTAL, V.ESTADO, CASE V.ESTADO WHEN 1 THEN 'ANULADA' ELSE '' END AS ANULADA" & _
                " FROM VENTAS V LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR" & _
                " LEFT JOIN MONEDA M ON M.CODMONEDA = V.CODMONEDA LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL WHERE V.CODVENTA = " & c)
            Dim f As DataTable = ds.Tables("Factura")
            ' These two columns are filled in .NET rather than SQL, because the total in words
            ' comes from EnLetras.
            f.Columns.Add("TOTALLETRAS", GetType(String))
            f.Columns.Add("TITULO", GetType(String))
            For Each r As DataRow In f.Rows
                ' EnLetras drops the cents, so a TOTAL of 120500.75 becomes "CIENTO VEINTE MIL
                ' QUINIENTOS" followed by the MONEDA text.
                r("TOTALLETRAS") = EnLetras(CDec(r("TOTAL"))) & " " & r("MONEDA")
                r("TITULO") = titulo
            Next
            ' Rates above 0 and up to 5 go to GRAVADA5, and rates above 5 to GRAVADA10. A line
            ' with PORIVA 0 has 0 in both and only EXENTA. Copy detaches the table from the
            ' DataSet Consulta returned, because a DataTable already owned by one DataSet cannot
            ' be added to another.
            Dim d As DataTable = BD.ABD.Consulta("SELECT D.LINEA, P.CODIGOBARRA, P.DESPRODUCTO, D.CANTIDADVENTA AS CANTIDAD, ROUND(D.PRECIOVENTABRUTO, " & decimales & ") AS PRECIO," & _
                " ROUND(D.EXENTA, " & decimales & ") AS EXENTA, ROUND(CASE WHEN D.PORIVA > 0 AND D.PORIVA <= 5 THEN D.GRAVADA ELSE 0 END, " & decimales & ") AS GRAVADA5," & _
                " ROUND(CASE WHEN D.PORIVA > 5 THEN D.GRAVADA ELSE 0 END, " & decimales & ") AS GRAVADA10, ROUND(D.DESCUENTO, " & decimales & ") AS DESCUENTO, D.PORIVA" & _
                " FROM VENTASDETALLE D LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODVENTA = " & c & " ORDER BY D.LINEA").Tables(0).Copy
            d.TableName = "Detalle"
            ds.Tables.Add(d)
            Dim s As DataTable = BD.ABD.Consulta("SELECT T.CODPRODUCTO, 'TPY ' + T.RANGO1 + ' - ' + T.RANGO2 AS SERIE FROM VENTASTARJETAS T INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = T.CODPRODUCTO" & _
                " WHERE T.CODVENTA = " & c & " AND P.CODLINEA = " & tarjetas & " UNION ALL SELECT E.CODPRODUCTO, 'ESN ' + E.ESN FROM EQUIPOSSTOCK E INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = E.CODPRODUCTO" & _
                " WHERE E.CODVENTA = " & c & " AND P.CODLINEA = " & esn & " UNION ALL SELECT S.CODPRODUCTO, 'SIM ' + S.NUMSINCARD + ' ' + ISNULL(S.NUMTELEFONO, '') FROM SIMCCARDSTOCK S" & _
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO WHERE S.CODVENTA = " & c & " AND P.CODLINEA = " & simcard).Tables(0).Copy
            s.TableName = "Series"
            ds.Tables.Add(s)
            Return ds
        End Function

        ''' <summary>An amount in Spanish words, whole part only ("CIENTO VEINTE MIL"); "CERO" for 0.</summary>
        Friend Shared Function EnLetras(ByVal n As Decimal) As String
            Dim u() As String = {"", "UN", "DOS", "TRES", "CUATRO", "CINCO", "SEIS", "SIETE", "OCHO", "NUEVE", "DIEZ", "ONCE", "DOCE", "TRECE", "CATORCE", "QUINCE", "DIECISEIS", "DIECISIETE", "DIECIOCHO", "DIECINUEVE", "VEINTE", _
                "VEINTIUN", "VEINTIDOS", "VEINTITRES", "VEINTICUATRO", "VEINTICINCO", "VEINTISEIS", "VEINTISIETE", "VEINTIOCHO", "VEINTINUEVE"}
            Dim d() As String = {"", "", "", "TREINTA", "CUARENTA", "CINCUENTA", "SESENTA", "SETENTA", "OCHENTA", "NOVENTA"}
            Dim c() As String = {"", "CIENTO", "DOSCIENTOS", "TRESCIENTOS", "CUATROCIENTOS", "QUINIENTOS", "SEISCIENTOS", "SETECIENTOS", "OCHOCIENTOS", "NOVECIENTOS"}
            ' The sign and fraction are dropped, so -1500.9 is read as 1500.
            Dim v As Long = CLng(Math.Floor(Math.Abs(n)))
            If v = 0 Then Return "CERO"
            Dim tres As Func(Of Long, String) = Function(x As Long)
                                                    ' Only exactly 100 is CIEN; 101 gives "CIENTO UN"
                                                    ' because c(1) is CIENTO.
                                                    If x = 100 Then Return "CIEN"
                                                    Dim r As Long = x Mod 100
                                                    ' Below 30, u gives a single word, which is why d
                                                    ' has no entries for 10 and 20. For 345: r = 45
                                                    ' gives "CUARENTA Y CINCO", and c(3) adds
                                                    ' TRESCIENTOS. Trim removes the leading space that
                                                    ' c(0) leaves under 100.
                                                    Dim t As String = If(r < 30, u(r), d(r \ 10) & If(r Mod 10 > 0, " Y " & u(r Mod 10), ""))
                                                    Return (c(x \ 100) & " " & t).Trim
                                                End Function
            Dim partes As New List(Of String)
            ' 2,345,678 splits into millones 2, miles 345 and resto 678.
            Dim millones As Long = v \ 1000000, miles As Long = (v \ 1000) Mod 1000, resto As Long = v Mod 1000
            ' Millions recurse into EnLetras, so large counts work too: 1,500,000,000 gives "MIL
            ' QUINIENTOS MILLONES".
            If millones > 0 Then partes.Add(If(millones = 1, "UN MILLON", EnLetras(millones) & " MILLONES"))
            ' One thousand is "MIL", never "UN MIL"; 21 thousand gives "VEINTIUN MIL".
            If miles > 0 Then partes.Add(If(miles = 1, "MIL", tres(miles) & " MIL"))
            If resto > 0 Then partes.Add(tres(resto))
            ' Groups that are zero are skipped, so 1,000,005 gives "UN MILLON CINCO".
            Return String.Join(" ", partes)
        End Function

        ''' <summary>A ticket of a sale as lines of text (table Ticket, column LINEA), with extra lines.</summary>
        Friend Function Ticket(ByVal codventa As Object, ByVal decimales As Object, ByVal cajero As String, ByVal timbrado As String, ByVal desde As String, ByVal hasta As String, ByVal extras() As String) As DataSet
            ' Ticket reads only the Factura, Detalle and EMPRESA tables, so zeros for the series
            ' lines and an empty title are enough.
            Dim f As DataSet = Factura(codventa, CInt(Val(decimales)), "", 0, 0, 0)
            Dim t As New DataTable("Ticket")
            t.Columns.Add("LINEA", GetType(String))
            ' "N" plus the decimals is a standard .NET format with group separators. With 2
            ' decimals, 1234.5 prints as 1,234.50 in a culture that uses commas.
            Dim n As String = "N" & CInt(Val(decimales))
            For Each v As DataRow In f.Tables("Factura").Rows
                ' If the sale does not exist, Factura has no rows and the ticket holds only the
                ' extras and the cashier line.
                t.Rows.Add(f.Tables("EMPRESA").Rows(0)("DESEMPRESA")) : t.Rows.Add("SUCURSAL: " & v("SUCURSAL"))
                If Trim(timbrado) <> "" Then t.Rows.Add("TIMBRADO: " & timbrado & "  VIGENCIA: " & desde & " - " & hasta)
                t.Rows.Add(v("DESCOMPROBANTE") & " " & v("NUMVENTA") & "  " & CDate(v("FECHAVENTA")).ToString("dd/MM/yyyy HH:mm"))
                t.Rows.Add("CLIENTE: " & v("CLIENTE") & "  RUC: " & v("RUC")) : t.Rows.Add("CONDICION: " & v("CONDICION") & "  " & v("ANULADA"))
                For Each d As DataRow In f.Tables("Detalle").Rows
                    ' "0.##" prints 2 as "2" and 1.5 as "1.5". The line amount adds the three
                    ' already-rounded amounts; for example, EXENTA 0 plus GRAVADA10 22000 prints
                    ' as 22,000 with 0 decimals.
                    t.Rows.Add(CDec(d("CANTIDAD")).ToString("0.##") & " x " & d("DESPRODUCTO") & "  " & CDec(d("PRECIO")).ToString(n) & "  " & (CDec(d("EXENTA")) + CDec(d("GRAVADA5")) + CDec(d("GRAVADA10"))).ToString(n))
                Next
                t.Rows.Add("TOTAL: " & CDec(v("TOTAL")).ToString(n) & "  IVA: " & CDec(v("TOTALIVA")).ToString(n))
                t.Rows.Add(v("TOTALLETRAS"))
            Next
            ' Extras come after the total in words, in the order given, and blank ones are
            ' skipped.
            If extras IsNot Nothing Then
                For Each x As String In extras
                    If Trim(x) <> "" Then t.Rows.Add(x)
                Next
            End If
            ' The cashier line is always last, and only when a name is given.
            If Trim(cajero) <> "" Then t.Rows.Add("CAJERO: " & cajero)
            ' The ticket DataSet holds only the Ticket table; the invoice data used to build it is
            ' not returned.
            Dim ds As New DataSet
            ds.Tables.Add(t)
            Return ds
        End Function

        ''' <summary>Prints a report's data on a printer (the default one when no name is given).</summary>
        Friend Sub Imprimir(ByVal impresora As String, ByVal datos As DataSet)
            Dim r As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            r.SetDataSource(datos)
            ' Nothing becomes "", so the printer name is never null.
            r.PrintOptions.PrinterName = If(impresora, "")
            ' The document is kept in Stock.Principal.reporte before printing, so it stays
            ' reachable after this method returns.
            Global.Stock.Principal.reporte = r
            r.PrintToPrinter(1, False, 0, 0)
        End Sub

        ''' <summary>
        ''' Transfers to print: table nombre (header: number, date, branches from and to) and table
        ''' Detalle (their products and quantities). donde is a transfer's number or a condition
        ''' " AND ..." on T.
        ''' </summary>
        Friend Function Remision(ByVal donde As String, ByVal nombre As String) As DataSet
            ' Text not starting with AND (ignoring leading spaces and case) is taken as a transfer
            ' number and quoted, with quotes doubled. For example, "00015" becomes " AND
            ' T.NUMTRANSFERENCIA = '00015'".
            If Not donde.TrimStart.StartsWith("AND", StringComparison.OrdinalIgnoreCase) Then donde = " AND T.NUMTRANSFERENCIA = '" & donde.Replace("'", "''") & "'"
            ' The same donde filters both queries, so the header and the lines cover the same
            ' transfers of the current company. The header table takes the name the caller passes.
            Dim ds As DataSet = Datos(nombre, "SELECT T.CODTRANSFERENCIA, T.NUMTRANSFERENCIA, T.FECHATRANSFERENCIA, SO.DESSUCURSAL AS ORIGEN, SD.DESSUCURSAL AS DESTINO, ISNULL(SD.DIRECCION, '') AS DIRECCIONDESTINO" & _
                " FROM TRANFERENCIA T LEFT JOIN SUCURSAL SO ON SO.CODSUCURSAL = T.CODSUCURSAL LEFT JOIN SUCURSAL SD ON SD.CODSUCURSAL = T.SUCURSALDESTINO WHERE T.CODEMPRESA = " & empCodigo & " " & donde & " ORDER BY T.NUMTRANSFERENCIA")
            ' The INNER JOIN leaves transfers without lines out of Detalle, and Copy lets the
            ' table join ds. Lines are ordered by transfer number, matching the header's order.
            Dim d As DataTable = BD.ABD.Consulta("SELECT T.NUMTRANSFERENCIA, P.CODIGOBARRA, P.DESPRODUCTO, TD.CANTIDADTRANFERENCIA AS CANTIDAD FROM TRANFERENCIA T INNER JOIN TRANSFERENCIASDETALLE TD ON T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA" & _
                " LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = TD.CODPRODUCTO WHERE T.CODEMPRESA = " & empCodigo & " " & donde & " ORDER BY T.NUMTRANSFERENCIA, P.CODIGOBARRA").Tables(0).Copy
            d.TableName = "Detalle"
            ds.Tables.Add(d)
            Return ds
        End Function
    End Class
End Namespace
