' Report data for the screens of "Devoluciones de venta".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function ImpDevolucion(ByVal CODDEVOLUCION As Double, ByVal CANDECIMALESIMPORTE As Object, ByVal Candecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function ImpDevolucionTorvelix(ByVal CODDEVOLUCION As String, ByVal Candecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long, ByVal ltppresentacion As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Sub ImprimirDevolucionTicket(ByVal nomImpresora As String, ByVal p2 As Long, ByVal SucCodigo As Long, ByVal DesCobrador As String, ByVal Candecimales As Integer, ByVal EmpCodigo As Long, ByVal p7 As String, ByVal puertoTicket As String, ByVal NroTimbrado As String, ByVal FechaValidez As String, ByVal FechaInicioValidez As String, ByVal p12 As String, ByVal p13 As String)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
