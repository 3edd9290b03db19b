Imports SentCatalogo

Namespace Global.sentTipoCliente
    ''' <summary>
    ''' Client types (TIPOCLIENTE), each a number and a description, changed through Alta, Cambio
    ''' and Baja.
    ''' </summary>
    Public Class TipoCliente
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("TIPOCLIENTE", "CODTIPOCLIENTE", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODTIPOCLIENTE As Long) As DataTable
            Return Tabla("SELECT NUMTIPOCLIENTE, DESTIPOCLIENTE FROM TIPOCLIENTE WHERE CODTIPOCLIENTE = " & CODTIPOCLIENTE)
        End Function
        Public Function Eliminar(ByVal CODTIPOCLIENTE As Long, ByVal NUMTIPOCLIENTE As String, ByVal DESTIPOCLIENTE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' No other table is passed to Baja, unlike the supervisor and seller-type deletes; the
            ' number and description arguments go unused.
            Return Baja("TIPOCLIENTE", "CODTIPOCLIENTE = " & CODTIPOCLIENTE)
        End Function
        ''' <summary>The screen passes three more texts, always empty; nothing is kept of them.</summary>
        Public Function Insertar(ByVal NUMTIPOCLIENTE As String, ByVal DESTIPOCLIENTE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String) As Boolean
            ' Alta gets the key column, the number column with its value, then the other columns
            ' with their SQL values.
            Return Alta("TIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", NUMTIPOCLIENTE, "DESTIPOCLIENTE", Q(DESTIPOCLIENTE), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODTIPOCLIENTE As Long, ByVal NUMTIPOCLIENTE As String, ByVal DESTIPOCLIENTE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the description changes; the number stays as saved, and the row is picked by
            ' code alone.
            Return Cambio("TIPOCLIENTE", "DESTIPOCLIENTE = " & Q(DESTIPOCLIENTE), "CODTIPOCLIENTE = " & CODTIPOCLIENTE, UsuCodigo)
        End Function
    End Class
End Namespace
