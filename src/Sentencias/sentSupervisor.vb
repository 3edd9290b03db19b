Imports SentCatalogo

Namespace Global.sentSupervisor
    ''' <summary>Sales supervisors (SUPERVISORVENTA, description in DESCRIPCION, given as DESSUPERVISOR).</summary>
    Public Class sentSupervisor
        ''' <summary>
        ''' Codes of the company's supervisors, taken through Codigos with the table and key column.
        ''' </summary>
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("SUPERVISORVENTA", "CODSUPERVISOR", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODSUPERVISOR As Long) As DataTable
            ' LEFT JOIN and ISNULL give a supervisor with no branch, zone, phone or mobile a full
            ' row, with 0 for the codes and empty texts for the rest; MAXIMO and MINIMO come as
            ' stored, NULL included.
            Return Tabla("SELECT S.NUMSUPERVISOR, S.DESCRIPCION AS DESSUPERVISOR, ISNULL(S.TELEFONO, '') AS TELEFONO, ISNULL(S.CELULAR, '') AS CELULAR, ISNULL(S.CODZONA, 0) AS CODZONA, " & _
                "ISNULL(S.CODSUCURSAL, 0) AS CODSUCURSAL, ISNULL(SU.NUMSUCURSAL, '') AS NUMSUCURSAL, ISNULL(SU.DESSUCURSAL, '') AS DESSUCURSAL, S.MAXIMO, S.MINIMO " & _
                "FROM SUPERVISORVENTA S LEFT JOIN SUCURSAL SU ON SU.CODSUCURSAL = S.CODSUCURSAL WHERE S.CODSUPERVISOR = " & CODSUPERVISOR)
        End Function
        ''' <summary>Refused while a seller has the supervisor.</summary>
        Public Function Eliminar(ByVal CODSUPERVISOR As Long, ByVal NUMSUPERVISOR As String, ByVal DESSUPERVISOR As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Baja("SUPERVISORVENTA", "CODSUPERVISOR = " & CODSUPERVISOR, "VENDEDOR WHERE CODSUPERVISOR = " & CODSUPERVISOR)
        End Function
        ''' <summary>p3 is the zone chosen in the combo (Nothing when none); the last two the maximum and minimum in SQL form.</summary>
        Public Function Insertar(ByVal NUMSUPERVISOR As String, ByVal DESSUPERVISOR As String, ByVal p3 As Object, ByVal TELEFONO As String, ByVal CELULAR As String, ByVal CODSUCURSAL As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal Importe9 As String, ByVal Importe10 As String) As Boolean
            ' The column list and the value list must stay in the same order, from DESCRIPCION to
            ' MINIMO; the number goes apart, to Alta's own arguments.
            Return Alta("SUPERVISORVENTA", "CODSUPERVISOR", "NUMSUPERVISOR", NUMSUPERVISOR, "DESCRIPCION, CODZONA, TELEFONO, CELULAR, CODSUCURSAL, MAXIMO, MINIMO", _
                Q(DESSUPERVISOR) & ", " & Val(p3) & ", " & Q(TELEFONO) & ", " & Q(CELULAR) & ", " & CODSUCURSAL & ", " & Importe(Importe9) & ", " & Importe(Importe10), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODSUPERVISOR As Long, ByVal NUMSUPERVISOR As String, ByVal DESSUPERVISOR As String, ByVal p4 As Object, ByVal TELEFONO As String, ByVal CELULAR As String, ByVal CODSUCURSAL As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal Importe10 As String, ByVal Importe11 As String) As Boolean
            ' NUMSUPERVISOR is not in the SET list, so the number stays as first saved, and the
            ' row is picked by code alone. The importe arguments are numbered one higher than in
            ' Insertar because the code comes first.
            Return Cambio("SUPERVISORVENTA", "DESCRIPCION = " & Q(DESSUPERVISOR) & ", CODZONA = " & Val(p4) & ", TELEFONO = " & Q(TELEFONO) & ", CELULAR = " & Q(CELULAR) & _
                ", CODSUCURSAL = " & CODSUCURSAL & ", MAXIMO = " & Importe(Importe10) & ", MINIMO = " & Importe(Importe11), "CODSUPERVISOR = " & CODSUPERVISOR, UsuCodigo)
        End Function
        ''' <summary>The company's zones for the combo: CODIGO and DESCRIPCION.</summary>
        Public Function Zona(ByVal EmpCodigo As Long) As DataTable
            ' Ordered by name for the combo; the zone code picked there is what Insertar and
            ' Modificar receive as p3 or p4 and pass through Val.
            Return Tabla("SELECT CODZONA AS CODIGO, DESZONA AS DESCRIPCION FROM ZONA WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY DESZONA")
        End Function
    End Class
End Namespace
