Imports SentCatalogo

Namespace Global.SentCobrador
    ''' <summary>
    ''' Collector catalogue; its deletes and updates are keyed by CODCOBRADOR alone.
    ''' </summary>
    Public Class SentCobrador
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("COBRADOR", "CODCOBRADOR", EmpCodigo)
        End Function
        ''' <summary>The collector with the name of the system user linked to it (USUARIO 0 and DESUSUARIO "" when none).</summary>
        Public Function DsRecorrerDescripcion(ByVal CODCOBRADOR As Long) As DataTable
            ' The LEFT JOIN keeps collectors that have no user. The lookup is by code only,
            ' without the company.
            Return Tabla("SELECT C.NUMCOBRADOR, C.DESCOBRADOR, ISNULL(C.USUARIO, 0) AS USUARIO, ISNULL(U.DESUSUARIO, '') AS DESUSUARIO, C.TIPO_TELEFONIA, C.TIPO_MASIVO " & _
                "FROM COBRADOR C LEFT JOIN USUARIO U ON U.CODUSUARIO = C.USUARIO WHERE C.CODCOBRADOR = " & CODCOBRADOR)
        End Function
        ''' <summary>Refused while a seller or a cash desk has the collector.</summary>
        Public Function Eliminar(ByVal CODCOBRADOR As Long, ByVal NUMCOBRADOR As String, ByVal DESCOBRADOR As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The first condition picks the row. Each further argument is a "table WHERE
            ' condition" fragment that names rows depending on the collector.
            Return Baja("COBRADOR", "CODCOBRADOR = " & CODCOBRADOR, "VENDEDOR WHERE CODCOBRADOR = " & CODCOBRADOR, "CAJA WHERE CODCOBRADOR = " & CODCOBRADOR)
        End Function
        Public Function Insertar(ByVal NUMCOBRADOR As String, ByVal DESCOBRADOR As String, ByVal USUARIO As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal TIPO_TELEFONIA As Boolean, ByVal TIPO_MASIVO As Boolean) As Boolean
            ' USUARIO 0 is stored as NULL and any other value as itself (7 as 7), so
            ' DsRecorrerDescripcion turns a missing user back into 0. Both flags go through Bit.
            Return Alta("COBRADOR", "CODCOBRADOR", "NUMCOBRADOR", NUMCOBRADOR, "DESCOBRADOR, USUARIO, TIPO_TELEFONIA, TIPO_MASIVO", _
                Q(DESCOBRADOR) & ", " & IIf(USUARIO = 0, "NULL", USUARIO) & ", " & Bit(TIPO_TELEFONIA) & ", " & Bit(TIPO_MASIVO), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODCOBRADOR As Long, ByVal NUMCOBRADOR As String, ByVal DESCOBRADOR As String, ByVal USUARIO As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal TIPO_TELEFONIA As Boolean, ByVal TIPO_MASIVO As Boolean) As Boolean
            ' Uses the same USUARIO mapping as Insertar. The number is not rewritten, and Cambio
            ' receives the SET list, the row's condition and the user.
            Return Cambio("COBRADOR", "DESCOBRADOR = " & Q(DESCOBRADOR) & ", USUARIO = " & IIf(USUARIO = 0, "NULL", USUARIO) & ", TIPO_TELEFONIA = " & Bit(TIPO_TELEFONIA) & ", TIPO_MASIVO = " & Bit(TIPO_MASIVO), _
                "CODCOBRADOR = " & CODCOBRADOR, UsuCodigo)
        End Function
    End Class
End Namespace
