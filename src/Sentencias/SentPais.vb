Imports SentCatalogo.Catalogo

Namespace Global.SentPais
    ''' <summary>
    ''' What the catalog classes of geography, branches and currencies share beside SentCatalogo.Catalogo's
    ''' quoting, queries and changes: N, a number as T-SQL.
    ''' The combos' CODIGO comes as FLOAT: the screens select by Val(code), a Double, and Mono's
    ''' ComboBox matches SelectedValue by Equals, without converting it to the column's type.
    ''' </summary>
    Friend Module Datos
        Function N(ByVal valor As Object) As String
            If valor Is Nothing OrElse IsDBNull(valor) Then Return "0"
            Return CDec(Val(valor)).ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
    End Module

    Public Class Pais
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Tabla("SELECT CODPAIS FROM PAIS WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODPAIS")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODPAIS As Long) As DataTable
            Return Tabla("SELECT NUMPAIS, DESPAIS FROM PAIS WHERE CODPAIS = " & CODPAIS)
        End Function
        ''' <summary>A country that has departments is kept.</summary>
        Public Function Eliminar(ByVal CODPAIS As Long, ByVal NUMPAIS As String, ByVal DESPAIS As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Cambiar("DELETE FROM PAIS WHERE CODPAIS = " & CODPAIS & " AND CODEMPRESA = " & EmpCodigo & " AND NOT EXISTS (SELECT 1 FROM DEPARTAMENTO WHERE CODPAIS = " & CODPAIS & ")")
        End Function
        Public Function Insertar(ByVal NUMPAIS As String, ByVal DESPAIS As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Alta("PAIS", "CODPAIS", "NUMPAIS", NUMPAIS, "DESPAIS", Q(DESPAIS), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODPAIS As Long, ByVal NUMPAIS As String, ByVal DESPAIS As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Cambiar("UPDATE PAIS SET DESPAIS = " & Q(DESPAIS) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODPAIS = " & CODPAIS & " AND CODEMPRESA = " & EmpCodigo)
        End Function
    End Class
End Namespace
