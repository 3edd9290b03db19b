Imports System.Globalization
' Report data for the screens of "Comisiones y sub agentes".
Namespace Global.SentInformes
    ''' <summary>
    ''' A sub agent (PROVEEDOR P, his number NUMEROTOL) invoices his commission as a purchase of
    ''' family '500' products (COMPRAS CO, S its branch); the monthly statement (COMIBANDETALLE CD)
    ''' says what is owed to him. A line is authorized (ESTADO, ESTADOGIROS, ESTADOMINI) in
    ''' controlcomisiones and paid once (CODSECUENCIA, the payment's number) by a generation.
    ''' </summary>
    Friend Module Comision
        ''' <summary>The sum of campo over the agent's commission invoices that meet condicion.</summary>
        Function Compras(ByVal campo As String, ByVal agente As String, ByVal condicion As String) As String
            Return "ISNULL((SELECT SUM(CO." & campo & ") FROM COMPRAS CO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = CO.CODSUCURSAL WHERE CO.NUMEROTOL = " & agente & _
                " AND CO.NUMEROTOL <> '' AND EXISTS (SELECT 1 FROM COMPRASDETALLE X INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = X.CODPRODUCTO INNER JOIN FAMILIA F ON F.CODFAMILIA = PRO.CODFAMILIA" & _
                " WHERE X.CODCOMPRA = CO.CODCOMPRA AND F.NUMFAMILIA = '500') " & condicion & "), 0)"
        End Function
        ''' <summary>An amount in SQL form ("1234.5") as a number; 0 when it is none.</summary>
        Function Monto(ByVal texto As String) As Decimal
            Dim d As Decimal
            Decimal.TryParse(texto, NumberStyles.Number, CultureInfo.InvariantCulture, d)
            Return d
        End Function
        Function Sql(ByVal d As Decimal) As String
            Return d.ToString(CultureInfo.InvariantCulture)
        End Function
        ' An amount in SQL form as SQL text (0 when it is none).
        Function Base(ByVal texto As String) As String
            Return Sql(Monto(texto))
        End Function
        ''' <summary>The next payment number: the seller's range for the voucher moved on by one, or (no range) the query's next number.</summary>
        Function Secuencia(ByVal vendedor As String, ByVal comprobante As String, ByVal siguiente As String, ByVal empresa As Long) As Long
            Dim t As DataTable = BD.ABD.Consulta("SELECT R.ULTIMO, R.CODVENDEDOR, R.CODCOMPROBANTE FROM RANGOVENDEDOR R INNER JOIN VENDEDOR V ON V.CODVENDEDOR = R.CODVENDEDOR" & _
                " INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = R.CODCOMPROBANTE WHERE V.NUMVENDEDOR = '" & vendedor & "' AND T.NUMTIPOCOMPRO = '" & comprobante & "' AND R.CODEMPRESA = " & empresa).Tables(0)
            If t.Rows.Count = 0 Then Return CLng(BD.ABD.Consulta(siguiente).Tables(0).Rows(0)(0))
            Dim n As Long = CLng(t.Rows(0)("ULTIMO")) + 1
            BD.ABD.Ejecutar("UPDATE RANGOVENDEDOR SET ULTIMO = " & n & " WHERE CODVENDEDOR = " & t.Rows(0)("CODVENDEDOR") & " AND CODCOMPROBANTE = " & t.Rows(0)("CODCOMPROBANTE") & " AND CODEMPRESA = " & empresa)
            Return n
        End Function
    End Module

    Partial Public Class Informes
        ' Payment forms the screens name by code: bank debit, remittance, mini-load.
        Private Const Debito As Integer = 10, Giro As Integer = 24, Minicarga As Integer = 38

#Region "Comisiones de sub agentes"
        ''' <summary>
        ''' One row per statement line of an agent with commission invoices: campo1/campo2 the
        ''' operation and payment, campo3 the agent's number, campo4 his name, campo5 his identity
        ''' card, campo6 where he is paid (cuenta), campo7 his supplier number, campo9 the line's
        ''' state, campo11/campo12 payment form and bank; Numero1 invoiced, Numero2 discounts,
        ''' Numero3 the statement's commission, Numero4 withheld, Numero5 the statement's amount to
        ''' pay, Numero6 (and Numero10) the net paid, Numero8 what was collected (condicioncobro).
        ''' The invoices counted are those of the statement's period that meet condicioncompra.
        ''' </summary>
        Private Function SubAgentes(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String, Optional ByVal donde As String = "", Optional ByVal cuenta As String = "P.NROCUENTA") As DataTable
            Dim periodo As String = " AND CO.FECHACOMPRA >= C.FECHACOMPROBANTESDESDE AND CO.FECHACOMPRA < DATEADD(DAY, 1, C.FECHACOMPROBANTESHASTA) "
            Dim t As DataTable = BD.ABD.Consulta("SELECT X.*, X.Numero1 - X.Numero2 - X.Numero4 AS Numero6, X.Numero1 - X.Numero2 - X.Numero4 AS Numero10 FROM (" & _
                "SELECT CD.CODOPERACION AS campo1, CD.CODSECUENCIA AS campo2, RTRIM(P.NUMEROTOL) AS campo3, RTRIM(P.APELLIDO) + ', ' + ISNULL(RTRIM(P.NOMBRE), '') AS campo4," & _
                " ISNULL(P.NUMCEDULA, ISNULL(CD.CEDULA, '')) AS campo5, ISNULL(" & cuenta & ", '') AS campo6, RTRIM(P.NUMPROVEEDOR) AS campo7, ISNULL(P.RUC, '') AS campo8," & _
                " CASE WHEN CD.CODSECUENCIA > 0 THEN 'PAGADO' WHEN CD.ESTADO = 1 OR CD.ESTADOGIROS = 1 OR CD.ESTADOMINI = 1 THEN 'AUTORIZADO' ELSE 'NO AUTORIZADO' END AS campo9," & _
                " ISNULL(CD.AGENTE, '') AS campo10, ISNULL(TP.DESTIPOPAGO, '') AS campo11, ISNULL(B.DESBANCO, '') AS campo12, CD.LINEA AS linea, P.CODPROVEEDOR AS codproveedor," & _
                " P.APELLIDO AS apellido, ISNULL(P.NOMBRE, '') AS nombre, " & _
                Comision.Compras("TOTALCOMPRA", "P.NUMEROTOL", periodo & condicioncompra) & " AS Numero1, " & Comision.Compras("TOTALDESCUENTO", "P.NUMEROTOL", periodo & condicioncompra) & " AS Numero2," & _
                " CD.COMISION AS Numero3, " & Comision.Compras("TOTALRETENCION", "P.NUMEROTOL", periodo & condicioncompra) & " AS Numero4, CD.APAGAR AS Numero5, " & _
                Comision.Compras("TOTALCOMPRA", "P.NUMEROTOL", periodo & condicioncobro) & " AS Numero8, CD.FACTURA AS Numero9" & _
                " FROM COMIBANDETALLE CD INNER JOIN COMIBAN C ON C.CODOPERACION = CD.CODOPERACION INNER JOIN PROVEEDOR P ON P.NUMEROTOL = CD.AGECOD AND P.CODEMPRESA = CD.CODEMPRESA" & _
                " LEFT JOIN TIPOPAGO TP ON TP.CODTIPOPAGO = P.CODTIPOPAGO LEFT JOIN BANCO B ON B.CODBANCO = P.CODBANCO" & _
                " WHERE CD.CODEMPRESA = " & empCodigo & " " & condicion & " " & donde & ") X WHERE X.Numero1 > 0 ORDER BY X.campo3, X.campo1").Tables(0)
            t.TableName = "Detalle"
            Return t
        End Function

        Private Function SubAgentesInforme(ByVal t As DataTable, ByVal ParamArray criterios() As Object) As DataSet
            Dim ds As New DataSet
            If t.DataSet IsNot Nothing Then t.DataSet.Tables.Remove(t)
            ds.Tables.Add(t)
            Return InfArmar(ds, empCodigo, empDescripcion, criterios)
        End Function

        ''' <summary>
        ''' Pays the authorized, unpaid lines that the flag selects: they all take one new payment
        ''' number (CODSECUENCIA, in campo2), the day and the payment form. Nothing is written when
        ''' no line qualifies.
        ''' </summary>
        Private Function PagarSubAgentes(ByVal bandera As String, ByVal tipoPago As Long, ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String, ByVal cuenta As String) As DataTable
            Dim t As DataTable = SubAgentes(condicion, condicioncompra, condicioncobro, " AND CD.CODSECUENCIA = 0 AND " & bandera, cuenta)
            For Each r As DataRow In t.Select("Numero6 <= 0")
                t.Rows.Remove(r)
            Next
            If t.Rows.Count = 0 Then Return t
            Dim n As Long = CLng(BD.ABD.Consulta("SELECT ISNULL(MAX(CODSECUENCIA), 0) + 1 FROM COMIBANDETALLE").Tables(0).Rows(0)(0))
            Dim sql As New List(Of String)
            For Each r As DataRow In t.Rows
                sql.Add("UPDATE COMIBANDETALLE SET CODSECUENCIA = " & n & ", FECHAPAGO = GETDATE(), CODTIPOPAGO = " & tipoPago & " WHERE CODOPERACION = " & r("campo1") & " AND LINEA = " & r("linea") & " AND CODSECUENCIA = 0")
                r("campo2") = n
            Next
            If Not SentOTTelecel.Planilla.Lote(sql.ToArray) Then t.Rows.Clear()
            Return t
        End Function

        Public Function infRangoComisionSubAgente(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal Fecha5 As String, ByVal Fecha6 As String, ByVal Importe7 As String, ByVal condicion As String, ByVal Importe9 As String, ByVal p10 As String, ByVal condicioncompra As String, ByVal condicioncobro As String, ByVal TipoEstado As String) As DataSet
            ' TipoEstado (1 debit, 2 remittance, 3 mini-load, 4 cheque) says where the agent is paid.
            Dim cuenta As String = If(TipoEstado = "2", "P.CELGIRO", If(TipoEstado = "3", "P.CELMINI", "P.NROCUENTA"))
            Return SubAgentesInforme(SubAgentes(condicion, condicioncompra, condicioncobro, "", cuenta), "Sucursal", InfRango(p1, p2), "DesSucursal", InfRango(p3, p4), "Fecha", InfRango(Fecha5, Fecha6), _
                "ImporteMillon", Comision.Monto(Importe7), "ImportePlus", Comision.Monto(Importe9), "DescripcionImporte", p10, "TipoEstado", TipoEstado)
        End Function
        Public Function infRangoComisionSubAgente_Control(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal Fecha5 As String, ByVal Fecha6 As String, ByVal Importe7 As String, ByVal condicion As String, ByVal Importe9 As String, ByVal p10 As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
            ' The statement against the system: Numero7 the difference between the net invoiced and what the statement says to pay.
            Dim t As DataTable = SubAgentes(condicion, condicioncompra, condicioncobro)
            t.Columns.Add("Numero7", GetType(Decimal), "Numero5 - Numero6")
            Return SubAgentesInforme(t, "Sucursal", InfRango(p1, p2), "DesSucursal", InfRango(p3, p4), "Fecha", InfRango(Fecha5, Fecha6), _
                "ImporteMillon", Comision.Monto(Importe7), "ImportePlus", Comision.Monto(Importe9), "DescripcionImporte", p10)
        End Function
        Public Function infRangoSubAgenteTodos(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
            Return SubAgentesInforme(SubAgentes(condicion, condicioncompra, condicioncobro))
        End Function
        Public Function infRangoComisionSubAgenteContraRecibos(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
            ' The authorized lines not paid yet, to be paid against a receipt.
            Return SubAgentesInforme(SubAgentes(condicion, condicioncompra, condicioncobro, " AND CD.CODSECUENCIA = 0 AND CD.ESTADO = 1"))
        End Function
        Public Function infRangoComisionSubAgenteCHEQUE(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
            Return SubAgentesInforme(SubAgentes(condicion, condicioncompra, condicioncobro, " AND CD.CODSECUENCIA = 0 AND CD.ESTADO = 1 AND ISNULL(P.CODTIPOPAGO, 0) IN (2, 16)"))
        End Function
        Public Function infRangoComisionSubAgenteVISION(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
            ' Paid by bank debit: the authorized lines of agents paid neither by remittance nor by mini-load.
            Return SubAgentesInforme(PagarSubAgentes("CD.ESTADO = 1 AND CD.ESTADOGIROS = 0 AND CD.ESTADOMINI = 0", Debito, condicion, condicioncompra, condicioncobro, "P.NROCUENTA"))
        End Function
        Public Function infRangoComisionSubAgenteMinicarga(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
            Return SubAgentesInforme(PagarSubAgentes("CD.ESTADOMINI = 1", Minicarga, condicion, condicioncompra, condicioncobro, "P.CELMINI"))
        End Function
        Public Function infRangoComisionSubAgenteGiros(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
            Return SubAgentesInforme(PagarSubAgentes("CD.ESTADOGIROS = 1", Giro, condicion, condicioncompra, condicioncobro, "P.CELGIRO"))
        End Function
        Public Function infRangoComisionSubAgenteITAUdt(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataTable
            ' The bank file's lines: the authorized, unpaid lines paid to an account.
            Dim t As DataTable = SubAgentes(condicion, condicioncompra, condicioncobro, " AND CD.CODSECUENCIA = 0 AND CD.ESTADO = 1 AND ISNULL(P.NROCUENTA, '') <> ''")
            Dim b As New DataTable("Banco")
            For Each c As String In New String() {"NROCUENTA", "PROVEEDOR", "CEDULA"}
                b.Columns.Add(c)
            Next
            For Each c As String In New String() {"TOTALCOMPRA", "TOTALDESCUENTO", "TOTALRETENCION"}
                b.Columns.Add(c, GetType(Decimal))
            Next
            For Each r As DataRow In t.Rows
                b.Rows.Add(r("campo6"), r("campo4"), r("campo5"), r("Numero1"), r("Numero2"), r("Numero4"))
            Next
            Return b
        End Function

        ''' <summary>
        ''' Pays through the bank (Sudameris) the authorized, unpaid lines of agents whose payment
        ''' form is IdTipoPago: one row per agent, then the file's heading row (total, count, the
        ''' payment's number as REFERENCIA, the day and time Fecha4/Fecha5). Empty when none.
        ''' </summary>
        Public Function infGeneraTxtSudameris2(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String, ByVal Fecha4 As String, ByVal Fecha5 As Object, ByVal IdTipoPago As Long) As DataTable
            Dim t As DataTable = PagarSubAgentes("CD.ESTADO = 1 AND ISNULL(P.CODTIPOPAGO, 0) = " & IdTipoPago, IdTipoPago, condicion, condicioncompra, condicioncobro, "P.NROCUENTA")
            Dim b As New DataTable("Sudameris")
            For Each c As String In ("MARCAD CONCEPTO PRIMERAPELLIDO SEGUNDOAPELLIDO PRIMERNOMBRE SEGUNDONOMBRE PAIS TIPODEDOCUMENTO NUMERODOCUMENTO MONEDAEMPRESA IMPORTEEMPLEADO FECHAPAGOEM " & _
                "MODALIDADPAGO NUMERODECUENTA SUCURSALEMPLEADO MONEDAEMPLEADO OPERACIONEMPLEADO TIPOOPERACIONEMPLEADO SUBOPERACIONEMPLEADO REFERENCIAEMPRESA TIPODECONTRATO SUELDOBRUTO " & _
                "FECHAFINCONTRATO MARCARH CODIGOCONTRATO EMAIL MONEDA IMPORTE CANTIDADDOC FECHAPAGO REFERENCIA TIPOCOBRO DEBITOCREDITO CUENTADEBITO SUCURSALDEBITO MODULODEBITO " & _
                "MONEDADEBITO OPERACIONDEBITO SUBOPERACIONDEBITO TIPOOPERACIONDEBITO").Split(" "c)
                b.Columns.Add(c).DefaultValue = ""
            Next
            If t.Rows.Count = 0 Then Return b
            Dim total As Decimal = 0, referencia As String = CStr(t.Rows(0)("campo2"))
            For Each r As DataRow In t.Rows
                Dim a() As String = (CStr(r("apellido")).Trim & " ").Split(New Char() {" "c}, 2), n() As String = (CStr(r("nombre")).Trim & " ").Split(New Char() {" "c}, 2)
                Dim importe As Decimal = Math.Round(CDec(r("Numero6")), 0)
                total += importe
                Dim d As DataRow = b.NewRow
                d("MARCAD") = "D" : d("CONCEPTO") = "PAGO COMISIONES" : d("PRIMERAPELLIDO") = a(0) : d("SEGUNDOAPELLIDO") = a(1).Trim : d("PRIMERNOMBRE") = n(0) : d("SEGUNDONOMBRE") = n(1).Trim
                d("PAIS") = "PY" : d("TIPODEDOCUMENTO") = "CI" : d("NUMERODOCUMENTO") = r("campo5") : d("MONEDAEMPRESA") = "GS" : d("IMPORTEEMPLEADO") = Comision.Sql(importe)
                d("FECHAPAGOEM") = Fecha4 : d("MODALIDADPAGO") = "CA" : d("NUMERODECUENTA") = r("campo6") : d("SUCURSALEMPLEADO") = "25" : d("MONEDAEMPLEADO") = "GS"
                d("REFERENCIAEMPRESA") = referencia : d("SUELDOBRUTO") = Comision.Sql(importe)
                b.Rows.Add(d)
            Next
            Dim h As DataRow = b.NewRow
            h("MARCARH") = "H" : h("MONEDA") = "GS" : h("IMPORTE") = Comision.Sql(total) : h("CANTIDADDOC") = t.Rows.Count : h("FECHAPAGO") = Fecha4 : h("REFERENCIA") = referencia
            h("TIPOCOBRO") = "CONTADO" : h("DEBITOCREDITO") = "D" : h("MONEDADEBITO") = "GS" : h("CONCEPTO") = "PAGO COMISIONES " & CStr(Fecha5)
            b.Rows.Add(h)
            Return b
        End Function
