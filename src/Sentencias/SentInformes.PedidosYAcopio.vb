' Report data for the screens of "Pedidos y acopio".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function infPlanillaAcopioReparto(ByVal p1 As Object, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal p21 As String, ByVal p22 As String, ByVal p23 As String, ByVal p24 As String, ByVal Fecha25 As String, ByVal Fecha26 As String, ByVal condiciones As String, ByVal Titulo As Byte, ByVal p29 As String, ByVal p30 As String, ByVal p31 As String, ByVal p32 As String, ByVal p33 As String, ByVal p34 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infPlanillaReparto(ByVal p1 As Object, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal p21 As String, ByVal p22 As String, ByVal p23 As String, ByVal p24 As String, ByVal Fecha25 As String, ByVal Fecha26 As String, ByVal condiciones As String, ByVal Titulo As Byte, ByVal p29 As String, ByVal p30 As String, ByVal p31 As String, ByVal p32 As String, ByVal p33 As String, ByVal p34 As String) As DataSet
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
