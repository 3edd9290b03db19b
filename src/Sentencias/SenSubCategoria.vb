Imports SentCatalogo

Namespace Global.SenSubCategoria
    ''' <summary>Product subcategories (SUBCATEGORIAPRODUCTO).</summary>
    Public Class Subcategoria
        ''' <summary>
        ''' The shared Codigos helper does the lookup, given the table, its key column and the
        ''' company code.
        ''' </summary>
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("SUBCATEGORIAPRODUCTO", "CODSUBCATEGORIA", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODSUBCATEGORIA As Long) As DataTable
            ' The Long parameter is concatenated straight into the SQL, so the WHERE clause always
            ' receives a plain number, and the query filters on that code alone.
            Return Tabla("SELECT NUMSUBCATEGORIA, DESSUBCATEGORIA FROM SUBCATEGORIAPRODUCTO WHERE CODSUBCATEGORIA = " & CODSUBCATEGORIA)
        End Function
        ''' <summary>A subcategory that a product has is kept.</summary>
        Public Function Eliminar(ByVal CODSUBCATEGORIA As Long, ByVal NUMSUBCATEGORIA As String, ByVal DESSUBCATEGORIA As String, ByVal p4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Baja gets the table, a condition that ties the row to both code and company, and a
            ' PRODUCTOS clause with the same code, which is what the product check in the summary
            ' runs on.
            Return Baja("SUBCATEGORIAPRODUCTO", "CODSUBCATEGORIA = " & CODSUBCATEGORIA & " AND CODEMPRESA = " & EmpCodigo, "PRODUCTOS WHERE CODSUBCATEGORIA = " & CODSUBCATEGORIA)
        End Function
        Public Function Insertar(ByVal NUMSUBCATEGORIA As Object, ByVal DESSUBCATEGORIA As Object, ByVal p3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Alta receives the table and its key column, then column/value pairs: the number goes
            ' in as CStr text without Q quoting, while the description goes through Q.
            Return Alta("SUBCATEGORIAPRODUCTO", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", CStr(NUMSUBCATEGORIA), "DESSUBCATEGORIA", Q(DESSUBCATEGORIA), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODSUBCATEGORIA As Long, ByVal NUMSUBCATEGORIA As String, ByVal DESSUBCATEGORIA As String, ByVal p4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the description is written, scoped to code and company, so a subcategory keeps
            ' the number it was inserted with.
            Return Cambio("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA = " & Q(DESSUBCATEGORIA), "CODSUBCATEGORIA = " & CODSUBCATEGORIA & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