#End Region

#Region "Adelantos de sub agentes"
        ' The advances' lines (ADELANTOSDETALLE) as the screens name them: CODSECUENCIA the
        ' payment that paid the line, LINEA its number in the sheet, ESTADOGIROS remittance.
        Private Const Adelantos As String = "(SELECT CODOPERACION, CODSECUENCIA AS LINEA, SECUENCIAPAGO AS CODSECUENCIA, AGECOD, CEDULA, AGENTE, ADELANTO, FECHAADELANTO, FECHAPAGO," & _
            " ESTADO, ESTADOMINI, ESTADOGIRO AS ESTADOGIROS, ACTIVO, MES, ANHO, CODEMPRESA FROM ADELANTOSDETALLE)"

        ''' <summary>campo1/campo2 operation and payment, campo3 the agent, campo4 his name, campo5 identity card, campo6 where he is paid, campo9 the line's state; Numero1 and Numero6 the advance.</summary>
        Private Function AdelantosSubAgente(ByVal ad As String, ByVal condicion As String, ByVal cuenta As String, Optional ByVal extra As String = "") As DataTable
            Dim t As DataTable = BD.ABD.Consulta("SELECT " & ad & ".CODOPERACION AS campo1, " & ad & ".CODSECUENCIA AS campo2, RTRIM(" & ad & ".AGECOD) AS campo3," & _
                " ISNULL(RTRIM(P.APELLIDO) + ', ' + ISNULL(RTRIM(P.NOMBRE), ''), ISNULL(" & ad & ".AGENTE, '')) AS campo4, ISNULL(P.NUMCEDULA, ISNULL(" & ad & ".CEDULA, '')) AS campo5," & _
                " ISNULL(" & cuenta & ", '') AS campo6, ISNULL(RTRIM(P.NUMPROVEEDOR), '') AS campo7, ISNULL(CONVERT(VARCHAR(10), " & ad & ".FECHAADELANTO, 103), '') AS campo8," & _
                " CASE WHEN " & ad & ".CODSECUENCIA > 0 THEN 'PAGADO' WHEN " & ad & ".ESTADO = 1 OR " & ad & ".ESTADOGIROS = 1 OR " & ad & ".ESTADOMINI = 1 THEN 'AUTORIZADO' ELSE 'NO AUTORIZADO' END AS campo9," & _
                " " & ad & ".LINEA AS linea, " & ad & ".ADELANTO AS Numero1, " & ad & ".ADELANTO AS Numero6" & extra & _
                " FROM " & Adelantos & " " & ad & " LEFT JOIN PROVEEDOR P ON P.NUMEROTOL = " & ad & ".AGECOD AND P.CODEMPRESA = " & ad & ".CODEMPRESA" & _
                " WHERE " & ad & ".CODEMPRESA = " & empCodigo & " " & condicion & " ORDER BY 3, 1").Tables(0)
            t.TableName = "Detalle"
            Return t
        End Function

        ''' <summary>Pays the active, authorized, unpaid advances the flag selects with one payment number, taken from seller 520's range for voucher ANCO.</summary>
        Private Function PagarAdelantos(ByVal bandera As String, ByVal condicion As String, ByVal cuenta As String, ByVal UsuCodigo As Long) As DataSet
            Dim t As DataTable = AdelantosSubAgente("CD", condicion & " AND CD.ACTIVO = 1 AND CD.CODSECUENCIA = 0 AND CD.ADELANTO > 0 AND " & bandera, cuenta)
            If t.Rows.Count > 0 Then
                Dim n As Long = Comision.Secuencia("520", "ANCO", "SELECT ISNULL(MAX(SECUENCIAPAGO), 0) + 1 FROM ADELANTOSDETALLE", empCodigo)
                Dim sql As New List(Of String)
                For Each r As DataRow In t.Rows
                    sql.Add("UPDATE ADELANTOSDETALLE SET SECUENCIAPAGO = " & n & ", FECHAPAGO = GETDATE(), CODUSUARIO = " & UsuCodigo & " WHERE CODOPERACION = " & r("campo1") & " AND CODSECUENCIA = " & r("linea") & " AND SECUENCIAPAGO = 0")
                    r("campo2") = n
                Next
                If Not SentOTTelecel.Planilla.Lote(sql.ToArray) Then t.Rows.Clear()
            End If
            Return SubAgentesInforme(t)
        End Function

        Public Function infAdelantosSubAgente(ByVal condicion As String, ByVal Fecha2 As String, ByVal Fecha3 As String) As DataSet
            Return SubAgentesInforme(AdelantosSubAgente("CD", condicion, "P.NROCUENTA"), "Fecha", InfRango(Fecha2, Fecha3))
        End Function
        Public Function infRangoAdelantoSubAgenteVISION(ByVal condicion As String, ByVal UsuCodigo As Long) As DataSet
            Return PagarAdelantos("CD.ESTADO = 1 AND CD.ESTADOGIROS = 0 AND CD.ESTADOMINI = 0", condicion, "P.NROCUENTA", UsuCodigo)
        End Function
        Public Function infRangoAdelantoSubAgenteMinicarga(ByVal condicion As String, ByVal UsuCodigo As Long) As DataSet
            Return PagarAdelantos("CD.ESTADOMINI = 1", condicion, "P.CELMINI", UsuCodigo)
        End Function
        Public Function infRangoAdelantoSubAgenteGiros(ByVal condicion As String, ByVal UsuCodigo As Long) As DataSet
            Return PagarAdelantos("CD.ESTADOGIROS = 1", condicion, "P.CELGIRO", UsuCodigo)
        End Function
        ''' <summary>The advances with Numero2, what the agent's customers bought (condicionVenta); Grupo 1 debit, 2 remittance, 3 mini-load says where he is paid.</summary>
        Public Function infRangoAdelantoSubAgente(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal Fecha5 As String, ByVal Fecha6 As String, ByVal condicion As String, ByVal condicionVenta As String, ByVal Grupo As String) As DataSet
            Dim cuenta As String = If(Grupo = "2", "P.CELGIRO", If(Grupo = "3", "P.CELMINI", "P.NROCUENTA"))
            Dim t As DataTable = AdelantosSubAgente("AD", condicion, cuenta, ", ISNULL((SELECT SUM(V.TOTALVENTA * V.COTIZACION1) FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL" & _
                " INNER JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE WHERE CL.CODPROVEEDOR = P.CODPROVEEDOR AND V.ESTADO = 0 " & condicionVenta & "), 0) AS Numero2")
            Return SubAgentesInforme(t, "Sucursal", InfRango(p1, p2), "DesSucursal", InfRango(p3, p4), "Fecha", InfRango(Fecha5, Fecha6), "Grupo", Grupo)
        End Function
#End Region

#Region "Comisiones de vendedores"
        ''' <summary>
        ''' The sales (VENTAS VE, valid) less the returns (DEVOLUCION VE) of the sellers (V), branch S,
        ''' per supervisor (campo9, campo10), seller (campo3, campo4) and product (campo7, campo8):
        ''' Numero1 the units, Numero3 the amount without IVA in the main currency; comision is the
        ''' commission's expression over cant, monto and porc (the line's % of commission).
        ''' </summary>
        Private Function Vendedores(ByVal condicion As String, ByVal condicionDevolucion As String, ByVal productos As String, ByVal comision As String, ByVal ParamArray criterios() As Object) As DataSet
            Dim comun As String = " INNER JOIN VENDEDOR V ON V.CODVENDEDOR = VE.CODVENDEDOR INNER JOIN SUCURSAL S ON S.CODSUCURSAL = VE.CODSUCURSAL" & _
                " INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = VD.CODPRODUCTO LEFT JOIN SUPERVISORVENTA SU ON SU.CODSUPERVISOR = V.CODSUPERVISOR WHERE VE.CODEMPRESA = " & empCodigo & productos
            Dim campos As String = "SELECT ISNULL(SU.NUMSUPERVISOR, '') AS campo9, ISNULL(SU.DESCRIPCION, '') AS campo10, V.NUMVENDEDOR AS campo3, V.DESVENDEDOR AS campo4, PR.CODIGOBARRA AS campo7, PR.DESPRODUCTO AS campo8, ISNULL(PR.CODLINEA, 0) AS linea, "
            Dim ds As DataSet = BD.ABD.Consulta("SELECT campo9, campo10, campo3, campo4, campo7, campo8, SUM(cant) AS Numero1, SUM(" & comision & ") AS Numero2, SUM(monto) AS Numero3 FROM (" & _
                campos & "VD.CANTIDADVENTA AS cant, (VD.EXENTA + VD.GRAVADA - VD.IMPORTEIVA) * VE.COTIZACION1 AS monto, VD.PORCENCOMI AS porc FROM VENTAS VE INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = VE.CODVENTA" & _
                comun & " AND VE.ESTADO = 0 " & condicion & " UNION ALL " & _
                campos & "-VD.CANTIDADDEVOLUCION AS cant, -(VD.EXENTA + VD.GRAVADA - VD.IMPORTEIVA) * VE.COTIZACION1 AS monto, VD.PORCENCOMI AS porc FROM DEVOLUCION VE INNER JOIN DEVOLUCIONDETALLE VD ON VD.CODDEVOLUCION = VE.CODDEVOLUCION" & _
                comun & " AND VE.ESTADO = 0 " & condicionDevolucion & ") X GROUP BY campo9, campo10, campo3, campo4, campo7, campo8 ORDER BY campo9, campo3, campo7")
            Return InfArmar(ds, empCodigo, empDescripcion, criterios)
        End Function

        ''' <summary>Numero2: Importe11 for each unit the supervisor's sellers sold.</summary>
        Public Function infComisionSupervisor(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal Fecha9 As String, ByVal Fecha10 As String, ByVal Importe11 As String, ByVal condicion As String, ByVal condicionDevolucion As String) As DataSet
            Return Vendedores(condicion, condicionDevolucion, "", "cant * " & Comision.Sql(Comision.Monto(Importe11)), "Sucursal", InfRango(p1, p2), "DesSucursal", InfRango(p3, p4), _
                "Vendedor", InfRango(p5, p6), "DesVendedor", InfRango(p7, p8), "Fecha", InfRango(Fecha9, Fecha10), "ImporteUnidad", Comision.Monto(Importe11))
        End Function
        ''' <summary>
        ''' The counter sellers' commission on what is not cards (line TARJETAS, product CARGAEXPRES):
        ''' Numero2 the line's % of commission, Numero4 Importe11 per million sold, Numero5 both.
        ''' </summary>
        Public Function infComisionVendedorDetalle(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal Fecha9 As String, ByVal Fecha10 As String, ByVal Importe11 As String, ByVal condicion As String, ByVal Importe13 As String, ByVal p14 As String, ByVal CARGAEXPRES As Long, ByVal TARJETAS As Long, ByVal condicionDevolucion As String) As DataSet
            Dim ds As DataSet = Vendedores(condicion, condicionDevolucion, " AND ISNULL(PR.CODLINEA, 0) <> " & TARJETAS & " AND PR.CODPRODUCTO <> " & CARGAEXPRES, "monto * porc / 100", _
                "Sucursal", InfRango(p1, p2), "DesSucursal", InfRango(p3, p4), "Vendedor", InfRango(p5, p6), "DesVendedor", InfRango(p7, p8), "Fecha", InfRango(Fecha9, Fecha10), _
                "ImporteMillon", Comision.Monto(Importe11), "ImportePlus", Comision.Monto(Importe13), "DescripcionImporte", p14)
            Dim d As DataTable = ds.Tables("Detalle")
            d.Columns.Add("Numero4", GetType(Decimal), "Numero3 * " & Comision.Sql(Comision.Monto(Importe11)) & " / 1000000")
            d.Columns.Add("Numero5", GetType(Decimal), "Numero2 + Numero4")
            Return ds
        End Function
        ''' <summary>The cards (line TARJETAS) sold: Numero2 Importe11 per million sold.</summary>
        Public Function infComisionVendedorTarjeta(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal Fecha9 As String, ByVal Fecha10 As String, ByVal Importe11 As String, ByVal condicion As String, ByVal Importe13 As String, ByVal p14 As String) As DataSet
            Return Vendedores(condicion, "AND 1 = 0", " AND PR.CODLINEA = " & Stock.Principal.TARJETAS, "monto * " & Comision.Sql(Comision.Monto(Importe11)) & " / 1000000", _
                "Sucursal", InfRango(p1, p2), "DesSucursal", InfRango(p3, p4), "Vendedor", InfRango(p5, p6), "DesVendedor", InfRango(p7, p8), "Fecha", InfRango(Fecha9, Fecha10), _
                "ImporteMillon", Comision.Monto(Importe11), "ImportePlus", Comision.Monto(Importe13), "DescripcionImporte", p14)
        End Function
        ''' <summary>The developers' commission: Importe11 per SIM card (line SIMCARD) and Importe14 per handset (line ESN).</summary>
        Public Function infComisionVendedorDesarrollador(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal Fecha9 As String, ByVal Fecha10 As String, ByVal Importe11 As String, ByVal condicion As String, ByVal condicionDevolucion As String, ByVal Importe14 As String) As DataSet
            Dim sim As Long = Stock.Principal.SIMCARD, esn As Long = Stock.Principal.ESN
            Return Vendedores(condicion, condicionDevolucion, " AND PR.CODLINEA IN (" & sim & ", " & esn & ")", _
                "cant * CASE WHEN linea = " & sim & " THEN " & Comision.Sql(Comision.Monto(Importe11)) & " ELSE " & Comision.Sql(Comision.Monto(Importe14)) & " END", _
                "Sucursal", InfRango(p1, p2), "DesSucursal", InfRango(p3, p4), "Vendedor", InfRango(p5, p6), "DesVendedor", InfRango(p7, p8), "Fecha", InfRango(Fecha9, Fecha10), _
                "ImporteSimcard", Comision.Monto(Importe11), "ImporteEquipo", Comision.Monto(Importe14))
        End Function
#End Region
    End Class
End Namespace
