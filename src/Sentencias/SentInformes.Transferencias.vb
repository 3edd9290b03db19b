' Report data for the screens of "Transferencias".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function ImpNoCubiertos(ByVal CODACOPIO As Object) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function ImpNotaRemisión(ByVal CODTRANSFERENCIA As Double, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long) As DataSet
            Return Remision(" AND T.CODTRANSFERENCIA = " & CODTRANSFERENCIA & " ", "Remision")
        End Function
        Public Function ImpRangoNotaRemisión(ByVal condicion As String, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long) As DataSet
            Return Remision(condicion, "Remision")
        End Function
        Public Function ImpTransferencia(ByVal CODTRANSFERENCIA As Double, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long, ByVal p6 As String) As DataSet
            Return Remision(" AND T.CODTRANSFERENCIA = " & CODTRANSFERENCIA & " ", "Transferencia")
        End Function
    End Class
End Namespace
