Namespace Global.SentPais
    ''' <summary>
    ''' What the catalog classes of geography, branches and currencies share: quoting, reading a
    ''' query into a DataTable, and running a change that tells whether it touched a row (an SQL
    ''' error counts as no row; it is written to the error output).
    ''' The combos' CODIGO comes as FLOAT: the screens select by Val(code), a Double, and Mono's
    ''' ComboBox matches SelectedValue by Equals, without converting it to the column's type.
    ''' </summary>
    Friend Module Datos
        Function Q(ByVal valor As Object) As String
            Return "'" & CStr(valor).Trim.Replace("'", "''") & "'"
        End Function
        Function N(ByVal valor As Object) As String
            If valor Is Nothing OrElse IsDBNull(valor) Then Return "0"
            Return CDec(Val(valor)).ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
        Function Tabla(ByVal sql As String) As DataTable
            Return BD.ABD.Consulta(sql).Tables(0)
        End Function
        Function Ejecutar(ByVal sql As String) As Boolean
            Try
                Return BD.ABD.Ejecutar(sql) > 0
            Catch ex As SqlClient.SqlException
                Console.Error.WriteLine(ex.Message & " [" & sql & "]")
                Return False
            End Try
        End Function
        ''' <summary>INSERT ... SELECT of a new row numbered MAX + 1, unless numero already holds
        ''' the typed number in the company.</summary>
        Function Insertar(ByVal tabla As String, ByVal codigo As String, ByVal numero As String, ByVal num As String, ByVal columnas As String, ByVal valores As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Ejecutar("INSERT INTO " & tabla & " (" & codigo & ", " & numero & ", " & columnas & ", CODUSUARIO, FECGRA, CODEMPRESA) SELECT (SELECT ISNULL(MAX(" & codigo & "), 0) + 1 FROM " & tabla & "), " & _
                Q(num) & ", " & valores & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & " WHERE NOT EXISTS (SELECT 1 FROM " & tabla & " WHERE " & numero & " = " & Q(num) & " AND CODEMPRESA = " & EmpCodigo & ")")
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
            Return Ejecutar("DELETE FROM PAIS WHERE CODPAIS = " & CODPAIS & " AND CODEMPRESA = " & EmpCodigo & " AND NOT EXISTS (SELECT 1 FROM DEPARTAMENTO WHERE CODPAIS = " & CODPAIS & ")")
        End Function
        Public Function Insertar(ByVal NUMPAIS As String, ByVal DESPAIS As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Datos.Insertar("PAIS", "CODPAIS", "NUMPAIS", NUMPAIS, "DESPAIS", Q(DESPAIS), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODPAIS As Long, ByVal NUMPAIS As String, ByVal DESPAIS As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Ejecutar("UPDATE PAIS SET DESPAIS = " & Q(DESPAIS) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODPAIS = " & CODPAIS & " AND CODEMPRESA = " & EmpCodigo)
        End Function
    End Class
End Namespace
