Imports System.Data
Imports System.Data.SqlClient
Imports BD

Namespace Global.Funcion

    ''' <summary>
    ''' The queries behind the search windows (BuscarCodigo, BuscarCuenta, BuscadoresGrilla and
    ''' BuscadoresGrilla2). A company condition ends in "= " and the company code is put after it;
    ''' clauses that follow go on a new line, so a caller's "----" only cuts its own line.
    ''' </summary>
    Partial Public Class Funcion

        ''' <summary>Reader with Codigo, NumCodigo and Descripcion; orden 2 sorts by description, any other by number.</summary>
        Public Shared Function Buscar(ByVal codigo As String, ByVal numero As String, ByVal descripcion As String, ByVal tabla As String, ByVal empresa As Object, ByVal orden As Integer) As SqlDataReader
            Return ABD.Lector("SELECT " & codigo & " AS Codigo, " & numero & " AS NumCodigo, " & descripcion & " AS Descripcion FROM " & tabla & _
                " WHERE CODEMPRESA = " & empresa & vbCrLf & "ORDER BY " & If(orden = 2, "3", "2"))
        End Function

        ''' <summary>
        ''' Accounts: reader with CodCuenta, NumCuenta, DesCuenta and SubCuenta. empresa may carry
        ''' more conditions ("1  and asentable = 1"); orden 1 sorts by description, 3 by sub-account,
        ''' any other by number (BuscarCuenta's three order buttons).
        ''' </summary>
        Public Shared Function BuscarCuenta(ByVal empresa As Object, ByVal orden As Integer, ByVal codigo As String, ByVal numero As String, ByVal descripcion As String, ByVal subcuenta As String, ByVal tabla As String, ByVal campoEmpresa As String) As SqlDataReader
            Return ABD.Lector("SELECT " & codigo & " AS CodCuenta, " & numero & " AS NumCuenta, " & descripcion & " AS DesCuenta, " & subcuenta & " AS SubCuenta FROM " & tabla & _
                " WHERE " & campoEmpresa & " = " & empresa & vbCrLf & "ORDER BY " & If(orden = 1, "3, 2", If(orden = 3, "4, 2", "2")))
        End Function

        ''' <summary>
        ''' Table with CODIGO, NUMCODIGO and DESCRIPCION. condicion replaces "CODEMPRESA = " and
        ''' ends like it; orden 1 sorts by description, 0 by number.
        ''' </summary>
        Public Shared Function Buscar_Datos(ByVal codigo As String, ByVal numero As String, ByVal descripcion As String, ByVal tabla As String, ByVal condicion As String, ByVal empresa As Object, ByVal orden As Integer) As DataTable
            If condicion = "" Then condicion = "CODEMPRESA = "
            Return ABD.Consulta("SELECT " & codigo & " AS CODIGO, " & numero & " AS NUMCODIGO, " & descripcion & " AS DESCRIPCION FROM " & tabla & _
                " WHERE " & condicion & empresa & vbCrLf & "ORDER BY " & If(orden = 1, "3", "2")).Tables(0)
        End Function

        ''' <summary>
        ''' The grid search: table "dtResultado" with CODIGO, NUMCODIGO, DESCRIPCION and CAMPO1 to
        ''' CAMPO4 ('' for an unused field). campos is the code column behind "TOP 500 " (or
        ''' "DISTINCT TOP 500 "); filtro is the LIKE condition ending in "CODEMPRESA = " or the
        ''' caller's own condition. Rows are sorted by the searched column (columna 0 number,
        ''' 1 description, 2 to 5 the extra fields) unless orden names another order.
        ''' </summary>
        Public Shared Function CargarBuscadorGrilla(ByVal tabla As String, ByVal campos As String, ByVal numero As String, ByVal descripcion As String, ByVal empresa As String, ByVal columna As Integer, ByVal filtro As String, ByVal agrupar As String, ByVal condicionGrupo As String, ByVal orden As String, ByVal campo1 As String, ByVal campo2 As String, ByVal campo3 As String, ByVal campo4 As String) As DataTable
            Dim sql As String = "SELECT " & campos & " AS CODIGO, " & numero & " AS NUMCODIGO, " & descripcion & " AS DESCRIPCION"
            Dim extra() As String = {campo1, campo2, campo3, campo4}
            For i As Integer = 0 To 3
                sql &= ", " & If(extra(i) Is Nothing OrElse extra(i).Trim = "", "''", extra(i)) & " AS CAMPO" & (i + 1)
            Next
            sql &= " FROM " & tabla & " WHERE " & filtro & empresa
            If agrupar <> "" Then sql &= vbCrLf & "GROUP BY " & agrupar
            If condicionGrupo <> "" Then sql &= vbCrLf & "HAVING " & condicionGrupo
            sql &= vbCrLf & "ORDER BY " & If(orden <> "", orden, CStr(columna + 2))
            Dim t As DataTable = ABD.Consulta(sql).Tables(0)
            t.TableName = "dtResultado"
            Return t
        End Function

        ''' <summary>The same for BuscadoresGrilla2, whose campos may carry another TOP behind the dialog's own (only the first is kept); a fifth column CAMPO5 holds the voucher type (TC.NUMTIPOCOMPRO) when the search joins TIPOCOMPROBANTE TC.</summary>
        Public Shared Function CargarBuscadorGrilla_Dig(ByVal tabla As String, ByVal campos As String, ByVal numero As String, ByVal descripcion As String, ByVal empresa As String, ByVal columna As Integer, ByVal filtro As String, ByVal agrupar As String, ByVal condicionGrupo As String, ByVal orden As String, ByVal campo1 As String, ByVal campo2 As String, ByVal campo3 As String, ByVal campo4 As String) As DataTable
            campos = Text.RegularExpressions.Regex.Replace(campos, "(?<=\bTOP\s+\d+\s.*)\bTOP\s+\d+\s+", "", Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim tipo As String = If((" " & tabla.ToUpper & " ").Contains(" TIPOCOMPROBANTE TC "), "TC.NUMTIPOCOMPRO", "''")
            Dim sql As String = "SELECT " & campos & " AS CODIGO, " & numero & " AS NUMCODIGO, " & descripcion & " AS DESCRIPCION"
            Dim extra() As String = {campo1, campo2, campo3, campo4, tipo}
            For i As Integer = 0 To 4
                sql &= ", " & If(extra(i) Is Nothing OrElse extra(i).Trim = "", "''", extra(i)) & " AS CAMPO" & (i + 1)
            Next
            sql &= " FROM " & tabla & " WHERE " & filtro & empresa
            If agrupar <> "" Then sql &= vbCrLf & "GROUP BY " & agrupar
            If condicionGrupo <> "" Then sql &= vbCrLf & "HAVING " & condicionGrupo
            sql &= vbCrLf & "ORDER BY " & If(orden <> "", orden, CStr(columna + 2))
            Dim t As DataTable = ABD.Consulta(sql).Tables(0)
            t.TableName = "dtResultado"
            Return t
        End Function

    End Class

End Namespace
