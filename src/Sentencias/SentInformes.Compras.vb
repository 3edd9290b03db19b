' Report data for the screens of "Compras".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function ImpOrdenCompra(ByVal CODORDENCOMPRA As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfMovimientoDevolucionCompra(ByVal p1 As Long, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal Fecha21 As String, ByVal Fecha22 As String, ByVal condiciones As String, ByVal imprimepagetitle As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
