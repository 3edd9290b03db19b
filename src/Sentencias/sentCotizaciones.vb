Imports SentPais.Datos
Imports SentCatalogo.Catalogo

Namespace Global.sentCotizaciones
    ''' <summary>
    ''' The rates of a currency (COTIZACION), one per day: VENTA (selling) and COBRO (buying) in the
    ''' main currency. Dates come as dd/MM/yyyy; amounts in SQL form; Importe4 is the screen's Compra
    ''' box (COBRO), Importe5 its Venta box (VENTA).
    ''' </summary>
    Public Class Cotizaciones
        ''' <summary>The currencies that take rates: all but the default one (PRIORIDAD 1).</summary>
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Tabla("SELECT CODMONEDA, NUMMONEDA, DESMONEDA FROM MONEDA WHERE PRIORIDAD <> 1 AND CODEMPRESA = " & EmpCodigo & " ORDER BY CODMONEDA")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODMONEDA As Long) As DataTable
            Return Tabla("SELECT CONVERT(VARCHAR(10), C.FECHAMOVIMIENTO, 103) AS FECHAMOVIMIENTO, C.VENTA, C.COBRO FROM COTIZACION C WHERE C.CODMONEDA = " & CODMONEDA & " ORDER BY C.FECHAMOVIMIENTO")
        End Function
        ''' <summary>The rate of that day, or with no date every rate of the currency.</summary>
        Public Function Eliminar(ByVal CODMONEDA As Long, ByVal NUMMONEDA As String, ByVal Fecha3 As String, ByVal Importe4 As String, ByVal Importe5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Cambiar("DELETE FROM COTIZACION WHERE CODMONEDA = " & CODMONEDA & " AND CODEMPRESA = " & EmpCodigo & IIf(Fecha3.Trim = "", "", " AND FECHAMOVIMIENTO = " & Dia(Fecha3)))
        End Function
        Public Function Insertar(ByVal CODMONEDA As Long, ByVal NUMMONEDA As String, ByVal Fecha3 As String, ByVal Importe4 As String, ByVal Importe5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Cambiar("INSERT INTO COTIZACION (CODCOTIZACION, CODMONEDA, FECHAMOVIMIENTO, VENTA, COBRO, CODUSUARIO, FECGRA, CODEMPRESA) SELECT (SELECT ISNULL(MAX(CODCOTIZACION), 0) + 1 FROM COTIZACION), " & _
                CODMONEDA & ", " & Dia(Fecha3) & ", " & N(Importe5) & ", " & N(Importe4) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & _
                " WHERE NOT EXISTS (SELECT 1 FROM COTIZACION WHERE CODMONEDA = " & CODMONEDA & " AND FECHAMOVIMIENTO = " & Dia(Fecha3) & ")")
        End Function
        Public Function Modificar(ByVal CODMONEDA As Object, ByVal NUMMONEDA As String, ByVal Fecha3 As String, ByVal Importe4 As String, ByVal Importe5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Cambiar("UPDATE COTIZACION SET VENTA = " & N(Importe5) & ", COBRO = " & N(Importe4) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODMONEDA = " & N(CODMONEDA) & _
                " AND FECHAMOVIMIENTO = " & Dia(Fecha3) & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Private Function Dia(ByVal fecha As String) As String
            Return "CONVERT(DATETIME, " & Q(fecha) & ", 103)"
        End Function
    End Class
End Namespace
