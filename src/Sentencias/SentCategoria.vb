Imports SentCatalogo

Namespace Global.SentCategoria
    ''' <summary>Product categories (CATEGORIAPRODUCTO).</summary>
    Public Class Categoria
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Category codes of the company, in ascending order.
            Return Codigos("CATEGORIAPRODUCTO", "CODCATEGORIA", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODCATEGORIA As Long) As DataTable
            ' Filtered by code only, with no company condition.
            Return Tabla("SELECT NUMCATEGORIA, DESCATEGORIA FROM CATEGORIAPRODUCTO WHERE CODCATEGORIA = " & CODCATEGORIA)
        End Function
        ''' <summary>A category that a product has is kept.</summary>
        Public Function Eliminar(ByVal CODCATEGORIA As Long, ByVal NUMCATEGORIA As String, ByVal DESCATEGORIA As String, ByVal p4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Baja adds a NOT EXISTS test, so while any product has this category no row is
            ' deleted and False comes back.
            Return Baja("CATEGORIAPRODUCTO", "CODCATEGORIA = " & CODCATEGORIA & " AND CODEMPRESA = " & EmpCodigo, "PRODUCTOS WHERE CODCATEGORIA = " & CODCATEGORIA)
        End Function
        Public Function Insertar(ByVal NUMCATEGORIA As String, ByVal DESCATEGORIA As String, ByVal p3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The code is the highest plus one. False comes back when the number is empty or
            ' already used in the company.
            Return Alta("CATEGORIAPRODUCTO", "CODCATEGORIA", "NUMCATEGORIA", NUMCATEGORIA, "DESCATEGORIA", Q(DESCATEGORIA), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODCATEGORIA As Long, ByVal NUMCATEGORIA As String, ByVal DESCATEGORIA As String, ByVal p4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the description changes; the number stays. False comes back when no row matches
            ' the code and company.
            Return Cambio("CATEGORIAPRODUCTO", "DESCATEGORIA = " & Q(DESCATEGORIA), "CODCATEGORIA = " & CODCATEGORIA & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
