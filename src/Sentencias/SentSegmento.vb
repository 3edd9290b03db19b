Namespace Global.SentSegmento
    Public Class Segmento
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODSEGMENTO As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODSEGMENTO As Long, ByVal NUMSEGMENTO As String, ByVal DESSEGMENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMSEGMENTO As String, ByVal DESSEGMENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODSEGMENTO As Long, ByVal NUMSEGMENTO As String, ByVal DESSEGMENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
