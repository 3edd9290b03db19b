Imports SentPais.Datos
Imports SentCatalogo.Catalogo

Namespace Global.SentSubzonaClientes
    Public Class SubzonaClientes
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Codes are read straight from SUBZONACLIENTE for the company, ordered by code,
            ' instead of through Codigos as the other catalogues do.
            Return Tabla("SELECT CODSUBZONA FROM SUBZONACLIENTE WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODSUBZONA")
        End Function
        Public Function DsRecorrerDescripcion(ByVal parametro As Long) As DataTable
            ' Matched by code alone; a code with no row gives an empty table.
            Return Tabla("SELECT NUMSUBZONA, DESSUBZONA FROM SUBZONACLIENTE WHERE CODSUBZONA = " & parametro)
        End Function
        Public Function Eliminar(ByVal p1 As Long, ByVal NUMSUBZONA As String, ByVal DESSUBZONA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' A plain DELETE sent through Cambiar, matching both the code p1 and the company.
            Return Cambiar("DELETE FROM SUBZONACLIENTE WHERE CODSUBZONA = " & p1 & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Insertar(ByVal NUMSUBZONA As String, ByVal DESSUBZONA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Alta gets CODSUBZONA as the code column and NUMSUBZONA as the number column, plus
            ' user and company.
            Return Alta("SUBZONACLIENTE", "CODSUBZONA", "NUMSUBZONA", NUMSUBZONA, "DESSUBZONA", Q(DESSUBZONA), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal p1 As Long, ByVal NUMSUBZONA As String, ByVal DESSUBZONA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Being a whole statement sent through Cambiar rather than an assignment list for
            ' Cambio, it sets CODUSUARIO and the FECGRA stamp itself; only the description
            ' changes.
            Return Cambiar("UPDATE SUBZONACLIENTE SET DESSUBZONA = " & Q(DESSUBZONA) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODSUBZONA = " & p1 & " AND CODEMPRESA = " & EmpCodigo)
        End Function
    End Class
End Namespace
