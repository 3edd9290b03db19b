Imports SentPais.Datos
Imports SentCatalogo.Catalogo

Namespace Global.SentCiudad
    ''' <summary>
    ''' City catalogue: listings and lookups by code, plus inserts, updates and deletes scoped by
    ''' company.
    ''' </summary>
    Public Class Ciudad
        ''' <summary>The departments for the combo: CODIGO, DESCRIPCION.</summary>
        Public Function CargarCombo(ByVal EmpCodigo As Long) As DataTable
            ' CODIGO is cast to FLOAT, so the combo gets a floating value rather than the column's
            ' own type.
            Return Tabla("SELECT CAST(CODDEPARTAMENTO AS FLOAT) AS CODIGO, DESDEPARTAMENTO AS DESCRIPCION FROM DEPARTAMENTO WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY DESDEPARTAMENTO")
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Only codes, in ascending order, for this company.
            Return Tabla("SELECT CODCIUDAD FROM CIUDAD WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODCIUDAD")
        End Function
        ''' <summary>DEPARTAMENTO is the city's CODDEPARTAMENTO.</summary>
        Public Function DsRecorrerDescripcion(ByVal CODCIUDAD As Long) As DataTable
            ' Filtered by CODCIUDAD alone, without the company; a city with no department gives
            ' DEPARTAMENTO 0.
            Return Tabla("SELECT NUMCIUDAD, DESCIUDAD, ISNULL(CODDEPARTAMENTO, 0) AS DEPARTAMENTO FROM CIUDAD WHERE CODCIUDAD = " & CODCIUDAD)
        End Function
        ''' <summary>A city that has zones is kept.</summary>
        Public Function Eliminar(ByVal CODCIUDAD As Long, ByVal NUMCIUDAD As String, ByVal DESCIUDAD As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' When a ZONA row names the city, the NOT EXISTS makes the DELETE match no row.
            Return Cambiar("DELETE FROM CIUDAD WHERE CODCIUDAD = " & CODCIUDAD & " AND CODEMPRESA = " & EmpCodigo & " AND NOT EXISTS (SELECT 1 FROM ZONA WHERE CODCIUDAD = " & CODCIUDAD & ")")
        End Function
        Public Function Insertar(ByVal NUMCIUDAD As String, ByVal DESCIUDAD As String, ByVal p3 As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Alta takes the extra columns and their values in the same order: DESCIUDAD, then
            ' CODDEPARTAMENTO from p3.
            Return Alta("CIUDAD", "CODCIUDAD", "NUMCIUDAD", NUMCIUDAD, "DESCIUDAD, CODDEPARTAMENTO", Q(DESCIUDAD) & ", " & N(p3), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODCIUDAD As Long, ByVal NUMCIUDAD As String, ByVal DESCIUDAD As String, ByVal p4 As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the description and department are rewritten, together with the user and the
            ' FECGRA stamp; NUMCIUDAD stays as stored.
            Return Cambiar("UPDATE CIUDAD SET DESCIUDAD = " & Q(DESCIUDAD) & ", CODDEPARTAMENTO = " & N(p4) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODCIUDAD = " & CODCIUDAD & " AND CODEMPRESA = " & EmpCodigo)
        End Function
    End Class
End Namespace
