Imports SentCatalogo

Namespace Global.SentMarca
    ''' <summary>Product brands (MARCA).</summary>
    Public Class Marca
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Codes come from the shared catalog helper Codigos, given the table MARCA, its key
            ' CODMARCA and the company.
            Return Codigos("MARCA", "CODMARCA", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODMARCA As Long) As DataTable
            ' Filtered on the code alone, without the company.
            Return Tabla("SELECT NUMMARCA, DESMARCA FROM MARCA WHERE CODMARCA = " & CODMARCA)
        End Function
        ''' <summary>A brand that a product has is kept.</summary>
        Public Function Eliminar(ByVal CODMARCA As Long, ByVal NUMMARCA As String, ByVal DESMARCA As String, ByVal p4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The row is picked by code and company; the third argument is the tail of a query
            ' over the products still carrying the brand.
            Return Baja("MARCA", "CODMARCA = " & CODMARCA & " AND CODEMPRESA = " & EmpCodigo, "PRODUCTOS WHERE CODMARCA = " & CODMARCA)
        End Function
        Public Function Insertar(ByVal NUMMARCA As String, ByVal DESMARCA As String, ByVal p3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the key column's name goes to Alta, with no code value; NUMMARCA passes as
            ' given and DESMARCA goes through Q.
            Return Alta("MARCA", "CODMARCA", "NUMMARCA", NUMMARCA, "DESMARCA", Q(DESMARCA), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODMARCA As Long, ByVal NUMMARCA As String, ByVal DESMARCA As String, ByVal p4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only DESMARCA is written; NUMMARCA keeps its stored value.
            Return Cambio("MARCA", "DESMARCA = " & Q(DESMARCA), "CODMARCA = " & CODMARCA & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
