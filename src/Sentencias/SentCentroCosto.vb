Imports SentCatalogo

Namespace Global.SentCentroCosto
    ''' <summary>Cost centres (CENTROCOSTO), each of a branch.</summary>
    Public Class CentroCosto
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("CENTROCOSTO", "CODCENTRO", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODCENTRO As Long) As DataTable
            ' CODSUCURSAL comes as text, "0" when the centre has no branch. The LEFT JOIN then
            ' gives '' for the branch's number and name.
            Return Tabla("SELECT C.NUMCENTRO, C.DESCENTRO, CONVERT(VARCHAR(30), ISNULL(C.CODSUCURSAL, 0)) AS CODSUCURSAL, ISNULL(S.NUMSUCURSAL, '') AS NUMSUCURSAL, ISNULL(S.DESSUCURSAL, '') AS DESSUCURSAL" & _
                " FROM CENTROCOSTO C LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL WHERE C.CODCENTRO = " & CODCENTRO)
        End Function
        ''' <summary>A centre that a product has is kept.</summary>
        Public Function Eliminar(ByVal CODCENTRO As Long, ByVal NUMCENTRO As String, ByVal DESCENTRO As String, ByVal CODSUCURSAL As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' While any product uses this centre, the delete touches no row and returns False.
            Return Baja("CENTROCOSTO", "CODCENTRO = " & CODCENTRO & " AND CODEMPRESA = " & EmpCodigo, "PRODUCTOS WHERE CODCENTRO = " & CODCENTRO)
        End Function
        Public Function Insertar(ByVal NUMCENTRO As String, ByVal DESCENTRO As String, ByVal CODSUCURSAL As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Ref stores a branch code of 0 as NULL.
            Return Alta("CENTROCOSTO", "CODCENTRO", "NUMCENTRO", NUMCENTRO, "DESCENTRO, CODSUCURSAL", Q(DESCENTRO) & ", " & Ref(CODSUCURSAL), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODCENTRO As Long, ByVal NUMCENTRO As String, ByVal DESCENTRO As String, ByVal CODSUCURSAL As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the description and branch change, and a branch of 0 becomes NULL.
            Return Cambio("CENTROCOSTO", "DESCENTRO = " & Q(DESCENTRO) & ", CODSUCURSAL = " & Ref(CODSUCURSAL), "CODCENTRO = " & CODCENTRO & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
