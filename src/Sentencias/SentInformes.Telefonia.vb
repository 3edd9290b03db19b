' Report data for the screens of "Telefonía: consultas e importaciones".
Namespace Global.SentInformes
    Partial Public Class Informes
        ''' <summary>The history of one item (tconsulta 1: an ESN; ConsultaTPY passes 0: a TPY), table "ConsultaESN".</summary>
        Public Function infConsultaESN(ByVal p1 As Long, ByVal tconsulta As Integer) As DataSet
            Dim ds = BD.ABD.Consulta(sentconsultatpy.ConsultaTPY.Historia(If(tconsulta = 1, 1, 3), p1))
            ds.Tables(0).TableName = "ConsultaESN"
            Return ds
        End Function
    End Class
End Namespace
