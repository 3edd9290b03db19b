Imports SentCatalogo

Namespace Global.SentTalle
    ''' <summary>Sizes (TALLE), known by their number alone; listed in the order they were created.</summary>
    Public Class Talle
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' The internal code is never returned; DsRecorrerDescripcion, Eliminar and Modificar
            ' all key on NUMTALLE and company.
            Return Tabla("SELECT NUMTALLE FROM TALLE WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODTALLE")
        End Function
        Public Function DsRecorrerDescripcion(ByVal NUMTALLE As String, ByVal EmpCodigo As Long) As DataTable
            ' A number that no size of the company has gives an empty table.
            Return Tabla("SELECT DESTALLE FROM TALLE WHERE NUMTALLE = " & Q(NUMTALLE) & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>A size that a product has is kept.</summary>
        Public Function Eliminar(ByVal NUMTALLE As String, ByVal DESTALLE As String, ByVal PRODUCTO5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Sizes are keyed by number, so the product check also matches PRODUCTOS by NUMTALLE
            ' and company, through the alias P.
            Return Baja("TALLE", "NUMTALLE = " & Q(NUMTALLE) & " AND CODEMPRESA = " & EmpCodigo, "PRODUCTOS P WHERE P.NUMTALLE = " & Q(NUMTALLE) & " AND P.CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Insertar(ByVal NUMTALLE As String, ByVal DESTALLE As String, ByVal PRODUCTO5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Alta gets CODTALLE as the code column and NUMTALLE with the number as given; the
            ' description is passed already through Q.
            Return Alta("TALLE", "CODTALLE", "NUMTALLE", NUMTALLE, "DESTALLE", Q(DESTALLE), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal NUMTALLE As String, ByVal DESTALLE As String, ByVal PRODUCTO5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only DESTALLE changes. The number is the key, so it cannot be changed here.
            Return Cambio("TALLE", "DESTALLE = " & Q(DESTALLE), "NUMTALLE = " & Q(NUMTALLE) & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
