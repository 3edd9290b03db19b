Imports SentCatalogo

Namespace Global.SentEjecutivoCta
    Public Class EjecutivoCta
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("EJECUTIVOCTA", "CODEJECUTIVOCTA", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODEJECUTIVOCTA As Long) As DataTable
            ' Picks the executive by its code alone, with no company filter; a code that matches
            ' no row gives an empty table.
            Return Tabla("SELECT NUMEJECUTIVO, DESEJECUTIVO FROM EJECUTIVOCTA WHERE CODEJECUTIVOCTA = " & CODEJECUTIVOCTA)
        End Function
        Public Function Eliminar(ByVal CODEJECUTIVOCTA As Long, ByVal NUMEJECUTIVO As String, ByVal DESEJECUTIVO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Deletes by code alone; the number, description, user and company parameters are
            ' taken but not passed to Baja.
            Return Baja("EJECUTIVOCTA", "CODEJECUTIVOCTA = " & CODEJECUTIVOCTA)
        End Function
        Public Function Insertar(ByVal NUMEJECUTIVO As String, ByVal DESEJECUTIVO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The number goes to Alta as given, while the description is passed through Q first.
            Return Alta("EJECUTIVOCTA", "CODEJECUTIVOCTA", "NUMEJECUTIVO", NUMEJECUTIVO, "DESEJECUTIVO", Q(DESEJECUTIVO), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODEJECUTIVOCTA As Long, ByVal NUMEJECUTIVO As String, ByVal DESEJECUTIVO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the description is changed; the number is not written, and the row is found by
            ' code alone.
            Return Cambio("EJECUTIVOCTA", "DESEJECUTIVO = " & Q(DESEJECUTIVO), "CODEJECUTIVOCTA = " & CODEJECUTIVOCTA, UsuCodigo)
        End Function
    End Class
End Namespace
