Imports SentCatalogo

Namespace Global.SentSegmento
    Public Class Segmento
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Codes come through Codigos with CODSEGMENTO as the code column, for the company
            ' given.
            Return Codigos("SEGMENTO", "CODSEGMENTO", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODSEGMENTO As Long) As DataTable
            ' One row with number and description for the code; an unknown code gives an empty
            ' table.
            Return Tabla("SELECT NUMSEGMENTO, DESSEGMENTO FROM SEGMENTO WHERE CODSEGMENTO = " & CODSEGMENTO)
        End Function
        Public Function Eliminar(ByVal CODSEGMENTO As Long, ByVal NUMSEGMENTO As String, ByVal DESSEGMENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Matched by code alone, with no company condition and no dependent table handed to
            ' Baja.
            Return Baja("SEGMENTO", "CODSEGMENTO = " & CODSEGMENTO)
        End Function
        ''' <summary>The screen passes three more texts, always empty; nothing is kept of them.</summary>
        Public Function Insertar(ByVal NUMSEGMENTO As String, ByVal DESSEGMENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String) As Boolean
            ' Alta gets CODSEGMENTO as the code column and NUMSEGMENTO as the number column, with
            ' the description already passed through Q.
            Return Alta("SEGMENTO", "CODSEGMENTO", "NUMSEGMENTO", NUMSEGMENTO, "DESSEGMENTO", Q(DESSEGMENTO), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODSEGMENTO As Long, ByVal NUMSEGMENTO As String, ByVal DESSEGMENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only DESSEGMENTO is rewritten; the condition is the code alone, and the number stays
            ' as created.
            Return Cambio("SEGMENTO", "DESSEGMENTO = " & Q(DESSEGMENTO), "CODSEGMENTO = " & CODSEGMENTO, UsuCodigo)
        End Function
    End Class
End Namespace
