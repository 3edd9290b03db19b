Namespace Global.SentCobrador
    Public Class SentCobrador
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODCOBRADOR As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODCOBRADOR As Long, ByVal NUMCOBRADOR As String, ByVal DESCOBRADOR As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMCOBRADOR As String, ByVal DESCOBRADOR As String, ByVal USUARIO As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal TIPO_TELEFONIA As Boolean, ByVal TIPO_MASIVO As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODCOBRADOR As Long, ByVal NUMCOBRADOR As String, ByVal DESCOBRADOR As String, ByVal USUARIO As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal TIPO_TELEFONIA As Boolean, ByVal TIPO_MASIVO As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
