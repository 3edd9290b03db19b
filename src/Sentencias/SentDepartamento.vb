Imports SentPais.Datos
Imports SentCatalogo.Catalogo

Namespace Global.SentDepartamento
    ''' <summary>
    ''' Department catalogue: lookups by code, the country combo, and company-scoped inserts,
    ''' updates and deletes.
    ''' </summary>
    Public Class Departamento
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' The company's department codes, in ascending order.
            Return Tabla("SELECT CODDEPARTAMENTO FROM DEPARTAMENTO WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODDEPARTAMENTO")
        End Function
        ''' <summary>PAIS is the department's CODPAIS, which the screen selects in its combo.</summary>
        Public Function DsRecorrerDescripcion(ByVal CODDEPARTAMENTO As Long) As DataTable
            ' Filtered by code alone; a department without a country gives PAIS 0.
            Return Tabla("SELECT NUMDEPARTAMENTO, DESDEPARTAMENTO, ISNULL(CODPAIS, 0) AS PAIS FROM DEPARTAMENTO WHERE CODDEPARTAMENTO = " & CODDEPARTAMENTO)
        End Function
        ''' <summary>A department that has cities is kept.</summary>
        Public Function Eliminar(ByVal CODDEPARTAMENTO As Long, ByVal NUMDEPARTAMENTO As String, ByVal DESDEPARTAMENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The NOT EXISTS makes the DELETE match no row while any CIUDAD row names the
            ' department, in any company.
            Return Cambiar("DELETE FROM DEPARTAMENTO WHERE CODDEPARTAMENTO = " & CODDEPARTAMENTO & " AND CODEMPRESA = " & EmpCodigo & " AND NOT EXISTS (SELECT 1 FROM CIUDAD WHERE CODDEPARTAMENTO = " & CODDEPARTAMENTO & ")")
        End Function
        Public Function Insertar(ByVal NUMDEPARTAMENTO As String, ByVal DESDEPARTAMENTO As String, ByVal p3 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' p3 is concatenated as a number, so 0 is stored as 0 and read back as PAIS 0. Alta
            ' takes DESDEPARTAMENTO and CODPAIS in that order.
            Return Alta("DEPARTAMENTO", "CODDEPARTAMENTO", "NUMDEPARTAMENTO", NUMDEPARTAMENTO, "DESDEPARTAMENTO, CODPAIS", Q(DESDEPARTAMENTO) & ", " & p3, UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODDEPARTAMENTO As Long, ByVal NUMDEPARTAMENTO As String, ByVal DESDEPARTAMENTO As String, ByVal p4 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The description and country are rewritten together with the user and FECGRA;
            ' NUMDEPARTAMENTO stays as stored.
            Return Cambiar("UPDATE DEPARTAMENTO SET DESDEPARTAMENTO = " & Q(DESDEPARTAMENTO) & ", CODPAIS = " & p4 & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODDEPARTAMENTO = " & CODDEPARTAMENTO & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>The countries for the combo: CODIGO, DESCRIPCION.</summary>
        Public Function Pais(ByVal EmpCodigo As Long) As DataTable
            ' CODIGO is cast to FLOAT, the same shape Ciudad.CargarCombo gives the departments.
            Return Tabla("SELECT CAST(CODPAIS AS FLOAT) AS CODIGO, DESPAIS AS DESCRIPCION FROM PAIS WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY DESPAIS")
        End Function
    End Class
End Namespace
