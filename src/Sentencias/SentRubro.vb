Imports SentCatalogo

Namespace Global.SentRubro
    ''' <summary>Product groups (RUBRO).</summary>
    Public Class Rubro
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Codes come through Codigos with CODRUBRO as the code column. DsRecorrerDescripcion
            ' then reads number and description for one of them.
            Return Codigos("RUBRO", "CODRUBRO", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODRUBRO As Long) As DataTable
            ' Matched on CODRUBRO alone; a code that matches no row gives an empty table.
            Return Tabla("SELECT NUMRUBRO, DESRUBRO FROM RUBRO WHERE CODRUBRO = " & CODRUBRO)
        End Function
        ''' <summary>A group that a product has is kept.</summary>
        Public Function Eliminar(ByVal CODRUBRO As Long, ByVal NUMRUBRO As String, ByVal DESRUBRO As String, ByVal PRODUCTO3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The third argument is the rest of a query after FROM, table name first, selecting
            ' the products that carry this group code.
            Return Baja("RUBRO", "CODRUBRO = " & CODRUBRO & " AND CODEMPRESA = " & EmpCodigo, "PRODUCTOS WHERE CODRUBRO = " & CODRUBRO)
        End Function
        Public Function Insertar(ByVal NUMRUBRO As String, ByVal DESRUBRO As String, ByVal PRODUCTO3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Alta is told that CODRUBRO is the code column and NUMRUBRO the number column; the
            ' description is passed already through Q.
            Return Alta("RUBRO", "CODRUBRO", "NUMRUBRO", NUMRUBRO, "DESRUBRO", Q(DESRUBRO), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODRUBRO As Long, ByVal NUMRUBRO As String, ByVal DESRUBRO As String, ByVal PRODUCTO3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The update sets only the description, so the number keeps the value Insertar gave
            ' it.
            Return Cambio("RUBRO", "DESRUBRO = " & Q(DESRUBRO), "CODRUBRO = " & CODRUBRO & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
