Imports SentOTTelecel
Imports SentVentas.VS

Namespace Global.SentAjustes
    ''' <summary>
    ''' Stock adjustments (AJUSTE, lines AJUSTEDETALLE). TIPOAJUSTE 1 (en más) adds the units to the
    ''' branch (PRODUCTOSUCURSAL, and PRODUCTOSUCURSALVENCIMIENTO for a line with expiry) and brings
    ''' the telephony items in (EQUIPOSSTOCK by ESN, SIMCCARDSTOCK, TPYSTOCK per range) with its
    ''' CODAJUSTE; 0 (en menos) takes the units out and marks the items chosen gone (ESTADO 1) by
    ''' this adjustment. Modifying rewrites the lines; deleting undoes lines and items.
    ''' </summary>
    Public Class Ajustes
        ' State of the detail line being edited: Llenar while a new line is filled in, Modificar while a line is changed.
        Public Enum ESt_Detalle
            Llenar = 0
            Modificar = 2
        End Enum
        ''' <summary>
        ''' Handsets whose CODAJUSTE is this adjustment, numbered Lin in CODEQUIPO order, each as 1
        ''' unit. Val turns a non-numeric code into 0.
        ''' </summary>
        Public Function CargarDsn(ByVal CODAJUSTE As String) As DataTable
            Return Tabla("SELECT ROW_NUMBER() OVER (ORDER BY E.CODEQUIPO) AS Lin, E.CODPRODUCTO AS CodProducto, E.CODEQUIPO AS CodDsn, P.DESPRODUCTO AS Descripcion, E.ESN, 1 AS Cantidad" & _
                " FROM EQUIPOSSTOCK E INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = E.CODPRODUCTO WHERE E.CODAJUSTE = " & Val(CODAJUSTE), "detEsn")
        End Function
        ''' <summary>
        ''' Groups by NUMAJUSTE, barcode and NUMPTY length, so MIN and MAX compare texts of one
        ''' length and follow numeric order. For example, "0098", "0099" and "0100" give Rango1
        ''' 0098, Rango2 0100 and Cantidad 3, while a three-digit "100" forms its own group. A group
        ''' with gaps still reports its lowest and highest number, so Cantidad can be less than the
        ''' span.
        ''' </summary>
        Public Function CargarRangosGenerados(ByVal CODAJUSTE As String) As DataTable
            Return Tabla("SELECT A.NUMAJUSTE, RTRIM(P.CODIGOBARRA) AS CodigoBarra, MIN(T.NUMPTY) AS Rango1, MAX(T.NUMPTY) AS Rango2, COUNT(*) AS Cantidad FROM TPYSTOCK T" & _
                " INNER JOIN AJUSTE A ON A.CODAJUSTE = T.CODAJUSTE INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = T.CODPRODUCTO WHERE T.CODAJUSTE = " & Val(CODAJUSTE) & _
                " GROUP BY A.NUMAJUSTE, P.CODIGOBARRA, LEN(T.NUMPTY)", "Rangos")
        End Function
        ''' <summary>
        ''' NUMSINCARD comes out as NUMSIMCARD, the column Series reads from detSimcard. A NULL
        ''' telephone comes out as ''.
        ''' </summary>
        Public Function CargarSimCard(ByVal CODAJUSTE As String) As DataTable
            Return Tabla("SELECT ROW_NUMBER() OVER (ORDER BY S.CODSIMCARD) AS Lin, S.CODSIMCARD AS CodSimcard, S.CODPRODUCTO AS CodProducto, P.DESPRODUCTO AS Descripcion, S.NUMSINCARD AS NUMSIMCARD," & _
                " 1 AS Cantidad, ISNULL(S.NUMTELEFONO, '') AS NumTelefono FROM SIMCCARDSTOCK S INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO WHERE S.CODAJUSTE = " & Val(CODAJUSTE), "SimCard")
        End Function
        ''' <summary>One row, CANTIDAD: the TPYs of product codigo numbered p2..p3 (same length) in stock at the branch.</summary>
        Public Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal p2 As String, ByVal p3 As String, ByVal sucursal As Long) As SqlClient.SqlDataReader
            ' Counts only items in stock (ESTADO 0) at the branch. The LEN filter on p2's length
            ' keeps the text BETWEEN in numeric order: p2 "0100" and p3 "0199" count four-digit
            ' numbers from 0100 to 0199. Series uses the same filter to take an en menos range
            ' out.
            Return BD.ABD.Lector("SELECT COUNT(*) AS CANTIDAD FROM TPYSTOCK WHERE ESTADO = 0 AND CODPRODUCTO = " & codigo & " AND CODSUCURSAL = " & sucursal & _
                " AND LEN(NUMPTY) = " & Len(p2) & " AND NUMPTY BETWEEN " & Planilla.Texto(p2) & " AND " & Planilla.Texto(p3))
        End Function
        ''' <summary>The adjustment's TPYs per product (and length), as the ranges the screen generates.</summary>
        Public Function CargarTpy(ByVal CODAJUSTE As String) As DataTable
            ' One row per product and NUMPTY length, Lin numbered in product order. NumTpy and
            ' DesdeCodigo are both the minimum, and Cantidad and CantidadTotal both the count.
            ' DesdeCodigo and HastaCodigo are the columns Series requires in detTarjetas.
            Return Tabla("SELECT ROW_NUMBER() OVER (ORDER BY CODPRODUCTO) AS Lin, CODPRODUCTO AS CodProducto, MIN(NUMPTY) AS NumTpy, COUNT(*) AS Cantidad, COUNT(*) AS CantidadTotal," & _
                " MIN(NUMPTY) AS DesdeCodigo, MAX(NUMPTY) AS HastaCodigo FROM TPYSTOCK WHERE CODAJUSTE = " & Val(CODAJUSTE) & " GROUP BY CODPRODUCTO, LEN(NUMPTY)", "Tarjetas")
        End Function
        Public Function drDetalle(ByVal CODAJUSTE As Double) As SqlClient.SqlDataReader
            ' The stored lines in LINEA order. The expiry comes as dd/mm/yyyy text (style 103) or
            ' '', a NULL lot as '', and a NULL currency as 1.
            Return BD.ABD.Lector("SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, D.CODPRODUCTO, ISNULL(P.CODLINEA, 0) AS CODLINEA, P.DESPRODUCTO, ISNULL(P.CODMONEDA, 1) AS CODMONEDA," & _
                " ISNULL(CONVERT(VARCHAR(10), D.FECHAVCTO, 103), '') AS FECHAVCTO, ISNULL(D.LOTE, '') AS LOTE, D.CANTIDADAJUSTE, D.COSTOULTIMO, D.COSTOPROMEDIO" & _
                " FROM AJUSTEDETALLE D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODAJUSTE = " & CODAJUSTE & " ORDER BY D.LINEA")
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' All adjustment codes of the company in ascending order, for stepping through them.
            Return BD.ABD.Consulta("SELECT CODAJUSTE FROM AJUSTE WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODAJUSTE").Tables(0)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODAJUSTE As Double, ByVal EmpCodigo As Long) As DataTable
            ' SUCURSAL is an INNER JOIN, so an adjustment whose branch has no row returns nothing.
            ' The voucher type and concept are LEFT JOINs, so when they are missing their texts
            ' come out as '' and their codes as 0. Dates come as dd/mm/yyyy text.
            Return BD.ABD.Consulta("SELECT S.NUMSUCURSAL, A.CODSUCURSAL, S.DESSUCURSAL, ISNULL(T.NUMTIPOCOMPRO, '') AS NUMTIPOCOMPRO, ISNULL(A.CODCOMPROBANTE, 0) AS CODCOMPROBANTE, ISNULL(T.DESCOMPROBANTE, '') AS DESCOMPROBANTE," & _
                " A.NUMAJUSTE, CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS FECHAAJUSTE, ISNULL(CONVERT(VARCHAR(10), A.FECHAVENCIMIENTO, 103), '') AS FECHAVENCIMIENTO, ISNULL(A.CODCONCEPTO, 0) AS CODCONCEPTO," & _
                " ISNULL(C.NUMCONCEPTO, '') AS NUMCONCEPTO, ISNULL(C.DESCONCEPTO, '') AS DESCONCEPTO, ISNULL(A.CODMONEDA, 0) AS CODMONEDA, A.COTIZACION1, A.COTIZACION2, A.TIPOAJUSTE, A.TOTALCOSTOAJUSTE" & _
                " FROM AJUSTE A INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = A.CODCOMPROBANTE LEFT JOIN CONCEPTO C ON C.CODCONCEPTO = A.CODCONCEPTO" & _
                " WHERE A.CODAJUSTE = " & CODAJUSTE & " AND A.CODEMPRESA = " & EmpCodigo).Tables(0)
        End Function
        ''' <summary>Gives back the stock of the stored lines, takes the items out again (en más) or back (en menos), and deletes the adjustment.</summary>
        Public Function eliminar(ByVal CODAJUSTE As Double, ByVal CODSUCURSAL As Long, ByVal detAjustes As DataTable, ByVal TIPOAJUSTE As Double, ByVal EmpCodigo As Long, ByVal CODCOMPROBANTE As Object, ByVal Importe7 As String, ByVal Importe8 As String, ByVal Importe9 As String, ByVal Fecha10 As String, ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal NUMAJUSTE As String) As Boolean
            ' Revertir builds the statements that give back the lines' stock and delete the lines.
            ' Nothing means there is no such adjustment for this company, so False comes back
            ' before anything runs.
            Dim cod As Long = CLng(CODAJUSTE), sql As List(Of String) = Revertir(cod, EmpCodigo)
            If sql Is Nothing Then Return False
            ' The type comes from the stored header, not from the TIPOAJUSTE argument, so the
            ' items are undone the way they were saved. Rows(0) exists because Revertir has
            ' already found the header. A NULL type gives Val("") = 0, so it is treated as en
            ' menos.
            Dim mas As Boolean = Val(BD.ABD.Consulta("SELECT TIPOAJUSTE FROM AJUSTE WHERE CODAJUSTE = " & cod).Tables(0).Rows(0)(0) & "") = 1
            For Each t As String In New String() {"EQUIPOSSTOCK", "SIMCCARDSTOCK", "TPYSTOCK"}
                ' En más items were created by this adjustment, so they are deleted. En menos
                ' items were marked gone, so they return to stock (ESTADO 0) and lose their link.
                ' For example, for adjustment 15 en más this gives "DELETE FROM EQUIPOSSTOCK WHERE
                ' CODAJUSTE = 15".
                sql.Add(If(mas, "DELETE FROM " & t, "UPDATE " & t & " SET ESTADO = 0, CODAJUSTE = NULL") & " WHERE CODAJUSTE = " & cod)
            Next
            ' The header goes last, after the statements for stock, lines and items.
            sql.Add("DELETE FROM AJUSTE WHERE CODAJUSTE = " & cod & " AND CODEMPRESA = " & EmpCodigo)
            ' If the batch fails, no audit row is written and False comes back.
            If Not Planilla.Lote(sql.ToArray) Then Return False
            ' The audit text is cut to 255 characters, and the date and amount are used as passed.
            Call New SentAuditoria.Auditoria().Insertar(UsuCodigo, "AJUSTES", "ELIMINAR", Left("Ajuste " & NUMAJUSTE & " del " & Fecha10 & " por " & Importe9, 255), CODSUCURSAL, EmpCodigo)
            Return True
        End Function
        ''' <summary>Header, lines, stock and items in one transaction; the new CODAJUSTE, 0 when nothing was stored.</summary>
        Public Function Insertar(ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Long, ByVal CODCOMPROBANTE As Object, ByVal NUMAJUSTE As String, ByVal Fecha7 As String, ByVal Importe8 As String, ByVal Importe9 As String, ByVal CODCONCEPTO As Object, ByVal TIPOAJUSTE As String, ByVal Importe12 As String, ByVal detAjustes As DataTable, ByVal IpMaquina As String, ByVal detDsn As DataTable, ByVal detSimcard As DataTable, ByVal detTarjetas As DataTable, ByVal Fecha18 As String) As Long
            ' The code is the highest CODAJUSTE plus one, so a highest of 41 gives 42. Only a
            ' TIPOAJUSTE whose numeric value is 1 means en más; 0, empty text or any other value
            ' means en menos.
            Dim cod As Long = Funcion.Funcion.Maximo("CODAJUSTE", "AJUSTE") + 1, mas As Boolean = Val(TIPOAJUSTE) = 1
            ' The header statement comes first in the list, so it runs before the lines that refer
            ' to it. Importe8 and Importe9 become the two rates, Fecha7 the adjustment date and
            ' Fecha18 the due date, and the type is stored as 1 or 0.
            Dim sql As New List(Of String) From {"INSERT INTO AJUSTE (CODAJUSTE, NUMAJUSTE, CODSUCURSAL, CODCOMPROBANTE, CODCONCEPTO, CODMONEDA, COTIZACION1, COTIZACION2, FECHAAJUSTE, FECHAVENCIMIENTO," & _
                " TIPOAJUSTE, TOTALCOSTOAJUSTE, IPMAQUINA, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & Planilla.Texto(NUMAJUSTE) & ", " & CODSUCURSAL & ", " & Nul(CODCOMPROBANTE) & ", " & _
                Nul(CODCONCEPTO) & ", " & Nul(CODMONEDA) & ", " & Val(Importe8) & ", " & Val(Importe9) & ", " & F(Fecha7) & ", " & F(Fecha18) & ", " & IIf(mas, 1, 0) & ", " & Val(Importe12) & ", " & _
                Planilla.Texto(IpMaquina) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")"}
            ' With no line left on the screen, 0 comes back before anything runs, so this method
            ' never stores a header without lines.
            If Not Lineas(sql, cod, detAjustes, CODSUCURSAL, mas, EmpCodigo, UsuCodigo) Then Return 0
            ' The item statements follow the lines; a table passed as Nothing is skipped.
            Series(sql, cod, mas, CODSUCURSAL, EmpCodigo, UsuCodigo, detDsn, detSimcard, detTarjetas)
            ' The machine's last number for this branch and voucher only rises. With ULTIMO 120,
            ' NUMAJUSTE "118" leaves it at 120 and "121" sets 121. Non-numeric or zero numbers
            ' skip this statement.
            If Val(NUMAJUSTE) > 0 Then sql.Add("UPDATE DETPC SET ULTIMO = " & Val(NUMAJUSTE) & " WHERE IP = " & Planilla.Texto(IpMaquina) & " AND CODSUCURSAL = " & CODSUCURSAL & _
                " AND CODCOMPROBANTE = " & Val(CODCOMPROBANTE & "") & " AND CODEMPRESA = " & EmpCodigo & " AND ULTIMO < " & Val(NUMAJUSTE))
            ' The whole list goes to Planilla.Lote. The new code comes back on success and 0
            ' otherwise.
            Return If(Planilla.Lote(sql.ToArray), cod, 0)
        End Function
        ''' <summary>Rewrites header and lines: the stored lines' stock is given back before the new lines move theirs (the items stay).</summary>
        Public Function Modificar(ByVal CODAJUSTE As String, ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Long, ByVal CODCOMPROBANTE As Object, ByVal NUMAJUSTE As String, ByVal Fecha8 As String, ByVal Importe9 As String, ByVal Importe10 As String, ByVal CODCONCEPTO As Object, ByVal TIPOAJUSTE As Object, ByVal Importe13 As String, ByVal detAjustes As DataTable, ByVal Fecha15 As String) As Boolean
            ' Revertir undoes the old lines with the stored branch and type before the header
            ' changes. A change of branch or type therefore takes stock back where it was moved
            ' and then moves it under the new values.
            Dim cod As Long = CLng(Val(CODAJUSTE)), mas As Boolean = Val(TIPOAJUSTE & "") = 1, sql As List(Of String) = Revertir(cod, EmpCodigo)
            If sql Is Nothing Then Return False
            ' CODAJUSTE, CODEMPRESA and IPMAQUINA stay as they were.
            sql.Add("UPDATE AJUSTE SET NUMAJUSTE = " & Planilla.Texto(NUMAJUSTE) & ", CODSUCURSAL = " & CODSUCURSAL & ", CODCOMPROBANTE = " & Nul(CODCOMPROBANTE) & ", CODCONCEPTO = " & Nul(CODCONCEPTO) & _
                ", CODMONEDA = " & Nul(CODMONEDA) & ", COTIZACION1 = " & Val(Importe9) & ", COTIZACION2 = " & Val(Importe10) & ", FECHAAJUSTE = " & F(Fecha8) & ", FECHAVENCIMIENTO = " & F(Fecha15) & _
                ", TIPOAJUSTE = " & IIf(mas, 1, 0) & ", TOTALCOSTOAJUSTE = " & Val(Importe13) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODAJUSTE = " & cod & " AND CODEMPRESA = " & EmpCodigo)
            ' Lineas adds the new lines. If none is left, False comes back before Lote runs, so
            ' the reversal is never applied alone. Handsets, SIM cards and TPYs are not touched
            ' here.
            Return Lineas(sql, cod, detAjustes, CODSUCURSAL, mas, EmpCodigo, UsuCodigo) AndAlso Planilla.Lote(sql.ToArray)
        End Function
        Public Function Producto_Sucursal(ByVal p1 As Long, ByVal CODSUCURSAL As Long) As SqlClient.SqlDataReader
            ' The reader has no row when the product never had a branch row.
            Return BD.ABD.Lector("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & p1 & " AND CODSUCURSAL = " & CODSUCURSAL)
        End Function
        ''' <summary>The product's description, currency, line and costs (the branch's when it has them).</summary>
        Public Function Productos_Datos(ByVal p1 As Object, ByVal EmpCodigo As Long, ByVal SucCodigo As Long, ByVal tipocliente As Long, ByVal CODMONEDA As Object) As DataTable
            ' Each cost is the branch's when it is non-zero, otherwise the product's. For example,
            ' a branch ULTIMOCOSTO of 0, or no branch row, with a product cost of 12.5 gives 12.5.
            Return BD.ABD.Consulta("SELECT P.DESPRODUCTO, ISNULL(P.CODMONEDA, 1) AS CODMONEDA, CASE WHEN ISNULL(S.ULTIMOCOSTO, 0) = 0 THEN P.ULTIMOCOSTO ELSE S.ULTIMOCOSTO END AS ULTIMOCOSTO," & _
                " CASE WHEN ISNULL(S.COSTOPROMEDIO, 0) = 0 THEN P.COSTOPROMEDIO ELSE S.COSTOPROMEDIO END AS COSTOPP, ISNULL(P.CODLINEA, 0) AS CODLINEA FROM PRODUCTOS P" & _
                " LEFT JOIN PRODUCTOSUCURSAL S ON S.CODPRODUCTO = P.CODPRODUCTO AND S.CODSUCURSAL = " & SucCodigo & " WHERE P.CODPRODUCTO = " & Val(p1 & "") & " AND P.CODEMPRESA = " & EmpCodigo).Tables(0)
        End Function

        ''' <summary>The lines of the screen's table and their stock move; False when there is none.</summary>
        Private Shared Function Lineas(ByVal sql As List(Of String), ByVal cod As Long, ByVal det As DataTable, ByVal suc As Long, ByVal mas As Boolean, ByVal emp As Long, ByVal usu As Long) As Boolean
            ' n counts only the kept rows, so LINEA runs 1..n without gaps even when rows in
            ' between were deleted on the screen.
            Dim n As Integer = 0
            For Each r As DataRow In det.Rows
                ' The values of a Deleted DataRow cannot be read, so those rows are skipped before
                ' any access.
                If r.RowState = DataRowState.Deleted Then Continue For
                n += 1
                Dim prod As Long = CLng(Val(r("CodProducto") & "")), cant As String = Planilla.Numero(r("Cantidad"))
                ' Both columns are optional. Without FECHAVCTO, vence is the text "NULL", which
                ' tells Mover to leave the expiry table alone.
                Dim vence As String = If(det.Columns.Contains("FECHAVCTO"), F(r("FECHAVCTO")), "NULL"), lote As String = If(det.Columns.Contains("LOTE"), r("LOTE") & "", "")
                sql.Add("INSERT INTO AJUSTEDETALLE (CODAJUSTE, LINEA, CODPRODUCTO, CANTIDADAJUSTE, COSTOULTIMO, COSTOPROMEDIO, FECHAVCTO, LOTE, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & n & ", " & _
                    prod & ", " & cant & ", " & Planilla.Numero(r("Costo")) & ", " & Planilla.Numero(r("Costopromedio")) & ", " & vence & ", " & Planilla.Texto(lote) & ", " & usu & ", GETDATE(), " & emp & ")")
                ' En menos prefixes "-" to the quantity text, so 5 units become CANTIDAD + (-5);
                ' en más adds them as they are.
                sql.AddRange(Mover(prod, suc, IIf(mas, "", "-") & cant, vence, lote, emp))
            Next
            ' True only when at least one line was added.
            Return n > 0
        End Function
        ''' <summary>The statements that move a product's stock at the branch by cantidad (signed SQL text), per expiry too when it has one.</summary>
        Private Shared Function Mover(ByVal prod As Long, ByVal suc As Long, ByVal cantidad As String, ByVal vence As String, ByVal lote As String, ByVal emp As Long) As String()
            ' The zero-quantity row is inserted only when missing, so the UPDATE that follows
            ' always finds a row. For example, product 7 at branch 2 with no row gets a row of 0,
            ' and then + (5) leaves 5.
            Dim donde As String = " WHERE CODPRODUCTO = " & prod & " AND CODSUCURSAL = " & suc, s As New List(Of String) From { _
                "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, CODEMPRESA) SELECT " & prod & ", " & suc & ", 0, " & emp & " WHERE NOT EXISTS (SELECT 1 FROM PRODUCTOSUCURSAL" & donde & ")", _
                "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + (" & cantidad & ")" & donde}
            ' donde is widened with date and lot only after the branch statements were built, so
            ' those keep the product-and-branch filter.
            If vence <> "NULL" Then
                donde &= " AND FECHAVCTO = " & vence & " AND LOTE = " & Planilla.Texto(lote)
                s.Add("INSERT INTO PRODUCTOSUCURSALVENCIMIENTO (CODPRODUCTO, CODSUCURSAL, FECHAVCTO, LOTE, CANTIDAD, CODEMPRESA) SELECT " & prod & ", " & suc & ", " & vence & ", " & Planilla.Texto(lote) & ", 0, " & emp & _
                    " WHERE NOT EXISTS (SELECT 1 FROM PRODUCTOSUCURSALVENCIMIENTO" & donde & ")")
                s.Add("UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = CANTIDAD + (" & cantidad & ")" & donde)
            End If
            ' Each INSERT comes before its UPDATE, and the caller runs them in that order.
            Return s.ToArray
        End Function
        ''' <summary>Gives back the stock of the stored lines and deletes them; Nothing when the adjustment does not exist.</summary>
        Private Shared Function Revertir(ByVal cod As Long, ByVal emp As Long) As List(Of String)
            ' The LEFT JOIN returns the header even without lines (one row with a NULL product).
            ' This tells "no adjustment" (0 rows) apart from "no lines".
            Dim t As DataTable = BD.ABD.Consulta("SELECT A.CODSUCURSAL, A.TIPOAJUSTE, D.CODPRODUCTO, D.CANTIDADAJUSTE, D.FECHAVCTO, ISNULL(D.LOTE, '') AS LOTE FROM AJUSTE A LEFT JOIN AJUSTEDETALLE D ON D.CODAJUSTE = A.CODAJUSTE" & _
                " WHERE A.CODAJUSTE = " & cod & " AND A.CODEMPRESA = " & emp).Tables(0)
            If t.Rows.Count = 0 Then Return Nothing
            Dim sql As New List(Of String)
            For Each r As DataRow In t.Rows
                ' This skips that NULL row of a header without lines.
                If IsDBNull(r("CODPRODUCTO")) Then Continue For
                ' The invariant culture keeps a point as the decimal separator, so 2.5 stays "2.5"
                ' in the SQL and does not become "2,5".
                Dim cant As String = CDec(r("CANTIDADAJUSTE")).ToString(Globalization.CultureInfo.InvariantCulture)
                ' The sign is the opposite of the original move: a stored en más line of 5 gives
                ' "-5", and an en menos line gives "5" back. The stored branch, expiry and lot hit
                ' the same rows that were moved.
                sql.AddRange(Mover(CLng(r("CODPRODUCTO")), CLng(r("CODSUCURSAL")), IIf(CInt(r("TIPOAJUSTE")) = 1, "-", "") & cant, F(r("FECHAVCTO")), r("LOTE") & "", emp))
            Next
            ' The lines are deleted after the stock statements; the callers then add the new
            ' lines, or none.
            sql.Add("DELETE FROM AJUSTEDETALLE WHERE CODAJUSTE = " & cod)
            Return sql
        End Function
        ''' <summary>En más: the handsets, SIM cards and TPY ranges listed come into the branch's stock; en menos: the ones chosen leave it (ESTADO 1).</summary>
        Private Shared Sub Series(ByVal sql As List(Of String), ByVal cod As Long, ByVal mas As Boolean, ByVal suc As Long, ByVal emp As Long, ByVal usu As Long, ByVal detDsn As DataTable, ByVal detSimcard As DataTable, ByVal detTarjetas As DataTable)
            ' The shared tail of every item INSERT. Each statement puts its own code and number
            ' before it.
            Dim cols As String = ", CODPRODUCTO, CODSUCURSAL, ESTADO, CODAJUSTE, CODUSUARIO, FECGRA, CODEMPRESA) VALUES ("
            ' Each entry holds the table, the stock table, the code column, the number column, and
            ' the screen's code and number columns. Handsets and SIM cards go through the same
            ' loop.
            For Each s In New Object() {New Object() {detDsn, "EQUIPOSSTOCK", "CODEQUIPO", "ESN", "CodDsn", "ESN"}, New Object() {detSimcard, "SIMCCARDSTOCK", "CODSIMCARD", "NUMSINCARD", "CodSimcard", "NUMSIMCARD"}}
                ' codigos starts with "0" so the IN list below is never empty. sig starts at the
                ' current highest code.
                Dim t As DataTable = s(0), codigos As New List(Of String) From {"0"}, sig As Long = Funcion.Funcion.Maximo(s(2), s(1))
                If t Is Nothing Then Continue For
                For Each r As DataRow In t.Rows
                    If r.RowState = DataRowState.Deleted Then Continue For
                    sig += 1
                    ' En más gives each row the next code, its trimmed number, ESTADO 0 and this
                    ' adjustment's code. With a highest CODEQUIPO of 300, two rows get 301 and
                    ' 302.
                    If mas Then sql.Add("INSERT INTO " & s(1) & " (" & s(2) & ", " & s(3) & cols & sig & ", " & Planilla.Texto((r(s(5)) & "").Trim) & ", " & CLng(Val(r("CodProducto") & "")) & ", " & suc & ", 0, " & cod & ", " & usu & ", GETDATE(), " & emp & ")")
                    codigos.Add(CLng(Val(r(s(4)) & "")).ToString)
                Next
                ' En menos marks only items still in stock at this branch. Chosen codes already
                ' gone or at another branch stay unchanged. For example, "IN (0, 301, 305)".
                If Not mas Then sql.Add("UPDATE " & s(1) & " SET ESTADO = 1, CODAJUSTE = " & cod & " WHERE ESTADO = 0 AND CODSUCURSAL = " & suc & " AND " & s(2) & " IN (" & String.Join(", ", codigos) & ")")
            Next
            ' TPYs are handled only when the table exists and has the range columns CargarTpy
            ' produces.
            If detTarjetas Is Nothing OrElse Not detTarjetas.Columns.Contains("DesdeCodigo") Then Exit Sub
            Dim tpy As Long = Funcion.Funcion.Maximo("CODTPY", "TPYSTOCK")
            For Each r As DataRow In detTarjetas.Rows
                If r.RowState = DataRowState.Deleted Then Continue For
                Dim desde As String = (r("DesdeCodigo") & "").Trim, hasta As String = (r("HastaCodigo") & "").Trim, prod As Long = CLng(Val(r("CodProducto") & ""))
                If Not mas Then
                    ' The whole range leaves through the same length and BETWEEN filter
                    ' CargarTarjetasValidadas counts with.
                    sql.Add("UPDATE TPYSTOCK SET ESTADO = 1, CODAJUSTE = " & cod & " WHERE ESTADO = 0 AND CODPRODUCTO = " & prod & " AND CODSUCURSAL = " & suc & " AND LEN(NUMPTY) = " & desde.Length & _
                        " AND NUMPTY BETWEEN " & Planilla.Texto(desde) & " AND " & Planilla.Texto(hasta))
                    Continue For
                End If
                Dim lote As New System.Text.StringBuilder
                ' Each number is padded back to desde's length: "0098" to "0100" inserts 0098,
                ' 0099 and 0100. If hasta is below desde, the loop does not run.
                For k As Long = CLng(Val(desde)) To CLng(Val(hasta))
                    tpy += 1
                    lote.AppendLine("INSERT INTO TPYSTOCK (CODTPY, NUMPTY" & cols & tpy & ", '" & k.ToString.PadLeft(desde.Length, "0"c) & "', " & prod & ", " & suc & ", 0, " & cod & ", " & usu & ", GETDATE(), " & emp & ")")
                Next
                ' The INSERTs of one range go into the list as a single multi-line text, and an
                ' empty range adds nothing.
                If lote.Length > 0 Then sql.Add(lote.ToString)
            Next
        End Sub
    End Class
End Namespace
