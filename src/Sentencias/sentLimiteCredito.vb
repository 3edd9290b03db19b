Namespace Global.sentLimiteCredito
    Public Class LimiteCredito
        Public Function Actualizar(ByVal importes As Decimal, ByVal modo As Integer, ByVal condiciones As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Cargar_Grilla(ByVal condicion As String, ByVal EmpCodigo As Long, ByVal canDecimales As Integer) As DataTable
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
