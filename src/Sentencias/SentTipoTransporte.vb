Imports SentCatalogo

Namespace Global.SentTipoTransporte
    Public Class TipoTranporte
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Codes come through Codigos with CODTRANSPORTE as the code column, for the company
            ' given.
            Return Codigos("TIPOTRANSPORTE", "CODTRANSPORTE", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODTRANSPORTE As Long) As DataTable
            ' Number and description for one code; a code with no row gives an empty table.
            Return Tabla("SELECT NUMTRANSPORTE, DESTRANSPORTE FROM TIPOTRANSPORTE WHERE CODTRANSPORTE = " & CODTRANSPORTE)
        End Function
        Public Function Eliminar(ByVal CODTRANSPORTE As Long, ByVal NUMTRANSPORTE As String, ByVal DESTRANSPORTE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Matched by code alone; no company condition and no dependent table are handed to
            ' Baja.
            Return Baja("TIPOTRANSPORTE", "CODTRANSPORTE = " & CODTRANSPORTE)
        End Function
        Public Function Insertar(ByVal NUMTRANSPORTE As String, ByVal DESTRANSPORTE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Alta gets CODTRANSPORTE as the code column and NUMTRANSPORTE as the number column,
            ' plus user and company.
            Return Alta("TIPOTRANSPORTE", "CODTRANSPORTE", "NUMTRANSPORTE", NUMTRANSPORTE, "DESTRANSPORTE", Q(DESTRANSPORTE), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODTRANSPORTE As Long, ByVal NUMTRANSPORTE As String, ByVal DESTRANSPORTE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the description changes, found by code alone; the number stays as created.
            Return Cambio("TIPOTRANSPORTE", "DESTRANSPORTE = " & Q(DESTRANSPORTE), "CODTRANSPORTE = " & CODTRANSPORTE, UsuCodigo)
        End Function
    End Class
End Namespace
