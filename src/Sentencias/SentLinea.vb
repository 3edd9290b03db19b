Imports SentCatalogo

Namespace Global.SentLinea
    ''' <summary>Product lines (LINEA).</summary>
    Public Class sentLinea
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("LINEA", "CODLINEA", EmpCodigo)
        End Function
        ''' <summary>
        ''' The lookup filters on CODLINEA alone, with no company condition, so the code is taken to
        ''' name a single line in the table.
        ''' </summary>
        Public Function DsRecorrerDescripcion(ByVal CODLINEA As Long) As DataTable
            Return Tabla("SELECT NUMLINEA, DESLINEA FROM LINEA WHERE CODLINEA = " & CODLINEA)
        End Function
        ''' <summary>A line that a product has is kept.</summary>
        Public Function Eliminar(ByVal CODLINEA As Long, ByVal NUMLINEA As String, ByVal DESLINEA As String, ByVal PRODUCTO2 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The row is picked by both its code and the company; the third argument is the tail
            ' of a query over the products that still carry this line.
            Return Baja("LINEA", "CODLINEA = " & CODLINEA & " AND CODEMPRESA = " & EmpCodigo, "PRODUCTOS WHERE CODLINEA = " & CODLINEA)
        End Function
        Public Function Insertar(ByVal NUMLINEA As String, ByVal DESLINEA As String, ByVal PRODUCTO2 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the name of the key column goes to Alta, with no code value; NUMLINEA is passed
            ' as given while DESLINEA goes through Q first.
            Return Alta("LINEA", "CODLINEA", "NUMLINEA", NUMLINEA, "DESLINEA", Q(DESLINEA), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODLINEA As Long, ByVal NUMLINEA As String, ByVal DESLINEA As String, ByVal PRODUCTO2 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only DESLINEA is written, so a line keeps its stored NUMLINEA whatever number the
            ' screen sends.
            Return Cambio("LINEA", "DESLINEA = " & Q(DESLINEA), "CODLINEA = " & CODLINEA & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
