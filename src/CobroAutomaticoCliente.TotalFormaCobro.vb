' Turns the combined payment-method rows in detFormaCobro into separate cheque, card, credit-note
' and other-method tables, then shows the amount received and the change. TotalFP reads every
' detFormaCobro row once, adds its ImpRecibo to the received total and copies its fields into the
' table chosen by TipoCobro, adding that table to myDataSet the first time it is needed. It then
' subtracts the amount in TxtMoneda1 from the total to get the change. Clicking a row of the
' dgformas grid stores that row's first-column value in LineaFP and calls CargarLineaFP, so
' LineaFP must be set before that load runs.
#Region "imports"

Imports Stock.Funcion
Imports System.Data.SqlClient

#End Region


Partial Public Class CobroAutomaticoCliente
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "



#End Region

#Region "Rutinas"
    ''' <summary>
    ''' Runs one pass over detFormaCobro; each row counts toward the received total whatever its
    ''' type, but is copied into a detail table only when its TipoCobro matches a known code or, for
    ''' other codes, when DesDefinido is not empty.
    ''' </summary>
    Private Sub TotalFP()
        Dim totalRecibido As Decimal
        Dim totalVuelto As Decimal
        Dim sumaGs As Decimal
        Dim Lin As Integer


        ' The four table-building routines run before the loop so that detCheque, detTarjeta,
        ' detNCredito and detDefinido exist before rows are added to them.
        MakeTablaCheque()
        MakeTablaTarjeta()
        MakeTablaNCredito()
        MakeTablaDefinido()

        totalRecibido = 0
        sumaGs = 0
        totalVuelto = 0

        ' An empty detFormaCobro skips the loop, so the received total stays 0 and the change
        ' becomes minus the TxtMoneda1 amount.
        For i As Integer = 0 To detFormaCobro.Rows.Count - 1
            ' Every payment row is added here, before the type is checked, so rows that are not
            ' copied to any table still count toward the received amount.
            totalRecibido = totalRecibido + detFormaCobro.Rows(i).Item("ImpRecibo")


            ' TipoCobro is matched against two sets of codes: text codes CHE, TAR and NC, and
            ' numeric codes 2, 4 and 3 that fill the same tables in the same way.
            Select Case detFormaCobro.Rows(i).Item("TipoCobro")

                Case "CHE"
                    ' The table is added to myDataSet only while no table named detCheque is in
                    ' it, so later cheque rows and later calls do not add it again.
                    If myDataSet.Tables.Contains("detCheque") = False Then
                        myDataSet.Tables.Add(detCheque)
                    End If


                    ' Lin is the next line number, counted from 1; the row just added sits at
                    ' index Lin - 1, which the following assignments use. With two cheques already
                    ' present, Lin is 3 and the fields go to Rows(2).
                    Lin = detCheque.Rows.Count + 1
                    Dim nRow As DataRow = detCheque.NewRow
                    nRow("Lin") = Lin
                    detCheque.Rows.Add(nRow)

                    ' The bank, cheque number, currency, both exchange rates, amounts, due date
                    ' and drawer are copied as they are, with no conversion. The source column
                    ' CodTipocobro becomes CodTipoFP.
                    detCheque.Rows(Lin - 1)("NumBanco") = detFormaCobro.Rows(i).Item("NumBanco")
                    detCheque.Rows(Lin - 1)("CodBanco") = detFormaCobro.Rows(i).Item("CodBanco")
                    detCheque.Rows(Lin - 1)("DesBanco") = detFormaCobro.Rows(i).Item("DesBanco")
                    detCheque.Rows(Lin - 1)("NumeroCheque") = detFormaCobro.Rows(i).Item("NumeroCheque")
                    detCheque.Rows(Lin - 1)("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detCheque.Rows(Lin - 1)("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detCheque.Rows(Lin - 1)("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detCheque.Rows(Lin - 1)("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detCheque.Rows(Lin - 1)("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detCheque.Rows(Lin - 1)("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                    detCheque.Rows(Lin - 1)("Vencimiento") = detFormaCobro.Rows(i).Item("Vencimiento")
                    detCheque.Rows(Lin - 1)("Librador") = detFormaCobro.Rows(i).Item("Librador")
                    detCheque.Rows(Lin - 1)("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")

                    ' Only cheque rows, from both CHE and code 2, feed this running sum. Card,
                    ' credit-note and other rows are left out.
                    sumaGs = sumaGs + detCheque.Rows(Lin - 1)("ImpRecibo")


                ' Card rows copy the card identifiers, currency, rates and amounts into
                ' detTarjeta. The numbering follows the same Lin rule as cheques.
                Case "TAR"
                    If myDataSet.Tables.Contains("detTarjeta") = False Then
                        myDataSet.Tables.Add(detTarjeta)
                    End If

                    Lin = detTarjeta.Rows.Count + 1
                    Dim nRow As DataRow = detTarjeta.NewRow
                    nRow("Lin") = Lin
                    detTarjeta.Rows.Add(nRow)

                    detTarjeta.Rows(Lin - 1)("NumTarjeta") = detFormaCobro.Rows(i).Item("NumTarjeta")
                    detTarjeta.Rows(Lin - 1)("CodTarjeta") = detFormaCobro.Rows(i).Item("CodTarjeta")
                    detTarjeta.Rows(Lin - 1)("DesTarjeta") = detFormaCobro.Rows(i).Item("DesTarjeta")
                    detTarjeta.Rows(Lin - 1)("NumeroTarjeta") = detFormaCobro.Rows(i).Item("NumeroTarjeta")
                    detTarjeta.Rows(Lin - 1)("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detTarjeta.Rows(Lin - 1)("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detTarjeta.Rows(Lin - 1)("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detTarjeta.Rows(Lin - 1)("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detTarjeta.Rows(Lin - 1)("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detTarjeta.Rows(Lin - 1)("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                    detTarjeta.Rows(Lin - 1)("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")

                ' Credit-note rows copy the voucher type, its code and the credit number, along
                ' with the currency, rates and amounts, into detNCredito.
                Case "NC"
                    If myDataSet.Tables.Contains("detNCredito") = False Then
                        myDataSet.Tables.Add(detNCredito)
                    End If

                    Lin = detNCredito.Rows.Count + 1
                    Dim nRow As DataRow = detNCredito.NewRow
                    nRow("Lin") = Lin
                    detNCredito.Rows.Add(nRow)

                    detNCredito.Rows(Lin - 1)("TipCom") = detFormaCobro.Rows(i).Item("TipCom")
                    detNCredito.Rows(Lin - 1)("CodTipCom") = detFormaCobro.Rows(i).Item("CodTipCom")
                    detNCredito.Rows(Lin - 1)("NroCredito") = detFormaCobro.Rows(i).Item("NroCredito")
                    detNCredito.Rows(Lin - 1)("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detNCredito.Rows(Lin - 1)("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detNCredito.Rows(Lin - 1)("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detNCredito.Rows(Lin - 1)("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detNCredito.Rows(Lin - 1)("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detNCredito.Rows(Lin - 1)("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                    detNCredito.Rows(Lin - 1)("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")


                ' Code 2 copies the same cheque fields into detCheque and adds to the same cheque
                ' sum as CHE.
                Case "2" 'Efectivo DGS
                    If myDataSet.Tables.Contains("detCheque") = False Then
                        myDataSet.Tables.Add(detCheque)
                    End If


                    Lin = detCheque.Rows.Count + 1
                    Dim nRow As DataRow = detCheque.NewRow
                    nRow("Lin") = Lin
                    detCheque.Rows.Add(nRow)

                    detCheque.Rows(Lin - 1)("NumBanco") = detFormaCobro.Rows(i).Item("NumBanco")
                    detCheque.Rows(Lin - 1)("CodBanco") = detFormaCobro.Rows(i).Item("CodBanco")
                    detCheque.Rows(Lin - 1)("DesBanco") = detFormaCobro.Rows(i).Item("DesBanco")
                    detCheque.Rows(Lin - 1)("NumeroCheque") = detFormaCobro.Rows(i).Item("NumeroCheque")
                    detCheque.Rows(Lin - 1)("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detCheque.Rows(Lin - 1)("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detCheque.Rows(Lin - 1)("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detCheque.Rows(Lin - 1)("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detCheque.Rows(Lin - 1)("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detCheque.Rows(Lin - 1)("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                    detCheque.Rows(Lin - 1)("Vencimiento") = detFormaCobro.Rows(i).Item("Vencimiento")
                    detCheque.Rows(Lin - 1)("Librador") = detFormaCobro.Rows(i).Item("Librador")
                    detCheque.Rows(Lin - 1)("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")

                    sumaGs = sumaGs + detCheque.Rows(Lin - 1)("ImpRecibo")

                ' Code 4 fills detTarjeta exactly as TAR does.
                Case "4"  'Tarjeta DGS
                    If myDataSet.Tables.Contains("detTarjeta") = False Then
                        myDataSet.Tables.Add(detTarjeta)
                    End If

                    Lin = detTarjeta.Rows.Count + 1
                    Dim nRow As DataRow = detTarjeta.NewRow
                    nRow("Lin") = Lin
                    detTarjeta.Rows.Add(nRow)

                    detTarjeta.Rows(Lin - 1)("NumTarjeta") = detFormaCobro.Rows(i).Item("NumTarjeta")
                    detTarjeta.Rows(Lin - 1)("CodTarjeta") = detFormaCobro.Rows(i).Item("CodTarjeta")
                    detTarjeta.Rows(Lin - 1)("DesTarjeta") = detFormaCobro.Rows(i).Item("DesTarjeta")
                    detTarjeta.Rows(Lin - 1)("NumeroTarjeta") = detFormaCobro.Rows(i).Item("NumeroTarjeta")
                    detTarjeta.Rows(Lin - 1)("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detTarjeta.Rows(Lin - 1)("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detTarjeta.Rows(Lin - 1)("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detTarjeta.Rows(Lin - 1)("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detTarjeta.Rows(Lin - 1)("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detTarjeta.Rows(Lin - 1)("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                    detTarjeta.Rows(Lin - 1)("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")

                ' Code 3 fills detNCredito exactly as NC does.
                Case "3"  'DGS Nota de Credito

                    If myDataSet.Tables.Contains("detNCredito") = False Then
                        myDataSet.Tables.Add(detNCredito)
                    End If

                    Lin = detNCredito.Rows.Count + 1
                    Dim nRow As DataRow = detNCredito.NewRow
                    nRow("Lin") = Lin
                    detNCredito.Rows.Add(nRow)

                    detNCredito.Rows(Lin - 1)("TipCom") = detFormaCobro.Rows(i).Item("TipCom")
                    detNCredito.Rows(Lin - 1)("CodTipCom") = detFormaCobro.Rows(i).Item("CodTipCom")
                    detNCredito.Rows(Lin - 1)("NroCredito") = detFormaCobro.Rows(i).Item("NroCredito")
                    detNCredito.Rows(Lin - 1)("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detNCredito.Rows(Lin - 1)("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detNCredito.Rows(Lin - 1)("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detNCredito.Rows(Lin - 1)("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detNCredito.Rows(Lin - 1)("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detNCredito.Rows(Lin - 1)("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                    detNCredito.Rows(Lin - 1)("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")


                Case Else


                    ' For any unmatched code, a row with an empty DesDefinido is counted in the
                    ' total but kept out of detDefinido.
                    If detFormaCobro.Rows(i).Item("DesDefinido") <> "" Then

                        If myDataSet.Tables.Contains("detDefinido") = False Then
                            myDataSet.Tables.Add(detDefinido)
                        End If

                        Lin = detDefinido.Rows.Count + 1
                        Dim nRow As DataRow = detDefinido.NewRow
                        nRow("Lin") = Lin
                        detDefinido.Rows.Add(nRow)

                        detDefinido.Rows(Lin - 1)("DesDefinido") = detFormaCobro.Rows(i).Item("Desdefinido")
                        detDefinido.Rows(Lin - 1)("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                        detDefinido.Rows(Lin - 1)("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                        detDefinido.Rows(Lin - 1)("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                        detDefinido.Rows(Lin - 1)("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                        detDefinido.Rows(Lin - 1)("Importe") = detFormaCobro.Rows(i).Item("Importe")
                        detDefinido.Rows(Lin - 1)("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                        detDefinido.Rows(Lin - 1)("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")

                    End If


            End Select

        Next

        ' MakeStyleCheque runs only after all rows are copied, once the detail tables are
        ' complete.
        MakeStyleCheque()
        ' The change is the received total minus the amount typed in TxtMoneda1. Receiving 150000
        ' against 120000 gives 30000, and receiving less gives a negative value. CDbl throws if
        ' TxtMoneda1 holds text that is not a number, and then neither total is shown.
        totalVuelto = Convert.ToDouble(totalRecibido) - CDbl(Me.TxtMoneda1.Text)
        ' The received total and the change are shown only at the end, so the boxes are not
        ' updated while rows are being processed.
        Me.TxtMoneda7.TextoText(totalRecibido)
        Me.TxtMoneda8.TextoText(totalVuelto)

    End Sub
#End Region

#Region "Propiedades"


#End Region

#Region "eventos"

    ''' <summary>
    ''' Maps a mouse release on the payment grid to a payment line and loads it for editing.
    ''' </summary>
    Private Sub dgformas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgformas.MouseUp
        ' An exception from reading the clicked row is dropped without notice, including a
        ' column 0 value that cannot become an Integer. A failure in CargarLineaFP is shown.
        Try
            Dim hti As DataGrid.HitTestInfo
            Dim DG As DataGrid
            DG = CType(sender, DataGrid)

            ' The hit test uses the release point. Outside any data row, such as on a header or
            ' empty space, hti.Row is -1.
            hti = DG.HitTest(e.X, e.Y)

            ' With a row of -1, reading the cell throws. The outer handler swallows that error, so
            ' LineaFP keeps its previous value and CargarLineaFP is not called.
            LineaFP = dgformas.Item(hti.Row, 0)

            ' The clicked row is highlighted before loading, so it stays selected even if
            ' CargarLineaFP fails.
            dgformas.Select(hti.Row)
            Try
                ' CargarLineaFP runs only after LineaFP has been set from the clicked row. Its
                ' errors are caught here and shown with Mensaje instead of being dropped.
                Me.CargarLineaFP()
            Catch exCarga As Exception
                Mensaje(exCarga.Message)
            End Try

        Catch ex As Exception
        Finally
        End Try

    End Sub


#End Region

End Class
