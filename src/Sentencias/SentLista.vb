Namespace Global.SentLista
    Public Class sentLista
        Public Sub Insertar(ByVal p1 As String, ByVal p2 As Object, ByVal p3 As Integer, ByVal p4 As Integer, ByVal p5 As Integer, ByVal p6 As Integer, ByVal p7 As Integer, ByVal p8 As Integer, ByVal p9 As String)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
