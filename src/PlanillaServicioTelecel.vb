''' <summary>
''' A sheet of Telecel service lines. Each call adds a numbered line to its own table.
''' </summary>
Public Class PlanillaServicioTelecel
    Private dtServicio As New DataTable("dtServicio")

    Public Sub MakeDataSetServicioTelecel()
        If dtServicio.Columns.Count = 0 Then dtServicio.Columns.Add("Lin", GetType(System.Int64))
        Dim dr As DataRow = dtServicio.NewRow
        dr("Lin") = dtServicio.Rows.Count + 1
        dtServicio.Rows.Add(dr)
    End Sub
End Class
