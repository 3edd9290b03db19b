Namespace Global.sentTipoGasto
    Public Class TipoGasto
        Public Function DescripcionDet(ByVal Cabecera As Integer) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODTIPOGASTO As Double, ByVal EmpCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODTIPOGASTO As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function EliminarDet(ByVal CODTIPOGASTO As String, ByVal p2 As String, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMTIPOGASTO As String, ByVal DESTIPOGASTO As String, ByVal Si_Predeterminado As Object, ByVal usucodigo As Long, ByVal EmpCodigo As Long) As Long
            Throw New NotImplementedException()
        End Function
        Public Function InsertarDet(ByVal CODTIPOGASTO As String, ByVal p2 As String, ByVal p3 As String, ByVal usucodigo As Long, ByVal EmpCodigo As Long, ByVal p6 As Object, ByVal Opcion7 As Object) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal NUMTIPOGASTO As String, ByVal DESTIPOGASTO As String, ByVal Si_Predeterminado As Object, ByVal usucodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ModificarDet(ByVal CODTIPOGASTO As String, ByVal p2 As String, ByVal p3 As String, ByVal usucodigo As Long, ByVal EmpCodigo As Long, ByVal p6 As Object, ByVal Opcion7 As Object) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
