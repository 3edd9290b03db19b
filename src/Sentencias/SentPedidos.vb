Imports SentVentas.VS

Namespace Global.SentPedidos
    ''' <summary>
    ''' Orders, as a PEDIDO header with PEDIDODETALLE lines. Insertar, Modificar and Eliminar do
    ''' their writes through Trans on one SqlTransaction, and Cabecera and Detalle build the header
    ''' and line inserts for both writers. The Recorrer functions and the price queries read orders
    ''' and prices back.
    ''' </summary>
    Public Class Pedidos
        ''' <summary>
        ''' Turns a typed day (dd/MM/yyyy or d/M/yyyy, trimmed, Nothing read as empty) into a quoted
        ''' yyyy-MM-dd SQL literal. Empty or unreadable text becomes today's date instead of
        ''' failing, so the header always gets a date. Example: 7/3/ with a four-digit year comes
        ''' out as 'year-03-07'.
        ''' </summary>
        Friend Shared Function F(ByVal fecha As String) As String
            Dim d As Date
            If Not Date.TryParseExact(If(fecha, "").Trim, New String() {"dd/MM/yyyy", "d/M/yyyy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then d = Date.Today
            Return "'" & d.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "'"
        End Function
        ''' <summary>
        ''' Writes one PEDIDO header with key cod and number num. condicion goes to
        ''' CODCONDICIONPAGO, ESTADO always starts at 0 and FECGRA is the server's GETDATE().
        ''' Modificar calls it too after deleting the header, so an edited order also comes back
        ''' with ESTADO 0.
        ''' </summary>
        Private Sub Cabecera(ByVal tr As SqlClient.SqlTransaction, ByVal cod As Long, ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal CODCLIENTE As Object, ByVal CODCOMPROBANTE As Object, ByVal num As String, ByVal fecha As String, ByVal cot1 As Object, ByVal cot2 As Object, ByVal exenta As Object, ByVal gravada As Object, ByVal iva As Object, ByVal descuento As Object, ByVal CODVENDEDOR As Object, ByVal TIPOPEDIDO As String, ByVal IpMaquina As String, ByVal tipoprecio As Integer, ByVal DIRENVIO As String, ByVal condicion As Object, ByVal CODLISTA As Object, ByVal modalidad As Integer)
            Ejec(tr, "INSERT INTO PEDIDO (CODPEDIDO, NUMPEDIDO, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODMONEDA, CODVENDEDOR, CODCONDICIONPAGO, CODLISTA, FECHAPEDIDO, COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA," & _
                " TOTALDESCUENTO, TIPOPEDIDO, TIPOPRECIO, MODALIDADPAGO, DIRENVIO, ESTADO, IPMAQUINA, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & Q(num) & ", " & Nul(CODCOMPROBANTE) & ", " & Nul(CODSUCURSAL) & ", " & _
                Nul(CODCLIENTE) & ", " & Nul(CODMONEDA) & ", " & Nul(CODVENDEDOR) & ", " & Nul(condicion) & ", " & Nul(CODLISTA) & ", " & F(fecha) & ", " & NC(cot1) & ", " & NC(cot2) & ", " & NC(exenta) & ", " & NC(gravada) & ", " & NC(iva) & ", " & _
                NC(descuento) & ", " & Q(TIPOPEDIDO) & ", " & tipoprecio & ", " & modalidad & ", " & Q(DIRENVIO) & ", 0, " & Q(IpMaquina) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")")
        End Sub
        ''' <summary>
        ''' Writes the lines of dt under order cod on transaction tr, one INSERT per kept row in
        ''' table order. Select with CurrentRows leaves out rows deleted in the DataTable. Each row
        ''' must carry every column read below.
        ''' </summary>
        Private Sub Detalle(ByVal tr As SqlClient.SqlTransaction, ByVal cod As Long, ByVal dt As DataTable)
            Dim lin As Integer = 0
            For Each r As DataRow In dt.Select("", "", DataViewRowState.CurrentRows)
                ' A null Eliminado counts as kept; only the value 1 drops the row.
                If Not IsDBNull(r("Eliminado")) AndAlso Val(r("Eliminado")) = 1 Then Continue For
                lin += 1
                ' CANTIDADENTREGADA starts at 0, and a null CodProductoPromocion is written as
                ' empty text.
                Ejec(tr, "INSERT INTO PEDIDODETALLE (CODPEDIDO, LINEANUMERO, CODPRODUCTO, CANTIDADPEDIDO, CANTIDADENTREGADA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, EXENTA, GRAVADA, IVA, PORIVA, PORDESC, DESCUENTO," & _
                    " COSTOPROMEDIO, ULTIMOCOSTO, PORCENCOMI, CODLISTA, CODPRODUCTOPROMOCION) VALUES (" & cod & ", " & lin & ", " & Val(r("CodProducto")) & ", " & NC(r("Cantidad")) & ", 0, " & NC(r("Precioventabruto")) & ", " & _
                    NC(r("Precioventaneto")) & ", " & NC(r("Precioventalista")) & ", " & NC(r("Exenta")) & ", " & NC(r("Gravada")) & ", " & NC(r("Iva")) & ", " & NC(r("PorIva")) & ", " & NC(r("PorDesc")) & ", " & NC(r("Descuento")) & ", " & _
                    NC(r("Costopromedio")) & ", " & NC(r("UltimoCosto")) & ", " & NC(r("Porcencomi")) & ", " & Nul(r("CodLista")) & ", " & Q(If(IsDBNull(r("CodProductoPromocion")), "", r("CodProductoPromocion"))) & ")")
            Next
        End Sub
        ''' <summary>
        ''' The lines go first, then the header. The result is True only when Trans returns True,
        ''' and the lambda gives that only when the header delete, which also requires the company,
        ''' removed a row.
        ''' </summary>
        Public Function Eliminar(ByVal CODPEDIDO As Double, ByVal CODSUCURSAL As Object, ByVal dtDetalle As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal NUMPEDIDO As String, ByVal CODCOMPROBANTE As Object, ByVal CODMONEDA As Object, ByVal CODCLIENTE As Object, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal Fecha13 As String) As Boolean
            Return Trans(Function(tr)
                Ejec(tr, "DELETE FROM PEDIDODETALLE WHERE CODPEDIDO = " & CODPEDIDO)
                Return Ejec(tr, "DELETE FROM PEDIDO WHERE CODPEDIDO = " & CODPEDIDO & " AND CODEMPRESA = " & EmpCodigo) > 0
            End Function) = True
        End Function
        ''' <summary>
        ''' Adds an order and returns its new CODPEDIDO. Fecha8 is the order date; Importe9 to
        ''' Importe14 are, in order, the two rates and the exempt, taxed, IVA and discount totals;
        ''' p24 is the payment condition.
        ''' </summary>
        Public Function Insertar(ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal CODCLIENTE As Object, ByVal CODCOMPROBANTE As Object, ByVal NUMPEDIDO As String, ByVal Fecha8 As String, ByVal Importe9 As String, ByVal Importe10 As String, ByVal Importe11 As Object, ByVal Importe12 As Object, ByVal Importe13 As Object, ByVal Importe14 As String, ByVal p15 As String, ByVal CODVENDEDOR As Object, ByVal p17 As Integer, ByVal TIPOPEDIDO As String, ByVal dtDetalle As DataTable, ByVal IpMaquina As String, ByVal tipoprecio As Integer, ByVal DIRENVIO As String, ByVal IpMaquina2 As String, ByVal p24 As Object, ByVal CODLISTA As Object, ByVal NUMSUCURSAL As String, ByVal p27 As String, ByVal modalidad As Integer) As Long
            ' The number typed is taken unless already used for the voucher type; then the next free one.
            ' A numeric number moves the machine's range (DETPC.ULTIMO) of the branch on.
            Dim r As Object = Trans(Function(tr)
                ' The key is the highest CODPEDIDO over every company plus one, read on the same
                ' transaction as the inserts that use it.
                Dim cod As Long = Val(Valor(tr, "SELECT ISNULL(MAX(CODPEDIDO), 0) + 1 FROM PEDIDO"))
                ' An empty or non-numeric number is kept as typed, with no check for repeats.
                Dim num As String = If(NUMPEDIDO, "").Trim
                ' Steps up from the typed number until no order of the same voucher type and
                ' company has it: if 15 and 16 are taken, 17 is used. CLng drops leading zeros, so
                ' a taken 0015 moves on to 16.
                Do While IsNumeric(num) AndAlso Val(Valor(tr, "SELECT COUNT(*) FROM PEDIDO WHERE NUMPEDIDO = " & Q(num) & " AND CODCOMPROBANTE = " & Val(CODCOMPROBANTE) & " AND CODEMPRESA = " & EmpCodigo)) > 0
                    num = CStr(CLng(num) + 1)
                Loop
                ' The counter only moves up, because ULTIMO < num leaves a higher counter alone.
                ' When no row matches the IP, branch and voucher type, nothing changes.
                If IsNumeric(num) Then Ejec(tr, "UPDATE DETPC SET ULTIMO = " & CLng(num) & " WHERE IP = " & Q(IpMaquina) & " AND CODSUCURSAL = " & Val(CODSUCURSAL) & " AND CODCOMPROBANTE = " & Val(CODCOMPROBANTE) & " AND CODEMPRESA = " & EmpCodigo & " AND ULTIMO < " & CLng(num))
                ' Header and lines carry the adjusted number, which may differ from the one typed.
                Cabecera(tr, cod, CODMONEDA, UsuCodigo, EmpCodigo, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, num, Fecha8, Importe9, Importe10, Importe11, Importe12, Importe13, Importe14, CODVENDEDOR, TIPOPEDIDO, IpMaquina, tipoprecio, DIRENVIO, p24, CODLISTA, modalidad)
                Detalle(tr, cod, dtDetalle)
                Return cod
            End Function)
            ' When Trans yields Nothing the caller gets 0; otherwise r holds the key the lambda
            ' returned.
            If r Is Nothing Then Return 0
            Return r
        End Function
        ''' <summary>
        ''' Rewrites an order under the same CODPEDIDO: the header and lines are deleted and written
        ''' again on one transaction, so lines are renumbered from 1. NUMPEDIDO is written as given,
        ''' without Insertar's free-number search or DETPC update. Fecha9, Importe10 to Importe15
        ''' and p25 play the roles that Fecha8, Importe9 to Importe14 and p24 have in Insertar.
        ''' </summary>
        Public Function Modificar(ByVal CODPEDIDO As Double, ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal CODCLIENTE As Object, ByVal CODCOMPROBANTE As Object, ByVal NUMPEDIDO As String, ByVal Fecha9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As Object, ByVal Importe13 As Object, ByVal Importe14 As Object, ByVal Importe15 As String, ByVal p16 As String, ByVal CODVENDEDOR As Object, ByVal p18 As Integer, ByVal TIPOPEDIDO As String, ByVal dtDetalle As DataTable, ByVal IpMaquina As String, ByVal tipoprecio As Integer, ByVal DIRENVIO As String, ByVal IpMaquina2 As String, ByVal p25 As Object, ByVal CODLISTA As Object, ByVal NUMSUCURSAL As String, ByVal p28 As String, ByVal modalidad As Integer) As Boolean
            Return Trans(Function(tr)
                Ejec(tr, "DELETE FROM PEDIDO WHERE CODPEDIDO = " & CODPEDIDO)
                Ejec(tr, "DELETE FROM PEDIDODETALLE WHERE CODPEDIDO = " & CODPEDIDO)
                ' The Double CODPEDIDO is narrowed to the Long key that Cabecera and Detalle take.
                Cabecera(tr, CODPEDIDO, CODMONEDA, UsuCodigo, EmpCodigo, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMPEDIDO, Fecha9, Importe10, Importe11, Importe12, Importe13, Importe14, Importe15, CODVENDEDOR, TIPOPEDIDO, IpMaquina, tipoprecio, DIRENVIO, p25, CODLISTA, modalidad)
                Detalle(tr, CODPEDIDO, dtDetalle)
                Return True
            End Function) = True
        End Function
        ''' <summary>
        ''' p1 to p3 are spliced in as column names and p4 as the table name, so the caller picks
        ''' both the columns and the table.
        ''' </summary>
        Public Function OrdenPrioridad(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal EmpCodigo As Long) As DataSet
            ' The price priorities in force, first in order first.
            Return BD.ABD.Consulta("SELECT " & p1 & ", " & p2 & ", " & p3 & " FROM " & p4 & " WHERE ESTADO = 0 AND CODEMPRESA = " & EmpCodigo & " ORDER BY ORDEN")
        End Function
        ''' <summary>
        ''' Style 103 gives the validity days as dd/mm/yyyy. A missing date comes as empty text and
        ''' a missing price as 0, so callers compare with '' and 0 rather than DBNull; quantity
        ''' ranges come as stored, nulls included.
        ''' </summary>
        Public Function Producto_Precio(ByVal CodProducto As Long, ByVal EmpCodigo As Long, ByVal CodSucursal As Long) As DataSet
            ' The product's prices in force for the branch, with promotion dates as dd/mm/yyyy text.
            Return BD.ABD.Consulta("SELECT CODLISTA, CODMONEDA, CODSUCURSAL, CODPRIORIDAD, CODTIPOCLIENTE, ISNULL(PRECIOVENTA, 0) AS PRECIOVENTA, ISNULL(PRECIOPROMOCION, 0) AS PRECIOPROMOCION," & _
                " ISNULL(CONVERT(VARCHAR(10), VIGENCIADESDE, 103), '') AS VIGENCIADESDE, ISNULL(CONVERT(VARCHAR(10), VIGENCIAHASTA, 103), '') AS VIGENCIAHASTA, CANTIDADDESDE, CANTIDADHASTA" & _
                " FROM PRECIO WHERE CODPRODUCTO = " & CodProducto & " AND CODSUCURSAL = " & CodSucursal & " AND CODEMPRESA = " & EmpCodigo & " ORDER BY CODLISTA")
        End Function
        ''' <summary>
        ''' The data an order line needs for product Codigo. The left joins keep the product when a
        ''' reference is missing, with defaults of currency 1, IVA 0 % with coefficient 1, discount
        ''' 0 and state ''. A code that does not exist gives an empty table.
        ''' </summary>
        Public Function ProductosDatos(ByVal Codigo As Long) As DataTable
            Return Tabla("SELECT P.DESPRODUCTO, ISNULL(P.CODMONEDA, 1) AS CODMONEDA, P.ULTIMOCOSTO, P.COSTOPROMEDIO AS COSTOPP, ISNULL(I.PORCENTAJEIVA, 0) AS PORCENTAJEIVA, ISNULL(I.COHEFICIENTE, 1) AS COHEFICIENTE," & _
                " ISNULL(D.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, ISNULL(E.NUMESTADOPRODUCTO, '') AS NUMESTADO FROM PRODUCTOS P LEFT JOIN IVA I ON I.CODIVA = P.CODIVA" & _
                " LEFT JOIN DESCUENTOPRODUCTO D ON D.CODDESCUENTO = P.CODDESCUENTO LEFT JOIN ESTADOPRODUCTO E ON E.CODESTADOPRODUCTO = P.CODESTADOPRODUCTO WHERE P.CODPRODUCTO = " & Codigo, "Datos")
        End Function
        ''' <summary>
        ''' The order keys of one company and branch, ascending, for stepping through orders.
        ''' </summary>
        Public Function RecorrerCodigo(ByVal EmpCodigo As Long, ByVal SucCodigo As Long) As DataTable
            Return Tabla("SELECT CODPEDIDO FROM PEDIDO WHERE CODEMPRESA = " & EmpCodigo & " AND CODSUCURSAL = " & SucCodigo & " ORDER BY CODPEDIDO", "CODIGO")
        End Function
        ''' <summary>
        ''' One order's header, with the number and description of each code it refers to; left
        ''' joins leave those columns NULL when a reference is gone. NOMBRECLIENTE is surname plus
        ''' name, trimmed at the edges. VENTA is the highest NUMVENTA of the sales made from this
        ''' order, or '' when there is none. The date comes as dd/mm/yyyy, the form F reads back.
        ''' </summary>
        Public Function RecorrerDescripcion(ByVal CODPEDIDO As Double, ByVal SucCodigo As Long) As DataTable
            Return Tabla("SELECT P.CODPEDIDO, S.NUMSUCURSAL, P.CODSUCURSAL, S.DESSUCURSAL, TC.NUMTIPOCOMPRO, P.CODCOMPROBANTE, TC.DESCOMPROBANTE, P.NUMPEDIDO, CONVERT(VARCHAR(10), P.FECHAPEDIDO, 103) AS FECHAPEDIDO," & _
                " P.CODVENDEDOR, V.NUMVENDEDOR, V.DESVENDEDOR, C.NUMCLIENTE, P.CODCLIENTE, LTRIM(RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS NOMBRECLIENTE, ISNULL(P.DIRENVIO, '') AS DIRENVIO," & _
                " M.NUMMONEDA, P.CODMONEDA, M.DESMONEDA, P.COTIZACION1, P.COTIZACION2, L.NUMLISTA, P.CODLISTA, L.DESLISTA, P.TOTALEXENTA, P.TOTALGRAVADA, P.TOTALDESCUENTO, P.TOTALIVA, P.TIPOPEDIDO," & _
                " P.MODALIDADPAGO, U.DESUSUARIO AS USUARIO, P.ESTADO, ISNULL((SELECT MAX(VE.NUMVENTA) FROM VENTAS VE WHERE VE.CODPEDIDO = P.CODPEDIDO), '') AS VENTA" & _
                " FROM PEDIDO P LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE LEFT JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR" & _
                " LEFT JOIN CLIENTES C ON C.CODCLIENTE = P.CODCLIENTE LEFT JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA LEFT JOIN TIPOLISTA L ON L.CODLISTA = P.CODLISTA LEFT JOIN USUARIO U ON U.CODUSUARIO = P.CODUSUARIO" & _
                " WHERE P.CODPEDIDO = " & CODPEDIDO, "DESCRIPCION")
        End Function
        ''' <summary>
        ''' The inner join to PRODUCTOS drops a line whose product no longer exists. PORIVA comes
        ''' back as IVA and PORDESC as [DESC], bracketed because DESC is a SQL keyword. Null costs,
        ''' percentages and delivered quantity come as 0, and a missing coefficient or currency as
        ''' 1.
        ''' </summary>
        Public Function RecorrerDetalle(ByVal CODPEDIDO As Double) As DataTable
            Return Tabla("SELECT D.CODPEDIDO, D.LINEANUMERO, D.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, D.CODLISTA, ISNULL(L.NUMLISTA, '') AS NUMLISTA, D.CANTIDADPEDIDO, ISNULL(D.CANTIDADENTREGADA, 0) AS CANTIDADENTREGADA, D.PRECIOVENTABRUTO," & _
                " ISNULL(D.PORIVA, 0) AS IVA, ISNULL(I.COHEFICIENTE, 1) AS COHEFICIENTE, ISNULL(D.PORDESC, 0) AS [DESC], ISNULL(D.PORCENCOMI, 0) AS PORCENCOMI, ISNULL(P.CODMONEDA, 1) AS CODMONEDA," & _
                " ISNULL(D.ULTIMOCOSTO, 0) AS COSTOULTIMO, ISNULL(D.COSTOPROMEDIO, 0) AS COSTOPROMEDIO, ISNULL(D.CODPRODUCTOPROMOCION, '') AS CODPRODUCTOPROMOCION FROM PEDIDODETALLE D" & _
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO LEFT JOIN IVA I ON I.CODIVA = P.CODIVA LEFT JOIN TIPOLISTA L ON L.CODLISTA = D.CODLISTA WHERE D.CODPEDIDO = " & CODPEDIDO & " ORDER BY D.LINEANUMERO", "DETALLE")
        End Function
    End Class
End Namespace
