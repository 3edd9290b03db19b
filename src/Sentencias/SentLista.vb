Namespace Global.SentLista
    Public Class sentLista
        ' A price list named p2 found in a price sheet: number p1 (its code when p1 names @CODIGO), currency p3,
        ' user p4, company p5, base list p6 (0: none), rounding p7, percentage p8.
        Public Sub Insertar(ByVal p1 As String, ByVal p2 As Object, ByVal p3 As Integer, ByVal p4 As Integer, ByVal p5 As Integer, ByVal p6 As Integer, ByVal p7 As Integer, ByVal p8 As Integer, ByVal p9 As String)
            Dim cod = Funcion.Funcion.Maximo("CODLISTA", "TIPOLISTA") + 1
            BD.ABD.Ejecutar("INSERT INTO TIPOLISTA (CODLISTA, NUMLISTA, DESLISTA, CODMONEDA, CODLISTABASE, REDONDEO, PORCENTAJE, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & _
                SentOTTelecel.Planilla.Texto(If(p1.Contains("@CODIGO"), CStr(cod), p1)) & ", " & SentOTTelecel.Planilla.Texto(p2) & ", " & p3 & ", " & If(p6 > 0, CStr(p6), "NULL") & ", " & _
                p7 & ", " & p8 & ", " & p4 & ", GETDATE(), " & p5 & ")")
        End Sub
    End Class
End Namespace
