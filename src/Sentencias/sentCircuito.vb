Imports SentPais.Datos
Imports SentCatalogo.Catalogo

Namespace Global.sentCircuito
    ''' <summary>
    ''' Each read returns a DataTable and each write returns the Boolean from Cambiar or Alta. Every
    ''' write is limited to the given company, but the lookup by key is not.
    ''' </summary>
    Public Class sentCircuito
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Tabla("SELECT CODCIRCUITO FROM CIRCUITO WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODCIRCUITO")
        End Function
        ''' <summary>The circuit with its route (CIRCUITORUTA): CODRUTA, NUMRUTA, DESRUTA.</summary>
        Public Function DsRecorrerDescripcion(ByVal parametro As Long) As DataTable
            ' The LEFT OUTER JOIN keeps a circuit that has no route. For such a circuit, CODRUTA
            ' comes back as 0 and NUMRUTA and DESRUTA as empty strings instead of NULL.
            Return Tabla("SELECT C.NUMCIRCUITO, C.DESCIRCUITO, ISNULL(C.CODRUTA, 0) AS CODRUTA, ISNULL(R.NUMRUTA, '') AS NUMRUTA, ISNULL(R.DESRUTA, '') AS DESRUTA" & _
                " FROM CIRCUITO C LEFT OUTER JOIN CIRCUITORUTA R ON R.CODRUTA = C.CODRUTA WHERE C.CODCIRCUITO = " & parametro)
        End Function
        Public Function Eliminar(ByVal p1 As Long, ByVal NUMCIRCUITO As String, ByVal DESCIRCUITO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The row is matched by key and company only. The circuit number and description are
            ' not used, and nothing checks whether the circuit is in use elsewhere.
            Return Cambiar("DELETE FROM CIRCUITO WHERE CODCIRCUITO = " & p1 & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Insertar(ByVal NUMCIRCUITO As String, ByVal DESCIRCUITO As String, ByVal p3 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' p3 is the route code, written unquoted after the quoted description to match
            ' "DESCIRCUITO, CODRUTA". Being a Long, it can never be NULL here, so "no route" is
            ' passed as 0.
            Return Alta("CIRCUITO", "CODCIRCUITO", "NUMCIRCUITO", NUMCIRCUITO, "DESCIRCUITO, CODRUTA", Q(DESCIRCUITO) & ", " & p3, UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal p1 As Long, ByVal NUMCIRCUITO As String, ByVal DESCIRCUITO As String, ByVal p4 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' NUMCIRCUITO is left as it was; only the description and the route change.
            Return Cambiar("UPDATE CIRCUITO SET DESCIRCUITO = " & Q(DESCIRCUITO) & ", CODRUTA = " & p4 & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODCIRCUITO = " & p1 & " AND CODEMPRESA = " & EmpCodigo)
        End Function
    End Class
End Namespace
