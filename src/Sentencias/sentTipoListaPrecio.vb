Imports SentCatalogo

Namespace Global.sentTipoListaPrecio
    ''' <summary>Price list types (TIPOLISTA): currency, the list they derive from, percentage and rounding.</summary>
    Public Class TipoListaPrecio
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("TIPOLISTA", "CODLISTA", EmpCodigo)
        End Function
        ''' <summary>
        ''' The list with its currency and base list (NUMLISTA1, DESLISTA1); code 0 and empty texts when
        ''' none. Numbers come as text in SQL form, as the screen shows them (TextoSQL).
        ''' </summary>
        Public Function DsRecorrerDescripcion(ByVal CODLISTA As Long) As DataTable
            Return Tabla("SELECT T.NUMLISTA, T.DESLISTA, CONVERT(VARCHAR(30), ISNULL(T.CODMONEDA, 0)) AS CODMONEDA, ISNULL(M.NUMMONEDA, '') AS NUMMONEDA, ISNULL(M.DESMONEDA, '') AS DESMONEDA," & _
                " CONVERT(VARCHAR(30), ISNULL(T.CODLISTABASE, 0)) AS CODLISTABASE, ISNULL(B.NUMLISTA, '') AS NUMLISTA1, ISNULL(B.DESLISTA, '') AS DESLISTA1, CONVERT(VARCHAR(30), T.REDONDEO) AS REDONDEO, CONVERT(VARCHAR(30), T.PORCENTAJE) AS PORCENTAJE" & _
                " FROM TIPOLISTA T LEFT JOIN MONEDA M ON M.CODMONEDA = T.CODMONEDA LEFT JOIN TIPOLISTA B ON B.CODLISTA = T.CODLISTABASE WHERE T.CODLISTA = " & CODLISTA)
        End Function
        ''' <summary>A list that others derive from, or that a customer buys at, is kept.</summary>
        Public Function Eliminar(ByVal CODLISTA As Long, ByVal NUMLISTA As String, ByVal DESLISTA As String, ByVal p4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Baja("TIPOLISTA", "CODLISTA = " & CODLISTA & " AND CODEMPRESA = " & EmpCodigo, "TIPOLISTA B WHERE B.CODLISTABASE = " & CODLISTA, "CLIENTES WHERE CODLISTA = " & CODLISTA)
        End Function
        Public Function Insertar(ByVal NUMLISTA As String, ByVal DESLISTA As String, ByVal p3 As String, ByVal CODMONEDA As Long, ByVal CODLISTABASE As Long, ByVal Importe6 As String, ByVal Importe7 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Alta("TIPOLISTA", "CODLISTA", "NUMLISTA", NUMLISTA, "DESLISTA, CODMONEDA, CODLISTABASE, REDONDEO, PORCENTAJE", _
                Q(DESLISTA) & ", " & Ref(CODMONEDA) & ", " & Ref(CODLISTABASE) & ", " & Importe(Importe6) & ", " & Importe(Importe7), UsuCodigo, EmpCodigo)
        End Function
        ''' <summary>A list cannot derive from itself.</summary>
        Public Function Modificar(ByVal CODLISTA As Long, ByVal NUMLISTA As String, ByVal DESLISTA As String, ByVal p4 As String, ByVal CODMONEDA As Long, ByVal CODLISTABASE As Long, ByVal Importe7 As String, ByVal Importe8 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            If CODLISTABASE = CODLISTA Then Return False
            Return Cambio("TIPOLISTA", "DESLISTA = " & Q(DESLISTA) & ", CODMONEDA = " & Ref(CODMONEDA) & ", CODLISTABASE = " & Ref(CODLISTABASE) & ", REDONDEO = " & Importe(Importe7) & ", PORCENTAJE = " & Importe(Importe8), _
                "CODLISTA = " & CODLISTA & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
