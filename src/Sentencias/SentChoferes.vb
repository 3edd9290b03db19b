Imports SentCatalogo

Namespace Global.SentChoferes
    ''' <summary>Drivers. The screen saves a change by the driver's number, which stays fixed while it is edited.</summary>
    Public Class Chofer
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("CHOFERES", "CODCHOFER", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODCHOFER As Long, ByVal EmpCodigo As Long) As DataTable
            ' Filtered by code and company.
            Return Tabla("SELECT NUMCHOFER, DESCHOFER, NUMCEDULA FROM CHOFERES WHERE CODCHOFER = " & CODCHOFER & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Eliminar(ByVal CODCHOFER As Long) As Boolean
            ' Deletes by code alone, with no company condition and no check of other tables.
            Return Baja("CHOFERES", "CODCHOFER = " & CODCHOFER)
        End Function
        Public Function Insertar(ByVal NUMCHOFER As String, ByVal DESCHOFER As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal NUMCEDULA As String) As Boolean
            ' The name and the identity number are both stored as quoted text.
            Return Alta("CHOFERES", "CODCHOFER", "NUMCHOFER", NUMCHOFER, "DESCHOFER, NUMCEDULA", Q(DESCHOFER) & ", " & Q(NUMCEDULA), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal NUMCHOFER As String, ByVal DESCHOFER As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal NUMCEDULA As String) As Boolean
            ' The row is found by NUMCHOFER and company, not by code. The number itself is never
            ' rewritten.
            Return Cambio("CHOFERES", "DESCHOFER = " & Q(DESCHOFER) & ", NUMCEDULA = " & Q(NUMCEDULA), "NUMCHOFER = " & Q(NUMCHOFER) & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
