' Report data for the screens of "Ajustes e inventario".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function ImpAjuste(ByVal CODAJUSTE As Double, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infTomaInventario(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal PRODUCTO1 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal Fecha14 As String, ByVal Fecha15 As String, ByVal ifecha As Byte, ByVal condicion As String, ByVal p18 As Object, ByVal p19 As Byte, ByVal i As Byte, ByVal k As Byte, ByVal g As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
