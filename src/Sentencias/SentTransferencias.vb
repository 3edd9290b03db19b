Namespace Global.SentTransferencias
    Public Class Transferencias
        ''' <summary>
        ''' condicion is pasted into the subquery as raw SQL, so it must begin with AND and may use
        ''' only the alias V; it should be the same text given to ObtenerGiros. Each call links one
        ''' sale, and that sale then no longer has a null CODTRANSFERENCIA, so n calls link the
        ''' first n sales in turn.
        ''' </summary>
        Public Sub ActualizarCodigo(ByVal p1 As Object, ByVal condicion As String, ByVal CodTransferencia As Long, ByVal CodSucVenta As Long, ByVal EmpCodigo As Long)
            ' Links the first sale of the branch p1 still without a transfer (ObtenerGiros reads them in that order) to CodTransferencia.
            BD.ABD.Ejecutar("UPDATE VENTAS SET CODTRANSFERENCIA = " & CodTransferencia & " WHERE CODVENTA = (SELECT MIN(V.CODVENTA) FROM VENTAS V WHERE V.CODTRANSFERENCIA IS NULL AND V.ESTADO = 0 AND V.CODSUCURSAL = " & Val(p1) & " AND V.CODEMPRESA = " & EmpCodigo & " " & condicion & ")")
        End Sub
        ''' <summary>
        ''' dtDetalle needs CODPRODUCTO and CANTIDAD columns, as dtDetalle(p1) returns them. Stock
        ''' is moved back by these rows, not by TRANSFERENCIASDETALLE, so they must be the lines the
        ''' transfer moved; codSucursal is the origin.
        ''' </summary>
        Public Function anular(ByVal p1 As Object, ByVal codSucursal As Long, ByVal dtDetalle As DataTable, ByVal p4 As Object, ByVal EmpCodigo As Long, ByVal p6 As String, ByVal p7 As Object, ByVal p8 As Object, ByVal p9 As Object, ByVal Fecha10 As Object, ByVal Importe11 As String, ByVal UsuCodigo As Long, ByVal p13 As Object) As Boolean
            ' Marks the transfer voided (ESTADO 1) and gives the units back: the origin regains them, the destination p13 loses them.
            Try
                ' The header update and every stock update are joined with line breaks into one
                ' text and sent in a single Ejecutar call.
                Dim sql As String = "UPDATE TRANSFERENCIAS SET ESTADO = 1, CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODTRANSFERENCIA = " & Val(p1) & " AND CODEMPRESA = " & EmpCodigo & vbCrLf
                For Each r As DataRow In dtDetalle.Rows
                    ' Str writes the quantity with a dot whatever the culture, so 2.5 units become
                    ' " 2.5". Example: a line of 3 units of product 7 from branch 1 to branch 4
                    ' adds 3 at (7, 1) and subtracts 3 at (7, 4).
                    sql &= "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & Str(r("CANTIDAD")) & " WHERE CODPRODUCTO = " & r("CODPRODUCTO") & " AND CODSUCURSAL = " & codSucursal & vbCrLf & _
                        "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & Str(r("CANTIDAD")) & " WHERE CODPRODUCTO = " & r("CODPRODUCTO") & " AND CODSUCURSAL = " & Val(p13) & vbCrLf
                Next
                BD.ABD.Ejecutar(sql)
                Return True
            Catch ex As Exception
                ' Any exception, while building the text or running it, becomes False instead of
                ' reaching the caller.
                Return False
            End Try
        End Function
        Public Function CargarDsn(ByVal CODTRANSFERENCIA As String) As DataTable
            ' Devices linked to the transfer with their product, ESN renamed Esn; Val turns a
            ' non-numeric code into 0, which matches no transfer.
            Return BD.ABD.Consulta("SELECT CODPRODUCTO, ESN AS Esn FROM EQUIPOSSTOCK WHERE CODTRANSFERENCIA = " & Val(CODTRANSFERENCIA)).Tables(0)
        End Function
        Public Function CargarRangos(ByVal CODTRANSFERENCIA As Double, ByVal CodigProducto As Long, ByVal Rango1 As String, ByVal Rango2 As String) As DataTable
            ' The TPYs of transfer CODTRANSFERENCIA and product CodigProducto between Rango1 and Rango2 (all when none is given).
            Dim w As String = ""
            ' Concatenating with "" turns Nothing into an empty string, so a missing Rango1 means
            ' no number filter, and Rango2 is only read when Rango1 is given. Numbers are compared
            ' as text: Rango1 '5' and Rango2 '10' match nothing, since '5' sorts after '10'.
            If (Rango1 & "").Trim <> "" Then w = " AND NUMPTY BETWEEN '" & Rango1.Trim.Replace("'", "''") & "' AND '" & (Rango2 & "").Trim.Replace("'", "''") & "'"
            Dim dt As DataTable = BD.ABD.Consulta("SELECT NUMPTY AS NumTpy FROM TPYSTOCK WHERE CODTRANSFERENCIA = " & CODTRANSFERENCIA & " AND CODPRODUCTO = " & CodigProducto & w & " ORDER BY NUMPTY").Tables(0)
            ' The returned table carries the name RangosTpy, whatever name the query gave it.
            dt.TableName = "RangosTpy"
            Return dt
        End Function
        Public Function CargarRangosGenerados(ByVal CODTRANSFERENCIA As Double, ByVal p2 As Integer) As DataTable
            ' Every TPY linked to the transfer, whatever its ESTADO, with its product and NUMPTY
            ' renamed Numero.
            Return BD.ABD.Consulta("SELECT CODPRODUCTO, NUMPTY AS Numero FROM TPYSTOCK WHERE CODTRANSFERENCIA = " & CODTRANSFERENCIA).Tables(0)
        End Function
        Public Function CargarSimCard(ByVal CODTRANSFERENCIA As String) As DataTable
            ' Rows of SIMCCARDSTOCK linked to the transfer, NUMSINCARD renamed Numero, in the same
            ' two-column shape as CargarRangosGenerados.
            Return BD.ABD.Consulta("SELECT CODPRODUCTO, NUMSINCARD AS Numero FROM SIMCCARDSTOCK WHERE CODTRANSFERENCIA = " & Val(CODTRANSFERENCIA)).Tables(0)
        End Function
        Public Function CargarSubdetalle(ByVal CODTRANSFERENCIA As String) As DataTable
            ' Each TPY is one unit, so CANTIDAD is the constant 1 and CODTPY serves as CODIGO;
            ' these are the same columns as the row form of CargarTarjetas.
            Return BD.ABD.Consulta("SELECT CODTPY AS CODIGO, CODPRODUCTO, 1 AS CANTIDAD, NUMPTY AS NUMTPY FROM TPYSTOCK WHERE CODTRANSFERENCIA = " & Val(CODTRANSFERENCIA) & " ORDER BY NUMPTY").Tables(0)
        End Function
        ''' <summary>
        ''' Any p2 other than 0 counts EQUIPOSSTOCK. COUNT(*) always yields one row, so Rows(0)(0)
        ''' exists and an unknown transfer gives 0.
        ''' </summary>
        Public Function CargarSubdetalleOtro(ByVal CODTRANSFERENCIA As Double, ByVal p2 As Integer) As Decimal
            ' How many TPYs (p2 0) or devices (p2 1) of the transfer are still in stock (not sold).
            Return CDec(BD.ABD.Consulta("SELECT COUNT(*) FROM " & IIf(p2 = 0, "TPYSTOCK", "EQUIPOSSTOCK") & " WHERE ESTADO = 0 AND CODTRANSFERENCIA = " & CODTRANSFERENCIA).Tables(0).Rows(0)(0))
        End Function
        ''' <summary>
        ''' LEN(NUMPTY) = Len(p2) keeps the text comparison of BETWEEN to numbers as wide as p2.
        ''' With p2 '0100' and p3 '0200', '0150' matches but '150' and '01500' do not. Both ends are
        ''' inclusive, and only the count form (p5 1) adds the CODTRANSFERENCIA IS NULL test.
        ''' </summary>
        Public Function CargarTarjetas(ByVal codigo As Long, ByVal p2 As String, ByVal p3 As String, ByVal sucursal As Long, ByVal p5 As Integer) As SqlClient.SqlDataReader
            ' The TPYs of product codigo numbered p2..p3 in stock at the branch: one row per TPY, or (p5 1, not yet in any transfer) one row, their count.
            Return BD.ABD.Lector(IIf(p5 = 1, "SELECT COUNT(*) AS CANTIDAD", "SELECT CODTPY AS CODIGO, CODPRODUCTO, 1 AS CANTIDAD, NUMPTY AS NUMTPY") & " FROM TPYSTOCK WHERE ESTADO = 0 AND CODPRODUCTO = " & codigo & " AND CODSUCURSAL = " & sucursal & _
                " AND LEN(NUMPTY) = " & Len(p2) & " AND NUMPTY BETWEEN '" & p2.Replace("'", "''") & "' AND '" & p3.Replace("'", "''") & "'" & IIf(p5 = 1, " AND CODTRANSFERENCIA IS NULL", " ORDER BY NUMPTY"))
        End Function
        ''' <summary>
        ''' Unlike CargarTarjetas with p5 1, TPYs already linked to a transfer are counted too; the
        ''' same equal-width rule on NUMPTY applies.
        ''' </summary>
        Public Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal p2 As String, ByVal p3 As String, ByVal CODSUCURSAL As Double) As SqlClient.SqlDataReader
            ' One row: how many TPYs of product codigo numbered p2..p3 are in stock at the branch.
            Return BD.ABD.Lector("SELECT COUNT(*) AS CANTIDAD FROM TPYSTOCK WHERE ESTADO = 0 AND CODPRODUCTO = " & codigo & " AND CODSUCURSAL = " & CODSUCURSAL & _
                " AND LEN(NUMPTY) = " & Len(p2) & " AND NUMPTY BETWEEN '" & p2.Replace("'", "''") & "' AND '" & p3.Replace("'", "''") & "'")
        End Function
        Public Function ContarRemisiones(ByVal p1 As Long) As DataTable
            ' The same table as GenerarRemisiones(p1), one row per product of the batch order.
            Return GenerarRemisiones(p1)
        End Function
        Public Function drDetalle(ByVal CODTRANSFERENCIA As Double) As SqlClient.SqlDataReader
            ' Lines in stored LINEA order, with barcode and name trimmed and the header's currency
            ' (0 when unset); expiry and lot read as empty text when null. The INNER JOIN on
            ' PRODUCTOS drops a line whose product has no row there.
            Return BD.ABD.Lector("SELECT RTRIM(P.CODIGOBARRA) AS CODIGO, D.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, ISNULL(P.CODLINEA, 0) AS CODLINEA, ISNULL(D.VENCIMIENTO, '') AS VENCIMIENTO, ISNULL(D.LOTE, '') AS LOTE, D.CANTIDADTRANFERENCIA AS CANTIDAD, D.COSTOULTIMO, D.COSTOPROMEDIO, ISNULL(T.CODMONEDA, 0) AS CODMONEDA FROM TRANSFERENCIASDETALLE D INNER JOIN TRANSFERENCIAS T ON T.CODTRANSFERENCIA = D.CODTRANSFERENCIA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODTRANSFERENCIA = " & CODTRANSFERENCIA & " ORDER BY D.LINEA")
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Every transfer code of the company, ascending; Insertar_NUEVOCOPIA gives each new
            ' transfer the highest code plus one.
            Return BD.ABD.Consulta("SELECT CODTRANSFERENCIA FROM TRANSFERENCIAS WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODTRANSFERENCIA").Tables(0)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODTRANSFERENCIA As Double, ByVal EmpCodigo As Long) As DataTable
            ' One row for the transfer. Origin S and destination D are INNER JOINs, so a missing
            ' branch gives no row; voucher type, currency, user, customer and driver are LEFT
            ' JOINs that read empty or 0 when absent. The date is dd/mm/yyyy text, ASR a BIT with
            ' null as 0, and CODACOPIO 0 when no batch order is linked.
            Return BD.ABD.Consulta("SELECT S.NUMSUCURSAL, T.CODSUCURSAL, S.DESSUCURSAL, D.NUMSUCURSAL AS NUMSUCURSALDES, T.SUCURSALDESTINO, D.DESSUCURSAL AS DESSUCURSALDES, C.NUMTIPOCOMPRO, T.CODCOMPROBANTE, T.NUMTRANSFERENCIA, CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103) AS FECHATRANSFERENCIA, M.NUMMONEDA, T.CODMONEDA, M.DESMONEDA, U.DESUSUARIO, ISNULL(T.REFERENCIA, '') AS REFERENCIA, ISNULL(T.CODACOPIO, 0) AS CODACOPIO, ISNULL(CL.NUMCLIENTE, '') AS NUMCLIENTE, ISNULL(T.CODCLIENTE, 0) AS CODCLIENTE, ISNULL(CL.NOMBRE, '') AS NOMBRE, ISNULL(T.TIMBRADO, '') AS TIMBRADO, CONVERT(BIT, ISNULL(T.ASR, 0)) AS ASR, T.ESTADO, T.COTIZACION1, T.COTIZACION2, ISNULL(CH.NUMCHOFER, '') AS NUMCHOFER, ISNULL(T.CODCHOFER, 0) AS CODCHOFER, ISNULL(CH.DESCHOFER, '') AS DESCHOFER" & _
                " FROM TRANSFERENCIAS T INNER JOIN SUCURSAL S ON S.CODSUCURSAL = T.CODSUCURSAL INNER JOIN SUCURSAL D ON D.CODSUCURSAL = T.SUCURSALDESTINO LEFT JOIN TIPOCOMPROBANTE C ON C.CODCOMPROBANTE = T.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = T.CODMONEDA LEFT JOIN USUARIO U ON U.CODUSUARIO = T.CODUSUARIO LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = T.CODCLIENTE LEFT JOIN CHOFERES CH ON CH.CODCHOFER = T.CODCHOFER" & _
                " WHERE T.CODTRANSFERENCIA = " & CODTRANSFERENCIA & " AND T.CODEMPRESA = " & EmpCodigo).Tables(0)
        End Function
        Public Function dtDetalle(ByVal p1 As Long) As DataTable
            ' Lines in LINEA order with product, quantity and last cost; its CODPRODUCTO and
            ' CANTIDAD columns are the ones anular reads from its dtDetalle.
            Return BD.ABD.Consulta("SELECT CODPRODUCTO, CANTIDADTRANFERENCIA AS CANTIDAD, COSTOULTIMO FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & p1 & " ORDER BY LINEA").Tables(0)
        End Function
        ''' <summary>
        ''' Stock and lines are taken from the database through Revertir, not from
        ''' detTransferencias.
        ''' </summary>
        Public Function Eliminar(ByVal CODTRANSFERENCIA As Object, ByVal detTransferencias As DataTable, ByVal CODSUCURSAL As Long, ByVal SUCURSALDESTINO As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal Importe7 As String, ByVal Importe8 As String, ByVal CODCOMPROBANTE As Object, ByVal p10 As Integer, ByVal Fecha11 As String, ByVal NUMTRANSFERENCIA As String, ByVal Total As String) As Boolean
            ' Deletes the transfer and gives back the stock its stored lines moved; sales generated into it are freed.
            Try
                ' Val turns a non-numeric code into 0, which matches no transfer.
                Dim cod As Long = Val(CODTRANSFERENCIA)
                ' Revertir reads the header's branches and the stored lines, so it must run before
                ' the header DELETE in the same batch. Freeing the sales (CODTRANSFERENCIA NULL)
                ' lets ObtenerGiros and ActualizarCodigo pick them up again. The header delete
                ' also needs the company; the stock, line and sale statements match on the code
                ' alone.
                BD.ABD.Ejecutar(Revertir(cod) & _
                    "UPDATE VENTAS SET CODTRANSFERENCIA = NULL WHERE CODTRANSFERENCIA = " & cod & vbCrLf & _
                    "DELETE FROM TRANSFERENCIAS WHERE CODTRANSFERENCIA = " & cod & " AND CODEMPRESA = " & EmpCodigo)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' A seller without a product branch loses every row through the INNER JOIN on SP. When the
        ''' order lists one product on several lines, SUM adds them into one row. Costs come from
        ''' PRODUCTOS, 0 when unset; currency defaults to 1 and ESTADO to 0.
        ''' </summary>
        Public Function GenerarRemisiones(ByVal p1 As Long) As DataTable
            ' The products of batch order p1, one row each: the units to send from the delivery man's branch (else the order's) to his product branch, with driver and user.
            Return BD.ABD.Consulta("SELECT D.CODPRODUCTO, S.CODSUCURSAL, S.NUMSUCURSAL, S.DESSUCURSAL, SP.CODSUCURSAL AS CODSUCURSALPRODUCTO, SP.NUMSUCURSAL AS NUMSUCURSALPRODUCTO, SP.DESSUCURSAL AS DESSUCURSALPRODUCTO, ISNULL(CH.CODCHOFER, 0) AS CODCHOFER, ISNULL(CH.NUMCHOFER, '') AS NUMCHOFER, ISNULL(CH.DESCHOFER, '') AS DESCHOFER, ISNULL(U.DESUSUARIO, '') AS DESUSUARIO, ISNULL(A.ESTADO, 0) AS ESTADO," & _
                " SUM(D.CANTIDAD) AS CANTIDAD, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, ISNULL(P.CODLINEA, 0) AS CODLINEA, ISNULL(P.CODMONEDA, 1) AS CODMONEDA, ISNULL(P.COSTOPROMEDIO, 0) AS COSTOPROMEDIO, ISNULL(P.ULTIMOCOSTO, 0) AS COSTOULTIMO" & _
                " FROM ACOPIODETALLE D INNER JOIN ACOPIO A ON A.CODACOPIO = D.CODACOPIO INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO INNER JOIN VENDEDOR V ON V.CODVENDEDOR = A.CODVENDEDOR" & _
                " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = ISNULL(V.CODSUCURSALPERTENECE, A.CODSUCURSAL) INNER JOIN SUCURSAL SP ON SP.CODSUCURSAL = V.CODSUCURSALPRODUCTO LEFT JOIN CHOFERES CH ON CH.CODCHOFER = A.CODCHOFER LEFT JOIN USUARIO U ON U.CODUSUARIO = A.CODUSUARIO WHERE D.CODACOPIO = " & p1 & _
                " GROUP BY D.CODPRODUCTO, S.CODSUCURSAL, S.NUMSUCURSAL, S.DESSUCURSAL, SP.CODSUCURSAL, SP.NUMSUCURSAL, SP.DESSUCURSAL, CH.CODCHOFER, CH.NUMCHOFER, CH.DESCHOFER, U.DESUSUARIO, A.ESTADO, P.CODIGOBARRA, P.DESPRODUCTO, P.CODLINEA, P.CODMONEDA, P.COSTOPROMEDIO, P.ULTIMOCOSTO ORDER BY P.DESPRODUCTO").Tables(0)
        End Function
        ''' <summary>
        ''' CodDepDestino becomes the origin branch, Cantidad goes into Importe17 and Observacion
        ''' into REFERENCIA. Stamp is empty, and driver, customer and batch order are 0, so they are
        ''' stored as NULL; detNoCubierto is Nothing.
        ''' </summary>
        Public Function Insertar(ByVal CodDepDestino As Long, ByVal SUCURSALDESTINO As Long, ByVal CodComprobante As Object, ByVal NumeroFactura As String, ByVal Fecha5 As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal detTransferencias As DataTable, ByVal IpMaquina As String, ByVal dtTarjeta As DataTable, ByVal DtDsn As DataTable, ByVal DtSimcard As DataTable, ByVal NumeroSugerido As String, ByVal Cantidad As String, ByVal ASR As Boolean, ByVal Observacion As String, Optional ByVal SucursalRango As Object = Nothing) As Long
            Return Insertar_NUEVOCOPIA(CodDepDestino, SUCURSALDESTINO, CodComprobante, NumeroFactura, Fecha5, codMoneda, cotizacion1, cotizacion2, EmpCodigo, UsuCodigo, detTransferencias, IpMaquina, dtTarjeta, DtDsn, DtSimcard, NumeroSugerido, Cantidad, ASR, Observacion, "", 0, Nothing, 0, 0, SucursalRango)
        End Function
        ''' <summary>
        ''' Rows need the columns CodAcopio, CodPedido, CodProducto, CantidadSolicitada,
        ''' CantidadSistema, CantidadAtendida, CantidadPendiente, Fecha, Estado and Observacion.
        ''' DBNull &amp; "" gives "", so Val turns a missing code into 0.
        ''' </summary>
        Public Sub Insertar_No_Cubiertos(ByVal detNoCubierto As DataTable)
            Dim sql As String = ""
            For Each r As DataRow In detNoCubierto.Rows
                ' Quantities go through Num (non-numeric as 0) and Str, so 12.5 is written "
                ' 12.5". A Fecha that IsDate accepts is sent as text through CONVERT style 103,
                ' anything else becomes GETDATE(); Estado is stored as quoted text.
                sql &= "INSERT INTO PEDIDONOCUBIERTO (CODACOPIO, CODPEDIDO, CODPRODUCTO, CANTIDADSOLICITADA, CANTIDADSISTEMA, CANTIDADATENDIDA, CANTIDADPENDIENTE, FECHA, ESTADO, OBSERVACION) VALUES (" & Val(r("CodAcopio") & "") & ", " & Val(r("CodPedido") & "") & ", " & Val(r("CodProducto") & "") & ", " & _
                    Str(Num(r("CantidadSolicitada"))) & ", " & Str(Num(r("CantidadSistema"))) & ", " & Str(Num(r("CantidadAtendida"))) & ", " & Str(Num(r("CantidadPendiente"))) & ", " & IIf(IsDate(r("Fecha")), "CONVERT(DATETIME, '" & r("Fecha") & "', 103)", "GETDATE()") & ", '" & (r("Estado") & "").Replace("'", "''") & "', '" & (r("Observacion") & "").Replace("'", "''") & "')" & vbCrLf
            Next
            ' An empty table builds no statement, so nothing is sent to the database.
            If sql <> "" Then BD.ABD.Ejecutar(sql)
        End Sub
        Public Function Insertar_NUEVOCOPIA(ByVal CODSUCURSAL As Object, ByVal SUCURSALDESTINO As Object, ByVal CODCOMPROBANTE As Object, ByVal NUMTRANSFERENCIA As String, ByVal Fecha5 As String, ByVal CODMONEDA As Object, ByVal Importe7 As String, ByVal Importe8 As String, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal detTransferencias As DataTable, ByVal IpMaquina As String, ByVal detTarjeta As DataTable, ByVal detDsn As DataTable, ByVal detSimcard As DataTable, ByVal NumeroSugerido As String, ByVal Importe17 As String, ByVal ASR As Boolean, ByVal REFERENCIA As String, ByVal tim As String, ByVal CODCHOFER As Object, ByVal detNoCubierto As DataTable, ByVal CODCLIENTE As Object, ByVal conAcopio As Long, Optional ByVal SucursalRango As Object = Nothing) As Long
            ' Header, lines and the stock move (origin less, destination more) in one batch; returns the new code, 0 on failure.
            ' The suggested number (the range's next) gives way to the next free one when taken; a numeric
            ' number moves the machine's range (DETPC.ULTIMO) of the origin branch (or of SucursalRango when given) on.
            Try
                ' Maximo gets only the column and table names, with no company, and the code is
                ' read before the insert.
                Dim cod As Long = Global.Funcion.Funcion.Maximo("CODTRANSFERENCIA", "TRANSFERENCIAS") + 1
                ' Nothing becomes an empty string, and spaces are trimmed, before the comparison
                ' with the suggested number.
                Dim num As String = (NUMTRANSFERENCIA & "").Trim
                ' The search for a free number runs only when the suggestion was kept and is
                ' numeric; a number typed over it is stored as given.
                If num = (NumeroSugerido & "").Trim AndAlso IsNumeric(num) Then
                    ' Taken means used by a transfer of the same voucher type and company.
                    ' Example: suggestion 120 kept, with 120 and 121 taken, ends on 122.
                    Do While CLng(BD.ABD.Consulta("SELECT COUNT(*) FROM TRANSFERENCIAS WHERE NUMTRANSFERENCIA = '" & num & "' AND CODCOMPROBANTE = " & Val(CODCOMPROBANTE) & " AND CODEMPRESA = " & EmpCodigo).Tables(0).Rows(0)(0)) > 0
                        ' CStr(CLng(num) + 1) drops leading zeros, so a taken "0045" is followed
                        ' by "46".
                        num = CStr(CLng(num) + 1)
                    Loop
                End If
                ' The whole save is one text: header, then lines with their stock moves, then the
                ' range update, all sent in one Ejecutar call.
                Dim sql As New System.Text.StringBuilder()
                ' ESTADO starts at 0 (anular sets 1). A zero driver, customer or batch order is
                ' stored as NULL, and Fecha5 must be dd/mm/yyyy for CONVERT style 103.
                sql.Append("INSERT INTO TRANSFERENCIAS (CODTRANSFERENCIA, NUMTRANSFERENCIA, CODSUCURSAL, SUCURSALDESTINO, CODCOMPROBANTE, CODMONEDA, COTIZACION1, COTIZACION2, FECHATRANSFERENCIA, ESTADO, REFERENCIA, TIMBRADO, CODCHOFER, CODCLIENTE, CODACOPIO, ASR, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & _
                    cod & ", '" & num.Replace("'", "''") & "', " & Val(CODSUCURSAL) & ", " & Val(SUCURSALDESTINO) & ", " & Val(CODCOMPROBANTE) & ", " & Val(CODMONEDA) & ", " & Val(Importe7) & ", " & Val(Importe8) & ", CONVERT(DATETIME, '" & Fecha5 & "', 103), 0, '" & (REFERENCIA & "").Replace("'", "''") & "', '" & (tim & "").Replace("'", "''") & "', " & _
                    IIf(Val(CODCHOFER) = 0, "NULL", Val(CODCHOFER)) & ", " & IIf(Val(CODCLIENTE) = 0, "NULL", Val(CODCLIENTE)) & ", " & IIf(conAcopio = 0, "NULL", conAcopio) & ", " & IIf(ASR, 1, 0) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")" & vbCrLf)
                ' The header insert must come before the lines, since Lineas reads CODEMPRESA from
                ' this transfer's header when it creates a destination stock row.
                sql.Append(Lineas(cod, detTransferencias, Val(CODSUCURSAL), Val(SUCURSALDESTINO)))
                ' The ULTIMO < num test moves the range only forward. Example: ULTIMO 130 with
                ' number 122 stays 130; number 135 makes it 135. A non-numeric number leaves DETPC
                ' untouched.
                If IsNumeric(num) Then sql.Append("UPDATE DETPC SET ULTIMO = " & CLng(num) & " WHERE IP = '" & (IpMaquina & "").Replace("'", "''") & "' AND CODSUCURSAL = " & Val(IIf(SucursalRango Is Nothing, CODSUCURSAL, SucursalRango)) & " AND CODCOMPROBANTE = " & Val(CODCOMPROBANTE) & " AND CODEMPRESA = " & EmpCodigo & " AND ULTIMO < " & CLng(num) & vbCrLf)
                BD.ABD.Ejecutar(sql.ToString)
                ' The code computed before the insert is returned; it is not read back from the
                ' table.
                Return cod
            Catch ex As Exception
                ' Any exception, during the number search or the batch, gives 0.
                Return 0
            End Try
        End Function
        Public Function Modificar_NUEVO(ByVal CODTRANSFERENCIA As String, ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal SUCURSALDESTINO As Object, ByVal CODCOMPROBANTE As Object, ByVal NUMTRANSFERENCIA As String, ByVal Fecha9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal detTransferencias As DataTable, ByVal CODCHOFER As Object, ByVal CODCLIENTE As Object, ByVal conAcopio As Long) As Boolean
            ' Text and object arguments go through Val, so non-numeric ones become 0. No card,
            ' device or SIM tables and zero line codes are passed, and REFERENCIA Nothing leaves
            ' the stored reference as it was.
            Return ModificarOtro(Val(CODTRANSFERENCIA), Val(CODMONEDA), UsuCodigo, EmpCodigo, Val(CODSUCURSAL), Val(SUCURSALDESTINO), Val(CODCOMPROBANTE), NUMTRANSFERENCIA, Fecha9, Importe10, Importe11, Importe12, detTransferencias, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 0, 0, 0, 0, Nothing)
        End Function
        Public Function ModificarOtro(ByVal CODTRANSFERENCIA As Long, ByVal CODMONEDA As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Long, ByVal SUCURSALDESTINO As Long, ByVal CODCOMPROBANTE As Long, ByVal NUMTRANSFERENCIA As String, ByVal Fecha9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal detTransferencias As DataTable, ByVal detTarjeta As DataTable, ByVal detDsn As DataTable, ByVal detSimcard As DataTable, ByVal detTarjetaModificacion As DataTable, ByVal detEquipoModificacion As DataTable, ByVal detTpy As DataTable, ByVal CARGAEXPRES As Long, ByVal CodLineaTarjeta As Long, ByVal CodLineaSimCard As Long, ByVal CodLineaDsn As Long, ByVal REFERENCIA As String) As Boolean
            ' Rewrites the header and lines of the transfer: the old lines' stock is given back before the new lines move theirs.
            Try
                ' Revertir goes first so it reads the old branches and lines before the header
                ' update changes the branches and Lineas writes the new lines, numbered again from
                ' 1. REFERENCIA Nothing leaves the column out of SET, while an empty string clears
                ' it.
                BD.ABD.Ejecutar(Revertir(CODTRANSFERENCIA) & "UPDATE TRANSFERENCIAS SET CODMONEDA = " & CODMONEDA & ", CODSUCURSAL = " & CODSUCURSAL & ", SUCURSALDESTINO = " & SUCURSALDESTINO & ", CODCOMPROBANTE = " & CODCOMPROBANTE & ", NUMTRANSFERENCIA = '" & (NUMTRANSFERENCIA & "").Replace("'", "''") & "', FECHATRANSFERENCIA = CONVERT(DATETIME, '" & Fecha9 & "', 103), COTIZACION1 = " & Val(Importe10) & ", COTIZACION2 = " & Val(Importe11) & _
                    IIf(REFERENCIA Is Nothing, "", ", REFERENCIA = '" & (REFERENCIA & "").Replace("'", "''") & "'") & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODTRANSFERENCIA = " & CODTRANSFERENCIA & " AND CODEMPRESA = " & EmpCodigo & vbCrLf & _
                    Lineas(CODTRANSFERENCIA, detTransferencias, CODSUCURSAL, SUCURSALDESTINO))
                ' True means the batch ran without an exception; it does not say that a header row
                ' matched.
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' condicion must begin with AND, use alias V and match the text given to ActualizarCodigo.
        ''' A sale with several products reports the lowest product code, the units of all its lines
        ''' summed and the highest costs.
        ''' </summary>
        Public Function ObtenerGiros(ByVal p1 As Object, ByVal condicion As String, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            ' One row per valid sale of the branch p1 not yet transferred: its first product, units and costs.
            Return BD.ABD.Lector("SELECT V.CODVENTA, V.CODSUCURSAL, V.CODMONEDA, V.COTIZACION1, V.COTIZACION2, MIN(D.CODPRODUCTO) AS CODPRODUCTO, SUM(D.CANTIDADVENTA) AS CANTIDAD, MAX(D.COSTOPROMEDIO) AS COSTOPROMEDIO, MAX(D.COSTOULTIMO) AS COSTOULTIMO FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA" & _
                " WHERE V.CODTRANSFERENCIA IS NULL AND V.ESTADO = 0 AND V.CODSUCURSAL = " & Val(p1) & " AND V.CODEMPRESA = " & EmpCodigo & " " & condicion & " GROUP BY V.CODVENTA, V.CODSUCURSAL, V.CODMONEDA, V.COTIZACION1, V.COTIZACION2 ORDER BY V.CODVENTA")
        End Function
        ''' <summary>
        ''' condicion follows the company test, so it must begin with AND and refer to alias T;
        ''' ordering is by NUMTRANSFERENCIA as stored.
        ''' </summary>
        Public Function ObtenerTransferencias(ByVal condicion As String, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            ' The transfers of the company that condicion (" AND ..." on T) picks, by number.
            Return BD.ABD.Lector("SELECT T.CODTRANSFERENCIA, T.NUMTRANSFERENCIA, T.FECHATRANSFERENCIA, T.CODSUCURSAL, T.SUCURSALDESTINO, T.ESTADO FROM TRANFERENCIA T WHERE T.CODEMPRESA = " & EmpCodigo & " " & condicion & " ORDER BY T.NUMTRANSFERENCIA")
        End Function
        Public Function Producto_Sucursal(ByVal CODPRODUCTO As Long, ByVal CODSUCURSAL As Integer) As SqlClient.SqlDataReader
            ' One row with the stock of the product at the branch, or none when PRODUCTOSUCURSAL
            ' has no such pair; Lineas creates the destination's pair when needed.
            Return BD.ABD.Lector("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & CODPRODUCTO & " AND CODSUCURSAL = " & CODSUCURSAL)
        End Function
        Public Function Producto_Sucursal_Vencimientos(ByVal codProducto As Double, ByVal CODSUCURSAL As Object) As SqlClient.SqlDataReader
            ' Only lots with stock left at the branch, with the expiry date as dd/mm/yyyy text.
            Return BD.ABD.Lector("SELECT CANTIDAD, CONVERT(VARCHAR(10), FECHAVCTO, 103) AS FECHAVCTO, LOTE FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & codProducto & " AND CODSUCURSAL = " & Val(CODSUCURSAL) & " AND CANTIDAD > 0 ORDER BY FECHAVCTO")
        End Function
        Public Function Productos_Datos(ByVal Codigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As String) As DataTable
            ' Costs come from the branch's PRODUCTOSUCURSAL row when it has a value, else from
            ' PRODUCTOS; COSTOPROMEDIO comes out as COSTOPP. Currency defaults to 1 and line to 0,
            ' and a product of another company gives no row.
            Return BD.ABD.Consulta("SELECT P.DESPRODUCTO, ISNULL(P.CODMONEDA, 1) AS CODMONEDA, ISNULL(S.ULTIMOCOSTO, P.ULTIMOCOSTO) AS ULTIMOCOSTO, ISNULL(S.COSTOPROMEDIO, P.COSTOPROMEDIO) AS COSTOPP, ISNULL(P.CODLINEA, 0) AS CODLINEA FROM PRODUCTOS P LEFT JOIN PRODUCTOSUCURSAL S ON S.CODPRODUCTO = P.CODPRODUCTO AND S.CODSUCURSAL = " & Val(CODSUCURSAL) & " WHERE P.CODPRODUCTO = " & Codigo & " AND P.CODEMPRESA = " & EmpCodigo).Tables(0)
        End Function
        Public Function RecuperarGiros(ByVal p1 As Object, ByVal p2 As Object, ByVal Fecha3 As String, ByVal Fecha4 As String, ByVal p5 As Object) As SqlClient.SqlDataReader
            ' The transfers generated from the sales of branch p1 (to p2, of voucher type p5, sold between the dates given).
            Dim w As String = " WHERE V.CODSUCURSAL = " & Val(p1) & " AND V.CODCOMPROBANTE = " & Val(p5)
            ' A p2 of 0, or non-numeric, leaves out the destination test, so transfers to every
            ' branch come back.
            If Val(p2) <> 0 Then w &= " AND T.SUCURSALDESTINO = " & Val(p2)
            ' An empty Fecha3 or Fecha4 leaves that end of the period open; given ends are
            ' inclusive.
            If Fecha3 <> "" Then w &= " AND V.FECHAVENTA >= CAST('" & Fecha3 & "' AS DATETIME)"
            If Fecha4 <> "" Then w &= " AND V.FECHAVENTA <= CAST('" & Fecha4 & "' AS DATETIME)"
            ' Rows are sale times transfer line: a transfer linked to two matching sales with
            ' three lines gives six rows.
            Return BD.ABD.Lector("SELECT T.CODTRANSFERENCIA AS CODTRANSFERENCIAS, TD.COSTOPROMEDIO, TD.COSTOULTIMO, TD.CANTIDADTRANFERENCIA AS CANTIDAD, T.NUMTRANSFERENCIA, V.CODSUCURSAL FROM VENTAS V INNER JOIN TRANSFERENCIAS T ON T.CODTRANSFERENCIA = V.CODTRANSFERENCIA INNER JOIN TRANSFERENCIASDETALLE TD ON TD.CODTRANSFERENCIA = T.CODTRANSFERENCIA" & w & " ORDER BY T.CODTRANSFERENCIA")
        End Function
        Public Function VerificarDisponibilidadParaEliminar(ByVal p1 As Long, ByVal CODTRANSFERENCIA As Double, ByVal p3 As Integer) As DataTable
            ' Row 0: the transfer's items (p3 0 TPYs, 1 devices) of product p1 still in stock; row 1: all its items of that product.
            Dim t As String = IIf(p3 = 0, "TPYSTOCK", "EQUIPOSSTOCK") & " WHERE CODTRANSFERENCIA = " & CODTRANSFERENCIA & " AND CODPRODUCTO = " & p1
            ' t is the FROM text up to the product test and serves both halves. ORDER BY 1 sorts
            ' on ORDEN, so the in-stock count is row 0. Example: 10 TPYs of which 3 sold give 7
            ' and 10; an unknown transfer gives 0 and 0.
            Return BD.ABD.Consulta("SELECT 0 AS ORDEN, COUNT(*) AS CANTIDAD FROM " & t & " AND ESTADO = 0 UNION ALL SELECT 1, COUNT(*) FROM " & t & " ORDER BY 1").Tables(0)
        End Function
        ''' <summary>The lines of transfer cod and their stock move: origen loses, destino (given a row when it has none) gains.</summary>
        Private Shared Function Lineas(ByVal cod As Long, ByVal det As DataTable, ByVal origen As Long, ByVal destino As Long) As String
            Dim sql As New System.Text.StringBuilder()
            ' i + 1 numbers the lines from 1 in row order, the LINEA that drDetalle and dtDetalle
            ' sort by.
            For i As Integer = 0 To det.Rows.Count - 1
                Dim r As DataRow = det.Rows(i)
                ' Each row needs CodProducto and Cantidad. A non-numeric quantity becomes 0
                ' through Num, while a null CodProducto fails the Long conversion and the caller's
                ' Catch reports the failure.
                Dim prod As Long = r("CodProducto"), cant As Decimal = Num(r("Cantidad"))
                ' Campo gives '' for a column the table lacks or a null value, so tables without
                ' expiry or lot still build.
                sql.Append("INSERT INTO TRANSFERENCIASDETALLE (CODTRANSFERENCIA, LINEA, CODPRODUCTO, CANTIDADTRANFERENCIA, COSTOULTIMO, COSTOPROMEDIO, VENCIMIENTO, LOTE) VALUES (" & _
                    cod & ", " & i + 1 & ", " & prod & ", " & Str(cant) & ", " & Str(Num(r("CostoUltimo"))) & ", " & Str(Num(r("CostoPromedio"))) & ", '" & Campo(r, "vencimiento") & "', '" & Campo(r, "Lote").Replace("'", "''") & "')" & vbCrLf)
                ' When the origin has no row for the product, the UPDATE matches nothing and no
                ' stock is taken there.
                sql.Append("UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & Str(cant) & " WHERE CODPRODUCTO = " & prod & " AND CODSUCURSAL = " & origen & vbCrLf)
                ' INSERT ... SELECT ... WHERE NOT EXISTS adds a zero row for the destination only
                ' when none exists, taking the company from this transfer's header. The header
                ' must already be inserted earlier in the batch, and the next UPDATE then always
                ' finds a row to add to.
                sql.Append("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, CODEMPRESA) SELECT " & prod & ", " & destino & ", 0, " & "(SELECT CODEMPRESA FROM TRANSFERENCIAS WHERE CODTRANSFERENCIA = " & cod & ")" & " WHERE NOT EXISTS (SELECT 1 FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & prod & " AND CODSUCURSAL = " & destino & ")" & vbCrLf)
                sql.Append("UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & Str(cant) & " WHERE CODPRODUCTO = " & prod & " AND CODSUCURSAL = " & destino & vbCrLf)
            Next
            Return sql.ToString
        End Function
        ''' <summary>Gives back the stock that the stored lines of transfer cod moved, and deletes those lines.</summary>
        Private Shared Function Revertir(ByVal cod As Long) As String
            ' sub1 is correlated: for each PRODUCTOSUCURSAL row it sums that product's quantities
            ' over all lines of the transfer, so two lines of 2 and 3 units move 5 back.
            Dim sub1 As String = "(SELECT SUM(TD.CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE TD WHERE TD.CODTRANSFERENCIA = " & cod & " AND TD.CODPRODUCTO = PRODUCTOSUCURSAL.CODPRODUCTO)"
            ' prods limits both updates to products on the transfer's lines; for any other product
            ' sub1 is NULL, and CANTIDAD + NULL would blank its stock.
            Dim prods As String = " AND CODPRODUCTO IN (SELECT CODPRODUCTO FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & cod & ")" & vbCrLf
            ' Origin and destination are read from the stored header, so this text must run before
            ' anything that changes or deletes the header. The line DELETE comes last because both
            ' updates read those lines.
            Return "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & sub1 & " WHERE CODSUCURSAL = (SELECT CODSUCURSAL FROM TRANSFERENCIAS WHERE CODTRANSFERENCIA = " & cod & ")" & prods & _
                "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & sub1 & " WHERE CODSUCURSAL = (SELECT SUCURSALDESTINO FROM TRANSFERENCIAS WHERE CODTRANSFERENCIA = " & cod & ")" & prods & _
                "DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & cod & vbCrLf
        End Function
        ''' <summary>
        ''' Used for quantities and costs: anything IsNumeric rejects, DBNull and empty text
        ''' included, counts as 0.
        ''' </summary>
        Private Shared Function Num(ByVal v As Object) As Decimal
            If IsNumeric(v) Then Return CDec(v)
            Return 0
        End Function
        ''' <summary>
        ''' DBNull &amp; "" gives an empty string, so a null value and a missing column both come
        ''' out as ''.
        ''' </summary>
        Private Shared Function Campo(ByVal r As DataRow, ByVal columna As String) As String
            If r.Table.Columns.Contains(columna) Then Return r(columna) & ""
            Return ""
        End Function
    End Class
End Namespace
