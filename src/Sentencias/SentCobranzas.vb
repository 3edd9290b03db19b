Imports SentVentas.VS

Namespace Global.SentCobranzas
    ''' <summary>
    ''' Customer receipts: COBRANZAS (header), COBRANZASFACTURA (instalments of FACTURACOBRAR paid,
    ''' whose SALDOCUOTA goes down by Importe), COBRANZASPAGARE (instalments of PAGARECUOTAS, promissory
    ''' notes, whose SALDO goes down the same way) and COBRANZASFORMACOBRO (how it was paid).
    ''' </summary>
    Public Class Cobranzas
        ''' <summary>
        ''' Derived table over FACTURACOBRAR that repeats NUMEROCUOTA as CODNUMEROCUOTA and carries
        ''' its own alias FC, so queries write "FROM " &amp; CUOTAS and then refer to FC columns.
        ''' </summary>
        Const CUOTAS As String = "(SELECT F.*, F.NUMEROCUOTA AS CODNUMEROCUOTA FROM FACTURACOBRAR F) FC"

        ''' <summary>
        ''' Lists the invoice instalments a receipt paid, in LINEA order, with the receipt's
        ''' COTIZACION1MR beside each line's own debit rate.
        ''' </summary>
        Public Function Cobranzas_FacturaAfectada(ByVal CODCOBRANZA As String, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            ' Val turns a non-numeric code into 0. The LEFT JOINs keep lines whose voucher type or
            ' currency has no row, with those columns null.
            Return Lector("SELECT T.NUMTIPOCOMPRO, T.DESCOMPROBANTE, V.NUMVENTA, D.CODVENTA, M.NUMMONEDA AS NUMMONEDADEB, D.CODMONEDADEBITO, D.NUMEROCUOTA AS CODNUMEROCUOTA," & _
                " D.IMPORTEDEBITO, D.COTIZACION1DEBITO, C.COTIZACION1MR AS COTIZACIONRECIBO, D.IMPORTERECIBO FROM COBRANZASFACTURA D JOIN COBRANZAS C ON C.CODCOBRANZA = D.CODCOBRANZA" & _
                " JOIN VENTAS V ON V.CODVENTA = D.CODVENTA LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = V.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = D.CODMONEDADEBITO" & _
                " WHERE D.CODCOBRANZA = " & Val(CODCOBRANZA) & " AND D.CODEMPRESA = " & EmpCodigo & " ORDER BY D.LINEA")
        End Function
        ''' <summary>
        ''' Lists a receipt's payment-form lines in LINEA order, cheque number and bank included;
        ''' the caller receives the reader and must close it.
        ''' </summary>
        Public Function Cobranzas_FormaCobro(ByVal CODCOBRANZA As Object, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Return Lector("SELECT T.NUMFORCOBRO, D.CODFORCOBRO, T.DESFORCOBRO, M.NUMMONEDA, D.CODMONEDA, M.DESMONEDA, D.COTIZACION1, D.COTIZACION2, D.IMPORTECOBRO, D.IMPORTERECIBO, D.NUMEROCHEQUE, D.CODBANCO" & _
                " FROM COBRANZASFORMACOBRO D LEFT JOIN TIPOFORMACOBRO T ON T.CODFORCOBRO = D.CODFORCOBRO LEFT JOIN MONEDA M ON M.CODMONEDA = D.CODMONEDA" & _
                " WHERE D.CODCOBRANZA = " & Val(CODCOBRANZA) & " AND D.CODEMPRESA = " & EmpCodigo & " ORDER BY D.LINEA")
        End Function
        Public Function Cobranzas_PagareAfectado(ByVal CODCOBRANZA As String, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            ' Uses the same column names as Cobranzas_FacturaAfectada (NUMMONEDADEB,
            ' CODNUMEROCUOTA, COTIZACIONRECIBO), so both readers can be consumed by the same
            ' names, with IMPORTEPAGARE in place of IMPORTEDEBITO.
            Return Lector("SELECT T.NUMTIPOCOMPRO, T.DESCOMPROBANTE, P.NUMPAGARE, D.CODPAGARE, M.NUMMONEDA AS NUMMONEDADEB, D.CODMONEDADEBITO, D.NUMEROCUOTA AS CODNUMEROCUOTA," & _
                " D.IMPORTEPAGARE, D.COTIZACION1DEBITO, C.COTIZACION1MR AS COTIZACIONRECIBO, D.IMPORTERECIBO FROM COBRANZASPAGARE D JOIN COBRANZAS C ON C.CODCOBRANZA = D.CODCOBRANZA" & _
                " JOIN PAGARE P ON P.CODPAGARE = D.CODPAGARE LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = P.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = D.CODMONEDADEBITO" & _
                " WHERE D.CODCOBRANZA = " & Val(CODCOBRANZA) & " AND D.CODEMPRESA = " & EmpCodigo & " ORDER BY D.LINEA")
        End Function
        ''' <summary>The customer's instalments with a balance in the receipt's currency, oldest first.</summary>
        Public Function Debitos_Cliente(ByVal CODCLIENTE As Object, ByVal EmpCodigo As Long, ByVal MONEDARECIBO As Object) As SqlClient.SqlDataReader
            Return Lector(SqlDebitos("FC.CODCLIENTE = " & Val(CODCLIENTE) & " AND FC.CODMONEDA = " & Val(MONEDARECIBO), EmpCodigo))
        End Function
        ''' <summary>
        ''' Gives every instalment with a balance for one sale, in any currency, through the same
        ''' query as Debitos_Cliente.
        ''' </summary>
        Public Function Debitos_ClienteFactura(ByVal CODVENTA As Long, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Return Lector(SqlDebitos("FC.CODVENTA = " & CODVENTA, EmpCodigo))
        End Function
        ''' <summary>
        ''' Builds the debit query. filtro is inserted unchanged before the balance and company
        ''' checks, so it must be a complete condition on FC or V columns.
        ''' </summary>
        Private Function SqlDebitos(ByVal filtro As String, ByVal EmpCodigo As Long) As String
            ' SALDO repeats SALDOCUOTA, and SALDOMONEDAPRINCIPAL multiplies it by the sale's
            ' COTIZACION1: a balance of 150 at a rate of 7000 gives 1,050,000. Due dates come as
            ' dd/mm/yyyy text, and rows run by due date, then sale, then instalment.
            Return "SELECT FC.CODVENTA, V.NUMVENTA, V.CODCOMPROBANTE, T.NUMTIPOCOMPRO, T.DESCOMPROBANTE, FC.CODNUMEROCUOTA, FC.NUMEROCUOTA, FC.CODCLIENTE, FC.CODMONEDA, M.NUMMONEDA," & _
                " FC.IMPORTECUOTA, FC.SALDOCUOTA, FC.SALDOCUOTA AS SALDO, FC.SALDOCUOTA * V.COTIZACION1 AS SALDOMONEDAPRINCIPAL, CONVERT(VARCHAR(10), FC.FECHAVENCIMIENTO, 103) AS FECHAVENCIMIENTO, 'D' AS DEBITO, V.COTIZACION1, V.COTIZACION2" & _
                " FROM " & CUOTAS & " JOIN VENTAS V ON V.CODVENTA = FC.CODVENTA LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = V.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = FC.CODMONEDA" & _
                " WHERE " & filtro & " AND FC.SALDOCUOTA > 0 AND FC.CODEMPRESA = " & EmpCodigo & " ORDER BY FC.FECHAVENCIMIENTO, FC.CODVENTA, FC.NUMEROCUOTA"
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long, ByVal p2 As Object, ByVal p3 As Object) As DataSet
            ' All of the company's receipt codes, in ascending order.
            Return BD.ABD.Consulta("SELECT CODCOBRANZA FROM COBRANZAS WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODCOBRANZA")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CodCobranza As Double, ByVal EmpCodigo As Long) As DataSet
            ' CLng rounds a fractional code to the nearest whole number, to the even one at .5.
            ' Every lookup is a LEFT JOIN, so the header comes back even when a branch, customer,
            ' voucher type, currency or collector row is missing.
            Return BD.ABD.Consulta("SELECT C.CODCOBRANZA, S.NUMSUCURSAL, C.CODSUCURSAL, S.DESSUCURSAL, CL.NUMCLIENTE, C.CODCLIENTE, CL.NOMBRE AS NOMBRECLIENTE, T.NUMTIPOCOMPRO, C.CODCOMPROBANTE," & _
                " T.DESCOMPROBANTE, C.NUMCOMPROBANTE, M.NUMMONEDA AS NUMMONEDARECIBO, C.MONEDARECIBO, M.DESMONEDA AS DESMONEDARECIBO, C.COTIZACION1MR, C.COTIZACION2MR, C.IMPORTERECIBONETO," & _
                " C.TOTALDESCUENTO, CONVERT(VARCHAR(10), C.FECHACOBRO, 103) AS FECHACOBRO, CONVERT(VARCHAR(10), C.FECHAPROCESO, 103) AS FECHAPROCESO, CB.NUMCOBRADOR, C.CODCOBRADOR, CB.DESCOBRADOR," & _
                " C.TIPCOBRO, C.SALDOMONEDARECIBO FROM COBRANZAS C LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = C.CODCLIENTE" & _
                " LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = C.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = C.MONEDARECIBO LEFT JOIN COBRADOR CB ON CB.CODCOBRADOR = C.CODCOBRADOR" & _
                " WHERE C.CODCOBRANZA = " & CLng(CodCobranza) & " AND C.CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>Deletes a receipt and gives back to each instalment (invoice or note) what it had paid.</summary>
        Public Function Eliminar(ByVal CODCOBRANZA As String, ByVal detFactura As DataTable) As Boolean
            ' A non-numeric code gives 0 here.
            Dim cod As Long = Val(CODCOBRANZA)
            ' All six statements run on one transaction. The call is True only when the lambda's
            ' result is True, that is, when the header row was deleted.
            Return Trans(Function(tr)
                             ' Balances are restored before the detail rows go, because the
                             ' amounts come from those rows. SUM covers one instalment paid on
                             ' several lines: a balance of 40 with lines of 30 and 30 becomes 100.
                             ' The EXISTS limits the update to instalments this receipt touched;
                             ' without it, the subquery's NULL would turn every other balance into
                             ' NULL.
                             Ejec(tr, "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA + (SELECT SUM(D.IMPORTEDEBITO) FROM COBRANZASFACTURA D WHERE D.CODCOBRANZA = " & cod & " AND D.CODVENTA = FACTURACOBRAR.CODVENTA AND D.NUMEROCUOTA = FACTURACOBRAR.NUMEROCUOTA)" & _
                                  " WHERE EXISTS (SELECT 1 FROM COBRANZASFACTURA D WHERE D.CODCOBRANZA = " & cod & " AND D.CODVENTA = FACTURACOBRAR.CODVENTA AND D.NUMEROCUOTA = FACTURACOBRAR.NUMEROCUOTA)")
                             ' Same restore for note instalments, adding IMPORTEPAGARE back to
                             ' SALDO.
                             Ejec(tr, "UPDATE PAGARECUOTAS SET SALDO = SALDO + (SELECT SUM(D.IMPORTEPAGARE) FROM COBRANZASPAGARE D WHERE D.CODCOBRANZA = " & cod & " AND D.CODPAGARE = PAGARECUOTAS.CODPAGARE AND D.NUMEROCUOTA = PAGARECUOTAS.NUMEROCUOTA)" & _
                                  " WHERE EXISTS (SELECT 1 FROM COBRANZASPAGARE D WHERE D.CODCOBRANZA = " & cod & " AND D.CODPAGARE = PAGARECUOTAS.CODPAGARE AND D.NUMEROCUOTA = PAGARECUOTAS.NUMEROCUOTA)")
                             ' The detail tables are deleted before the header.
                             Ejec(tr, "DELETE FROM COBRANZASFACTURA WHERE CODCOBRANZA = " & cod)
                             Ejec(tr, "DELETE FROM COBRANZASPAGARE WHERE CODCOBRANZA = " & cod)
                             Ejec(tr, "DELETE FROM COBRANZASFORMACOBRO WHERE CODCOBRANZA = " & cod)
                             ' If zero rows are deleted, as for a code that doesn't exist, the
                             ' result is False.
                             Return Ejec(tr, "DELETE FROM COBRANZAS WHERE CODCOBRANZA = " & cod) > 0
                         End Function) = True
        End Function
        ''' <summary>
        ''' Saves a receipt with its instalments (their balance goes down; a line whose CodPagare is
        ''' not 0 is a note's instalment) and payment forms; its code, 0 when not saved.
        ''' </summary>
        Public Function Insertar_Recibo(ByVal UsuCodigo As Long, ByVal CODSUCURSAL As Long, ByVal EmpCodigo As Long, ByVal CODCOMPROBANTE As Long, ByVal NUMCOMPROBANTE As String, ByVal TIPCOBRO As String, ByVal FECHACOBRO As String, ByVal Importe8 As Object, ByVal MONEDARECIBO As Long, ByVal Importe10 As String, ByVal Importe11 As String, ByVal CODCLIENTE As Object, ByVal CODCOBRADOR As Object, ByVal detFormaCobro As DataTable, ByVal detFactura As DataTable, ByVal detCheque As DataTable, ByVal detTarjeta As DataTable, ByVal detNCredito As DataTable, ByVal detDefinido As DataTable, ByVal cantdecimalRecibo As Integer, ByVal Importe21 As String, ByVal FECHAPROCESO As String, ByVal Importe23 As String) As Long
            ' The header, instalment lines and payment lines are all written on one transaction
            ' from the lambda.
            Dim r As Object = Trans(Function(tr)
                Dim cod As Long = Sig(tr, "CODCOBRANZA", "COBRANZAS"), lin As Integer = 0, linP As Integer = 0
                ' Arguments map to columns as follows: Importe10 and Importe11 to COTIZACION1MR
                ' and COTIZACION2MR, Importe8 to TOTALDESCUENTO, Importe23 to IMPORTERECIBONETO
                ' and Importe21 to SALDOMONEDARECIBO. A collector whose Val is 0 is stored as
                ' NULL.
                Ejec(tr, "INSERT INTO COBRANZAS (CODCOBRANZA, CODSUCURSAL, CODCOMPROBANTE, NUMCOMPROBANTE, TIPCOBRO, FECHACOBRO, FECHAPROCESO, MONEDARECIBO, COTIZACION1MR, COTIZACION2MR," & _
                    " TOTALDESCUENTO, IMPORTERECIBONETO, SALDOMONEDARECIBO, CODCLIENTE, CODCOBRADOR, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & CODSUCURSAL & ", " & CODCOMPROBANTE & ", " & _
                    Q(NUMCOMPROBANTE) & ", " & Q(TIPCOBRO) & ", " & F(FECHACOBRO) & ", " & F(FECHAPROCESO) & ", " & MONEDARECIBO & ", " & NI(Importe10) & ", " & NI(Importe11) & ", " & NI(Importe8) & ", " & _
                    NI(Importe23) & ", " & NI(Importe21) & ", " & Val(CODCLIENTE) & ", " & If(Val(CODCOBRADOR) = 0, "NULL", CStr(Val(CODCOBRADOR))) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")")
                For Each d As DataRow In Filas(detFactura)
                    ' A null or zero CodPagare marks an invoice instalment; any other value marks
                    ' a note's instalment.
                    If Not IsDBNull(d("CodPagare")) AndAlso Val(d("CodPagare")) <> 0 Then
                        linP += 1
                        ' IMPORTEPAGARE stores the same Importe that the next line takes off
                        ' SALDO, which is the amount Eliminar adds back.
                        Ejec(tr, "INSERT INTO COBRANZASPAGARE (CODCOBRANZA, LINEA, CODPAGARE, NUMEROCUOTA, CODMONEDADEBITO, COTIZACION1DEBITO, IMPORTEPAGARE, IMPORTERECIBO, CODEMPRESA) VALUES (" & cod & ", " & linP & ", " & _
                            Val(d("CodPagare")) & ", " & Val(d("Cuota")) & ", " & Val(d("CodMoneda")) & ", " & NC(d("CotizacionDebito")) & ", " & NC(d("Importe")) & ", " & NC(d("ImpRecibo")) & ", " & EmpCodigo & ")")
                        Ejec(tr, "UPDATE PAGARECUOTAS SET SALDO = SALDO - " & NC(d("Importe")) & " WHERE CODPAGARE = " & Val(d("CodPagare")) & " AND NUMEROCUOTA = " & Val(d("Cuota")) & " AND CODEMPRESA = " & EmpCodigo)
                        ' Continue For keeps a note line out of the invoice path below.
                        Continue For
                    End If
                    lin += 1
                    Ejec(tr, "INSERT INTO COBRANZASFACTURA (CODCOBRANZA, LINEA, CODVENTA, NUMEROCUOTA, CODMONEDADEBITO, COTIZACION1DEBITO, IMPORTEDEBITO, IMPORTERECIBO, CODEMPRESA) VALUES (" & cod & ", " & lin & ", " & _
                        Val(d("CodVenta")) & ", " & Val(d("Cuota")) & ", " & Val(d("CodMoneda")) & ", " & NC(d("CotizacionDebito")) & ", " & NC(d("Importe")) & ", " & NC(d("ImpRecibo")) & ", " & EmpCodigo & ")")
                    ' Same pairing as for notes: Importe is saved as IMPORTEDEBITO and taken off
                    ' SALDOCUOTA, so Eliminar can restore it.
                    Ejec(tr, "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA - " & NC(d("Importe")) & " WHERE CODVENTA = " & Val(d("CodVenta")) & " AND NUMEROCUOTA = " & Val(d("Cuota")) & " AND CODEMPRESA = " & EmpCodigo)
                Next
                ' Payment lines restart their numbering at 1.
                lin = 0
                For Each d As DataRow In Filas(detFormaCobro)
                    lin += 1
                    ' A null NumeroCheque goes to Q as Nothing, and a null CodBanco is written as
                    ' NULL.
                    Ejec(tr, "INSERT INTO COBRANZASFORMACOBRO (CODCOBRANZA, LINEA, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTECOBRO, IMPORTERECIBO, NUMEROCHEQUE, CODBANCO, CODEMPRESA) VALUES (" & _
                        cod & ", " & lin & ", " & Val(d("CodTipoCobro")) & ", " & Val(d("CodMoneda")) & ", " & NC(d("Cotizacion1")) & ", " & NC(d("Cotizacion2")) & ", " & NC(d("Importe")) & ", " & NC(d("ImpRecibo")) & ", " & _
                        Q(If(IsDBNull(d("NumeroCheque")), Nothing, d("NumeroCheque"))) & ", " & If(IsDBNull(d("CodBanco")), "NULL", CStr(Val(d("CodBanco")))) & ", " & EmpCodigo & ")")
                Next
                Return cod
            End Function)
            ' Nothing from Trans becomes 0; otherwise the result is the new receipt code.
            Return If(r Is Nothing, 0, CLng(r))
        End Function
        ''' <summary>Instalment CUOTACONSALDO of note p1 (CODPAGARE): its balance and due date.</summary>
        Public Function PAGARE_CUOTAS(ByVal p1 As Object, ByVal CUOTACONSALDO As String, ByVal EmpCodigo As Long) As DataSet
            ' An empty or non-numeric CUOTACONSALDO gives Val 0. The due date comes as dd/mm/yyyy
            ' text.
            Return BD.ABD.Consulta("SELECT CODPAGARE, NUMEROCUOTA, SALDO, CONVERT(VARCHAR(10), FECHAVCTO, 103) AS FECHAVCTO FROM PAGARECUOTAS" & _
                " WHERE CODPAGARE = " & Val(p1) & " AND NUMEROCUOTA = " & Val(CUOTACONSALDO) & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>A note's customer, balance, currency and first instalment with a balance, as Ventas_Debitos gives an invoice's.</summary>
        Public Function Pagares(ByVal p1 As Long, ByVal EmpCodigo As Long) As DataSet
            ' SALDOPAGARE falls back to 0 when the note has no instalments. CUOTACONSALDO is NULL
            ' once no instalment's balance is above 0, because MIN over no rows is NULL.
            Return BD.ABD.Consulta("SELECT P.CODCLIENTE, ISNULL((SELECT SUM(SALDO) FROM PAGARECUOTAS WHERE CODPAGARE = P.CODPAGARE), 0) AS SALDOPAGARE, P.CODMONEDA, M.NUMMONEDA," & _
                " (SELECT MIN(NUMEROCUOTA) FROM PAGARECUOTAS WHERE CODPAGARE = P.CODPAGARE AND SALDO > 0) AS CUOTACONSALDO, P.COTIZACION1 FROM PAGARE P LEFT JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA" & _
                " WHERE P.CODPAGARE = " & p1 & " AND P.CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>An invoice's customer, balance, currency and first instalment with a balance.</summary>
        Public Function Ventas_Debitos(ByVal p1 As Long, ByVal EmpCodigo As Long) As DataSet
            ' Same rules with FACTURACOBRAR: SALDO is 0 when there are no instalments, and
            ' CUOTACONSALDO is NULL once none has a balance above 0.
            Return BD.ABD.Consulta("SELECT V.CODCLIENTE, ISNULL((SELECT SUM(SALDOCUOTA) FROM FACTURACOBRAR WHERE CODVENTA = V.CODVENTA), 0) AS SALDO, V.CODMONEDA, M.NUMMONEDA," & _
                " (SELECT MIN(NUMEROCUOTA) FROM FACTURACOBRAR WHERE CODVENTA = V.CODVENTA AND SALDOCUOTA > 0) AS CUOTACONSALDO, V.COTIZACION1 FROM VENTAS V LEFT JOIN MONEDA M ON M.CODMONEDA = V.CODMONEDA" & _
                " WHERE V.CODVENTA = " & p1 & " AND V.CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Ventas_Debitos_Cuotas(ByVal Cuota As String, ByVal EmpCodigo As Long) As DataSet
            ' Cuota is a raw condition over the FC alias, for example "FC.CODVENTA = 12 AND
            ' FC.NUMEROCUOTA = 2"; the company check is added after it.
            Return BD.ABD.Consulta("SELECT FC.CODNUMEROCUOTA, FC.SALDOCUOTA, CONVERT(VARCHAR(10), FC.FECHAVENCIMIENTO, 103) AS FECHAVCTO FROM " & CUOTAS & " WHERE " & Cuota & " AND FC.CODEMPRESA = " & EmpCodigo)
        End Function
    End Class
End Namespace
