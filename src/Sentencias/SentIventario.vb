Namespace Global.SentIventario
    ''' <summary>
    ''' Inventory counts per branch: CargarDsn, CargarSimCard and CargarTpy load a count's serial
    ''' items, Insertar and eliminar write or remove an open count, and the Cierre methods apply
    ''' open counts to the branch's stock.
    ''' </summary>
    Public Class Inventario
        ' The telephony items an inventory counted (EQUIPOSSTOCK, SIMCCARDSTOCK, TPYSTOCK), as the screen's grids hold them.
        Public Function CargarDsn(ByVal p1 As Long) As DataTable
            ' CODEQUIPO comes out as CodDsn, and each serial item counts as 1.
            Return Series("SELECT E.CODPRODUCTO AS CodProducto, E.CODEQUIPO AS CodDsn, P.DESPRODUCTO AS Descripcion, E.ESN, 1 AS Cantidad FROM EQUIPOSSTOCK E", "E.CODEQUIPO", p1, "detEsn")
        End Function
        Public Function CargarSimCard(ByVal p1 As Long) As DataTable
            Return Series("SELECT E.CODSIMCARD AS CodSimcard, E.CODPRODUCTO AS CodProducto, P.DESPRODUCTO AS Descripcion, E.NUMSINCARD AS NUMSIMCARD, 1 AS Cantidad, ISNULL(E.NUMTELEFONO, '') AS NumTelefono FROM SIMCCARDSTOCK E", "E.CODSIMCARD", p1, "SimCard")
        End Function
        Public Function CargarTpy(ByVal p1 As Long) As DataTable
            Return Series("SELECT E.CODTPY AS CodTpy, E.CODPRODUCTO AS CodProducto, P.DESPRODUCTO AS Descripcion, E.NUMPTY AS NUMTPY, 1 AS Cantidad FROM TPYSTOCK E", "E.CODTPY", p1, "Tarjetas")
        End Function
        Private Shared Function Series(ByVal sql As String, ByVal orden As String, ByVal cod As Long, ByVal nombre As String) As DataTable
            ' sql must alias its stock table as E and stop before any WHERE, since the PRODUCTOS
            ' join, the count filter and the ORDER BY are appended here; the INNER JOIN leaves out
            ' items whose product row is missing.
            Dim dt As DataTable = BD.ABD.Consulta(sql & " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = E.CODPRODUCTO WHERE E.CODINVENTARIO = " & cod & " ORDER BY " & orden).Tables(0)
            dt.TableName = nombre
            ' Lin is put first and numbered 1 to n in query order, so three rows get 1, 2 and 3.
            dt.Columns.Add("Lin", GetType(Long)).SetOrdinal(0)
            For i As Integer = 0 To dt.Rows.Count - 1 : dt.Rows(i)("Lin") = i + 1 : Next
            Return dt
        End Function
        ' The closes: the open counts (ESTADO 0) of the branch of that type (1 general, 0 partial) dated
        ' up to Fecha4 set the branch's stock; a general one also leaves the products it did not count at 0.
        ' Each line keeps the stock it replaced (STOCKANTERIOR). 1 closed, 2 nothing to close, -1 failed.
        Public Function CierreInventarioGeneral(ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p3 As Object, ByVal Fecha4 As String, ByVal p5 As Integer) As Long
            ' Val(p3 & "") turns Nothing or empty into branch 0 and "12" into 12; p5, not the
            ' method called, picks the count type.
            Return Cerrar(UsuCodigo, EmpCodigo, Val(p3 & ""), Fecha4, p5)
        End Function
        Public Function CierreInventarioParcial(ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p3 As Integer, ByVal Fecha4 As String, ByVal p5 As Integer) As Long
            ' Same Cerrar as CierreInventarioGeneral, with the branch taken as given; p5 still
            ' sets the count type.
            Return Cerrar(UsuCodigo, EmpCodigo, p3, Fecha4, p5)
        End Function
        Private Shared Function Cerrar(ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal suc As Long, ByVal fecha As String, ByVal tipo As Integer) As Long
            Dim cods As New List(Of String)
            For Each r As DataRow In BD.ABD.Consulta("SELECT CODINVENTARIO FROM INVENTARIO WHERE ESTADO = 0 AND TIPOINVENTARIO = " & tipo & " AND CODSUCURSAL = " & suc & _
                " AND CODEMPRESA = " & EmpCodigo & " AND FECHAINVENTARIO <= " & SentOTTelecel.Planilla.Fecha(fecha)).Tables(0).Rows
                cods.Add(CStr(r(0)))
            Next
            ' No open count matched: 2 is returned and nothing is written.
            If cods.Count = 0 Then Return 2
            ' With counts 4 and 7, inv is " IN (4, 7)" and contado selects every product on their
            ' lines.
            Dim inv As String = " IN (" & String.Join(", ", cods.ToArray) & ")", contado As String = " IN (SELECT CODPRODUCTO FROM INVENTARIODETALLE WHERE CODINVENTARIO" & inv & ")"
            ' A general close (tipo 1) reaches every product row of the branch, so products no
            ' line counted fall to 0 through the ISNULL below; a partial one reaches only counted
            ' products.
            Dim cuales As String = " WHERE CODSUCURSAL = " & suc & If(tipo = 1, "", " AND CODPRODUCTO" & contado)
            ' Order matters: STOCKANTERIOR is saved before the stock is overwritten; missing
            ' PRODUCTOSUCURSAL rows are created at 0 so the update reaches new products;
            ' quantities are summed across all counts closed, so 5 and 3 of a product give 8, and
            ' every line of that product records the same previous stock; expiry rows are cleared
            ' and rebuilt per product, date and lot; only then are the counts marked closed.
            ' Lote's True maps to 1, False to -1.
            Return If(SentOTTelecel.Planilla.Lote( _
                "UPDATE INVENTARIODETALLE SET STOCKANTERIOR = ISNULL((SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = INVENTARIODETALLE.CODPRODUCTO AND PS.CODSUCURSAL = " & suc & "), 0) WHERE CODINVENTARIO" & inv, _
                "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, CODUSUARIO, FECGRA, CODEMPRESA) SELECT DISTINCT CODPRODUCTO, " & suc & ", 0, " & UsuCodigo & ", GETDATE(), " & EmpCodigo & _
                " FROM INVENTARIODETALLE D WHERE CODINVENTARIO" & inv & " AND NOT EXISTS (SELECT 1 FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = D.CODPRODUCTO AND PS.CODSUCURSAL = " & suc & ")", _
                "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = ISNULL((SELECT SUM(D.CANTIDAD) FROM INVENTARIODETALLE D WHERE D.CODINVENTARIO" & inv & " AND D.CODPRODUCTO = PRODUCTOSUCURSAL.CODPRODUCTO), 0)," & _
                " CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE()" & cuales, _
                "DELETE FROM PRODUCTOSUCURSALVENCIMIENTO" & cuales, _
                "INSERT INTO PRODUCTOSUCURSALVENCIMIENTO (CODPRODUCTO, CODSUCURSAL, FECHAVCTO, LOTE, CANTIDAD, CODUSUARIO, FECGRA, CODEMPRESA) SELECT CODPRODUCTO, " & suc & ", VENCIMIENTO, ISNULL(LOTE, ''), SUM(CANTIDAD), " & _
                UsuCodigo & ", GETDATE(), " & EmpCodigo & " FROM INVENTARIODETALLE WHERE VENCIMIENTO IS NOT NULL AND CODINVENTARIO" & inv & " GROUP BY CODPRODUCTO, VENCIMIENTO, ISNULL(LOTE, '')", _
                "UPDATE INVENTARIO SET ESTADO = 1, CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODINVENTARIO" & inv), 1, -1)
        End Function
        Public Function drDetalle(ByVal CODINVENTARIO As Double) As SqlClient.SqlDataReader
            ' The caller must close the returned SqlDataReader. Lines come in LINEA order, a
            ' product without currency takes the count's, and a missing expiry reads as empty
            ' text.
            Return BD.ABD.Lector("SELECT P.CODIGOBARRA, D.CODPRODUCTO, ISNULL(P.CODLINEA, 0) AS CODLINEA, P.DESPRODUCTO, ISNULL(P.CODMONEDA, I.CODMONEDA) AS CODMONEDA, D.CANTIDAD, D.COSTOULTIMO, D.COSTOPROMEDIO," & _
                " ISNULL(CONVERT(VARCHAR(10), D.VENCIMIENTO, 103), '') AS VENCIMIENTO, ISNULL(D.LOTE, '') AS LOTE FROM INVENTARIODETALLE D INNER JOIN INVENTARIO I ON I.CODINVENTARIO = D.CODINVENTARIO" & _
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODINVENTARIO = " & CODINVENTARIO & " ORDER BY D.LINEA")
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Every count of the company, open or closed, by ascending code.
            Return BD.ABD.Consulta("SELECT CODINVENTARIO FROM INVENTARIO WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODINVENTARIO").Tables(0)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODINVENTARIO As Double) As DataTable
            ' The LEFT JOINs keep the header when its branch or voucher type row is missing; the
            ' date comes as dd/mm/yyyy text.
            Return BD.ABD.Consulta("SELECT S.NUMSUCURSAL, I.CODSUCURSAL, S.DESSUCURSAL, T.NUMTIPOCOMPRO, I.CODCOMPROBANTE, T.DESCOMPROBANTE, I.NUMINVENTARIO," & _
                " CONVERT(VARCHAR(10), I.FECHAINVENTARIO, 103) AS FECHAINVENTARIO, I.CODMONEDA, I.ESTADO, I.COTIZACION1, I.COTIZACION2, I.TIPOINVENTARIO FROM INVENTARIO I" & _
                " LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = I.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = I.CODCOMPROBANTE WHERE I.CODINVENTARIO = " & CODINVENTARIO).Tables(0)
        End Function
        ' Removes an open count with its lines; the telephony items only it brought in go, the others forget it.
        Public Function eliminar(ByVal CODINVENTARIO As Double, ByVal CODSUCURSAL As Object, ByVal detInventario As DataTable, ByVal TIPOINVENTARIO As String, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal CODCOMPROBANTE As Object, ByVal CODMONEDA As Object, ByVal NUMINVENTARIO As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Fecha12 As String) As Boolean
            Dim donde As String = " WHERE CODINVENTARIO = " & CODINVENTARIO
            ' Only an open count (ESTADO 0) of this company is removed; otherwise False is
            ' returned with nothing written.
            If CInt(BD.ABD.Consulta("SELECT COUNT(*) FROM INVENTARIO" & donde & " AND ESTADO = 0 AND CODEMPRESA = " & EmpCodigo).Tables(0).Rows(0)(0)) = 0 Then Return False
            Dim sql As New List(Of String)
            For Each t As String In New String() {"EQUIPOSSTOCK", "SIMCCARDSTOCK", "TPYSTOCK"}
                ' The DELETE runs first on each table: items with no purchase, sale, transfer or
                ' adjustment go, and the UPDATE then unlinks the rest; the other way round, the
                ' UPDATE would clear CODINVENTARIO and the DELETE would match nothing.
                sql.Add("DELETE FROM " & t & donde & " AND CODCOMPRA IS NULL AND CODVENTA IS NULL AND CODTRANSFERENCIA IS NULL AND CODAJUSTE IS NULL")
                sql.Add("UPDATE " & t & " SET CODINVENTARIO = NULL" & donde)
            Next
            ' Lines go before the header they belong to.
            sql.Add("DELETE FROM INVENTARIODETALLE" & donde)
            sql.Add("DELETE FROM INVENTARIO" & donde)
            Return SentOTTelecel.Planilla.Lote(sql.ToArray)
        End Function
        ' A new open count with its lines and telephony items; its CODINVENTARIO, 0 when not saved
        ' (no number, or the number already used for the voucher).
        Public Function Insertar(ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal CODCOMPROBANTE As Object, ByVal NUMINVENTARIO As String, ByVal Fecha7 As String, ByVal ESTADO As String, ByVal Importe9 As String, ByVal Importe10 As String, ByVal TIPOINVENTARIO As String, ByVal detInventario As DataTable, ByVal IpMaquina As String, ByVal detDsn As DataTable, ByVal detSimcard As DataTable, ByVal detTarjetas As DataTable) As Long
            ' Val of Nothing or non-numeric text gives 0 for branch and voucher type.
            Dim num As String = SentOTTelecel.Planilla.Texto(NUMINVENTARIO.Trim), suc As Long = Val(CODSUCURSAL & ""), comp As Long = Val(CODCOMPROBANTE & "")
            ' An empty number, or one already used for this voucher type in the company, returns 0
            ' with nothing written.
            If NUMINVENTARIO.Trim = "" OrElse CInt(BD.ABD.Consulta("SELECT COUNT(*) FROM INVENTARIO WHERE NUMINVENTARIO = " & num & " AND CODCOMPROBANTE = " & comp & _
                " AND CODEMPRESA = " & EmpCodigo).Tables(0).Rows(0)(0)) > 0 Then Return 0
            ' The new code is one above what Maximo returns; fin closes every VALUES list with
            ' user, time and company.
            Dim cod As Long = Funcion.Funcion.Maximo("CODINVENTARIO", "INVENTARIO") + 1, fin As String = ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")"
            ' Besides the header, DETPC's ULTIMO for this machine, branch and voucher type is
            ' raised to the new number only when it is higher: with ULTIMO 120, number 118 leaves
            ' 120.
            Dim sql As New List(Of String) From {"INSERT INTO INVENTARIO (CODINVENTARIO, NUMINVENTARIO, CODSUCURSAL, CODCOMPROBANTE, CODMONEDA, COTIZACION1, COTIZACION2, FECHAINVENTARIO, ESTADO, TIPOINVENTARIO, IPMAQUINA, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                " VALUES (" & cod & ", " & num & ", " & suc & ", " & comp & ", " & Val(CODMONEDA & "") & ", " & SentInformes.Comision.Base(Importe9) & ", " & SentInformes.Comision.Base(Importe10) & ", " & _
                SentOTTelecel.Planilla.Fecha(Fecha7) & ", " & Val(ESTADO) & ", " & Val(TIPOINVENTARIO) & ", " & SentOTTelecel.Planilla.Texto(IpMaquina) & fin, _
                "UPDATE DETPC SET ULTIMO = " & Val(NUMINVENTARIO) & " WHERE IP = " & SentOTTelecel.Planilla.Texto(IpMaquina) & " AND CODSUCURSAL = " & suc & " AND CODCOMPROBANTE = " & comp & _
                " AND CODEMPRESA = " & EmpCodigo & " AND ULTIMO < " & Val(NUMINVENTARIO)}
            For Each r As DataRow In detInventario.Rows
                ' Deleted grid rows are skipped, since reading their values throws; an empty lot
                ' is stored as NULL.
                If r.RowState <> DataRowState.Deleted Then sql.Add("INSERT INTO INVENTARIODETALLE (CODINVENTARIO, LINEA, CODPRODUCTO, CANTIDAD, COSTOULTIMO, COSTOPROMEDIO, VENCIMIENTO, LOTE, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & _
                    cod & ", " & r("Lin") & ", " & r("CodProducto") & ", " & SentOTTelecel.Planilla.Numero(r("Cantidad")) & ", " & SentOTTelecel.Planilla.Numero(r("UltimoCosto")) & ", " & _
                    SentOTTelecel.Planilla.Numero(r("CostoPromedio")) & ", " & SentOTTelecel.Planilla.Fecha(r("Vencimiento")) & ", " & If(Trim(r("Lote") & "") = "", "NULL", SentOTTelecel.Planilla.Texto(r("Lote"))) & fin)
            Next
            ' Each entry names the stock table, its key column, its serial column and the grid
            ' column that holds the serial; the loop below picks detDsn, detTarjetas or detSimcard
            ' by table.
            For Each t As String() In New String()() {New String() {"EQUIPOSSTOCK", "CODEQUIPO", "ESN", "ESN"}, New String() {"SIMCCARDSTOCK", "CODSIMCARD", "NUMSINCARD", "NUMSIMCARD"}, New String() {"TPYSTOCK", "CODTPY", "NUMPTY", "NUMTPY"}}
                For Each r As DataRow In If(t(0) = "EQUIPOSSTOCK", detDsn, If(t(0) = "TPYSTOCK", detTarjetas, detSimcard)).Rows
                    If r.RowState = DataRowState.Deleted Then Continue For
                    ' An item is matched by serial within the company.
                    Dim serie As String = t(2) & " = " & SentOTTelecel.Planilla.Texto(r(t(3))) & " AND CODEMPRESA = " & EmpCodigo
                    ' The UPDATE ties an existing item to this count; the INSERT adds it only when
                    ' no row with that serial exists, keyed one above the table's current maximum,
                    ' with ESTADO 0 and with fin's closing parenthesis removed, since it is a
                    ' SELECT rather than a VALUES list.
                    sql.Add("UPDATE " & t(0) & " SET CODINVENTARIO = " & cod & " WHERE " & serie)
                    sql.Add("INSERT INTO " & t(0) & " (" & t(1) & ", " & t(2) & ", CODPRODUCTO, CODSUCURSAL, ESTADO, CODINVENTARIO, CODUSUARIO, FECGRA, CODEMPRESA) SELECT M.C, " & _
                        SentOTTelecel.Planilla.Texto(r(t(3))) & ", " & Val(r("CodProducto") & "") & ", " & suc & ", 0, " & cod & fin.Remove(fin.Length - 1) & " FROM (SELECT ISNULL(MAX(" & t(1) & "), 0) + 1 AS C FROM " & t(0) & ") M" & _
                        " WHERE NOT EXISTS (SELECT 1 FROM " & t(0) & " WHERE " & serie & ")")
                Next
            Next
            ' cod when Lote reports success, otherwise 0.
            Return If(SentOTTelecel.Planilla.Lote(sql.ToArray), cod, 0)
        End Function
        ' One line of a migrated inventory (inventariomigr): product p2 counted p4 at cost p3, lot p5 (0: none).
        Public Function InsertarDetalle(ByVal CodInventario As Long, ByVal p2 As Long, ByVal p3 As Decimal, ByVal p4 As Long, ByVal p5 As Long) As Boolean
            ' Invariant culture writes the cost with a point, so 12,5 in a comma culture becomes
            ' 12.5 in the SQL.
            Dim costo = p3.ToString(Globalization.CultureInfo.InvariantCulture)
            ' LINEA is one above the count's highest, and 1 for its first line since the LEFT JOIN
            ' gives NULL; user and company are copied from the header, and when no header has
            ' CodInventario the SELECT yields no row, so no line is written. p5 is stored as
            ' quoted text, and 0 as NULL.
            Return SentOTTelecel.Planilla.Lote("INSERT INTO INVENTARIODETALLE (CODINVENTARIO, LINEA, CODPRODUCTO, CANTIDAD, COSTOULTIMO, COSTOPROMEDIO, LOTE, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                " SELECT " & CodInventario & ", ISNULL(MAX(D.LINEA), 0) + 1, " & p2 & ", " & p4 & ", " & costo & ", " & costo & ", " & If(p5 > 0, "'" & p5 & "'", "NULL") & _
                ", I.CODUSUARIO, GETDATE(), I.CODEMPRESA FROM INVENTARIO I LEFT OUTER JOIN INVENTARIODETALLE D ON D.CODINVENTARIO = I.CODINVENTARIO" & _
                " WHERE I.CODINVENTARIO = " & CodInventario & " GROUP BY I.CODUSUARIO, I.CODEMPRESA")
        End Function
        ' The header of a migrated inventory, dated today, open, in the main currency: its CODINVENTARIO (also its number), 0 when it fails.
        Public Function InsertarMigra(ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CodSucursal As Long, ByVal p4 As Long) As Long
            ' The code also serves as NUMINVENTARIO.
            Dim cod = Funcion.Funcion.Maximo("CODINVENTARIO", "INVENTARIO") + 1
            ' Currency is the smallest CODMONEDA of the company whose NUMMONEDA matches the
            ' configuration's MONEDA1; the date goes through dd/mm/yyyy text to drop the time;
            ' rates are 1 and 1, ESTADO 0 (open), TIPOINVENTARIO 1.
            If Not SentOTTelecel.Planilla.Lote("INSERT INTO INVENTARIO (CODINVENTARIO, NUMINVENTARIO, CODSUCURSAL, CODCOMPROBANTE, CODMONEDA, COTIZACION1, COTIZACION2, FECHAINVENTARIO, ESTADO, TIPOINVENTARIO, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                " VALUES (" & cod & ", '" & cod & "', " & CodSucursal & ", " & p4 & ", (SELECT MIN(M.CODMONEDA) FROM MONEDA M INNER JOIN CONFIGURACION C ON C.MONEDA1 = M.NUMMONEDA AND C.CODEMPRESA = M.CODEMPRESA WHERE M.CODEMPRESA = " & EmpCodigo & ")," & _
                " 1, 1, CONVERT(DATETIME, CONVERT(VARCHAR(10), GETDATE(), 103), 103), 0, 1, " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")") Then Return 0
            Return cod
        End Function
        Public Function Productos_Datos(ByVal cod As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal tipocliente As Long, ByVal CODMONEDA As Object) As DataTable
            ' The branch's costs win unless missing or 0 (NULLIF), so a branch ULTIMOCOSTO of 0
            ' with a product cost of 50 gives 50; a product without currency takes CODMONEDA.
            Return BD.ABD.Consulta("SELECT P.DESPRODUCTO, ISNULL(P.CODMONEDA, " & Val(CODMONEDA & "") & ") AS CODMONEDA, ISNULL(NULLIF(S.ULTIMOCOSTO, 0), P.ULTIMOCOSTO) AS ULTIMOCOSTO," & _
                " ISNULL(NULLIF(S.COSTOPROMEDIO, 0), P.COSTOPROMEDIO) AS COSTOPROMEDIO, ISNULL(P.CODLINEA, 0) AS CODLINEA FROM PRODUCTOS P LEFT JOIN PRODUCTOSUCURSAL S ON S.CODPRODUCTO = P.CODPRODUCTO" & _
                " AND S.CODSUCURSAL = " & Val(CODSUCURSAL & "") & " WHERE P.CODPRODUCTO = " & cod & " AND P.CODEMPRESA = " & EmpCodigo).Tables(0)
        End Function
    End Class
End Namespace
