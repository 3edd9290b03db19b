Imports SentCatalogo

Namespace Global.SentConcepto
    ''' <summary>The concepts of stock adjustments (CONCEPTO).</summary>
    Public Class Concepto
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Returns the company's codes from CONCEPTO's CODCONCEPTO column through Codigos.
            Return Codigos("CONCEPTO", "CODCONCEPTO", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal parametro As Long) As DataTable
            ' Looked up by code alone, without the company.
            Return Tabla("SELECT NUMCONCEPTO, DESCONCEPTO FROM CONCEPTO WHERE CODCONCEPTO = " & parametro)
        End Function
        Public Function Eliminar(ByVal p1 As Long, ByVal NUMCONCEPTO As String, ByVal DESCONCEPTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Baja gets only the row's condition here, which includes the company, with no
            ' dependent table to check.
            Return Baja("CONCEPTO", "CODCONCEPTO = " & p1 & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Insertar(ByVal NUMCONCEPTO As String, ByVal DESCONCEPTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Alta gets the table, key column, number column and its value, then DESCONCEPTO and
            ' its value.
            Return Alta("CONCEPTO", "CODCONCEPTO", "NUMCONCEPTO", NUMCONCEPTO, "DESCONCEPTO", Q(DESCONCEPTO), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal p1 As Long, ByVal NUMCONCEPTO As String, ByVal DESCONCEPTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the description is rewritten; the condition includes the company, and UsuCodigo
            ' goes to Cambio.
            Return Cambio("CONCEPTO", "DESCONCEPTO = " & Q(DESCONCEPTO), "CODCONCEPTO = " & p1 & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
