Imports SentVentas.VS

Namespace Global.SentPaganzas
    ''' <summary>
    ''' Supplier payments: PAGANZAS (header), PAGANZASFACTURA (instalments of FACTURAPAGAR paid,
    ''' whose SALDOCUOTA goes down by Importe) and PAGANZASFORMAPAGO (how it was paid).
    ''' </summary>
    Public Class Paganzas
        ''' <summary>The instalments paid by a bank debit (FACTURAPAGAR.CODDEBITO).</summary>
        Public Function DatosFacturas(ByVal sqlCodDebito As Long, ByVal EmpCodigo As Long) As DataTable
            ' Unlike SqlDebitos, this does not filter on SALDOCUOTA, so instalments already paid
            ' in full are listed too. IMPORTECUOTA is returned as IMPORTE, and the due date as
            ' dd/mm/yyyy text.
            Return Tabla("SELECT FC.CODCOMPRA, C.NUMCOMPRA, C.CODCOMPROBANTE, T.NUMTIPOCOMPRO AS NUMCOMPROBANTE, T.DESCOMPROBANTE, FC.NUMEROCUOTA, FC.CODMONEDA, M.NUMMONEDA, M.DECIMALES," & _
                " C.COTIZACION1, FC.SALDOCUOTA, FC.IMPORTECUOTA AS IMPORTE, CONVERT(VARCHAR(10), FC.FECHAVENCIMIENTO, 103) AS FECHAVENCIMIENTO FROM FACTURAPAGAR FC JOIN COMPRAS C ON C.CODCOMPRA = FC.CODCOMPRA" & _
                " LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = C.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = FC.CODMONEDA WHERE FC.CODDEBITO = " & sqlCodDebito & " AND FC.CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>
        ''' Val turns the Object arguments into numbers. Text that does not start with digits
        ''' becomes 0.
        ''' </summary>
        Public Function Debitos_Proveedor(ByVal CODPROVEEDOR As Object, ByVal EmpCodigo As Long, ByVal MONEDARECIBO As Object) As SqlClient.SqlDataReader
            Return Lector(SqlDebitos("FC.CODPROVEEDOR = " & Val(CODPROVEEDOR) & " AND FC.CODMONEDA = " & Val(MONEDARECIBO), EmpCodigo))
        End Function
        ''' <summary>
        ''' Same query as Debitos_Proveedor, filtered by one purchase instead of supplier and
        ''' currency.
        ''' </summary>
        Public Function Debitos_ProveedorFactura(ByVal p1 As Object, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Return Lector(SqlDebitos("FC.CODCOMPRA = " & Val(p1), EmpCodigo))
        End Function
        ''' <summary>
        ''' The filter is pasted into the WHERE as given, so callers build it only from Val results.
        ''' Only instalments with a balance above 0 are returned, ordered by due date, then
        ''' purchase, then instalment, so the oldest debt comes first. DEBITO is the constant 'D' on
        ''' every row.
        ''' </summary>
        Private Function SqlDebitos(ByVal filtro As String, ByVal EmpCodigo As Long) As String
            Return "SELECT FC.CODCOMPRA, C.NUMCOMPRA, T.NUMTIPOCOMPRO, T.DESCOMPROBANTE, FC.NUMEROCUOTA, FC.CODMONEDA, M.NUMMONEDA, C.COTIZACION1, FC.SALDOCUOTA, 'D' AS DEBITO," & _
                " CONVERT(VARCHAR(10), FC.FECHAVENCIMIENTO, 103) AS FECHAVENCIMIENTO FROM FACTURAPAGAR FC JOIN COMPRAS C ON C.CODCOMPRA = FC.CODCOMPRA LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = C.CODCOMPROBANTE" & _
                " LEFT JOIN MONEDA M ON M.CODMONEDA = FC.CODMONEDA WHERE " & filtro & " AND FC.SALDOCUOTA > 0 AND FC.CODEMPRESA = " & EmpCodigo & " ORDER BY FC.FECHAVENCIMIENTO, FC.CODCOMPRA, FC.NUMEROCUOTA"
        End Function
        ''' <summary>
        ''' Every payment code of the company in ascending order; p2 and p3 do not enter the query.
        ''' </summary>
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long, ByVal p2 As Integer, ByVal p3 As Integer) As DataSet
            Return BD.ABD.Consulta("SELECT CODPAGANZAS FROM PAGANZAS WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODPAGANZAS")
        End Function
        ''' <summary>
        ''' All joins are outer, so a payment still comes back when a branch, supplier, voucher type
        ''' or currency row is missing, with NULL descriptions. Only the supplier's NOMBRE is
        ''' returned.
        ''' </summary>
        Public Function DsRecorrerDescripcion(ByVal CODPAGANZAS As Double, ByVal EmpCodigo As Long) As DataSet
            Return BD.ABD.Consulta("SELECT P.CODPAGANZAS, S.NUMSUCURSAL, P.CODSUCURSAL, S.DESSUCURSAL, PR.NUMPROVEEDOR, P.CODPROVEEDOR, PR.NOMBRE AS NOMBREPROVEEDOR, T.NUMTIPOCOMPRO, P.CODCOMPROBANTE," & _
                " T.DESCOMPROBANTE, P.NUMCOMPROBANTE, M.NUMMONEDA AS NUMMONEDARECIBO, P.MONEDARECIBO, M.DESMONEDA AS DESMONEDARECIBO, P.COTIZACION1MR, P.COTIZACION2MR, P.IMPORTERECIBONETO," & _
                " P.TOTALDESCUENTO, CONVERT(VARCHAR(10), P.FECHAPAGO, 103) AS FECHAPAGO, P.TIPPAGO, P.SALDOMONEDARECIBO FROM PAGANZAS P LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL" & _
                " LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = P.CODPROVEEDOR LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = P.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = P.MONEDARECIBO" & _
                " WHERE P.CODPAGANZAS = " & CLng(CODPAGANZAS) & " AND P.CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>Deletes a payment and gives back to each instalment what it had paid.</summary>
        Public Function Eliminar(ByVal CODPAGANZAS As String, ByVal detFactura As DataTable, ByVal CODSUCURSAL As Long, ByVal EmpCodigo As Long, ByVal CODPROVEEDOR As Long, ByVal CODCOMPROBANTE As Long, ByVal NUMCOMPROBANTE As String, ByVal MONEDARECIBO As Long, ByVal Importe9 As String, ByVal Importe10 As String, ByVal UsuCodigo As Long, ByVal FECHAPAGO As String, ByVal Importe13 As String) As Boolean
            ' Val gives 0 for text that does not start with digits. That matches no payment, so
            ' the final DELETE removes nothing and the result is False.
            Dim cod As Long = Val(CODPAGANZAS)
            ' The balances are restored before PAGANZASFACTURA is deleted, because the restore
            ' reads those rows. SUM adds up every line of this payment on the same instalment:
            ' lines of 100 and 50 on purchase 7, instalment 1 give back 150. The EXISTS limits the
            ' update to instalments this payment touched. Without it, other rows would get
            ' SALDOCUOTA + NULL, which is NULL.
            Return Trans(Function(tr)
                             Ejec(tr, "UPDATE FACTURAPAGAR SET SALDOCUOTA = SALDOCUOTA + (SELECT SUM(D.IMPORTEDEBITO) FROM PAGANZASFACTURA D WHERE D.CODPAGANZAS = " & cod & " AND D.CODCOMPRA = FACTURAPAGAR.CODCOMPRA AND D.NUMEROCUOTA = FACTURAPAGAR.NUMEROCUOTA)" & _
                                  " WHERE EXISTS (SELECT 1 FROM PAGANZASFACTURA D WHERE D.CODPAGANZAS = " & cod & " AND D.CODCOMPRA = FACTURAPAGAR.CODCOMPRA AND D.NUMEROCUOTA = FACTURAPAGAR.NUMEROCUOTA)")
                             Ejec(tr, "DELETE FROM PAGANZASFACTURA WHERE CODPAGANZAS = " & cod)
                             Ejec(tr, "DELETE FROM PAGANZASFORMAPAGO WHERE CODPAGANZAS = " & cod)
                             ' The result is True only when a header row of this company was
                             ' deleted and Trans returns True.
                             Return Ejec(tr, "DELETE FROM PAGANZAS WHERE CODPAGANZAS = " & cod & " AND CODEMPRESA = " & EmpCodigo) > 0
                         End Function) = True
        End Function
        ''' <summary>Saves a payment with its instalments (their balance goes down) and payment forms; its code, 0 when not saved.</summary>
        Public Function Insertar_Recibo(ByVal UsuCodigo As Long, ByVal CODSUCURSAL As Long, ByVal EmpCodigo As Long, ByVal CODCOMPROBANTE As Long, ByVal NUMCOMPROBANTE As String, ByVal TIPPAGO As String, ByVal FECHAPAGO As String, ByVal Importe8 As String, ByVal MONEDARECIBO As Long, ByVal Importe10 As String, ByVal Importe11 As String, ByVal CODPROVEEDOR As Long, ByVal detFormaPago As DataTable, ByVal detFactura As DataTable, ByVal detCheque As DataTable, ByVal cantdecimalRecibo As Integer, ByVal Importe17 As String, ByVal Importe18 As String) As Long
            ' Everything runs inside Trans with the same tr. The code comes from Sig inside that
            ' call. Importe8 becomes TOTALDESCUENTO, Importe18 IMPORTERECIBONETO, Importe17
            ' SALDOMONEDARECIBO, and Importe10 and Importe11 become the receipt's two rates.
            Dim r As Object = Trans(Function(tr)
                Dim cod As Long = Sig(tr, "CODPAGANZAS", "PAGANZAS"), lin As Integer = 0
                Ejec(tr, "INSERT INTO PAGANZAS (CODPAGANZAS, CODSUCURSAL, CODCOMPROBANTE, NUMCOMPROBANTE, TIPPAGO, FECHAPAGO, MONEDARECIBO, COTIZACION1MR, COTIZACION2MR, TOTALDESCUENTO," & _
                    " IMPORTERECIBONETO, SALDOMONEDARECIBO, CODPROVEEDOR, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & CODSUCURSAL & ", " & CODCOMPROBANTE & ", " & Q(NUMCOMPROBANTE) & ", " & _
                    Q(TIPPAGO) & ", " & F(FECHAPAGO) & ", " & MONEDARECIBO & ", " & NI(Importe10) & ", " & NI(Importe11) & ", " & NI(Importe8) & ", " & NI(Importe18) & ", " & NI(Importe17) & ", " & _
                    CODPROVEEDOR & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")")
                For Each d As DataRow In Filas(detFactura)
                    lin += 1
                    ' Each paid instalment is stored and its SALDOCUOTA is lowered by the same
                    ' Importe. Eliminar later adds that Importe back from IMPORTEDEBITO.
                    Ejec(tr, "INSERT INTO PAGANZASFACTURA (CODPAGANZAS, LINEA, CODCOMPRA, NUMEROCUOTA, CODMONEDADEBITO, COTIZACION1DEBITO, IMPORTEDEBITO, IMPORTERECIBO, CODEMPRESA) VALUES (" & cod & ", " & lin & ", " & _
                        Val(d("CodCompra")) & ", " & Val(d("Cuota")) & ", " & Val(d("CodMoneda")) & ", " & NC(d("CotizacionDebito")) & ", " & NC(d("Importe")) & ", " & NC(d("ImpRecibo")) & ", " & EmpCodigo & ")")
                    Ejec(tr, "UPDATE FACTURAPAGAR SET SALDOCUOTA = SALDOCUOTA - " & NC(d("Importe")) & " WHERE CODCOMPRA = " & Val(d("CodCompra")) & " AND NUMEROCUOTA = " & Val(d("Cuota")) & " AND CODEMPRESA = " & EmpCodigo)
                Next
                ' The payment-form lines are numbered from 1 on their own, separate from the
                ' instalment lines.
                lin = 0
                For Each d As DataRow In Filas(detFormaPago)
                    lin += 1
                    ' A null cheque number is passed to Q as Nothing. A null bank is written as
                    ' the literal NULL, and any other bank is sent as its Val number.
                    Ejec(tr, "INSERT INTO PAGANZASFORMAPAGO (CODPAGANZAS, LINEA, CODTIPOPAGO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE, IMPORTERECIBO, NUMEROCHEQUE, CODBANCO, CODEMPRESA) VALUES (" & _
                        cod & ", " & lin & ", " & Val(d("CodTipoPago")) & ", " & Val(d("CodMoneda")) & ", " & NC(d("Cotizacion1")) & ", " & NC(d("Cotizacion2")) & ", " & NC(d("Importe")) & ", " & NC(d("ImpRecibo")) & ", " & _
                        Q(If(IsDBNull(d("NumeroCheque")), Nothing, d("NumeroCheque"))) & ", " & If(IsDBNull(d("CodBanco")), "NULL", CStr(Val(d("CodBanco")))) & ", " & EmpCodigo & ")")
                Next
                Return cod
            End Function)
            ' Nothing from Trans is read as not saved and gives 0. Otherwise the code returned
            ' inside the lambda is converted to Long.
            Return If(r Is Nothing, 0, CLng(r))
        End Function
        Public Function Paganzas_FacturaAfectada(ByVal CODPAGANZAS As String, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            ' COTIZACIONRECIBO is the payment header's first rate, shown next to each instalment's
            ' own rate. Lines come in LINEA order, the order Insertar_Recibo stored them.
            Return Lector("SELECT D.CODCOMPRA, D.CODMONEDADEBITO, D.COTIZACION1DEBITO, P.COTIZACION1MR AS COTIZACIONRECIBO, T.DESCOMPROBANTE, D.IMPORTEDEBITO, C.NUMCOMPRA, D.NUMEROCUOTA," & _
                " M.NUMMONEDA AS NUMMONEDADEB, T.NUMTIPOCOMPRO FROM PAGANZASFACTURA D JOIN PAGANZAS P ON P.CODPAGANZAS = D.CODPAGANZAS JOIN COMPRAS C ON C.CODCOMPRA = D.CODCOMPRA" & _
                " LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = C.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = D.CODMONEDADEBITO" & _
                " WHERE D.CODPAGANZAS = " & Val(CODPAGANZAS) & " AND D.CODEMPRESA = " & EmpCodigo & " ORDER BY D.LINEA")
        End Function
        Public Function Paganzas_FormaPago(ByVal CODPAGANZAS As Object, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            ' Both joins are outer, so a form line with an unknown payment type or currency still
            ' appears with NULL descriptions.
            Return Lector("SELECT D.CODMONEDA, D.CODTIPOPAGO, D.COTIZACION1, D.COTIZACION2, M.DESMONEDA, T.DESTIPOPAGO, D.IMPORTE, M.NUMMONEDA, T.NUMTIPOPAGO, D.NUMEROCHEQUE, D.CODBANCO" & _
                " FROM PAGANZASFORMAPAGO D LEFT JOIN TIPOPAGO T ON T.CODTIPOPAGO = D.CODTIPOPAGO LEFT JOIN MONEDA M ON M.CODMONEDA = D.CODMONEDA" & _
                " WHERE D.CODPAGANZAS = " & Val(CODPAGANZAS) & " AND D.CODEMPRESA = " & EmpCodigo & " ORDER BY D.LINEA")
        End Function
        ''' <summary>A purchase's supplier, balance, currency and first instalment with a balance; extra filters FC (FACTURAPAGAR).</summary>
        Public Function Ventas_Debitos(ByVal p1 As Object, ByVal EmpCodigo As Long, ByVal p3 As String) As DataSet
            ' Returns one row per purchase. SALDO adds up all instalments, and CUOTACONSALDO is
            ' the lowest instalment still owing. With instalments 1 (0), 2 (30) and 3 (70), SALDO
            ' is 100 and CUOTACONSALDO is 2. When nothing is owed, CUOTACONSALDO is NULL. A
            ' purchase without FACTURAPAGAR rows returns no row. p3 is appended as given, so it
            ' must begin with AND.
            Return BD.ABD.Consulta("SELECT C.CODPROVEEDOR, SUM(FC.SALDOCUOTA) AS SALDO, C.CODMONEDA, M.NUMMONEDA, MIN(CASE WHEN FC.SALDOCUOTA > 0 THEN FC.NUMEROCUOTA END) AS CUOTACONSALDO, C.COTIZACION1" & _
                " FROM COMPRAS C JOIN FACTURAPAGAR FC ON FC.CODCOMPRA = C.CODCOMPRA LEFT JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA WHERE C.CODCOMPRA = " & Val(p1) & " AND C.CODEMPRESA = " & EmpCodigo & " " & p3 & _
                " GROUP BY C.CODPROVEEDOR, C.CODMONEDA, M.NUMMONEDA, C.COTIZACION1")
        End Function
    End Class
End Namespace
