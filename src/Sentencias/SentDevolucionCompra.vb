Imports SentOTTelecel

Namespace Global.SentDevolucionCompra
    ''' <summary>
    ''' Returns to a supplier (DEVOLUCIONCOMPRA, lines DEVOLUCIONCOMPRADETALLE): the goods leave the
    ''' branch's stock (PRODUCTOSUCURSAL, products that keep stock), and the SIM cards, handsets
    ''' and TPYs returned leave the telephony stock (ESTADO 1), recorded in DEVOLUCIONCOMPRASERIE.
    ''' Deleting a return puts everything back. The screen's lines hold amounts as shown (current
    ''' culture); totals come in SQL form.
    ''' </summary>
    Public Class DevolucionCompra
        ''' <summary>
        ''' This adds up every return of the purchase, with no state filter, and gives 0 when there
        ''' are none.
        ''' </summary>
        Public Function cantidad_devuelta(ByVal CODCOMPRA As Object, ByVal CODPRODUCTO As Object) As Decimal
            Return CDec(BD.ABD.Consulta("SELECT ISNULL(SUM(DD.CANTIDADDEVUELTA), 0) FROM DEVOLUCIONCOMPRADETALLE DD INNER JOIN DEVOLUCIONCOMPRA D ON D.CODDEVOLUCION = DD.CODDEVOLUCION" & _
                " WHERE D.CODCOMPRA = " & Val(CODCOMPRA) & " AND DD.CODPRODUCTO = " & Val(CODPRODUCTO)).Tables(0).Rows(0)(0))
        End Function
        ''' <summary>What is still owed of a purchase: its total less the returns made of it.</summary>
        Public Function SaldoFactura(ByVal CODCOMPRA As Long) As Decimal
            ' For example, a purchase of 1000 with returns of 300 and 200 leaves 500. A missing
            ' purchase counts as 0, so the result can be negative.
            Return CDec(BD.ABD.Consulta("SELECT ISNULL((SELECT TOTALCOMPRA FROM COMPRAS WHERE CODCOMPRA = " & CODCOMPRA & "), 0) - ISNULL((SELECT SUM(TOTALDEVOLUCION) FROM DEVOLUCIONCOMPRA WHERE CODCOMPRA = " & CODCOMPRA & "), 0)").Tables(0).Rows(0)(0))
        End Function
        ''' <summary>
        ''' Unlike the customer side, a product without a currency gives 0 here, and the lookup is
        ''' not limited to a company.
        ''' </summary>
        Public Function ProductoDatos(ByVal p1 As Object) As DataTable
            Return BD.ABD.Consulta("SELECT P.DESPRODUCTO, ISNULL(P.CODMONEDA, 0) AS CODMONEDA, P.ULTIMOCOSTO, P.COSTOPROMEDIO AS COSTOPP, 0 AS PORCENTAJEDESCUENTO," & _
                " ISNULL(I.PORCENTAJEIVA, 0) AS PORCENTAJEIVA, ISNULL(I.COHEFICIENTE, 1) AS COHEFICIENTE, ISNULL(P.CODLINEA, 0) AS CODLINEA FROM PRODUCTOS P LEFT JOIN IVA I ON I.CODIVA = P.CODIVA" & _
                " WHERE P.CODPRODUCTO = " & Val(p1)).Tables(0)
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return BD.ABD.Consulta("SELECT CODDEVOLUCION FROM DEVOLUCIONCOMPRA WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODDEVOLUCION").Tables(0)
        End Function
        ''' <summary>
        ''' The INNER JOINs mean a return whose supplier, branch, comprobante or currency row is
        ''' missing gives no row. CLng rounds the Double code.
        ''' </summary>
        Public Function DsRecorrerDescripcion(ByVal CODDEVOLUCION As Double) As DataTable
            Return BD.ABD.Consulta("SELECT D.CODDEVOLUCION, P.NUMPROVEEDOR, D.CODPROVEEDOR, RTRIM(P.APELLIDO) + ' ' + ISNULL(RTRIM(P.NOMBRE), '') AS NOMBREPROVEEDOR, S.NUMSUCURSAL, D.CODSUCURSAL, S.DESSUCURSAL," & _
                " T.NUMTIPOCOMPRO, D.CODCOMPROBANTE, T.DESCOMPROBANTE, D.NUMDEVOLUCION, CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, ISNULL(D.NROTIMBRADO, '') AS NROTIMBRADO," & _
                " M.NUMMONEDA, D.CODMONEDA, D.COTIZACION1, D.COTIZACION2, D.TOTALEXENTA, D.TOTALGRAVADA, D.TOTALDESCUENTO, D.TOTALIVA, D.TOTALDEVOLUCION," & _
                " ISNULL(TC.NUMTIPOCOMPRO, '') AS NUMCOMPROBANTECOMPRA, ISNULL(C.CODCOMPROBANTE, 0) AS CODCOMPROBANTECOMPRA, ISNULL(TC.DESCOMPROBANTE, '') AS DESCOMPROBANTECOMPRA," & _
                " ISNULL(C.NUMCOMPRA, '') AS NUMCOMPRA, ISNULL(D.CODCOMPRA, 0) AS CODCOMPRA, ISNULL(U.DESUSUARIO, '') AS USUARIO" & _
                " FROM DEVOLUCIONCOMPRA D INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = D.CODPROVEEDOR INNER JOIN SUCURSAL S ON S.CODSUCURSAL = D.CODSUCURSAL" & _
                " INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = D.CODCOMPROBANTE INNER JOIN MONEDA M ON M.CODMONEDA = D.CODMONEDA LEFT JOIN COMPRAS C ON C.CODCOMPRA = D.CODCOMPRA" & _
                " LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE LEFT JOIN USUARIO U ON U.CODUSUARIO = D.CODUSUARIO WHERE D.CODDEVOLUCION = " & CLng(CODDEVOLUCION)).Tables(0)
        End Function
        ''' <summary>
        ''' The currency comes from the line, then the product, then 0. The alias DESC is quoted
        ''' because it is a SQL keyword.
        ''' </summary>
        Public Function DsRecorrerDetalle(ByVal CODDEVOLUCION As Double) As DataTable
            Return BD.ABD.Consulta("SELECT DD.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, ISNULL(DD.CODMONEDA, ISNULL(P.CODMONEDA, 0)) AS CODMONEDA, ISNULL(P.CODLINEA, 0) AS CODLINEA," & _
                " ISNULL(CONVERT(VARCHAR(10), DD.FECHAVCTO, 103), '') AS FECHAVCTO, ISNULL(DD.LOTE, '') AS LOTE, DD.IVA, 1 + DD.IVA / 100 AS COHEFICIENTE, DD.CANTIDADDEVUELTA, DD.COSTOBRUTO," & _
                " DD.COSTOULTIMO, DD.PORDESC AS ""DESC"", DD.COSTOPROMEDIO FROM DEVOLUCIONCOMPRADETALLE DD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = DD.CODPRODUCTO" & _
                " WHERE DD.CODDEVOLUCION = " & CLng(CODDEVOLUCION) & " ORDER BY DD.LINEA").Tables(0)
        End Function

        ''' <summary>
        ''' Every statement is collected in a list and sent as one Planilla.Lote call. The result is
        ''' the new code when Lote succeeds and 0 otherwise. Importe10 to Importe16 map in order to
        ''' COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDEVOLUCION and
        ''' TOTALDESCUENTO, and Importe18 maps to PORCENTAJEDESCUENTO.
        ''' </summary>
        Public Function insertar(ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal CODPROVEEDOR As Object, ByVal CODCOMPROBANTE As Object, ByVal NUMDEVOLUCION As String, ByVal NROTIMBRADO As String, ByVal Fecha9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal Importe13 As Object, ByVal Importe14 As Object, ByVal Importe15 As String, ByVal Importe16 As String, ByVal CODCOMPRA As Object, ByVal Importe18 As String, ByVal detDevolucion As DataTable, ByVal IpMaquina As String, ByVal detSimcard As DataTable, ByVal detDsn As DataTable, ByVal detTarjeta As DataTable) As Long
            Dim suc As Long = Val(CODSUCURSAL), b = Function(x As Object) SentInformes.Comision.Base(x & "")
            Dim cod As Long = Funcion.Funcion.Maximo("CODDEVOLUCION", "DEVOLUCIONCOMPRA") + 1
            Dim sql As New List(Of String) From {"INSERT INTO DEVOLUCIONCOMPRA (CODDEVOLUCION, NUMDEVOLUCION, NROTIMBRADO, CODCOMPROBANTE, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, CODCOMPRA, FECHADEVOLUCION," & _
                " COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDEVOLUCION, TOTALDESCUENTO, PORCENTAJEDESCUENTO, IPMAQUINA, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & _
                cod & ", " & Planilla.Texto(NUMDEVOLUCION) & ", " & Planilla.Texto(NROTIMBRADO) & ", " & Val(CODCOMPROBANTE) & ", " & suc & ", " & Val(CODPROVEEDOR) & ", " & Val(CODMONEDA) & ", " & _
                If(Val(CODCOMPRA) = 0, "NULL", Val(CODCOMPRA).ToString) & ", " & Planilla.Fecha(Fecha9) & ", " & b(Importe10) & ", " & b(Importe11) & ", " & b(Importe12) & ", " & b(Importe13) & ", " & _
                b(Importe14) & ", " & b(Importe15) & ", " & b(Importe16) & ", " & b(Importe18) & ", " & Planilla.Texto(IpMaquina) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")"}
            Dim n As Integer = 0
            For Each r As DataRow In detDevolucion.Rows
                ' An ELIMINADO of DBNull counts as not deleted.
                If r.RowState = DataRowState.Deleted OrElse (Not IsDBNull(r("ELIMINADO")) AndAlso CInt(r("ELIMINADO")) <> 0) Then Continue For
                n += 1
                ' cant is converted once and used for both the line and the stock move. Stock
                ' wraps it in parentheses, so "-" and "5" become CANTIDAD + (-5).
                Dim cant As String = Planilla.Numero(r("CANTIDAD")), prod As Long = CLng(r("CODPRODUCTO"))
                sql.Add("INSERT INTO DEVOLUCIONCOMPRADETALLE (CODDEVOLUCION, LINEA, CODPRODUCTO, CODSUCURSAL, CANTIDADDEVUELTA, COSTOBRUTO, COSTONETO, COSTOULTIMO, COSTOPROMEDIO, EXENTA, GRAVADA, IVA," & _
                    " IMPORTEIVA, PORDESC, DESCUENTO, PORCENCOMI, CODMONEDA, FECHAVCTO, LOTE, CODEMPRESA) VALUES (" & cod & ", " & n & ", " & prod & ", " & suc & ", " & cant & ", " & _
                    Planilla.Numero(r("COSTOBRUTO")) & ", " & Planilla.Numero(r("COSTONETO")) & ", " & Planilla.Numero(r("ULTIMOCOSTO")) & ", " & Planilla.Numero(r("COSTOPROMEDIO")) & ", " & _
                    Planilla.Numero(r("EXENTA")) & ", " & Planilla.Numero(r("GRAVADA")) & ", " & Planilla.Numero(r("PORIVA")) & ", " & Planilla.Numero(r("IVA")) & ", " & Planilla.Numero(r("PORDESC")) & ", " & _
                    Planilla.Numero(r("DESCUENTO")) & ", " & Planilla.Numero(r("PORCENCOMI")) & ", " & If(IsDBNull(r("CODMONEDA")), "NULL", r("CODMONEDA")) & ", " & Planilla.Fecha(r("FECHAVCTO")) & ", " & _
                    Planilla.Texto(r("LOTE")) & ", " & EmpCodigo & ")")
                sql.AddRange(Stock(prod, suc, "-" & cant, EmpCodigo))
            Next
            ' With no live line, 0 is returned before anything is sent.
            If n = 0 Then Return 0
            ' Filas turns the grid codes into an IN list that always starts with 0, so an empty
            ' grid records nothing.
            sql.AddRange(Series(cod, "S", "SIMCCARDSTOCK", "CODSIMCARD", "NUMSINCARD", Filas(detSimcard, "CodSimcard"), suc, EmpCodigo))
            sql.AddRange(Series(cod, "E", "EQUIPOSSTOCK", "CODEQUIPO", "ESN", Filas(detDsn, "CodDsn"), suc, EmpCodigo))
            ' TPYs arrive as ranges. Each row becomes a subquery that picks the product's TPYs
            ' still in the branch's stock (ESTADO 0) between DesdeCodigo and HastaCodigo. This is
            ' the same filter Tarjetas counts with. A table without DesdeCodigo is ignored.
            If detTarjeta IsNot Nothing AndAlso detTarjeta.Columns.Contains("DesdeCodigo") Then
                For Each r As DataRow In detTarjeta.Rows
                    If r.RowState = DataRowState.Deleted Then Continue For
                    sql.AddRange(Series(cod, "T", "TPYSTOCK", "CODTPY", "NUMPTY", "SELECT CODTPY FROM TPYSTOCK WHERE CODPRODUCTO = " & Val(r("CodProducto")) & " AND CODSUCURSAL = " & suc & _
                        " AND ESTADO = 0 AND NUMPTY BETWEEN " & Planilla.Texto(r("DesdeCodigo")) & " AND " & Planilla.Texto(r("HastaCodigo")), suc, EmpCodigo))
                Next
            End If
            Return If(Planilla.Lote(sql.ToArray), cod, 0)
        End Function

        ''' <summary>
        ''' Stock and serials are restored from what the database holds, not from detDevolucion. A
        ''' return with no lines returns False before anything runs. All statements then go in one
        ''' Lote, and the audit record is written only after it succeeds, with its text cut to 255
        ''' characters.
        ''' </summary>
        Public Function eliminar(ByVal CODDEVOLUCION As Double, ByVal CODSUCURSAL As Object, ByVal detDevolucion As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODMONEDA As Object, ByVal CODCOMPROBANTE As Object, ByVal Importe8 As String, ByVal Importe9 As String, ByVal Fecha10 As String, ByVal Importe11 As String, ByVal NUMDEVOLUCION As String) As Boolean
            Dim cod As Long = CLng(CODDEVOLUCION), sql As New List(Of String)
            For Each r As DataRow In BD.ABD.Consulta("SELECT CODPRODUCTO, CODSUCURSAL, CANTIDADDEVUELTA FROM DEVOLUCIONCOMPRADETALLE WHERE CODDEVOLUCION = " & cod).Tables(0).Rows
                ' Each line goes back to its own branch. The quantity is passed as a positive
                ' amount, so Stock adds it.
                sql.AddRange(Stock(CLng(r(0)), CLng(r(1)), SentInformes.Comision.Sql(CDec(r(2))), EmpCodigo))
            Next
            If sql.Count = 0 Then Return False
            ' Each entry is split on spaces into type letter, stock table and code column. These
            ' must match the letters and tables insertar used.
            For Each t In New String() {"S SIMCCARDSTOCK CODSIMCARD", "E EQUIPOSSTOCK CODEQUIPO", "T TPYSTOCK CODTPY"}
                Dim p() As String = t.Split(" "c)
                ' These updates read the codes from DEVOLUCIONCOMPRASERIE, so they must stay ahead
                ' of the DELETE of that table.
                sql.Add("UPDATE " & p(1) & " SET ESTADO = 0 WHERE " & p(2) & " IN (SELECT CODIGO FROM DEVOLUCIONCOMPRASERIE WHERE CODDEVOLUCION = " & cod & " AND TIPO = '" & p(0) & "')")
            Next
            sql.Add("DELETE FROM DEVOLUCIONCOMPRASERIE WHERE CODDEVOLUCION = " & cod)
            sql.Add("DELETE FROM DEVOLUCIONCOMPRADETALLE WHERE CODDEVOLUCION = " & cod)
            ' Serials and lines are deleted before the header, and only this last delete checks
            ' the company.
            sql.Add("DELETE FROM DEVOLUCIONCOMPRA WHERE CODDEVOLUCION = " & cod & " AND CODEMPRESA = " & EmpCodigo)
            If Not Planilla.Lote(sql.ToArray) Then Return False
            Call New SentAuditoria.Auditoria().Insertar(UsuCodigo, "DEVOLUCION DE COMPRA", "ELIMINAR", Left("Devolución " & NUMDEVOLUCION & " del " & Fecha10 & " por " & Importe11, 255), Val(CODSUCURSAL), EmpCodigo)
            Return True
        End Function

