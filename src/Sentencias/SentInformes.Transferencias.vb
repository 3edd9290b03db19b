' Report data for the screens of "Transferencias".
Namespace Global.SentInformes
    Partial Public Class Informes
        ''' <summary>
        ''' Val turns CODACOPIO into a number before it enters the SQL, so "12abc" filters on 12.
        ''' The LEFT JOINs keep a line whose order, client or product row is missing, with empty
        ''' columns there; the outer LTRIM drops the leading space when the surname is empty.
        ''' </summary>
        Public Function ImpNoCubiertos(ByVal CODACOPIO As Object) As DataSet
            ' The lines of an acopio sheet that the branch's stock could not cover.
            Dim ds As DataSet = BD.ABD.Consulta("SELECT A.NUMACOPIO, CONVERT(VARCHAR(10), A.FECHAACOPIO, 103) AS FECHAACOPIO, P.NUMPEDIDO, C.NUMCLIENTE, LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS CLIENTE," & _
                " PR.CODIGOBARRA, PR.DESPRODUCTO, N.CANTIDADSOLICITADA, N.CANTIDADSISTEMA, N.CANTIDADATENDIDA, N.CANTIDADPENDIENTE, N.OBSERVACION FROM PEDIDONOCUBIERTO N INNER JOIN ACOPIO A ON A.CODACOPIO = N.CODACOPIO" & _
                " LEFT JOIN PEDIDO P ON P.CODPEDIDO = N.CODPEDIDO LEFT JOIN CLIENTES C ON C.CODCLIENTE = P.CODCLIENTE LEFT JOIN PRODUCTOS PR ON PR.CODPRODUCTO = N.CODPRODUCTO WHERE N.CODACOPIO = " & Val(CODACOPIO) & " ORDER BY P.NUMPEDIDO, PR.CODIGOBARRA")
            ' Unlike Datos, the table is renamed but no EMPRESA table is added.
            ds.Tables(0).TableName = "NoCubiertos"
            Return ds
        End Function
        Public Function ImpNotaRemisión(ByVal CODTRANSFERENCIA As Double, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long) As DataSet
            ' The condition starts with AND and is padded with spaces; the call matches
            ' ImpTransferencia except for the second argument, "Remision".
            Return Remision(" AND T.CODTRANSFERENCIA = " & CODTRANSFERENCIA & " ", "Remision")
        End Function
        Public Function ImpRangoNotaRemisión(ByVal condicion As String, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long) As DataSet
            ' The caller's condition goes to Remision unchanged.
            Return Remision(condicion, "Remision")
        End Function
        Public Function ImpTransferencia(ByVal CODTRANSFERENCIA As Double, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long, ByVal p6 As String) As DataSet
            Return Remision(" AND T.CODTRANSFERENCIA = " & CODTRANSFERENCIA & " ", "Transferencia")
        End Function
    End Class
End Namespace
