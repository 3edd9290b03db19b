Namespace Global.sentPrecioPrioridad
    Public Class sentPrecioPrioridad
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigoNuevo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODPRIORIDAD As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcionNuevo(ByVal CODPRIORIDAD As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODPRIORIDAD As Long, ByVal NUMPRIORIDAD As String, ByVal DESPRIORIDAD As String, ByVal ORDEN As Long, ByVal p5 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function EliminarNuevo(ByVal CODPRIORIDAD As Long, ByVal NUMPRIORIDAD As String, ByVal DESPRIORIDAD As String, ByVal ORDEN As String, ByVal p5 As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMPRIORIDAD As String, ByVal DESPRIORIDAD As String, ByVal ORDEN As Long, ByVal p4 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function InsertarNuevo(ByVal NUMPRIORIDAD As String, ByVal DESPRIORIDAD As String, ByVal ORDEN As String, ByVal p4 As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal ESTADO As Object, ByVal FECHADESDE As String, ByVal FECHAHASTA As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODPRIORIDAD As Long, ByVal NUMPRIORIDAD As String, ByVal DESPRIORIDAD As String, ByVal ORDEN As Long, ByVal p5 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ModificarNuevo(ByVal CODPRIORIDAD As Long, ByVal NUMPRIORIDAD As String, ByVal DESPRIORIDAD As String, ByVal ORDEN As String, ByVal p5 As Object, ByVal ESTADO As Object, ByVal Fecha7 As String, ByVal Fecha8 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function NuevoRegistro(ByVal EmpCodigo As Long) As Integer
            Throw New NotImplementedException()
        End Function
        Public Function NuevoRegistroNuevo(ByVal EmpCodigo As Long) As Integer
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
