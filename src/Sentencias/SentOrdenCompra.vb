Imports SentOTTelecel

Namespace Global.SentOrdenCompra
    ''' <summary>
    ''' Purchase orders (ORDENCOMPRA, its lines ORDENCOMPRADETALLE). The number comes from the
    ''' machine's range of the voucher type (DETPC), whose ULTIMO follows the orders saved. The
    ''' screen's lines hold amounts as typed (current culture); ESTADO 1 marks an accepted order.
    ''' </summary>
    Public Class OrdenCompra
        ''' <summary>
        ''' Reads an order's lines in LINEA order, the order Lineas numbers them when saving. A
        ''' line's currency comes from the line, then from the product, then 0, so a line saved with
        ''' NULL CODMONEDA shows the product's currency. Cost and IVA % come from the line, but
        ''' ULTIMOCOSTO is the product's current value. CLng rounds the Double to the nearest whole
        ''' number, with halves going to the even number, so 2.5 reads order 2.
        ''' </summary>
        Public Function drDetalle(ByVal CODORDENCOMPRA As Double) As SqlClient.SqlDataReader
            Return BD.ABD.Lector("SELECT P.CODIGOBARRA, P.DESPRODUCTO, D.CANTIDAD, D.COSTO, ISNULL(D.CODMONEDA, ISNULL(P.CODMONEDA, 0)) AS codmoneda, P.ULTIMOCOSTO, D.PORCENTAJEIVA" & _
                " FROM ORDENCOMPRADETALLE D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODORDENCOMPRA = " & CLng(CODORDENCOMPRA) & " ORDER BY D.LINEA")
        End Function
        ''' <summary>
        ''' Every order code of the company in ascending order, for stepping through orders one by
        ''' one.
        ''' </summary>
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return BD.ABD.Consulta("SELECT CODORDENCOMPRA FROM ORDENCOMPRA WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODORDENCOMPRA").Tables(0)
        End Function
        ''' <summary>
        ''' Returns one order with its descriptions. Because of the inner joins, an order whose
        ''' supplier, voucher type, currency or branch row is missing returns no row. Transport and
        ''' responsible are outer joins, defaulted to 0 or ''. The responsible is matched within the
        ''' same company. FECHAORDEN comes back as dd/mm/yyyy text (style 103).
        ''' </summary>
        Public Function DsRecorrerDescripcion(ByVal CODORDENCOMPRA As Double, ByVal EmpCodigo As Long) As DataTable
            Return BD.ABD.Consulta("SELECT O.CODORDENCOMPRA, P.NUMPROVEEDOR, O.CODPROVEEDOR, RTRIM(P.APELLIDO) + ' ' + ISNULL(RTRIM(P.NOMBRE), '') AS DESPROVEEDOR, T.NUMTIPOCOMPRO, O.CODCOMPROBANTE, T.DESCOMPROBANTE," & _
                " ISNULL(O.PLAZO, '') AS PLAZO, O.NUMORDENCOMPRA, CONVERT(VARCHAR(10), O.FECHAORDEN, 103) AS FECHAORDEN, M.NUMMONEDA, O.CODMONEDA, M.DESMONEDA, ISNULL(O.CODTRANSPORTE, 0) AS CODTRANSPORTE," & _
                " ISNULL(TR.NUMTRANSPORTE, '') AS NUMTRANSPORTE, ISNULL(TR.DESTRANSPORTE, '') AS DESTRANSPORTE, O.ESTADO, O.COTIZACION1, O.COTIZACION2, S.NUMSUCURSAL, O.CODSUCURSAL, S.DESSUCURSAL," & _
                " ISNULL(O.NUMRESPONSABLE, '') AS NUMRESPONSABLE, ISNULL(R.DESRESPONSABLE, '') AS DESRESPONSABLE, O.TOTALORDEN" & _
                " FROM ORDENCOMPRA O INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = O.CODPROVEEDOR INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = O.CODCOMPROBANTE" & _
                " INNER JOIN MONEDA M ON M.CODMONEDA = O.CODMONEDA INNER JOIN SUCURSAL S ON S.CODSUCURSAL = O.CODSUCURSAL LEFT JOIN TIPOTRANSPORTE TR ON TR.CODTRANSPORTE = O.CODTRANSPORTE" & _
                " LEFT JOIN RESPONSABLE R ON R.NUMRESPONSABLE = O.NUMRESPONSABLE AND R.CODEMPRESA = O.CODEMPRESA WHERE O.CODORDENCOMPRA = " & CLng(CODORDENCOMPRA) & " AND O.CODEMPRESA = " & EmpCodigo).Tables(0)
        End Function
        ''' <summary>A product's description, currency, last cost and IVA %.</summary>
        Public Function Productos_Datos(ByVal coincidencia As Long, ByVal EmpCodigo As Long) As DataTable
            ' A product without an IVA row gets 0 %, and a product with no currency gets 0. A
            ' product not in the company gives an empty table.
            Return BD.ABD.Consulta("SELECT P.DESPRODUCTO, ISNULL(P.CODMONEDA, 0) AS CODMONEDA, P.ULTIMOCOSTO, ISNULL(I.PORCENTAJEIVA, 0) AS PORCENTAJEIVA FROM PRODUCTOS P" & _
                " LEFT JOIN IVA I ON I.CODIVA = P.CODIVA WHERE P.CODPRODUCTO = " & coincidencia & " AND P.CODEMPRESA = " & EmpCodigo).Tables(0)
        End Function

        ''' <summary>Saves a new order with its lines and moves the machine's range on; the order's code, 0 when it is not saved.</summary>
        Public Function insertar(ByVal CODMONEDA As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Integer, ByVal CODPROVEEDOR As Long, ByVal p6 As Integer, ByVal CODTRANSPORTE As Long, ByVal CODCOMPROBANTE As Integer, ByVal NUMORDENCOMPRA As String, ByVal Fecha10 As String, ByVal PLAZO As String, ByVal Importe12 As String, ByVal Importe13 As String, ByVal detOrdenCompra As DataTable, ByVal IpMaquina As String, ByVal Importe16 As String, ByVal NUMRESPONSABLE As String) As Long
            ' A blank number is refused, and so is a trimmed number already used by this voucher
            ' type in this company. Both return 0 before anything is written.
            If NUMORDENCOMPRA.Trim = "" OrElse CLng(BD.ABD.Consulta("SELECT COUNT(*) FROM ORDENCOMPRA WHERE NUMORDENCOMPRA = " & Planilla.Texto(NUMORDENCOMPRA.Trim) & _
                " AND CODCOMPROBANTE = " & CODCOMPROBANTE & " AND CODEMPRESA = " & EmpCodigo).Tables(0).Rows(0)(0)) > 0 Then Return 0
            ' The new code is one more than what Maximo returns for CODORDENCOMPRA, and it is
            ' fixed before the batch runs.
            Dim cod As Long = Funcion.Funcion.Maximo("CODORDENCOMPRA", "ORDENCOMPRA") + 1
            ' Importe12 goes to COTIZACION1, Importe13 to COTIZACION2 and Importe16 to TOTALORDEN,
            ' and p6 becomes ESTADO. The DETPC update only moves ULTIMO forward. With ULTIMO 14,
            ' saving "15" sets it to 15, but saving "12" leaves it at 14. Val reads leading
            ' digits, so "0015" counts as 15, while a number starting with a letter gives 0 and
            ' changes nothing.
            Dim sql As New List(Of String) From {"INSERT INTO ORDENCOMPRA (CODORDENCOMPRA, NUMORDENCOMPRA, CODCOMPROBANTE, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, CODTRANSPORTE, NUMRESPONSABLE, FECHAORDEN, PLAZO," & _
                " COTIZACION1, COTIZACION2, TOTALORDEN, ESTADO, IPMAQUINA, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & Planilla.Texto(NUMORDENCOMPRA.Trim) & ", " & CODCOMPROBANTE & ", " & _
                CODSUCURSAL & ", " & CODPROVEEDOR & ", " & CODMONEDA & ", " & CODTRANSPORTE & ", " & Planilla.Texto(NUMRESPONSABLE.Trim) & ", " & Planilla.Fecha(Fecha10) & ", " & Planilla.Texto(PLAZO) & ", " & _
                SentInformes.Comision.Base(Importe12) & ", " & SentInformes.Comision.Base(Importe13) & ", " & SentInformes.Comision.Base(Importe16) & ", " & p6 & ", " & Planilla.Texto(IpMaquina) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")", _
                "UPDATE DETPC SET ULTIMO = " & Val(NUMORDENCOMPRA) & " WHERE IP = " & Planilla.Texto(IpMaquina) & " AND CODSUCURSAL = " & CODSUCURSAL & " AND CODCOMPROBANTE = " & CODCOMPROBANTE & _
                " AND CODEMPRESA = " & EmpCodigo & " AND ULTIMO < " & Val(NUMORDENCOMPRA)}
            ' The lines go after the header and range statements, so all of them are sent to Lote
            ' in one call.
            sql.AddRange(Lineas(cod, detOrdenCompra, EmpCodigo))
            ' When Lote reports failure the caller gets 0 instead of the code.
            Return If(Planilla.Lote(sql.ToArray), cod, 0)
        End Function
        ''' <summary>
        ''' The header SET leaves number, voucher type and branch as they were saved. Orders with
        ''' ESTADO 1 are excluded by the WHERE. The line DELETE checks ESTADO in a subquery that
        ''' runs after the header UPDATE in the same batch.
        ''' </summary>
        Public Function Modificar(ByVal CODORDENCOMPRA As Long, ByVal CODMONEDA As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Long, ByVal CODPROVEEDOR As Long, ByVal CODCOMPROBANTE As Long, ByVal NUMORDENCOMPRA As String, ByVal Fecha9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal CODTRANSPORTE As Long, ByVal ESTADO As Integer, ByVal PLAZO As String, ByVal detOrdenCompra As DataTable, ByVal Importe16 As String, ByVal NUMRESPONSABLE As String) As Boolean
            Dim sql As New List(Of String) From {"UPDATE ORDENCOMPRA SET CODMONEDA = " & CODMONEDA & ", CODPROVEEDOR = " & CODPROVEEDOR & ", FECHAORDEN = " & Planilla.Fecha(Fecha9) & _
                ", COTIZACION1 = " & SentInformes.Comision.Base(Importe10) & ", COTIZACION2 = " & SentInformes.Comision.Base(Importe11) & ", CODTRANSPORTE = " & CODTRANSPORTE & ", ESTADO = " & ESTADO & ", PLAZO = " & Planilla.Texto(PLAZO) & _
                ", TOTALORDEN = " & SentInformes.Comision.Base(Importe16) & ", NUMRESPONSABLE = " & Planilla.Texto(NUMRESPONSABLE.Trim) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE()" & _
                " WHERE CODORDENCOMPRA = " & CODORDENCOMPRA & " AND CODEMPRESA = " & EmpCodigo & " AND ESTADO <> 1", _
                "DELETE FROM ORDENCOMPRADETALLE WHERE CODORDENCOMPRA = " & CODORDENCOMPRA & " AND (SELECT ESTADO FROM ORDENCOMPRA WHERE CODORDENCOMPRA = " & CODORDENCOMPRA & ") <> 1"}
            ' The new lines are numbered again from 1, replacing the ones the DELETE removed.
            sql.AddRange(Lineas(CODORDENCOMPRA, detOrdenCompra, EmpCodigo))
            ' The result is whatever Lote reports for the whole batch.
            Return Planilla.Lote(sql.ToArray)
        End Function
        ''' <summary>Deletes an order not yet accepted, and records it in AUDITORIA.</summary>
        Public Function eliminar(ByVal p1 As Long, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal CODSUCURSAL As Long, ByVal CODMONEDA As Long, ByVal NUMORDENCOMPRA As String, ByVal Fecha7 As String, ByVal CODCOMPROBANTE As Long, ByVal Importe9 As String, ByVal Importe10 As String, ByVal detOrdenCompra As DataTable, ByVal Importe12 As String) As Boolean
            ' Code 0, an unknown code, another company's order or an accepted order (ESTADO 1) all
            ' return False without touching anything.
            If p1 = 0 OrElse CLng(BD.ABD.Consulta("SELECT COUNT(*) FROM ORDENCOMPRA WHERE CODORDENCOMPRA = " & p1 & " AND ESTADO <> 1 AND CODEMPRESA = " & EmpCodigo).Tables(0).Rows(0)(0)) = 0 Then Return False
            ' The lines are deleted before their header. If the batch fails, nothing is audited.
            If Not Planilla.Lote("DELETE FROM ORDENCOMPRADETALLE WHERE CODORDENCOMPRA = " & p1, "DELETE FROM ORDENCOMPRA WHERE CODORDENCOMPRA = " & p1 & " AND CODEMPRESA = " & EmpCodigo) Then Return False
            ' The audit text is cut to 255 characters. It uses the number, date and Importe12
            ' exactly as the caller passed them.
            Call New SentAuditoria.Auditoria().Insertar(UsuCodigo, "ORDEN DE COMPRA", "ELIMINAR", Left("Orden " & NUMORDENCOMPRA & " del " & Fecha7 & " por " & Importe12, 255), CODSUCURSAL, EmpCodigo)
            Return True
        End Function

        Private Shared Function Lineas(ByVal cod As Long, ByVal detalle As DataTable, ByVal empresa As Long) As List(Of String)
            Dim sql As New List(Of String), n As Integer = 0
            For Each r As DataRow In detalle.Rows
                If r.RowState = DataRowState.Deleted OrElse (Not IsDBNull(r("Eliminado")) AndAlso CInt(r("Eliminado")) <> 0) Then Continue For
                n += 1
                sql.Add("INSERT INTO ORDENCOMPRADETALLE (CODORDENCOMPRA, LINEA, CODPRODUCTO, CANTIDAD, COSTO, PORCENTAJEIVA, CODMONEDA, CODEMPRESA) VALUES (" & cod & ", " & n & ", " & _
                    r("CodProducto") & ", " & Planilla.Numero(r("Cantidad")) & ", " & Planilla.Numero(r("Costo")) & ", " & Planilla.Numero(r("Poriva")) & ", " & If(IsDBNull(r("CodMoneda")), "NULL", r("CodMoneda")) & ", " & empresa & ")")
            Next
            ' With no kept rows the list is empty, so the order keeps only its header.
            Return sql
        End Function
    End Class
End Namespace
