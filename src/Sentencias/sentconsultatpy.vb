Namespace Global.sentconsultatpy
    ''' <summary>
    ''' The history of one telephony item (an ESN equipment, a SIM card, a TPY): who sold it to us and
    ''' when (COMPRAS), to whom it was sold (VENTAS), its last transfer and adjustment and the branch
    ''' it is in, one row whose columns are all text ("" where there is none); dates as dd/MM/yyyy,
    ''' TIPOAJUSTE "ENMAS" or "ENMENOS".
    ''' </summary>
    Public Class ConsultaTPY
        Public Function drconsulta(ByVal p1 As Long) As SqlClient.SqlDataReader
            Return BD.ABD.Lector(Historia(3, p1))
        End Function
        Public Function drequipos(ByVal p1 As Object) As SqlClient.SqlDataReader
            Return BD.ABD.Lector(Historia(1, p1))
        End Function
        Public Function drSimcard(ByVal p1 As Object) As SqlClient.SqlDataReader
            Return BD.ABD.Lector(Historia(2, p1))
        End Function

        ''' <summary>tipo 1: EQUIPOSSTOCK (ESN), 2: SIMCCARDSTOCK, 3: TPYSTOCK; also the item's NUMERO and DESPRODUCTO.</summary>
        Friend Shared Function Historia(ByVal tipo As Integer, ByVal codigo As Object) As String
            Dim t = {"EQUIPOSSTOCK|CODEQUIPO|ESN", "SIMCCARDSTOCK|CODSIMCARD|NUMSINCARD", "TPYSTOCK|CODTPY|NUMPTY"}(tipo - 1).Split("|"c)
            Return "SELECT E." & t(2) & " AS NUMERO, ISNULL(PR.DESPRODUCTO, '') AS DESPRODUCTO," & _
                " ISNULL(CL.NUMCLIENTE, '') AS NUMCLIENTE, ISNULL(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE), '') AS DESCLIENTE," & _
                " ISNULL(P.NUMPROVEEDOR, '') AS NUMPROVEEDOR, ISNULL(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE), '') AS DESPROVEEDOR," & _
                " ISNULL(S.NUMSUCURSAL, '') AS NUMSUCURSAL, ISNULL(S.DESSUCURSAL, '') AS DESSUCURSAL," & _
                " ISNULL(CONVERT(VARCHAR(10), C.FECHACOMPRA, 103), '') AS FECHACOMPRA, ISNULL(C.NUMCOMPRA, '') AS NUMCOMPRA," & _
                " ISNULL(CONVERT(VARCHAR(10), V.FECHAVENTA, 103), '') AS FECHAVENTA, ISNULL(V.NUMVENTA, '') AS NUMVENTA," & _
                " ISNULL(CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103), '') AS FECHATRANSFERECIA, ISNULL(T.NUMTRANSFERENCIA, '') AS NUMTRANSFERENCIA," & _
                " ISNULL(CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103), '') AS FECHAAJUSTE, ISNULL(A.NUMAJUSTE, '') AS NUMAJUSTE," & _
                " ISNULL(CONVERT(VARCHAR(10), E.FECHACONFORMIDAD, 103), '') AS FECHACONFORMIDAD, ISNULL(E.NUMSERVICIO, '') AS NUMSERVICIO," & _
                " CASE WHEN A.CODAJUSTE IS NULL THEN '' WHEN A.TIPOAJUSTE = 1 THEN 'ENMAS' ELSE 'ENMENOS' END AS TIPOAJUSTE" & _
                " FROM " & t(0) & " E LEFT OUTER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = E.CODPRODUCTO" & _
                " LEFT OUTER JOIN SUCURSAL S ON S.CODSUCURSAL = E.CODSUCURSAL" & _
                " LEFT OUTER JOIN COMPRAS C ON C.CODCOMPRA = E.CODCOMPRA LEFT OUTER JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR" & _
                " LEFT OUTER JOIN VENTAS V ON V.CODVENTA = E.CODVENTA LEFT OUTER JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE" & _
                " LEFT OUTER JOIN TRANSFERENCIAS T ON T.CODTRANSFERENCIA = E.CODTRANSFERENCIA" & _
                " LEFT OUTER JOIN AJUSTE A ON A.CODAJUSTE = E.CODAJUSTE" & _
                " WHERE E." & t(1) & " = " & Val(codigo & "")
        End Function
    End Class
End Namespace
