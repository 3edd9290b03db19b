Imports SentCatalogo

Namespace Global.sentTipoVendedor
    ''' <summary>
    ''' Seller types (TIPOVENDEDOR), each kept as a number and a description.
    ''' </summary>
    Public Class SentTipoVendedor
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("TIPOVENDEDOR", "CODTIPOVENDEDOR", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODTIPOVENDEDOR As Long) As DataTable
            ' Read by code alone, without the company.
            Return Tabla("SELECT NUMTIPOVENDEDOR, DESTIPOVENDEDOR FROM TIPOVENDEDOR WHERE CODTIPOVENDEDOR = " & CODTIPOVENDEDOR)
        End Function
        ''' <summary>Refused while a seller or a seller's history has the type.</summary>
        Public Function Eliminar(ByVal CODTIPOVENDEDOR As Long, ByVal NUMTIPOVENDEDOR As String, ByVal DESTIPOVENDEDOR As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The number and description arguments go unused; only the code picks the row and the
            ' rows that depend on it.
            Return Baja("TIPOVENDEDOR", "CODTIPOVENDEDOR = " & CODTIPOVENDEDOR, "VENDEDOR WHERE CODTIPOVENDEDOR = " & CODTIPOVENDEDOR, "HISTORICOVENDEDOR WHERE CODTIPOVENDEDOR = " & CODTIPOVENDEDOR)
        End Function
        Public Function Insertar(ByVal NUMTIPOVENDEDOR As String, ByVal DESTIPOVENDEDOR As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The description is the only column besides the key and the number.
            Return Alta("TIPOVENDEDOR", "CODTIPOVENDEDOR", "NUMTIPOVENDEDOR", NUMTIPOVENDEDOR, "DESTIPOVENDEDOR", Q(DESTIPOVENDEDOR), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODTIPOVENDEDOR As Long, ByVal NUMTIPOVENDEDOR As String, ByVal DESTIPOVENDEDOR As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the description changes; the row is picked by code alone, and the number stays
            ' as saved.
            Return Cambio("TIPOVENDEDOR", "DESTIPOVENDEDOR = " & Q(DESTIPOVENDEDOR), "CODTIPOVENDEDOR = " & CODTIPOVENDEDOR, UsuCodigo)
        End Function
    End Class
End Namespace
