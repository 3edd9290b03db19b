' Spreads the payment-method rows of a customer collection across separate detail tables and
' totals them for display. TotalFP walks detFormaCobro once and sends each row by its TipoCobro
' code into the cheque, card, credit-note or custom-method table, copying that kind's columns.
' Every table is shared through myDataSet and is added to it only the first time a row of that
' kind shows up. The MakeTabla routines must run before the loop, and MakeStyleCheque before the
' cheque grid is bound. The totals are then written to the TxtMoneda boxes.
Option Strict Off
Option Explicit On
Imports Stock.Funcion
Imports System.Data.SqlClient
Partial Public Class CobroCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the sum of ImpRecibo over every detFormaCobro row, whatever its kind.
    ''' </summary>
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Shows only the cheque part of that sum, from both the "CHE" and "2" codes.
    ''' </summary>
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda

    ''' <summary>
    ''' Each code has a text form and a number form that fill the same table: "CHE"/"2" go to
    ''' cheques, "TAR"/"4" to cards and "NC"/"3" to credit notes. Any other code is kept only when
    ''' it has a DesDefinido description.
    ''' </summary>
    Private Sub TotalFP()
        Dim i, row As Integer
        Dim rowCheque As DataRow
        Dim rowTarjeta As DataRow
        Dim rowNCredito As DataRow
        Dim rowDefinido As DataRow
        Dim TotalFP, ImporteTotalImputar, ImporteTotalFpCheque As Decimal

        ' These calls set up the four detail tables before any row is appended. The loop assumes
        ' they exist and have every column it writes to.
        MakeTablaCheque()
        MakeTablaTarjeta()
        MakeTablaNCredito()
        MakeTablaDefinido()

        TotalFP = 0
        ImporteTotalFpCheque = 0
        ' Setting a Decimal to Nothing gives zero; the value is replaced after the loop anyway.
        ImporteTotalImputar = Nothing


        For i = 0 To detFormaCobro.Rows.Count - 1
            ' The total takes in every row before the code is looked at, so a row of unknown kind
            ' with an empty DesDefinido still counts here but lands in no detail table. For
            ' example, rows of 100 (CHE), 50 (TAR) and 30 (2) give 180.
            TotalFP += detFormaCobro.Rows(i).Item("ImpRecibo")
            Select Case detFormaCobro.Rows(i).Item("TipoCobro")
                Case "CHE"
                    ' DataSet.Tables.Add throws if a table of the same name is already in the set.
                    ' Checking by name lets this method run again on the same dataset without
                    ' failing.
                    If myDataSet.Tables.Contains("detCheque") = False Then
                        myDataSet.Tables.Add(detCheque)
                    End If
                    ' Lin is the 1-based position the new row will have. After the add, row - 1 is
                    ' that row's index, so the assignments below fill the row just appended.
                    row = detCheque.Rows.Count + 1
                    rowCheque = detCheque.NewRow()
                    rowCheque.Item("Lin") = row
                    detCheque.Rows.Add(rowCheque)
                    detCheque.Rows(row - 1)("NumBanco") = detFormaCobro.Rows(i).Item("NumBanco")
                    detCheque.Rows(row - 1)("CodBanco") = detFormaCobro.Rows(i).Item("CodBanco")
                    detCheque.Rows(row - 1)("DesBanco") = detFormaCobro.Rows(i).Item("DesBanco")
                    detCheque.Rows(row - 1)("NumeroCheque") = detFormaCobro.Rows(i).Item("NumeroCheque")

                    detCheque.Rows(row - 1)("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detCheque.Rows(row - 1)("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detCheque.Rows(row - 1)("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detCheque.Rows(row - 1)("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detCheque.Rows(row - 1)("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detCheque.Rows(row - 1)("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")

                    ' Only cheques carry a due date and a drawer name; the card and credit-note
                    ' copies have no such columns.
                    detCheque.Rows(row - 1)("Vencimiento") = detFormaCobro.Rows(i).Item("Vencimiento")
                    detCheque.Rows(row - 1)("Librador") = detFormaCobro.Rows(i).Item("Librador")
                    detCheque.Rows(row - 1)("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")

                    ' Adds the value already copied into the detail row, so this subtotal always
                    ' matches detCheque's ImpRecibo column for rows added in this call.
                    ImporteTotalFpCheque += detCheque.Rows(row - 1)("ImpRecibo")
                ' Card rows copy the card identifiers plus the same currency, rate and amount
                ' columns as cheques. They feed no subtotal of their own.
                Case "TAR"
                    If myDataSet.Tables.Contains("detTarjeta") = False Then
                        myDataSet.Tables.Add(detTarjeta)
                    End If
                    row = detTarjeta.Rows.Count + 1
                    rowTarjeta = detTarjeta.NewRow()
                    rowTarjeta.Item("Lin") = row
                    detTarjeta.Rows.Add(rowTarjeta)
                    detTarjeta.Rows(row - 1)("NumTarjeta") = detFormaCobro.Rows(i).Item("NumTarjeta")
                    detTarjeta.Rows(row - 1)("CodTarjeta") = detFormaCobro.Rows(i).Item("CodTarjeta")
                    detTarjeta.Rows(row - 1)("DesTarjeta") = detFormaCobro.Rows(i).Item("DesTarjeta")
                    detTarjeta.Rows(row - 1)("NumeroTarjeta") = detFormaCobro.Rows(i).Item("NumeroTarjeta")
                    detTarjeta.Rows(row - 1)("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detTarjeta.Rows(row - 1)("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detTarjeta.Rows(row - 1)("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detTarjeta.Rows(row - 1)("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detTarjeta.Rows(row - 1)("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detTarjeta.Rows(row - 1)("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                    detTarjeta.Rows(row - 1)("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")
                ' Credit-note rows keep the voucher type, its code and the credit number in place
                ' of bank or card data.
                Case "NC"
                    If myDataSet.Tables.Contains("detNCredito") = False Then
                        myDataSet.Tables.Add(detNCredito)
                    End If
                    row = detNCredito.Rows.Count + 1
                    rowNCredito = detNCredito.NewRow()
                    rowNCredito.Item("Lin") = row
                    detNCredito.Rows.Add(rowNCredito)
                    detNCredito.Rows(row - 1)("TipCom") = detFormaCobro.Rows(i).Item("TipCom")
                    detNCredito.Rows(row - 1)("CodTipCom") = detFormaCobro.Rows(i).Item("CodTipCom")
                    detNCredito.Rows(row - 1)("NroCredito") = detFormaCobro.Rows(i).Item("NroCredito")
                    detNCredito.Rows(row - 1)("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detNCredito.Rows(row - 1)("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detNCredito.Rows(row - 1)("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detNCredito.Rows(row - 1)("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detNCredito.Rows(row - 1)("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detNCredito.Rows(row - 1)("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")

                    detNCredito.Rows(row - 1)("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")
                ' Same column copy and cheque subtotal as the "CHE" branch, for the numeric code.
                Case "2" 'Cheque del cliente
                    If myDataSet.Tables.Contains("detCheque") = False Then
                        myDataSet.Tables.Add(detCheque)
                    End If
                    row = detCheque.Rows.Count + 1
                    rowCheque = detCheque.NewRow()
                    rowCheque.Item("Lin") = row
                    detCheque.Rows.Add(rowCheque)
                    detCheque.Rows(row - 1)("NumBanco") = detFormaCobro.Rows(i).Item("NumBanco")
                    detCheque.Rows(row - 1)("CodBanco") = detFormaCobro.Rows(i).Item("CodBanco")
                    detCheque.Rows(row - 1)("DesBanco") = detFormaCobro.Rows(i).Item("DesBanco")
                    detCheque.Rows(row - 1)("NumeroCheque") = detFormaCobro.Rows(i).Item("NumeroCheque")
                    detCheque.Rows(row - 1)("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detCheque.Rows(row - 1)("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detCheque.Rows(row - 1)("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detCheque.Rows(row - 1)("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detCheque.Rows(row - 1)("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detCheque.Rows(row - 1)("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                    detCheque.Rows(row - 1)("Vencimiento") = detFormaCobro.Rows(i).Item("Vencimiento")
                    detCheque.Rows(row - 1)("Librador") = detFormaCobro.Rows(i).Item("Librador")
                    detCheque.Rows(row - 1)("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")
                    ImporteTotalFpCheque += detCheque.Rows(row - 1)("ImpRecibo")
                ' Same copy as the "TAR" branch, for the numeric code.
                Case "4" 'Tarjeta del Cliente
                    If myDataSet.Tables.Contains("detTarjeta") = False Then
                        myDataSet.Tables.Add(detTarjeta)
                    End If
                    row = detTarjeta.Rows.Count + 1
                    rowTarjeta = detTarjeta.NewRow()
                    rowTarjeta.Item("Lin") = row
                    detTarjeta.Rows.Add(rowTarjeta)
                    detTarjeta.Rows(row - 1)("NumTarjeta") = detFormaCobro.Rows(i).Item("NumTarjeta")
                    detTarjeta.Rows(row - 1)("CodTarjeta") = detFormaCobro.Rows(i).Item("CodTarjeta")
                    detTarjeta.Rows(row - 1)("DesTarjeta") = detFormaCobro.Rows(i).Item("DesTarjeta")
                    detTarjeta.Rows(row - 1)("NumeroTarjeta") = detFormaCobro.Rows(i).Item("NumeroTarjeta")
                    detTarjeta.Rows(row - 1)("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detTarjeta.Rows(row - 1)("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detTarjeta.Rows(row - 1)("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detTarjeta.Rows(row - 1)("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detTarjeta.Rows(row - 1)("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detTarjeta.Rows(row - 1)("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                    detTarjeta.Rows(row - 1)("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")
                ' Same copy as the "NC" branch, for the numeric code.
                Case "3" 'Nota de Credito del Cliente
                    If myDataSet.Tables.Contains("detNCredito") = False Then
                        myDataSet.Tables.Add(detNCredito)
                    End If
                    row = detNCredito.Rows.Count + 1
                    rowNCredito = detNCredito.NewRow()
                    rowNCredito.Item("Lin") = row
                    detNCredito.Rows.Add(rowNCredito)
                    detNCredito.Rows(row - 1)("TipCom") = detFormaCobro.Rows(i).Item("TipCom")
                    detNCredito.Rows(row - 1)("CodTipCom") = detFormaCobro.Rows(i).Item("CodTipCom")
                    detNCredito.Rows(row - 1)("NroCredito") = detFormaCobro.Rows(i).Item("NroCredito")
                    detNCredito.Rows(row - 1)("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detNCredito.Rows(row - 1)("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detNCredito.Rows(row - 1)("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detNCredito.Rows(row - 1)("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detNCredito.Rows(row - 1)("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detNCredito.Rows(row - 1)("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                    detNCredito.Rows(row - 1)("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")
                Case Else
                    ' The description is what marks a row as a user-defined method. Without it the
                    ' row is dropped from the detail tables but stays in TotalFP.
                    If detFormaCobro.Rows(i).Item("DesDefinido") <> "" Then 'Forma de Cobro Definido
                        If myDataSet.Tables.Contains("detDefinido") = False Then
                            myDataSet.Tables.Add(detDefinido)
                        End If
                        row = detDefinido.Rows.Count + 1
                        rowDefinido = detDefinido.NewRow()
                        rowDefinido.Item("Lin") = row
                        detDefinido.Rows.Add(rowDefinido)
                        detDefinido.Rows(row - 1)("DesDefinido") = detFormaCobro.Rows(i).Item("Desdefinido")
                        detDefinido.Rows(row - 1)("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                        detDefinido.Rows(row - 1)("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                        detDefinido.Rows(row - 1)("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                        detDefinido.Rows(row - 1)("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                        detDefinido.Rows(row - 1)("Importe") = detFormaCobro.Rows(i).Item("Importe")
                        detDefinido.Rows(row - 1)("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                        detDefinido.Rows(row - 1)("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")
                    End If
            End Select
        Next

        ' The cheque grid gets its style first and then its data.
        MakeStyleCheque()
        ' DataTableCollection returns Nothing for a name it lacks. If no cheque row has ever been
        ' added to myDataSet, the grid is bound to nothing.
        DgCheque.DataSource = myDataSet.tables("detCheque")

        ' The amount left to apply is the payment total minus the amount in TxtMoneda1. With
        ' TotalFP 180 and TxtMoneda1 showing 150, it is 30; a negative result means the payments
        ' fall short. Option Strict Off lets the Double result be narrowed to Decimal here.
        ImporteTotalImputar = TotalFP - CType(TxtMoneda1.Text, Double)

        ' TxtMoneda7 gets the payment total, TxtMoneda8 the remainder to apply and TxtMoneda10 the
        ' cheque subtotal. In the example above these are 180, 30 and 130.
        TxtMoneda7.TextoText(TotalFP)
        TxtMoneda8.TextoText(ImporteTotalImputar)
        TxtMoneda10.TextoText(ImporteTotalFpCheque)
    End Sub

End Class
