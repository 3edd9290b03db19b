Imports SentPais.Datos
Imports SentCatalogo.Catalogo

Namespace Global.SentZona
    Public Class Zona
        ''' <summary>The cities for the combo: CODIGO, DESCRIPCION.</summary>
        Public Function Ciudad(ByVal EmpCodigo As Long) As DataTable
            ' CODCIUDAD is cast to FLOAT, so the CODIGO column comes back as a floating-point
            ' number. The cities are listed by name, and only those of the given company are
            ' included.
            Return Tabla("SELECT CAST(CODCIUDAD AS FLOAT) AS CODIGO, DESCIUDAD AS DESCRIPCION FROM CIUDAD WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY DESCIUDAD")
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Tabla("SELECT CODZONA FROM ZONA WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODZONA")
        End Function
        Public Function DsRecorrerDescripcion(ByVal parametro As Long) As DataTable
            ' The row is found by zone key alone, with no company filter. A zone with no city
            ' returns CODCIUDAD as 0 instead of NULL, so a caller can read 0 as "no city".
            Return Tabla("SELECT NUMZONA, DESZONA, ISNULL(CODCIUDAD, 0) AS CODCIUDAD FROM ZONA WHERE CODZONA = " & parametro)
        End Function
        ''' <summary>A zone that a branch is in is kept.</summary>
        Public Function Eliminar(ByVal p1 As Long, ByVal p2 As String, ByVal p3 As String, ByVal usucodigo As Long, ByVal empcodigo As Long) As Boolean
            ' The SUCURSAL test is part of the DELETE itself, so a zone in use matches no row and
            ' nothing is removed. p2, p3 and usucodigo are not used.
            Return Cambiar("DELETE FROM ZONA WHERE CODZONA = " & p1 & " AND CODEMPRESA = " & empcodigo & " AND NOT EXISTS (SELECT 1 FROM SUCURSAL WHERE CODZONA = " & p1 & ")")
        End Function
        Public Function Insertar(ByVal p1 As String, ByVal p2 As String, ByVal p3 As Object, ByVal usucodigo As Long, ByVal empcodigo As Long) As Boolean
            ' p1 is the zone number that Alta receives for NUMZONA. The values follow the column
            ' list "DESZONA, CODCIUDAD": the description goes through Q and the city through N.
            Return Alta("ZONA", "CODZONA", "NUMZONA", p1, "DESZONA, CODCIUDAD", Q(p2) & ", " & N(p3), usucodigo, empcodigo)
        End Function
        Public Function Modificar(ByVal p1 As Long, ByVal p2 As String, ByVal p3 As String, ByVal p4 As Object, ByVal usucodigo As Long, ByVal empcodigo As Long) As Boolean
            ' NUMZONA is not touched, and p2 is not used. Only the description and city change,
            ' and each update is stamped with the user and GETDATE().
            Return Cambiar("UPDATE ZONA SET DESZONA = " & Q(p3) & ", CODCIUDAD = " & N(p4) & ", CODUSUARIO = " & usucodigo & ", FECGRA = GETDATE() WHERE CODZONA = " & p1 & " AND CODEMPRESA = " & empcodigo)
        End Function
    End Class
End Namespace
