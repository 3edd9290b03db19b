' Report data for the screens of "Modificación y anulación de ventas".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function ImpfacturaConcel(ByVal CODVENTA As String, ByVal canDecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long) As DataSet
            Return Factura(CODVENTA, canDecimales, "", TARJETAS, SIMCARD, ESN)
        End Function
    End Class
End Namespace
