Imports SentCatalogo

Namespace Global.SentEscalaTarjeta
    ''' <summary>
    ''' Card commission scales. The screen passes its boxes' text (current culture) in the order
    ''' percentage, cap, percentage 2, cap 2, … percentage 6, cap 6.
    ''' </summary>
    Public Class EscalaTarjeta
        Private Const Campos As String = "PORCENTAJE, TOPEIMPORTE, PORCENTAJE2, TOPEIMPORTE2, PORCENTAJE3, TOPEIMPORTE3, PORCENTAJE4, TOPEIMPORTE4, PORCENTAJE5, TOPEIMPORTE5, PORCENTAJE6, TOPEIMPORTE6"

        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("ESCALATARJETAS", "CODESCALA", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal parametro As Long) As DataTable
            ' Campos puts the twelve percentage and cap columns after the number and description,
            ' in the same order that Insertar and Modificar take them.
            Return Tabla("SELECT NUMESCALA, DESESCALA, " & Campos & " FROM ESCALATARJETAS WHERE CODESCALA = " & parametro)
        End Function
        ''' <summary>Refused while a seller has the scale.</summary>
        Public Function Eliminar(ByVal p1 As Long, ByVal p2 As String, ByVal p3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' p1 keys both the row to delete and the VENDEDOR check given as Baja's third
            ' argument; p2, p3, UsuCodigo and EmpCodigo are not used.
            Return Baja("ESCALATARJETAS", "CODESCALA = " & p1, "VENDEDOR WHERE CODESCALA = " & p1)
        End Function
        Public Function Insertar(ByVal p1 As String, ByVal p2 As String, ByVal Importe3 As String, ByVal Importe4 As String, ByVal Importe5 As String, ByVal Importe6 As String, ByVal Importe7 As String, ByVal Importe8 As String, ByVal Importe9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal Importe13 As String, ByVal Importe14 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' v holds the twelve boxes in the same order as Campos, so the n-th value lands in the
            ' n-th column; adding a column means growing both.
            Dim v() As String = {Importe3, Importe4, Importe5, Importe6, Importe7, Importe8, Importe9, Importe10, Importe11, Importe12, Importe13, Importe14}
            ' Each value goes through Importe(x, True) and is joined after the description, so
            ' PORCENTAJE gets Importe3 and TOPEIMPORTE6 gets Importe14.
            Return Alta("ESCALATARJETAS", "CODESCALA", "NUMESCALA", p1, "DESESCALA, " & Campos, Q(p2) & ", " & String.Join(", ", Array.ConvertAll(v, Function(x) Importe(x, True))), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal p1 As Long, ByVal p2 As String, ByVal p3 As String, ByVal Importe4 As String, ByVal Importe5 As String, ByVal Importe6 As String, ByVal Importe7 As String, ByVal Importe8 As String, ByVal Importe9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal Importe13 As String, ByVal Importe14 As String, ByVal Importe15 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Dim v() As String = {Importe4, Importe5, Importe6, Importe7, Importe8, Importe9, Importe10, Importe11, Importe12, Importe13, Importe14, Importe15}
            ' Splitting on ", " gives the twelve column names back; the loop below assumes exactly
            ' twelve, so a shorter Campos would throw IndexOutOfRangeException.
            Dim c() As String = Campos.Split(New String() {", "}, StringSplitOptions.None)
            ' p3 is the description written here; p2 is not used in the update.
            Dim s As String = "DESESCALA = " & Q(p3)
            For i As Integer = 0 To 11
                ' Builds one assignment per column: i = 0 appends ", PORCENTAJE = " and the
                ' converted Importe4, and i = 11 appends TOPEIMPORTE6 with Importe15.
                s &= ", " & c(i) & " = " & Importe(v(i), True)
            Next
            Return Cambio("ESCALATARJETAS", s, "CODESCALA = " & p1, UsuCodigo)
        End Function
    End Class
End Namespace
