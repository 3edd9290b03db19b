' Report data for the screens of "Cobros a clientes".
Namespace Global.SentInformes
    Partial Public Class Informes
        ''' <summary>
        ''' A period's income (customer receipts by payment form) and expenses (supplier payments by
        ''' payment form); IMPORTEMONEDA is the amount in currency CODMONEDA, other currencies converted
        ''' at Importe4 (their rate) over Importe5 (the rate of CODMONEDA).
        ''' </summary>
        Public Function infRendicionDiaria(ByVal Fecha1 As String, ByVal Fecha2 As String, ByVal CODMONEDA As Object, ByVal Importe4 As String, ByVal Importe5 As String) As DataSet
            Dim desde As String = SentVentas.VS.F(Fecha1), hasta As String = SentVentas.VS.F(Fecha2), mon As Long = Val(CODMONEDA)
            Dim conv As String = "CASE WHEN D.CODMONEDA = " & mon & " THEN D.{0} ELSE D.{0} * " & SentVentas.VS.NI(Importe4) & " / " & SentVentas.VS.NI(Importe5) & " END"
            Dim ds As DataSet = BD.ABD.Consulta("SELECT 'INGRESO' AS TIPO, CONVERT(VARCHAR(10), C.FECHACOBRO, 103) AS FECHA, C.NUMCOMPROBANTE, CL.NOMBRE AS NOMBRE, T.DESFORCOBRO AS FORMA, M.NUMMONEDA," & _
                " D.IMPORTECOBRO AS IMPORTE, " & String.Format(conv, "IMPORTECOBRO") & " AS IMPORTEMONEDA FROM COBRANZAS C JOIN COBRANZASFORMACOBRO D ON D.CODCOBRANZA = C.CODCOBRANZA" & _
                " LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = C.CODCLIENTE LEFT JOIN TIPOFORMACOBRO T ON T.CODFORCOBRO = D.CODFORCOBRO LEFT JOIN MONEDA M ON M.CODMONEDA = D.CODMONEDA" & _
                " WHERE C.FECHACOBRO >= " & desde & " AND C.FECHACOBRO < DATEADD(DAY, 1, " & hasta & ") AND C.CODEMPRESA = " & Stock.Principal.EmpCodigo & _
                " UNION ALL SELECT 'EGRESO', CONVERT(VARCHAR(10), P.FECHAPAGO, 103), P.NUMCOMPROBANTE, PR.NOMBRE, T.DESTIPOPAGO, M.NUMMONEDA, D.IMPORTE, " & String.Format(conv, "IMPORTE") & _
                " FROM PAGANZAS P JOIN PAGANZASFORMAPAGO D ON D.CODPAGANZAS = P.CODPAGANZAS LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = P.CODPROVEEDOR" & _
                " LEFT JOIN TIPOPAGO T ON T.CODTIPOPAGO = D.CODTIPOPAGO LEFT JOIN MONEDA M ON M.CODMONEDA = D.CODMONEDA" & _
                " WHERE P.FECHAPAGO >= " & desde & " AND P.FECHAPAGO < DATEADD(DAY, 1, " & hasta & ") AND P.CODEMPRESA = " & Stock.Principal.EmpCodigo & " ORDER BY 1 DESC, 2, 3")
            ds.Tables(0).TableName = "RendicionDiaria"
            Return ds
        End Function
    End Class
End Namespace
