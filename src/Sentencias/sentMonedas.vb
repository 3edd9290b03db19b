Imports SentPais.Datos
Imports SentCatalogo.Catalogo

Namespace Global.sentMonedas
    ''' <summary>
    ''' PRIORIDAD 1 marks the company's default currency. Insertar and Modificar store PRIORIDAD and
    ''' then call Prioridad, which makes sure no other currency of the company still has 1.
    ''' </summary>
    Public Class Monedas
        ''' <summary>The currencies, table "Table": CODMONEDA, NUMMONEDA, DESMONEDA.</summary>
        Public Function ComBoMonedas(ByVal EmpCodigo As Integer) As DataSet
            ' Unlike the other reads in this class, this calls BD.ABD.Consulta directly and
            ' returns a DataSet. Rows are ordered by currency number.
            Return BD.ABD.Consulta("SELECT CODMONEDA, NUMMONEDA, DESMONEDA FROM MONEDA WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY NUMMONEDA")
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Tabla("SELECT CODMONEDA FROM MONEDA WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODMONEDA")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODMONEDA As Long) As DataTable
            ' DECIMALES holds 1 or 0, as Insertar and Modificar store it from their Boolean
            ' option.
            Return Tabla("SELECT NUMMONEDA, DESMONEDA, SIMBOLO, PRIORIDAD, DECIMALES FROM MONEDA WHERE CODMONEDA = " & CODMONEDA)
        End Function
        ''' <summary>A currency with rates, or the main or second one of CONFIGURACION, is kept.</summary>
        Public Function Eliminar(ByVal CODMONEDA As Long, ByVal NUMMONEDA As String, ByVal DESMONEDA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Both checks are part of the DELETE. The CONFIGURACION test compares currency numbers
            ' using the NUMMONEDA of the row being deleted, not the key. The NUMMONEDA and
            ' DESMONEDA parameters are not used.
            Return Cambiar("DELETE FROM MONEDA WHERE CODMONEDA = " & CODMONEDA & " AND CODEMPRESA = " & EmpCodigo & " AND NOT EXISTS (SELECT 1 FROM COTIZACION WHERE CODMONEDA = " & CODMONEDA & ")" & _
                " AND NOT EXISTS (SELECT 1 FROM CONFIGURACION C WHERE C.CODEMPRESA = " & EmpCodigo & " AND (C.MONEDA1 = MONEDA.NUMMONEDA OR C.MONEDA2 = MONEDA.NUMMONEDA))")
        End Function
        ''' <summary>i is PRIORIDAD (1: the default currency, which then is the only one).</summary>
        Public Function Insertar(ByVal NUMMONEDA As String, ByVal DESMONEDA As String, ByVal SIMBOLO As String, ByVal i As Integer, ByVal Opcion5 As Boolean, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' DECIMALES is 1 when Opcion5 is True and 0 otherwise. If Alta fails, Prioridad is
            ' never reached.
            If Not Alta("MONEDA", "CODMONEDA", "NUMMONEDA", NUMMONEDA, "DESMONEDA, SIMBOLO, PRIORIDAD, DECIMALES", Q(DESMONEDA) & ", " & Q(SIMBOLO) & ", " & i & ", " & IIf(Opcion5, 1, 0), UsuCodigo, EmpCodigo) Then Return False
            ' Prioridad returns nothing, so Insertar's result depends on Alta alone.
            Prioridad(NUMMONEDA, i, EmpCodigo)
            Return True
        End Function
        Public Function Modificar(ByVal CODMONEDA As Long, ByVal NUMMONEDA As String, ByVal DESMONEDA As String, ByVal SIMBOLO As String, ByVal i As Integer, ByVal Opcion6 As Boolean, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' NUMMONEDA is not written; it only tells Prioridad which currency keeps PRIORIDAD 1.
            If Not Cambiar("UPDATE MONEDA SET DESMONEDA = " & Q(DESMONEDA) & ", SIMBOLO = " & Q(SIMBOLO) & ", PRIORIDAD = " & i & ", DECIMALES = " & IIf(Opcion6, 1, 0) & _
                ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODMONEDA = " & CODMONEDA & " AND CODEMPRESA = " & EmpCodigo) Then Return False
            Prioridad(NUMMONEDA, i, EmpCodigo)
            Return True
        End Function
        Private Sub Prioridad(ByVal NUMMONEDA As String, ByVal i As Integer, ByVal EmpCodigo As Long)
            ' The currency's own row is written first, and then every other currency of the
            ' company is set to 0. For example, saving currency A with i = 1 sets every row not
            ' numbered A to 0, while i = 2 changes no other row.
            If i = 1 Then Cambiar("UPDATE MONEDA SET PRIORIDAD = 0 WHERE NUMMONEDA <> " & Q(NUMMONEDA) & " AND CODEMPRESA = " & EmpCodigo)
        End Sub
    End Class
End Namespace
