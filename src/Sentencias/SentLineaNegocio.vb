Imports SentCatalogo

Namespace Global.SentLineaNegocio
    ''' <summary>
    ''' Lines of business (LINEANEGOCIO), given under the names the screens bind: CODLINEA, NUMLINEA,
    ''' DESLINEA. The text the screens pass after the description (the catalog's name) is not kept.
    ''' </summary>
    Public Class LineaNegocio
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Codes come straight from LINEANEGOCIO for the company, in ascending order, renamed
            ' to CODLINEA so callers read the same column as for LINEA.
            Return Tabla("SELECT CODLINEANEGOCIO AS CODLINEA FROM LINEANEGOCIO WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODLINEANEGOCIO")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODLINEA As Long) As DataTable
            ' Filtered on the code alone, without the company.
            Return Tabla("SELECT NUMLINEANEGOCIO AS NUMLINEA, DESLINEANEGOCIO AS DESLINEA FROM LINEANEGOCIO WHERE CODLINEANEGOCIO = " & CODLINEA)
        End Function
        Public Function Eliminar(ByVal CODLINEA As Long, ByVal NUMLINEA As String, ByVal DESLINEA As String, ByVal PRODUCTO2 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Unlike the product-line and brand deletes, Baja gets only the code as its condition:
            ' no company term and no query of products still using the line.
            Return Baja("LINEANEGOCIO", "CODLINEANEGOCIO = " & CODLINEA)
        End Function
        Public Function Insertar(ByVal NUMLINEA As String, ByVal DESLINEA As String, ByVal p3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Alta("LINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", NUMLINEA, "DESLINEANEGOCIO", Q(DESLINEA), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODLINEA As Long, ByVal NUMLINEA As String, ByVal DESLINEA As String, ByVal p4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the description changes, and the row is chosen by its code alone;
            ' NUMLINEANEGOCIO stays as it was stored.
            Return Cambio("LINEANEGOCIO", "DESLINEANEGOCIO = " & Q(DESLINEA), "CODLINEANEGOCIO = " & CODLINEA, UsuCodigo)
        End Function
    End Class
End Namespace
