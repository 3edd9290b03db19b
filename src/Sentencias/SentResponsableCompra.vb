Imports SentCatalogo

Namespace Global.SentResponsableCompra
    ''' <summary>Buyers, known to the screens by their number (NUMRESPONSABLE) alone.</summary>
    Public Class Responsable
        ''' <summary>
        ''' Only the numbers come back, ordered by the internal code rather than by number. The
        ''' internal code is never returned, since every other method here keys on NUMRESPONSABLE
        ''' and company.
        ''' </summary>
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Tabla("SELECT NUMRESPONSABLE FROM RESPONSABLE WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODRESPONSABLE")
        End Function
        Public Function DsRecorrerDescripcion(ByVal NUMRESPONSABLE As String, ByVal EmpCodigo As Long) As DataTable
            ' A number that no buyer of the company has gives an empty table.
            Return Tabla("SELECT DESRESPONSABLE FROM RESPONSABLE WHERE NUMRESPONSABLE = " & Q(NUMRESPONSABLE) & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Eliminar(ByVal NUMRESPONSABLE As String, ByVal DESRESPONSABLE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Baja gets the table and a condition by number and company; no dependent table is
            ' passed, unlike the product catalogues.
            Return Baja("RESPONSABLE", "NUMRESPONSABLE = " & Q(NUMRESPONSABLE) & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Insertar(ByVal NUMRESPONSABLE As String, ByVal DESRESPONSABLE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Alta gets the code column, the number column with the number as given, then the
            ' description column with its value already passed through Q, plus user and company.
            Return Alta("RESPONSABLE", "CODRESPONSABLE", "NUMRESPONSABLE", NUMRESPONSABLE, "DESRESPONSABLE", Q(DESRESPONSABLE), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal NUMRESPONSABLE As String, ByVal DESRESPONSABLE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only DESRESPONSABLE is set. The number is part of the condition, so a buyer's number
            ' stays as created.
            Return Cambio("RESPONSABLE", "DESRESPONSABLE = " & Q(DESRESPONSABLE), "NUMRESPONSABLE = " & Q(NUMRESPONSABLE) & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
