' Spreads an amount received from a customer across that customer's pending debits and loads the
' resulting allocations into the invoice grid. The received amount is converted with the rate in
' TxtMoneda25 and consumed row by row from the reader supplied by SentCobranzas. Each row fills
' the entry fields, gets its applied amount, and is added to detFactura by MakeDatasetFacturas
' before the fields are cleared. A fresh dataset and MakeTableFacturas must come before any row is
' added, and the reader is closed even if reading fails.
Imports System.Data.SqlClient

Partial Public Class CobroAutomaticoCliente
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


    Public Sub cargaFacturasAplicadas()

        Dim vCotiz As Decimal
        Dim v_codMoneda As Integer
        Dim vcotiz2 As Decimal
        Dim totalmonedas As Decimal
        Dim Reader As SqlDataReader

        Dim valor As Decimal
        Dim valor3 As Decimal

        Dim Resto As Decimal
        Dim totacum As Decimal
        Dim totalrecibido As Decimal = Me.TxtMoneda1.Text
        Resto = Me.TxtMoneda1.Text
        totalmonedas = Me.TxtMoneda25.Text
        ' Resto is the amount still to apply, in the principal currency: 100 received at rate 2
        ' gives 200.
        Resto = Resto * totalmonedas
        Resto = Math.Round(Resto, candecimalMonedaPrincipal)

        If TextBox3.Text.Length = 0 Then
            Mensaje("Ingrese el Cliente")
            TextBox3.Focus()
            Exit Sub
        End If


        'creo la tabla temporal
        myDataSet2 = New DataSet
        MakeTableFacturas()

        ' A positive TextBox1.Tag fetches the debits of that single invoice; otherwise all debits
        ' of the customer in TextBox3.Tag are fetched, filtered by TextBox6.Tag.
        If TextBox1.Tag > 0 Then
            Reader = Me.SentCobranzas.Debitos_ClienteFactura(TextBox1.Tag, EmpCodigo)
        Else
            Reader = Me.SentCobranzas.Debitos_Cliente(TextBox3.Tag, EmpCodigo, TextBox6.Tag)
        End If

        limpiarFactura()
        Try
            While Reader.Read()

                ' Reading stops once Resto reaches zero, so rows that would get nothing are never
                ' loaded.
                If Resto > 0 Then

                    'Inserto la factura en la grilla
                    TextBox17.Text = Reader("NUMTIPOCOMPRO")
                    TextBox23.Text = Reader("DESCOMPROBANTE")
                    TextBox18.Text = Reader("NUMVENTA")
                    TextBox18.Tag = Reader("CODVENTA")
                    TextBox20.Text = Reader("NUMMONEDA")
                    TextBox20.Tag = Reader("CODMONEDA")
                    TextBox21.Text = Reader("FECHAVENCIMIENTO")
                    TextBox19.Text = Reader("CODNUMEROCUOTA")


                    ' Rows marked "D" store 0 in TextBox19.Tag, and any other row stores its
                    ' CODVENTA.
                    If Reader("DEBITO") = "D" Then
                        TextBox19.Tag = 0
                    Else
                        TextBox19.Tag = Reader("CODVENTA")
                    End If

                    TxtMoneda13.Text = Reader("SALDOCUOTA")
                    TxtMoneda14.Text = Reader("SALDOCUOTA")
                    TxtMoneda11.Text = Reader("COTIZACION1")

                    'tengo el valor de la factura q se aplica
                    v_codMoneda = Me.DecimalMoneda(TextBox20.Tag)
                    valor = Me.TxtMoneda13.Text
                    vcotiz2 = Me.TxtMoneda11.Text
                    valor3 = valor
                    ' The row's balance is converted with its own rate and capped at Resto, then
                    ' converted back with totalmonedas. For example, a balance of 150 at rate 1
                    ' against a Resto of 200 applies 150, leaves 50, and shows 75 at rate 2.
                    valor3 = valor3 * vcotiz2
                    valor3 = Math.Round(valor3, candecimalMonedaPrincipal)

                    If valor3 > Resto Then

                        valor3 = Resto
                        Resto = 0
                    ElseIf valor3 <= Resto Then
                        Resto = Resto - valor3
                    End If
                    valor3 = valor3 / totalmonedas
                    valor3 = Math.Round(valor3, cantdecimalRecibo)

                    Me.TxtMoneda9.Text = valor3
                    totacum = totacum + valor3

                    ' When the money runs out, the rounding gap is added to this last row, so the
                    ' shown amounts add up exactly to the amount received.
                    If Resto = 0 Then
                        If totacum <> totalrecibido Then
                            valor3 = valor3 + (totalrecibido - totacum)
                            Me.TxtMoneda9.Text = valor3
                        End If
                    End If

                    TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    TxtMoneda9.TextoSQL(TxtMoneda9.Text)

                    ' The current field values become a grid row, and the fields are then cleared
                    ' for the next debit.
                    MakeDatasetFacturas()
                    limpiarFactura()
                Else
                    Exit While
                End If
            End While
        Finally
            Reader.Close()
        End Try


        MakeStyleFacturas()
        Me.dgFacturas.DataSource = myDataSet2.tables("detFactura")
        ' An empty table means nothing is owed, while a Resto left over means the receipt exceeds
        ' the customer's total debt.
        If detFactura.Rows.Count = 0 Then
            Mensaje("El Cliente no posee Saldo Pendiente")
            TextBox3.Focus()
        Else
            If Resto > 0 Then
                Mensaje("Importe supera Saldo Pendiente del Cliente")
                TxtMoneda1.Focus()
            End If
        End If

    End Sub

End Class
