Namespace Global.SentOTTelecel
    ''' <summary>
    ''' Reads a sheet through Excel (CreateObject, as the screens list the sheets) into a table, as a
    ''' spreadsheet driver does: columns F1, F2, ... or named by the first row (titulos); an empty
    ''' cell is DBNull; a column whose values are all numbers, all dates or all booleans gets that
    ''' type, any other is text (numbers in the current culture, dates dd/MM/yyyy). Trailing empty
    ''' rows are left out. An unreadable file or a missing sheet is reported and gives no rows.
    ''' </summary>
    Friend Module Planilla
        ''' <summary>
        ''' Excel is driven through late binding. The range's Value comes back as a two-dimensional
        ''' array, trailing blank rows are cut, each column gets a name and a type from its cells,
        ''' and the rows are then copied into the table.
        ''' </summary>
        Function Leer(ByVal libro As String, ByVal hoja As String, ByVal rango As String, ByVal titulos As Boolean) As DataTable
            ' v and xl are declared outside the Try so the Finally can quit Excel and the values
            ' read survive after it.
            Dim dt As New DataTable, v As Object = Nothing, xl As Object = Nothing
            Try
                xl = CreateObject("Excel.Application")
                ' With alerts off, Excel raises no dialog that would stop the automation, for
                ' instance when it is quit.
                xl.DisplayAlerts = False
                ' A file that can't be opened or a sheet name that doesn't exist throws here and
                ' ends in the Catch below.
                Dim h As Object = xl.Workbooks.Open(libro).Worksheets(hoja)
                ' An empty rango takes the sheet's used range. A range of several cells gives an
                ' array, a single cell a lone value.
                v = If(rango = "", h.UsedRange, h.Range(rango)).Value
            Catch ex As Exception
                ' The message names the sheet and the file. The table returned has no columns and
                ' no rows, and the Finally still quits Excel.
                MsgBox("No se pudo leer la hoja '" & hoja & "' de " & libro & ": " & ex.Message, MsgBoxStyle.Critical)
                Return dt
            Finally
                ' Quit runs on both paths, after the values have been copied into v.
                If xl IsNot Nothing Then xl.Quit()
            End Try
            Dim a As Array = TryCast(v, Array)
            ' A single cell, or an empty one, gives no array, so it is wrapped into a one-by-one
            ' array and read like any other range.
            If a Is Nothing Then a = New Object(0, 0) {{v}}
            ' Excel's arrays start at 1 while the wrapped one starts at 0, so every index is taken
            ' from the lower bounds. filas is the last row index and cols the count of columns.
            Dim f0 = a.GetLowerBound(0), c0 = a.GetLowerBound(1), filas = a.GetUpperBound(0), cols = a.GetLength(1)
            ' Rows are dropped from the bottom while every cell is blank or whitespace. With rows
            ' 1 to 10 where 9 and 10 are blank, filas ends at 8; an all-blank range ends below f0
            ' and yields no rows.
            While filas >= f0 AndAlso Vacia(a, filas, c0, cols) : filas -= 1 : End While
            ' With titulos the first row only names the columns, and data starts one row lower.
            Dim desde = If(titulos, f0 + 1, f0)
            For c As Integer = 0 To cols - 1
                Dim nombre = "F" & (c + 1), t As Type = Nothing
                ' A title is used only when its cell has a value, and it is trimmed; a numeric
                ' title such as 2 gives the column name "2".
                If titulos AndAlso filas >= f0 AndAlso a.GetValue(f0, c0 + c) IsNot Nothing Then nombre = CStr(a.GetValue(f0, c0 + c)).Trim
                ' Repeated names get underscores: two columns titled Precio become Precio and
                ' Precio_, and a third becomes Precio__.
                While dt.Columns.Contains(nombre) : nombre &= "_" : End While
                For r As Integer = desde To filas
                    Dim x = a.GetValue(r, c0 + c)
                    ' The column takes the type of its first non-blank value and falls back to
                    ' String at the first value of another type. 5 and 7 keep Double, while 5 and
                    ' "n/a" give String, which then stays.
                    If x IsNot Nothing Then t = If(t Is Nothing OrElse t Is x.GetType, x.GetType, GetType(String))
                Next
                ' A column with no values at all becomes String.
                dt.Columns.Add(nombre, If(t, GetType(String)))
            Next
            For r As Integer = desde To filas
                Dim fila = dt.NewRow
                For c As Integer = 0 To cols - 1
                    Dim x = a.GetValue(r, c0 + c)
                    ' In a text column a date is written as dd/MM/yyyy, with HH:mm:ss added only
                    ' when it has a time of day, so mixed columns hold dates in one fixed form.
                    If TypeOf x Is Date AndAlso dt.Columns(c).DataType Is GetType(String) Then x = CDate(x).ToString(If(CDate(x).TimeOfDay.Ticks = 0, "dd/MM/yyyy", "dd/MM/yyyy HH:mm:ss"))
                    ' Blank cells become DBNull. Other values go in as they are for typed columns
                    ' and through CStr, in the current culture, for text columns, so 1.5 may read
                    ' "1,5".
                    fila(c) = If(x Is Nothing, DBNull.Value, If(dt.Columns(c).DataType Is GetType(String), CStr(x), x))
                Next
                dt.Rows.Add(fila)
            Next
            Return dt
        End Function
        ''' <summary>Runs the statements in one transaction; False (and nothing done) when one fails.</summary>
        Function Lote(ByVal ParamArray sql() As String) As Boolean
            ' The connection and the transaction are disposed when the block ends, whichever way
            ' it is left.
            Using cn = BD.ABD.Conectar(), tr = cn.BeginTransaction()
                Try
                    For Each s As String In sql
                        ' Every statement runs on the same connection inside the transaction; the
                        ' first one that throws ends the loop.
                        Call New SqlClient.SqlCommand(s, cn, tr).ExecuteNonQuery()
                    Next
                    ' The commit comes only after every statement ran; an empty list commits
                    ' nothing and returns True.
                    tr.Commit()
                    Return True
                Catch ex As Exception
                    ' The error goes to standard error, not to a dialog, and the caller only sees
                    ' False.
                    Console.Error.WriteLine("Lote: " & ex.Message)
                    ' The rollback undoes the statements already run, so the batch takes effect
                    ' whole or not at all.
                    tr.Rollback()
                    Return False
                End Try
            End Using
        End Function
        ''' <summary>A date (or text in the current culture) as CONVERT(DATETIME, 'dd/MM/yyyy', 103); NULL when it is none.</summary>
        Function Fecha(ByVal v As Object) As String
            ' IsDate accepts a Date or a text that parses in the current culture; anything else
            ' gives the unquoted NULL keyword.
            If v Is Nothing OrElse IsDBNull(v) OrElse Not IsDate(v) Then Return "NULL"
            ' Style 103 makes SQL Server read the text as day/month/year whatever its language
            ' setting; any time of day is dropped.
            Return "CONVERT(DATETIME, '" & CDate(v).ToString("dd/MM/yyyy") & "', 103)"
        End Function
        Function Texto(ByVal v As Object) As String
            ' Single quotes are doubled before wrapping, so it's becomes 'it''s'. Nothing gives an
            ' empty quoted text, not NULL.
            Return "'" & (v & "").Replace("'", "''") & "'"
        End Function
        ''' <summary>A number (or text in the current culture, "1.500,5") in SQL form; 0 when it is none.</summary>
        Function Numero(ByVal v As Object) As String
            Dim d As Decimal
            ' The text is parsed in the current culture with a sign, decimal point and group
            ' separators allowed, and an unreadable value gives "0", not NULL. A Double 2.5 on a
            ' comma culture turns into "2,5" and parses back to 2.5.
            If v Is Nothing OrElse IsDBNull(v) OrElse Not Decimal.TryParse(v & "", Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, d) Then Return "0"
            ' The invariant culture gives a plain SQL number such as 1500.5, with no group
            ' separator.
            Return d.ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
        Private Function Vacia(ByVal a As Array, ByVal r As Integer, ByVal c0 As Integer, ByVal cols As Integer) As Boolean
            For c As Integer = c0 To c0 + cols - 1
                ' A cell holding only spaces counts as blank.
                If a.GetValue(r, c) IsNot Nothing AndAlso CStr(a.GetValue(r, c)).Trim <> "" Then Return False
            Next
            Return True
        End Function
    End Module
    Public Class Orden
        Public Function Desactivar(ByVal CODOPERACION As String, ByVal ANHO As Long, ByVal p3 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal dtDetalle As DataTable) As Boolean
            ' Every line of the operation in the company is set inactive in one transacted
            ' statement; the header row is not touched.
            Return Planilla.Lote("UPDATE COMIBANDETALLE SET ACTIVO = 0, CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODOPERACION = " & Val(CODOPERACION) & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Only the first table of the query's DataSet is handed back.
            Return BD.ABD.Consulta("SELECT CODOPERACION FROM COMIBAN WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODOPERACION").Tables(0)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODOPERACION As Double) As DataTable
            Return BD.ABD.Consulta("SELECT CODOPERACION, MES, ANHO, CONVERT(VARCHAR(10), FECHACOMPROBANTESDESDE, 103) AS fechacomprobantesdesde," & _
                " CONVERT(VARCHAR(10), FECHACOMPROBANTESHASTA, 103) AS fechacomprobanteshasta FROM COMIBAN WHERE CODOPERACION = " & CODOPERACION).Tables(0)
        End Function
        ''' <summary>
        ''' Purchases join the sheet's lines on the agent's number (NUMEROTOL = AGECOD) and fall
        ''' within the sheet's dates, the end bound being one day after FECHACOMPROBANTESHASTA. A
        ''' purchase counts as a duplicate when its number appears more than once for that agent
        ''' anywhere in COMPRAS, inside the period or not.
        ''' </summary>
        Public Function DsRecorrerDetalleDuplicados(ByVal p1 As Long) As DataTable
            ' The agents' commission invoices of the sheet's period entered twice (same number).
            Return BD.ABD.Consulta("SELECT D.CODOPERACION AS Codoperacion, CO.NUMCOMPRA AS comprobantenro, CONVERT(VARCHAR(10), CO.FECHACOMPRA, 103) AS Fecha_mov," & _
                " 'COMPRA ' + D.AGECOD AS tipo_mov, CO.TOTALCOMPRA AS importeC, 0 AS importeD FROM COMIBANDETALLE D INNER JOIN COMIBAN C ON C.CODOPERACION = D.CODOPERACION" & _
                " INNER JOIN COMPRAS CO ON CO.NUMEROTOL = D.AGECOD AND CO.FECHACOMPRA >= C.FECHACOMPROBANTESDESDE AND CO.FECHACOMPRA < DATEADD(DAY, 1, C.FECHACOMPROBANTESHASTA)" & _
                " WHERE D.CODOPERACION = " & p1 & " AND (SELECT COUNT(*) FROM COMPRAS X WHERE X.NUMEROTOL = CO.NUMEROTOL AND X.NUMCOMPRA = CO.NUMCOMPRA) > 1 ORDER BY CO.NUMCOMPRA, CO.FECHACOMPRA").Tables(0)
        End Function
        Public Function DsRecorrerFilas(ByVal CODOPERACION As Double, ByVal fechacomprobantesdesde As String, ByVal fechacomprobanteshasta As String) As DataTable
            ' The sheet's lines beside what the system holds of each agent's commission invoices in the
            ' period (totalcompra, totaldescuento, totalretencion).
            Dim periodo As String = ""
            ' Each bound is added only when its text is a date, so a blank one leaves that side of
            ' the period open.
            If IsDate(fechacomprobantesdesde) Then periodo &= " AND CO.FECHACOMPRA >= " & Planilla.Fecha(fechacomprobantesdesde)
            ' The upper bound is the start of the following day, so a purchase late on the last
            ' day still falls inside: hasta 15/03 takes everything before 16/03 00:00.
            If IsDate(fechacomprobanteshasta) Then periodo &= " AND CO.FECHACOMPRA < DATEADD(DAY, 1, " & Planilla.Fecha(fechacomprobanteshasta) & ")"
            ' The period condition is handed to SentInformes.Comision.Compras for each of the
            ' three totals, with D.AGECOD as the agent column. Text columns turn NULL into empty
            ' text, and lines keep the sheet's order, LINEA.
            Return BD.ABD.Consulta("SELECT CODOPERACION AS Codoperacion, CODSECUENCIA AS codsecuencia, ESTADO, SUPCOD AS supcod, ISNULL(SUPERVISOR, '') AS supervisor, AGECOD AS agecod," & _
                " ISNULL(CEDULA, '') AS cedula, ISNULL(INTERB, '') AS interb, ISNULL(TELEFONO, '') AS telefono, ISNULL(AGENTE, '') AS agente, ISNULL(NOMBRE, '') AS nombre," & _
                " ISNULL(NOMBRES, '') AS nombres, ISNULL(NOMBREB, '') AS nombreb, FACANT AS facant, DESCANT AS descant, SALDOANT AS saldoant, COMISION AS comision, FACTURA AS factura," & _
                " DESCUENTO AS descuento, PAGO AS pago, PAGOBAN AS pagoban, PAGOCHE AS pagoche, PAGOEFE AS pagoefe, TCASH AS tcash, DEPOSITO AS deposito, RETENCION AS retencion," & _
                " APAGAR AS apagar, ARECUPERAR AS arecuperar, NOPAG AS nopag, ANHO AS anho, MES AS mes, ACTIVO AS activo, ISNULL(NROREMISION, '') AS nroremision, " & _
                SentInformes.Comision.Compras("TOTALCOMPRA", "D.AGECOD", periodo) & " AS totalcompra, " & SentInformes.Comision.Compras("TOTALDESCUENTO", "D.AGECOD", periodo) & " AS totaldescuento, " & _
                SentInformes.Comision.Compras("TOTALRETENCION", "D.AGECOD", periodo) & " AS totalretencion FROM COMIBANDETALLE D WHERE D.CODOPERACION = " & CODOPERACION & " ORDER BY D.LINEA").Tables(0)
        End Function
        ''' <summary>
        ''' An empty table means no line is authorized (ESTADO 1) or tied to a payment sequence;
        ''' Eliminar itself does not run this query.
        ''' </summary>
        Public Function DsValidarparaEliminar(ByVal p1 As Double) As DataTable
            ' Lines already authorized or paid: the sheet is reconciled.
            Return BD.ABD.Consulta("SELECT CODOPERACION, LINEA FROM COMIBANDETALLE WHERE CODOPERACION = " & p1 & " AND (ESTADO = 1 OR CODSECUENCIA > 0)").Tables(0)
        End Function
        Public Function DsVerifica(ByVal MES As String, ByVal ANHO As String, ByVal agecod As String) As DataTable
            ' Any line of the agent for that month and year is found, in any operation and
            ' company, so a non-empty table means the agent already has a line for the month.
            Return BD.ABD.Consulta("SELECT CODOPERACION, LINEA FROM COMIBANDETALLE WHERE MES = " & Val(MES) & " AND ANHO = " & Val(ANHO) & " AND AGECOD = " & Planilla.Texto(agecod)).Tables(0)
        End Function
        Public Function Eliminar(ByVal p1 As Double, ByVal dtDetalle As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Lines go before the header, in one transaction, so both are removed or neither.
            Return Planilla.Lote("DELETE FROM COMIBANDETALLE WHERE CODOPERACION = " & p1, "DELETE FROM COMIBAN WHERE CODOPERACION = " & p1 & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>The sheet hoja of the workbook libro, its first row naming the columns.</summary>
        Public Function Importar(ByVal libro As String, ByVal hoja As String, ByVal rango As String) As DataTable
            Return Planilla.Leer(libro, hoja, rango, True)
        End Function
        ''' <summary>The price sheet, every row as data (its first two rows hold the list names and titles).</summary>
        Public Function ImportarEXPRECIO(ByVal libro As String, ByVal hoja As String, ByVal rango As String) As DataTable
            ' Without titles the columns are named F1, F2, ... by position.
            Return Planilla.Leer(libro, hoja, rango, False)
        End Function
        Public Function Insertar(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable, ByVal fechacomprobantesdesde As String, ByVal fechacomprobanteshasta As String) As Boolean
            ' The month must be 1 to 12 and the year at least 1, so Val of "13" or "abc" fails,
            ' and there must be rows to save.
            If Val(MES) < 1 OrElse Val(MES) > 12 OrElse Val(ANHO) < 1 OrElse dtDetalle.Rows.Count = 0 Then Return False
            ' The new code is read before the batch runs, as the highest stored CODOPERACION plus
            ' one.
            Dim cod As Long = Funcion.Funcion.Maximo("CODOPERACION", "COMIBAN") + 1
            ' Dates that aren't dates go in as NULL through Planilla.Fecha.
            Dim sql As New List(Of String) From {"INSERT INTO COMIBAN (CODOPERACION, MES, ANHO, FECHACOMPROBANTESDESDE, FECHACOMPROBANTESHASTA, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & _
                cod & ", " & Val(MES) & ", " & Val(ANHO) & ", " & Planilla.Fecha(fechacomprobantesdesde) & ", " & Planilla.Fecha(fechacomprobanteshasta) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")"}
            Dim linea As Integer = 0
            For Each r As DataRow In dtDetalle.Rows
                If r.RowState <> DataRowState.Deleted Then linea += 1 : sql.Add(LineaComision(cod, linea, r, MES, ANHO, UsuCodigo, EmpCodigo))
            Next
            ' Header and lines go in one transaction, so a failing line leaves no header behind.
            Return Planilla.Lote(sql.ToArray)
        End Function
        Public Function Modificar(ByVal CODOPERACION As String, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable) As Boolean
            ' Lines already paid stay as they are; the others take the screen's amounts and
            ' authorization, new agents are added and the removed ones deleted.
            Dim cod As Long = Val(CODOPERACION), agentes As New List(Of String)
            Dim sql As New List(Of String) From {"UPDATE COMIBAN SET MES = " & Val(MES) & ", ANHO = " & Val(ANHO) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODOPERACION = " & cod & " AND CODEMPRESA = " & EmpCodigo}
            ' Numbering continues after the highest LINEA already stored: with 12 lines, new
            ' agents get 13, 14 and so on.
            Dim linea As Long = Funcion.Funcion.Maximo("LINEA", "COMIBANDETALLE WHERE CODOPERACION = " & cod)
            For Each r As DataRow In dtDetalle.Rows
                ' A deleted row's agent is left out of agentes, so the final DELETE removes its
                ' line unless that line has been paid.
                If r.RowState = DataRowState.Deleted Then Continue For
                Dim age As String = Planilla.Texto(r("agecod"))
                agentes.Add(age)
                ' This lookup runs on its own, before and outside the batch, once for each row. An
                ' agent without a line gets a new one, and any other gets an update.
                If BD.ABD.Consulta("SELECT 1 FROM COMIBANDETALLE WHERE CODOPERACION = " & cod & " AND AGECOD = " & age).Tables(0).Rows.Count = 0 Then
                    linea += 1 : sql.Add(LineaComision(cod, linea, r, MES, ANHO, UsuCodigo, EmpCodigo))
                Else
                    ' CONCILIAR set to True authorizes the line; DBNull or False give 0.
                    Dim ok As String = If(Not IsDBNull(r("CONCILIAR")) AndAlso CBool(r("CONCILIAR")), "1", "0")
                    ' Only lines with CODSECUENCIA 0 change. ESTADOGIROS and ESTADOMINI are the
                    ' authorization multiplied by the count of suppliers with that agent number
                    ' and a remittance or mini-load phone other than blank or 0. An authorized
                    ' line with one such supplier gives 1; an unauthorized line, or one with no
                    ' such supplier, gives 0.
                    sql.Add("UPDATE COMIBANDETALLE SET FACANT = " & Planilla.Numero(r("facant")) & ", DESCANT = " & Planilla.Numero(r("descant")) & ", SALDOANT = " & Planilla.Numero(r("saldoant")) & _
                        ", COMISION = " & Planilla.Numero(r("comision")) & ", FACTURA = " & Planilla.Numero(r("factura")) & ", DESCUENTO = " & Planilla.Numero(r("descuento")) & _
                        ", PAGO = " & Planilla.Numero(r("pago")) & ", RETENCION = " & Planilla.Numero(r("retencion")) & ", ESTADO = " & ok & _
                        ", ESTADOGIROS = " & ok & " * (SELECT COUNT(*) FROM PROVEEDOR P WHERE P.NUMEROTOL = AGECOD AND ISNULL(P.CELGIRO, '') NOT IN ('', '0') AND P.CODEMPRESA = " & EmpCodigo & ")" & _
                        ", ESTADOMINI = " & ok & " * (SELECT COUNT(*) FROM PROVEEDOR P WHERE P.NUMEROTOL = AGECOD AND ISNULL(P.CELMINI, '') NOT IN ('', '0') AND P.CODEMPRESA = " & EmpCodigo & ")" & _
                        ", MES = " & Val(MES) & ", ANHO = " & Val(ANHO) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODOPERACION = " & cod & " AND AGECOD = " & age & " AND CODSECUENCIA = 0")
                End If
            Next
            ' Unpaid lines whose agent is not on the screen are deleted. With no rows left on the
            ' screen, the NOT IN term is dropped and every unpaid line goes.
            sql.Add("DELETE FROM COMIBANDETALLE WHERE CODOPERACION = " & cod & " AND CODSECUENCIA = 0" & If(agentes.Count = 0, "", " AND AGECOD NOT IN (" & String.Join(", ", agentes) & ")"))
            ' The header update, inserts, updates and delete are applied together or not at all.
            Return Planilla.Lote(sql.ToArray)
        End Function
        ' A sheet line (screen row r) as the statement gives it, not authorized, not paid.
        Private Function LineaComision(ByVal cod As Long, ByVal linea As Long, ByVal r As DataRow, ByVal mes As String, ByVal anho As String, ByVal usuario As Long, ByVal empresa As Long) As String
            ' t reads a column as quoted text and n as an SQL number (0 when unreadable); a column
            ' missing from the row makes the DataRow indexer throw ArgumentException.
            Dim t = Function(c As String) Planilla.Texto(r(c)), n = Function(c As String) Planilla.Numero(r(c))
            ' Month and year come from the parameters, not from the row, and ACTIVO starts at 1.
            Return "INSERT INTO COMIBANDETALLE (CODOPERACION, LINEA, SUPCOD, SUPERVISOR, AGECOD, CEDULA, INTERB, TELEFONO, AGENTE, NOMBRE, NOMBRES, NOMBREB, FACANT, DESCANT, SALDOANT," & _
                " COMISION, FACTURA, DESCUENTO, PAGO, PAGOBAN, PAGOCHE, PAGOEFE, TCASH, DEPOSITO, RETENCION, APAGAR, ARECUPERAR, NOPAG, ANHO, MES, ACTIVO, NROREMISION, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & _
                cod & ", " & linea & ", " & t("supcod") & ", " & t("supervisor") & ", " & t("agecod") & ", " & t("cedula") & ", " & t("interb") & ", " & t("telefono") & ", " & t("agente") & ", " & _
                t("nombre") & ", " & t("nombres") & ", " & t("nombreb") & ", " & n("facant") & ", " & n("descant") & ", " & n("saldoant") & ", " & n("comision") & ", " & n("factura") & ", " & _
                n("descuento") & ", " & n("pago") & ", " & n("pagoban") & ", " & n("pagoche") & ", " & n("pagoefe") & ", " & n("tcash") & ", " & n("deposito") & ", " & n("retencion") & ", " & _
                n("apagar") & ", " & n("arecuperar") & ", " & n("nopag") & ", " & Val(anho) & ", " & Val(mes) & ", 1, " & t("nroremision") & ", " & usuario & ", GETDATE(), " & empresa & ")"
        End Function
    End Class
    ''' <summary>
    ''' The advances (adelantos) paid to agents: ADELANTOS holds one operation per sheet imported
    ''' (month, year, date), ADELANTOSDETALLE its lines, one per agent (AGECOD, the agent's number
    ''' NUMEROTOL in PROVEEDOR). ESTADO, ESTADOMINI and ESTADOGIRO (1/0) say how a line's payment was
    ''' authorized (bank debit, mini-load, remittance); ACTIVO is 1 until the operation is deactivated.
    ''' </summary>
    Public Class OrdenAdelantos
        ' A line as the screen reads it: codsecuencia is the payment that paid it (SECUENCIAPAGO, 0 while
        ' unpaid); CODSECUENCIA, its number in the sheet, is the screen's Lin (the lines in that order).
        Private Const Lineas As String = "SELECT CODOPERACION AS Codoperacion, SECUENCIAPAGO AS codsecuencia, ESTADO, ESTADOMINI, ESTADOGIRO, AGECOD AS agecod," & _
            " ISNULL(CEDULA, '') AS cedula, ISNULL(INTERB, '') AS interb, ISNULL(NROZONA, '') AS NROZONA, ISNULL(DESZONA, '') AS DESZONA," & _
            " ISNULL(AGENTE, '') AS agente, ISNULL(CONVERT(VARCHAR(10), FECHAADELANTO, 103), '') AS fechaAdelanto, ADELANTO AS adelanto," & _
            " ANHO AS anho, MES AS mes, ACTIVO AS activo FROM ADELANTOSDETALLE"

        Public Function Desactivar(ByVal CODOPERACION As String, ByVal ANHO As String, ByVal p3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal dtDetalle As DataTable) As Boolean
            ' Every line of the operation is deactivated by code alone, with no company term; the
            ' header row stays as it is.
            Return Planilla.Lote("UPDATE ADELANTOSDETALLE SET ACTIVO = 0, CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODOPERACION = " & Val(CODOPERACION))
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return BD.ABD.Consulta("SELECT CODOPERACION FROM ADELANTOS WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODOPERACION").Tables(0)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODOPERACION As Double) As DataTable
            ' The advance date leaves as dd/mm/yyyy text, style 103.
            Return BD.ABD.Consulta("SELECT CODOPERACION, MES, ANHO, CONVERT(VARCHAR(10), FECHAADELANTO, 103) AS fechaAdelanto FROM ADELANTOS WHERE CODOPERACION = " & CODOPERACION).Tables(0)
        End Function
        ''' <summary>Lines of agents paid more than once in the operation's month: the agent's other lines of that month.</summary>
        Public Function DsRecorrerDetalleDuplicados(ByVal CODOPERACION As Double) As DataTable
            ' The header is joined on the code alone and supplies the month and year. Every line
            ' of that month whose agent has more than one line in the month is then listed, from
            ' any operation, so an agent with lines in operations 4 and 9 shows both. The agent
            ' number fills comprobantenro.
            Return BD.ABD.Consulta("SELECT D.CODOPERACION AS Codoperacion, D.AGECOD AS comprobantenro, CONVERT(VARCHAR(10), D.FECHAADELANTO, 103) AS Fecha_mov," & _
                " 'ADELANTO ' + ISNULL(D.AGENTE, '') AS tipo_mov, D.ADELANTO AS importeC, 0 AS importeD FROM ADELANTOSDETALLE D INNER JOIN ADELANTOS A ON A.CODOPERACION = " & CODOPERACION & _
                " WHERE D.MES = A.MES AND D.ANHO = A.ANHO AND D.AGECOD IN (SELECT X.AGECOD FROM ADELANTOSDETALLE X WHERE X.MES = A.MES AND X.ANHO = A.ANHO" & _
                " GROUP BY X.AGECOD HAVING COUNT(*) > 1) ORDER BY D.AGECOD, D.CODOPERACION").Tables(0)
        End Function
        Public Function DsRecorrerFilas(ByVal CODOPERACION As Double, ByVal fechaAdelanto As String) As DataTable
            ' Lines come in the order of their sheet number, CODSECUENCIA.
            Return BD.ABD.Consulta(Lineas & " WHERE CODOPERACION = " & CODOPERACION & " ORDER BY CODSECUENCIA").Tables(0)
        End Function
        ''' <summary>The lines already authorized for payment: an operation with any can't be deleted.</summary>
        Public Function DsValidarparaEliminar(ByVal CODOPERACION As Double) As DataTable
            ' A line counts as authorized when any of its three states is nonzero.
            Return BD.ABD.Consulta(Lineas & " WHERE CODOPERACION = " & CODOPERACION & " AND (ESTADO <> 0 OR ESTADOMINI <> 0 OR ESTADOGIRO <> 0)").Tables(0)
        End Function
        ''' <summary>The agent's advance of that day already recorded for the month.</summary>
        Public Function DsVerificaAdelanto(ByVal MES As String, ByVal ANHO As String, ByVal FechaAdelanto As Object, ByVal Agecod As Object) As DataTable
            ' A non-date FechaAdelanto becomes NULL, and an equality with NULL matches no row
            ' under the usual ANSI_NULLS setting. The search spans all operations and companies.
            Return BD.ABD.Consulta(Lineas & " WHERE MES = " & Val(MES) & " AND ANHO = " & Val(ANHO) & " AND FECHAADELANTO = " & Planilla.Fecha(FechaAdelanto) & _
                " AND AGECOD = " & Planilla.Texto(Agecod)).Tables(0)
        End Function
        Public Function Eliminar(ByVal CODOPERACION As Double, ByVal dtDetalle As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Lines go before the header, in one transaction.
            Return Planilla.Lote("DELETE FROM ADELANTOSDETALLE WHERE CODOPERACION = " & CODOPERACION, "DELETE FROM ADELANTOS WHERE CODOPERACION = " & CODOPERACION & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>A new operation (the highest CODOPERACION plus one) with the lines of dtDetalle.</summary>
        Public Function Insertar(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable, ByVal fechaAdelanto As String) As Boolean
            ' The new code is the highest stored CODOPERACION plus one, read before the batch
            ' runs.
            Dim cod = Funcion.Funcion.Maximo("CODOPERACION", "ADELANTOS") + 1, sql As New List(Of String)
            sql.Add(Cabecera(cod, MES, ANHO, fechaAdelanto, UsuCodigo, EmpCodigo))
            For Each r As DataRow In dtDetalle.Rows
                ' sql.Count is the line number: the header is item 0, so the first kept row gets 1
                ' and the next 2, and deleted rows leave no gap. The row's columns are read as
                ' zona and deszona.
                If r.RowState <> DataRowState.Deleted Then sql.Add(Linea(cod, sql.Count, MES, ANHO, r("agecod"), r("cedula"), r("interb"), r("zona"), r("deszona"), r("agente"), r("adelanto"), r("fechaAdelanto"), UsuCodigo, EmpCodigo))
            Next
            Return Planilla.Lote(sql.ToArray)
        End Function
        ''' <summary>Copies agent a's line of the operation to the later operation pc of the same month.</summary>
        Public Function InsertarSubDetalle(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal CODOPERACION As String, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable, ByVal Fecha7 As String, ByVal Fecha8 As String, ByVal a As String, ByVal pc As Long) As Boolean
            ' The copy is numbered after pc's highest CODSECUENCIA: with lines up to 6 it becomes
            ' 7, and with pc empty it becomes 1.
            Return Planilla.Lote(Copia(pc, "(SELECT ISNULL(MAX(CODSECUENCIA), 0) FROM ADELANTOSDETALLE WHERE CODOPERACION = " & pc & ")", CODOPERACION, a, UsuCodigo))
        End Function
        ''' <summary>A new operation of the same month holding agent nuop's line of the operation.</summary>
        Public Function InsertarSubPlanilla(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal CODOPERACION As String, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable, ByVal Fecha7 As String, ByVal Fecha8 As String, ByVal nuop As String) As Boolean
            ' The new operation's code is the highest CODOPERACION plus one.
            Dim cod = Funcion.Funcion.Maximo("CODOPERACION", "ADELANTOS") + 1
            Return Planilla.Lote("INSERT INTO ADELANTOS (CODOPERACION, MES, ANHO, FECHAADELANTO, FECHADESDE, FECHAHASTA, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                " SELECT " & cod & ", MES, ANHO, FECHAADELANTO, " & Planilla.Fecha(Fecha7) & ", " & Planilla.Fecha(Fecha8) & ", " & UsuCodigo & ", GETDATE(), CODEMPRESA FROM ADELANTOS WHERE CODOPERACION = " & Val(CODOPERACION), _
                Copia(cod, "0", CODOPERACION, nuop, UsuCodigo))
        End Function
        ''' <summary>One line typed in by hand (agent, id, account, zone, zone name, name, amount) added to the operation.</summary>
        Public Function InsertarUnoAdelanto(ByVal CODOPERACION As Double, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal MES As String, ByVal ANHO As String, ByVal Fecha6 As String, ByVal Fecha7 As String, ByVal Fecha8 As String, ByVal dtDetalle As DataTable, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Importe16 As String) As Boolean
            ' This is the next line number of the operation.
            Dim sec = Funcion.Funcion.Maximo("CODSECUENCIA", "ADELANTOSDETALLE WHERE CODOPERACION = " & CODOPERACION) + 1
            ' A result of 0 is taken to mean there is no header for this code, and the header is
            ' then created with the given code rather than a new one.
            If Funcion.Funcion.Maximo("CODOPERACION", "ADELANTOS WHERE CODOPERACION = " & CODOPERACION) = 0 Then
                ' Header and line go in together; the line's advance date is Fecha8, as is the
                ' header's.
                Return Planilla.Lote(Cabecera(CODOPERACION, MES, ANHO, Fecha8, UsuCodigo, EmpCodigo), Linea(CODOPERACION, sec, MES, ANHO, p10, p11, p12, p13, p14, p15, Val(Importe16), Fecha8, UsuCodigo, EmpCodigo))
            End If
            ' Val reads Importe16 with a dot as the decimal point whatever the culture, so
            ' "250.75" gives 250.75.
            Return Planilla.Lote(Linea(CODOPERACION, sec, MES, ANHO, p10, p11, p12, p13, p14, p15, Val(Importe16), Fecha8, UsuCodigo, EmpCodigo))
        End Function
        ''' <summary>Saves month and year, and the lines the user changed (ModificoUsuario "SI", found by their number Lin): authorizations, amount, id and account.</summary>
        Public Function ModificarSoloMarcados(ByVal CODOPERACION As String, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable) As Boolean
            Dim sql As New List(Of String)
            ' The header changes by code alone, with no company term.
            sql.Add("UPDATE ADELANTOS SET MES = " & Val(MES) & ", ANHO = " & Val(ANHO) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODOPERACION = " & Val(CODOPERACION))
            For Each r As DataRow In dtDetalle.Rows
                ' Only rows marked "SI" are written; the rest keep what is stored.
                If r.RowState <> DataRowState.Deleted AndAlso r("ModificoUsuario") & "" = "SI" Then
                    ' The three check boxes go through Bit, and the row is found by Val of its
                    ' Lin, which is its CODSECUENCIA.
                    sql.Add("UPDATE ADELANTOSDETALLE SET ESTADO = " & Bit(r("CONCILIAR")) & ", ESTADOMINI = " & Bit(r("minicarga")) & ", ESTADOGIRO = " & Bit(r("giros")) & _
                        ", ADELANTO = " & Planilla.Numero(r("adelanto")) & ", CEDULA = " & Planilla.Texto(r("cedula")) & ", INTERB = " & Planilla.Texto(r("interb")) & _
                        ", MES = " & Val(MES) & ", ANHO = " & Val(ANHO) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODOPERACION = " & Val(CODOPERACION) & " AND CODSECUENCIA = " & Val(r("Lin") & ""))
                End If
            Next
            ' Header and marked lines are saved together or not at all.
            Return Planilla.Lote(sql.ToArray)
        End Function
        ''' <summary>False when the advance would take the agent's customer (CLIENTES.CODPROVEEDOR) past its credit limit (LIMCREDITO, 0: none).</summary>
        Public Function VerificarSaldoCliente(ByVal CodProveedorPDA As String, ByVal Adelanto As Object, ByVal EmpCodigo As Long) As Boolean
            ' The agent's customer is the CLIENTES row whose CODPROVEEDOR is the number given.
            Dim cliente = Funcion.Funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "CODPROVEEDOR", Val(CodProveedorPDA), EmpCodigo)
            Dim limite As Decimal = Funcion.Funcion.TraeImporte("LIMCREDITO", "CLIENTES", "CODCLIENTE", cliente, EmpCodigo)
            ' A zero or negative limit means no limit, so the advance is allowed.
            If limite <= 0 Then Return True
            ' Today's balance plus the advance must not pass the limit. With a limit of 1000 and a
            ' balance of 800, an advance of 150 gives 950 and True, while an advance of 250 gives
            ' 1050 and False.
            Return Funcion.Funcion.TraeSaldoCliente(cliente, EmpCodigo, Now.ToString("dd/MM/yyyy")) + CDec(Planilla.Numero(Adelanto)) <= limite
        End Function

        Private Function Cabecera(ByVal cod As Object, ByVal mes As String, ByVal anho As String, ByVal fecha As Object, ByVal usuario As Long, ByVal empresa As Long) As String
            ' cod is Object so both the Long and the Double codes of the callers fit; month and
            ' year go through Val.
            Return "INSERT INTO ADELANTOS (CODOPERACION, MES, ANHO, FECHAADELANTO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & Val(mes) & ", " & Val(anho) & ", " & _
                Planilla.Fecha(fecha) & ", " & usuario & ", GETDATE(), " & empresa & ")"
        End Function
        Private Function Linea(ByVal cod As Object, ByVal sec As Integer, ByVal mes As String, ByVal anho As String, ByVal agecod As Object, ByVal cedula As Object, ByVal interb As Object, ByVal zona As Object, ByVal deszona As Object, ByVal agente As Object, ByVal adelanto As Object, ByVal fecha As Object, ByVal usuario As Long, ByVal empresa As Long) As String
            ' A new line is active and has all three authorizations at 0.
            Return "INSERT INTO ADELANTOSDETALLE (CODOPERACION, CODSECUENCIA, AGECOD, CEDULA, INTERB, NROZONA, DESZONA, AGENTE, ADELANTO, FECHAADELANTO, ANHO, MES, ACTIVO, ESTADO, ESTADOMINI, ESTADOGIRO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & _
                cod & ", " & sec & ", " & Planilla.Texto(agecod) & ", " & Planilla.Texto(cedula) & ", " & Planilla.Texto(interb) & ", " & Planilla.Texto(zona) & ", " & Planilla.Texto(deszona) & ", " & _
                Planilla.Texto(agente) & ", " & Planilla.Numero(adelanto) & ", " & Planilla.Fecha(fecha) & ", " & Val(anho) & ", " & Val(mes) & ", 1, 0, 0, 0, " & usuario & ", GETDATE(), " & empresa & ")"
        End Function
        Private Function Copia(ByVal destino As Object, ByVal desde As String, ByVal origen As String, ByVal agecod As String, ByVal usuario As Long) As String
            ' The copied fields come from the origin's line of that agent, with ACTIVO 1, the
            ' states back to 0 and the company of the origin row. desde + 1 is the line number, so
            ' "0" gives 1.
            Return "INSERT INTO ADELANTOSDETALLE (CODOPERACION, CODSECUENCIA, AGECOD, CEDULA, INTERB, NROZONA, DESZONA, AGENTE, ADELANTO, FECHAADELANTO, ANHO, MES, ACTIVO, ESTADO, ESTADOMINI, ESTADOGIRO, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                " SELECT " & destino & ", " & desde & " + 1, AGECOD, CEDULA, INTERB, NROZONA, DESZONA, AGENTE, ADELANTO, FECHAADELANTO, ANHO, MES, 1, 0, 0, 0, " & usuario & ", GETDATE(), CODEMPRESA" & _
                " FROM ADELANTOSDETALLE WHERE CODOPERACION = " & Val(origen) & " AND AGECOD = " & Planilla.Texto(agecod)
        End Function
        Private Shared Function Bit(ByVal v As Object) As Integer
            ' DBNull and False give 0, and True gives 1.
            Return If(Not IsDBNull(v) AndAlso CBool(v), 1, 0)
        End Function
    End Class
End Namespace
