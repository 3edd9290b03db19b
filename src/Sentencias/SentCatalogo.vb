Imports System.Data.SqlClient
Imports System.Globalization

Namespace Global.SentCatalogo
    ''' <summary>
    ''' What the catalogue classes share: a code (COD*) numbered MAX + 1, the number users type
    ''' (NUM*) unique per company, CODUSUARIO and FECGRA of the last change.
    ''' </summary>
    Friend Module Catalogo
        Public Function Tabla(ByVal sql As String) As DataTable
            Return BD.ABD.Consulta(sql).Tables(0)
        End Function

        ''' <summary>Runs an INSERT, UPDATE or DELETE: True when it touched a row, False when none or refused.</summary>
        Public Function Cambiar(ByVal sql As String) As Boolean
            Try
                Return BD.ABD.Ejecutar(sql) > 0
            Catch ex As SqlException
                Console.Error.WriteLine("Catalogo: " & ex.Message & " [" & sql & "]")
                Return False
            End Try
        End Function

        ''' <summary>A text as a T-SQL literal.</summary>
        Public Function Q(ByVal valor As Object) As String
            Return "'" & CStr(valor).Trim.Replace("'", "''") & "'"
        End Function

        Public Function Bit(ByVal valor As Boolean) As String
            Return IIf(valor, "1", "0")
        End Function

        ''' <summary>An amount as a T-SQL number: a number or SQL-form text, or (texto) text in the current culture.</summary>
        Public Function Importe(ByVal valor As Object, Optional ByVal texto As Boolean = False) As String
            Dim d As Decimal
            If texto Then
                Decimal.TryParse(CStr(valor), NumberStyles.Number, CultureInfo.CurrentCulture, d)
            Else
                d = New Decimal(Val(valor))
            End If
            Return d.ToString(CultureInfo.InvariantCulture)
        End Function

        ''' <summary>The codes of the company, in the order they were given.</summary>
        Public Function Codigos(ByVal nombre As String, ByVal codigo As String, ByVal empresa As Long) As DataTable
            Return Tabla("SELECT " & codigo & " FROM " & nombre & " WHERE CODEMPRESA = " & empresa & " ORDER BY " & codigo)
        End Function

        ''' <summary>A new row with the next code; False when the number is empty or already taken.</summary>
        Public Function Alta(ByVal tabla As String, ByVal codigo As String, ByVal numero As String, ByVal valorNumero As String, ByVal campos As String, ByVal valores As String, ByVal usuario As Long, ByVal empresa As Long) As Boolean
            If valorNumero.Trim = "" Then Return False
            Return Cambiar("INSERT INTO " & tabla & " (" & codigo & ", " & numero & ", " & campos & ", CODUSUARIO, FECGRA, CODEMPRESA) SELECT M.N, " & Q(valorNumero) & ", " & valores & ", " & usuario & ", GETDATE(), " & empresa & _
                " FROM (SELECT ISNULL(MAX(" & codigo & "), 0) + 1 AS N FROM " & tabla & ") M WHERE NOT EXISTS (SELECT 1 FROM " & tabla & " WHERE " & numero & " = " & Q(valorNumero) & " AND CODEMPRESA = " & empresa & ")")
        End Function

        Public Function Cambio(ByVal tabla As String, ByVal asignaciones As String, ByVal condicion As String, ByVal usuario As Long) As Boolean
            Return Cambiar("UPDATE " & tabla & " SET " & asignaciones & ", CODUSUARIO = " & usuario & ", FECGRA = GETDATE() WHERE " & condicion)
        End Function

        ''' <summary>Deletes the rows that meet condicion unless one of usos ("TABLA WHERE ...") finds a row using them.</summary>
        Public Function Baja(ByVal tabla As String, ByVal condicion As String, ByVal ParamArray usos() As String) As Boolean
            Dim sql As String = "DELETE FROM " & tabla & " WHERE " & condicion
            For Each uso As String In usos
                sql = sql & " AND NOT EXISTS (SELECT 1 FROM " & uso & ")"
            Next
            Return Cambiar(sql)
        End Function

        ''' <summary>A report's rows in a table named nombre: tipo 1 sorted by number (as numbers), any other by description.</summary>
        Public Function Listado(ByVal nombre As String, ByVal sql As String, ByVal numero As String, ByVal descripcion As String, ByVal tipo As Integer) As DataSet
            Dim ds As DataSet = BD.ABD.Consulta(sql & " ORDER BY " & IIf(tipo = 1, "LEN(" & numero & "), " & numero, descripcion))
            ds.Tables(0).TableName = nombre
            Return ds
        End Function
    End Module
End Namespace
