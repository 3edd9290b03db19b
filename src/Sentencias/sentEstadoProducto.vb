Imports SentCatalogo

Namespace Global.sentEstadoProducto
    ''' <summary>Product states (ESTADOPRODUCTO).</summary>
    Public Class sentEstadoProducto
        ''' <summary>
        ''' Codigos receives the table, the key column and the company.
        ''' </summary>
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("ESTADOPRODUCTO", "CODESTADOPRODUCTO", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal parametro As Long) As DataTable
            ' The state is looked up by key alone, with no company filter.
            Return Tabla("SELECT NUMESTADOPRODUCTO, DESESTADOPRODUCTO FROM ESTADOPRODUCTO WHERE CODESTADOPRODUCTO = " & parametro)
        End Function
        ''' <summary>A state that a product has is kept.</summary>
        Public Function Eliminar(ByVal p1 As Long, ByVal NUMESTADOPRODUCTO As String, ByVal DESESTADOPRODUCTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Baja receives the condition for the row and a "PRODUCTOS WHERE" text. That text
            ' matches products by state key only, in any company. The number and description are
            ' not used.
            Return Baja("ESTADOPRODUCTO", "CODESTADOPRODUCTO = " & p1 & " AND CODEMPRESA = " & EmpCodigo, "PRODUCTOS WHERE CODESTADOPRODUCTO = " & p1)
        End Function
        Public Function Insertar(ByVal NUMESTADOPRODUCTO As String, ByVal DESESTADOPRODUCTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the description is stored alongside the number that Alta receives.
            Return Alta("ESTADOPRODUCTO", "CODESTADOPRODUCTO", "NUMESTADOPRODUCTO", NUMESTADOPRODUCTO, "DESESTADOPRODUCTO", Q(DESESTADOPRODUCTO), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal p1 As Long, ByVal NUMESTADOPRODUCTO As String, ByVal DESESTADOPRODUCTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The number stays as it was; only DESESTADOPRODUCTO changes.
            Return Cambio("ESTADOPRODUCTO", "DESESTADOPRODUCTO = " & Q(DESESTADOPRODUCTO), "CODESTADOPRODUCTO = " & p1 & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
