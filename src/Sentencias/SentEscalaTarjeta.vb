Namespace Global.SentEscalaTarjeta
    Public Class EscalaTarjeta
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal parametro As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal p1 As Long, ByVal p2 As String, ByVal p3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal p1 As String, ByVal p2 As String, ByVal Importe3 As String, ByVal Importe4 As String, ByVal Importe5 As String, ByVal Importe6 As String, ByVal Importe7 As String, ByVal Importe8 As String, ByVal Importe9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal Importe13 As String, ByVal Importe14 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal p1 As Long, ByVal p2 As String, ByVal p3 As String, ByVal Importe4 As String, ByVal Importe5 As String, ByVal Importe6 As String, ByVal Importe7 As String, ByVal Importe8 As String, ByVal Importe9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal Importe13 As String, ByVal Importe14 As String, ByVal Importe15 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
