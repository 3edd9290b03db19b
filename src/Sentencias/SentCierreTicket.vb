Namespace Global.SentCierreTicket
    ''' <summary>
    ''' Reads the day's qualifying tickets and writes the close header, one link per ticket and the
    ''' till's last number, all on the transaction that Trans passes to the lambda.
    ''' </summary>
    Public Class Cierre
        Public Function Cerrar(ByVal p1 As Long, ByVal UsuCodigo As Long, ByVal condicion As String, ByVal p4 As Long, ByVal IpMaquina As Long, ByVal EmpCodigo As Long, ByVal Fecha7 As String, ByVal p8 As String, ByVal p9 As String) As Long
            ' Closes the day's tickets (voucher type p4) of a branch's till: the valid ones of the day paid at
            ' that till and not closed yet (condicion, on V and CI). Returns the close's CODIGO, -1 when there
            ' was no ticket and -2 on an error; the till's ticket number (p8) is taken as used.
            Dim r As Object = SentVentas.VS.Trans(Function(tr)
                ' The rows are loaded and the reader closed before any INSERT, because the later
                ' commands share the same connection and transaction.
                Dim t As New DataTable
                ' condicion is appended unchanged, so it must begin with AND. Ordering by NUMVENTA
                ' puts the first ticket in row 0 and the last ticket in the final row.
                Using dr As SqlClient.SqlDataReader = New SqlClient.SqlCommand("SELECT V.CODVENTA, V.NUMVENTA, V.TOTALEXENTA, V.TOTALGRAVADA, V.TOTALIVA, V.TOTALVENTA FROM VENTAS V INNER JOIN CAJAFACTURASCOBRADAS CB ON CB.CODVENTA = V.CODVENTA" & _
                    " INNER JOIN CAJAINGRESOS CI ON CI.CODINGRESO = CB.CODINGRESO WHERE V.ESTADO = 0 AND V.CODCOMPROBANTE = " & p4 & " AND V.CODEMPRESA = " & EmpCodigo & _
                    " AND V.FECHAVENTA >= " & SentVentas.VS.F(Fecha7) & " AND V.FECHAVENTA < DATEADD(DAY, 1, " & SentVentas.VS.F(Fecha7) & ") " & condicion & " ORDER BY V.NUMVENTA", tr.Connection, tr).ExecuteReader()
                    t.Load(dr)
                End Using
                ' Returning here, before Sig, means an empty day writes nothing.
                If t.Rows.Count = 0 Then Return -1L
                Dim cod As Long = SentVentas.VS.Sig(tr, "CODIGO", "CIERRETICKET")
                ' Tickets 101, 102 and 105 give DESDE 101, HASTA 105, CANTIDAD 3 and the column
                ' sums. NUMCAJA is Val(p9), and IP comes from Global.Stock.Principal.IpMaquina,
                ' not from the IpMaquina argument.
                SentVentas.VS.Ejec(tr, "INSERT INTO CIERRETICKET (CODIGO, CODSUCURSAL, NUMCAJA, CODCOMPROBANTE, IP, FECHAPROCESO, NROTICKET, DESDE, HASTA, CANTIDAD, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTAL, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & _
                    cod & ", " & p1 & ", " & Val(p9) & ", " & p4 & ", " & SentVentas.VS.Q(Global.Stock.Principal.IpMaquina) & ", " & SentVentas.VS.F(Fecha7) & ", " & SentVentas.VS.Q(p8) & ", " & SentVentas.VS.Q(t.Rows(0)("NUMVENTA")) & ", " & _
                    SentVentas.VS.Q(t.Rows(t.Rows.Count - 1)("NUMVENTA")) & ", " & t.Rows.Count & ", " & SentVentas.VS.NI(t.Compute("SUM(TOTALEXENTA)", "")) & ", " & SentVentas.VS.NI(t.Compute("SUM(TOTALGRAVADA)", "")) & ", " & _
                    SentVentas.VS.NI(t.Compute("SUM(TOTALIVA)", "")) & ", " & SentVentas.VS.NI(t.Compute("SUM(TOTALVENTA)", "")) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")")
                For Each v As DataRow In t.Rows
                    SentVentas.VS.Ejec(tr, "INSERT INTO VENTASCIERRE (CODIGO, CODVENTA, CODEMPRESA) VALUES (" & cod & ", " & v("CODVENTA") & ", " & EmpCodigo & ")")
                Next
                ' An empty or non-numeric p8 gives Val 0, so ULTIMO is left as it was.
                If Val(p8) > 0 Then SentVentas.VS.Ejec(tr, "UPDATE DETPC SET ULTIMO = " & Val(p8) & " WHERE CODSUCURSAL = " & p1 & " AND CODCOMPROBANTE = " & p4 & " AND IP = " & SentVentas.VS.Q(Global.Stock.Principal.IpMaquina) & " AND CODEMPRESA = " & EmpCodigo)
                Return cod
            End Function)
            ' Trans gives back the lambda's cod or -1, or Nothing, which is mapped to -2.
            Return If(r Is Nothing, -2, CLng(r))
        End Function
    End Class
End Namespace
