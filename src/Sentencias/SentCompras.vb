Namespace Global.SentCompras
    Public Class Compras
        Public Function DsRecorrerDetalle(ByVal CODCOMPRA As Long, ByVal p2 As Integer) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerImagen_Asignar(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerImagen_Asignar_IMAGEN(ByVal COD As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function EliminarDigitalizacion_NUEVO(ByVal COD As String, ByVal _nombre As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal SucCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ImageToByteArray(ByVal image As Image) As Byte()
            Throw New NotImplementedException()
        End Function
        Public Function insertarDigitalizacion(ByVal dtImagen As DataTable, ByVal SucCodigo As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function insertarDigitalizacionFact_Nuevo(ByVal p1 As Object, ByVal COD As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal SucCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
