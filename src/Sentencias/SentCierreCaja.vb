Namespace Global.SentCierreCaja
    Public Class CierreCaja
        Public Function VerificarCierre(ByVal NumCaja As Long, ByVal EmpCodigo As Long, ByVal Fecha3 As String, ByVal p4 As String) As Boolean
            ' True when the till was closed on a day p4 ("=", "<=" ...) the given one.
            Return SentVentas.VS.Lector("SELECT 1 FROM CIERRECAJA WHERE NUMCAJA = " & NumCaja & " AND CODEMPRESA = " & EmpCodigo & " AND CONVERT(DATETIME, CONVERT(VARCHAR(10), FECHACIERRE, 103), 103) " & p4 & " " & SentVentas.VS.F(Fecha3)).HasRows
        End Function
    End Class
End Namespace
