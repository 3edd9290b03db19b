' Report data for the screens of "Ventas".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function ImpfacturaTorvelix(ByVal CODVENTA As String, ByVal canDecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long, ByVal v As String) As DataSet
            ' Factura takes these in another order: v comes third, and SIMCARD goes before ESN.
            Return Factura(CODVENTA, canDecimales, v, TARJETAS, SIMCARD, ESN)
        End Function
    End Class
End Namespace
