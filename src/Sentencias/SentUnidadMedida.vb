Imports SentCatalogo

Namespace Global.SentUnidadMedida
    ''' <summary>Units of measure (UNIDADMEDIDA).</summary>
    Public Class UnidadMedida
        ''' <summary>
        ''' The unit codes of one company, taken through the shared Codigos lookup on UNIDADMEDIDA
        ''' keyed by CODMEDIDA.
        ''' </summary>
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("UNIDADMEDIDA", "CODMEDIDA", EmpCodigo)
        End Function
        ''' <summary>
        ''' Number and description of one unit. The filter is the code alone, so the company does
        ''' not take part in choosing the row.
        ''' </summary>
        Public Function DsRecorrerDescripcion(ByVal parametro As Long) As DataTable
            Return Tabla("SELECT NUMMEDIDA, DESMEDIDA FROM UNIDADMEDIDA WHERE CODMEDIDA = " & parametro)
        End Function
        ''' <summary>A unit that a product has is kept.</summary>
        Public Function Eliminar(ByVal p1 As Long, ByVal NUMMEDIDA As String, ByVal DESMEDIDA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The delete is limited to the unit of the given company. The PRODUCTOS fragment names
            ' the rows that still use the unit.
            Return Baja("UNIDADMEDIDA", "CODMEDIDA = " & p1 & " AND CODEMPRESA = " & EmpCodigo, "PRODUCTOS WHERE CODMEDIDA = " & p1)
        End Function
        Public Function Insertar(ByVal NUMMEDIDA As String, ByVal DESMEDIDA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Alta("UNIDADMEDIDA", "CODMEDIDA", "NUMMEDIDA", NUMMEDIDA, "DESMEDIDA", Q(DESMEDIDA), UsuCodigo, EmpCodigo)
        End Function
        ''' <summary>
        ''' Only DESMEDIDA is rewritten, quoted with Q. NUMMEDIDA keeps its stored value, and the
        ''' row is matched by unit code and company together.
        ''' </summary>
        Public Function Modificar(ByVal p1 As Long, ByVal NUMMEDIDA As String, ByVal DESMEDIDA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Cambio("UNIDADMEDIDA", "DESMEDIDA = " & Q(DESMEDIDA), "CODMEDIDA = " & p1 & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
