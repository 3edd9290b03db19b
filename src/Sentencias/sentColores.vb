Imports SentCatalogo

Namespace Global.sentColores
    ''' <summary>Colours (COLOR), known by their number alone; listed in the order they were created.</summary>
    Public Class Colores
        ''' <summary>
        ''' The list holds NUMCOLOR values, not keys. DsRecorrerDescripcion later takes one of these
        ''' numbers, together with the company, to find the row.
        ''' </summary>
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Tabla("SELECT NUMCOLOR FROM COLOR WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODCOLOR")
        End Function
        Public Function DsRecorrerDescripcion(ByVal NUMCOLOR As String, ByVal EmpCodigo As Long) As DataTable
            ' The colour number is quoted with Q, and the company filter is needed because the
            ' lookup goes by number rather than by key.
            Return Tabla("SELECT DESCOLOR FROM COLOR WHERE NUMCOLOR = " & Q(NUMCOLOR) & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>A colour that a product has is kept.</summary>
        Public Function Eliminar(ByVal NUMCOLOR As String, ByVal DESCOLOR As String, ByVal PRODUCTO4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Baja receives the table, the condition for the row, and a "table WHERE condition"
            ' text that finds products with that colour in the same company. DESCOLOR and
            ' PRODUCTO4 are not used.
            Return Baja("COLOR", "NUMCOLOR = " & Q(NUMCOLOR) & " AND CODEMPRESA = " & EmpCodigo, "PRODUCTOS P WHERE P.NUMCOLOR = " & Q(NUMCOLOR) & " AND P.CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Insertar(ByVal NUMCOLOR As String, ByVal DESCOLOR As String, ByVal PRODUCTO4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the description is stored alongside the number that Alta receives; PRODUCTO4 is
            ' ignored.
            Return Alta("COLOR", "CODCOLOR", "NUMCOLOR", NUMCOLOR, "DESCOLOR", Q(DESCOLOR), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal NUMCOLOR As String, ByVal DESCOLOR As String, ByVal PRODUCTO4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only DESCOLOR changes, on the row matched by number and company. Cambio receives the
            ' user code as a separate argument.
            Return Cambio("COLOR", "DESCOLOR = " & Q(DESCOLOR), "NUMCOLOR = " & Q(NUMCOLOR) & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