#Region "Telefonía"
        Public Function CargarSimCard(ByVal p1 As Long) As DataTable
            Return Serie(p1, "S", "CodSimcard", "NUMSIMCARD")
        End Function
        Public Function CargarEsn(ByVal CODDEVOLUCION As Long) As DataTable
            Return Serie(CODDEVOLUCION, "E", "CodDsn", "ESN")
        End Function
        ''' <summary>The TPYs returned, per product: first and last number.</summary>
        Public Function CargarRangosGenerados(ByVal CODDEVOLUCION As Double) As DataTable
            ' The TPYs are grouped per product: Rango1 is the lowest number, Rango2 the highest
            ' and Cantidad the count. A range with gaps therefore counts fewer than its span, for
            ' example 1001 to 1010 with 1005 missing gives 9. NUMDEVOLUCION is aliased NUMVENTA,
            ' and the table is named "Rangos".
            Dim t As DataTable = BD.ABD.Consulta("SELECT D.NUMDEVOLUCION AS NUMVENTA, P.CODIGOBARRA AS CodigoBarra, S.CODPRODUCTO AS CodProducto, MIN(S.NUMERO) AS Rango1, MAX(S.NUMERO) AS Rango2," & _
                " COUNT(*) AS Cantidad FROM DEVOLUCIONCOMPRASERIE S INNER JOIN DEVOLUCIONCOMPRA D ON D.CODDEVOLUCION = S.CODDEVOLUCION INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO" & _
                " WHERE S.CODDEVOLUCION = " & CLng(CODDEVOLUCION) & " AND S.TIPO = 'T' GROUP BY D.NUMDEVOLUCION, P.CODIGOBARRA, S.CODPRODUCTO").Tables(0)
            t.TableName = "Rangos"
            Return t
        End Function
        ''' <summary>
        ''' This expands one range of CargarRangosGenerados into its single TPY numbers, in order,
        ''' in a table named "RangosTpy".
        ''' </summary>
        Public Function CargarRangos(ByVal CODDEVOLUCION As Double, ByVal CodigProducto As Long, ByVal Rango1 As String, ByVal Rango2 As String) As DataTable
            Dim t As DataTable = BD.ABD.Consulta("SELECT NUMERO AS NumTpy FROM DEVOLUCIONCOMPRASERIE WHERE CODDEVOLUCION = " & CLng(CODDEVOLUCION) & " AND TIPO = 'T' AND CODPRODUCTO = " & CodigProducto & _
                " AND NUMERO BETWEEN " & Planilla.Texto(Rango1) & " AND " & Planilla.Texto(Rango2) & " ORDER BY NUMERO").Tables(0)
            t.TableName = "RangosTpy"
            Return t
        End Function
        ''' <summary>How many TPYs of the product the branch holds between the two numbers (CANTIDAD).</summary>
        Public Function CargarTarjetas(ByVal codigo As Long, ByVal p2 As String, ByVal p3 As String, ByVal sucursal As Long) As SqlClient.SqlDataReader
            Return Tarjetas(codigo, p2, p3, sucursal, "")
        End Function
        ''' <summary>The same, counting only the TPYs that came in by a purchase.</summary>
        Public Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal p2 As String, ByVal p3 As String, ByVal sucursal As Long) As SqlClient.SqlDataReader
            Return Tarjetas(codigo, p2, p3, sucursal, " AND CODCOMPRA IS NOT NULL")
        End Function
        ''' <summary>
        ''' extra is appended to the WHERE as it stands, so it must start with " AND". Only TPYs
        ''' still in stock (ESTADO 0) are counted.
        ''' </summary>
        Private Function Tarjetas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal sucursal As Long, ByVal extra As String) As SqlClient.SqlDataReader
            Return BD.ABD.Lector("SELECT COUNT(*) AS CANTIDAD FROM TPYSTOCK WHERE CODPRODUCTO = " & codigo & " AND CODSUCURSAL = " & sucursal & " AND ESTADO = 0 AND NUMPTY BETWEEN " & _
                Planilla.Texto(desde) & " AND " & Planilla.Texto(hasta) & extra)
        End Function
        ''' <summary>
        ''' ROW_NUMBER over NUMERO builds Lin. Cantidad is always 1, since each row is one item. The
        ''' INNER JOIN drops items whose product row is missing.
        ''' </summary>
        Private Function Serie(ByVal cod As Long, ByVal tipo As String, ByVal codigo As String, ByVal numero As String) As DataTable
            Return BD.ABD.Consulta("SELECT ROW_NUMBER() OVER (ORDER BY S.NUMERO) AS Lin, S.CODIGO AS " & codigo & ", S.CODPRODUCTO AS CodProducto, P.DESPRODUCTO AS Descripcion, S.NUMERO AS " & numero & "," & _
                " 1 AS Cantidad, S.CODSUCURSAL AS CodSucursal FROM DEVOLUCIONCOMPRASERIE S INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO WHERE S.CODDEVOLUCION = " & cod & " AND S.TIPO = '" & tipo & "'").Tables(0)
        End Function
#End Region

        ' The codes of a column of the screen's table, as a list for IN (); "0" when none.
        Private Shared Function Filas(ByVal t As DataTable, ByVal columna As String) As String
            ' Starting with 0 keeps the IN list from ever being empty. For example, rows 15, a
            ' deleted row, 0 and 22 give "0, 15, 22". Empty or zero codes are skipped.
            Dim v As New List(Of String) From {"0"}
            If t IsNot Nothing AndAlso t.Columns.Contains(columna) Then
                For Each r As DataRow In t.Rows
                    If r.RowState <> DataRowState.Deleted AndAlso Val(r(columna) & "") <> 0 Then v.Add(CLng(Val(r(columna))).ToString)
                Next
            End If
            Return String.Join(", ", v)
        End Function
        ' The items (codes, or a query giving them) taken out of the telephony stock by the return.
        Private Shared Function Series(ByVal cod As Long, ByVal tipo As String, ByVal tabla As String, ByVal codigo As String, ByVal numero As String, ByVal codigos As String, ByVal suc As Long, ByVal empresa As Long) As String()
            ' The INSERT copies rows from the stock table, so only codes that exist there are
            ' recorded. The UPDATE then marks as taken every code recorded for this return and
            ' type, so it must run after the INSERT.
            Return New String() {"INSERT INTO DEVOLUCIONCOMPRASERIE (CODDEVOLUCION, TIPO, CODIGO, NUMERO, CODPRODUCTO, CODSUCURSAL, CODEMPRESA) SELECT " & cod & ", '" & tipo & "', " & codigo & ", " & numero & _
                ", CODPRODUCTO, " & suc & ", " & empresa & " FROM " & tabla & " WHERE " & codigo & " IN (" & codigos & ")", _
                "UPDATE " & tabla & " SET ESTADO = 1 WHERE " & codigo & " IN (SELECT CODIGO FROM DEVOLUCIONCOMPRASERIE WHERE CODDEVOLUCION = " & cod & " AND TIPO = '" & tipo & "')"}
        End Function
        ' The branch's stock of a product that keeps stock, moved by cantidad (SQL text, signed).
        Private Shared Function Stock(ByVal prod As Long, ByVal suc As Long, ByVal cantidad As String, ByVal empresa As Long) As String()
            ' The INSERT guarantees a branch row exists before the UPDATE runs. That row is
            ' created even for products with ACTUALIZARSTOCK other than 1, and it stays at 0
            ' because the UPDATE skips them. For example, a cantidad of "-3" gives CANTIDAD +
            ' (-3).
            Return New String() {"INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, CODEMPRESA) SELECT " & prod & ", " & suc & ", 0, " & empresa & _
                " WHERE NOT EXISTS (SELECT 1 FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & prod & " AND CODSUCURSAL = " & suc & ")", _
                "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + (" & cantidad & ") WHERE CODPRODUCTO = " & prod & " AND CODSUCURSAL = " & suc & _
                " AND (SELECT ACTUALIZARSTOCK FROM PRODUCTOS WHERE CODPRODUCTO = " & prod & ") = 1"}
        End Function
    End Class
End Namespace
