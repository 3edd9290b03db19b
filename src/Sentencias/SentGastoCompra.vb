Imports SentCatalogo

Namespace Global.SentGastoCompra
    ''' <summary>Purchase expenses (GASTOCOMPRA).</summary>
    Public Class GastoCompra
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("GASTOCOMPRA", "CODGASTO", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODGASTO As Long) As DataTable
            ' Picks the expense by code with no company filter; an unknown code gives an empty
            ' table.
            Return Tabla("SELECT NUMGASTO, DESGASTO FROM GASTOCOMPRA WHERE CODGASTO = " & CODGASTO)
        End Function
        Public Function Eliminar(ByVal CODGASTO As Long, ByVal NUMGASTO As String, ByVal DESGASTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Both code and company must match, and no dependent-table clause is passed to Baja,
            ' unlike the Familia delete.
            Return Baja("GASTOCOMPRA", "CODGASTO = " & CODGASTO & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Insertar(ByVal NUMGASTO As String, ByVal DESGASTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The number is passed as given and the description through Q.
            Return Alta("GASTOCOMPRA", "CODGASTO", "NUMGASTO", NUMGASTO, "DESGASTO", Q(DESGASTO), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODGASTO As Long, ByVal NUMGASTO As String, ByVal DESGASTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the description changes, on the row that matches both code and company.
            Return Cambio("GASTOCOMPRA", "DESGASTO = " & Q(DESGASTO), "CODGASTO = " & CODGASTO & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
