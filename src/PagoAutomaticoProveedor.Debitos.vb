' Loads a stored supplier payment into this form and spreads a receipt amount over the supplier's
' pending debts, one grid line per debt. EncontrarPago binds the header controls to the data set
' returned for a payment code. It then unbinds the currency boxes and loads the dependent lists
' and totals. TxtMoneda1_Validated and cargaFacturasAplicadas both rebuild myDataSet2 and read
' pending balances through SentPaganzas; while receipt money remains, they stage each row in the
' line-entry controls before calling MakeDatasetFacturas, and the result is shown in dgFacturas.
' The line-entry fields accept only Enter, which moves focus along a fixed chain, and the rate
' check boxes copy their Tag into the two rate boxes while cmdGrabar is enabled.
Partial Public Class PagoAutomaticoProveedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bindings are cleared first because WinForms throws when a second Binding is added for the
    ''' same control property. The old data set is disposed and cleared before it is replaced by the
    ''' DsRecorrerDescripcion result for this code and EmpCodigo.
    ''' </summary>
    Private Sub EncontrarPago(ByVal CODPAGANZAS As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label12.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()
        myDataSet.Dispose()
        myDataSet.Clear()
        myDataSet = SentPaganzas.DsRecorrerDescripcion(Val(CODPAGANZAS), EmpCodigo)
        ' Each "Table.X" path binds to column X of the table named Table, so the controls show its
        ' current row, which is the first one after loading. The Tag bindings keep internal codes
        ' next to the displayed numbers, and later calls read those codes, such as
        ' DecimalMoneda(TextBox6.Tag) and Debitos_Proveedor(TextBox3.Tag, ...).
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("tag", myDataSet, "Table.CODSUCURSAL"))
        Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMPROVEEDOR"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODPROVEEDOR"))
        Label10.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NOMBREPROVEEDOR"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMTIPOCOMPRO"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCOMPROBANTE"))
        Label11.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESCOMPROBANTE"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCOMPROBANTE"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMMONEDARECIBO"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.MONEDARECIBO"))
        TxtMoneda25.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.COTIZACION1MR"))
        TxtMoneda26.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.COTIZACION2MR"))
        Label12.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESMONEDARECIBO"))
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.IMPORTERECIBONETO"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.TOTALDESCUENTO"))
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.FECHAPAGO"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.TIPPAGO"))
        TxtMoneda3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.SALDOMONEDARECIBO"))
        ' Trimming runs after binding, so the values just pulled in through the bindings are shown
        ' without surrounding spaces.
        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
        TextBox3.Text = TextBox3.Text.Trim
        TextBox4.Text = TextBox4.Text.Trim
        TextBox5.Text = TextBox5.Text.Trim
        TextBox6.Text = TextBox6.Text.Trim
        TextBox9.Text = TextBox9.Text.Trim
        TextBox12.Text = TextBox12.Text.Trim
        Label9.Text = Label9.Text.Trim
        Label10.Text = Label10.Text.Trim
        Label11.Text = Label11.Text.Trim
        Label12.Text = Label12.Text.Trim
        ' The currency boxes are unbound again once they hold their values, so the TextoSQL calls
        ' and later edits work on their text alone, detached from myDataSet.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        ' cantdecimalRecibo comes from the receipt currency code in TextBox6.Tag.
        ' cargaFacturasAplicadas rounds each line back into receipt currency with it, so it must
        ' be set before that method runs.
        cantdecimalRecibo = DecimalMoneda(TextBox6.Tag)
        CargarFormadePago()
        CargarFacturaAfectada()
        TotalFP()
        TotalFacturas()
    End Sub
    

    ''' <summary>
    ''' Runs only when the receipt amount and both rates are filled. It rebuilds the debt grid by
    ''' walking the pending debts for the supplier code in TextBox3.Tag and the currency code in
    ''' TextBox6.Tag, and assigns the amount to each debt in turn until the amount runs out. Unlike
    ''' cargaFacturasAplicadas, it compares balances with the receipt amount as they come, with no
    ''' rate conversion.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        Dim Cotizacion As Decimal
        Dim IntDecimales As Integer
        Dim Cotizacion2 As Decimal
        Dim ImporteRecibo As Decimal
        Dim ImporteRecibo2 As Decimal
        Dim TotalImportes As Decimal

        Dim ImporteRecibo_Aux As Decimal
        If TxtMoneda1.Text.Length > 0 And TxtMoneda25.Text.Length > 0 And TxtMoneda26.Text.Length > 0 Then
            ImporteRecibo = TxtMoneda1.Text
            ImporteRecibo2 = TxtMoneda1.Text
            Cotizacion = TxtMoneda25.Text
            ' Supplier and currency are checked only after the three inputs are present. If either
            ' is missing, focus moves back to it and the grid is left untouched.
            If TextBox3.Text.Length = 0 Then
                Mensaje("Ingrese el PROVEEDOR")
                TextBox3.Focus()
                Exit Sub
            End If
            If TextBox6.Text.Length = 0 Then
                Mensaje("Ingrese Moneda del Comprobante de Pago")
                TextBox6.Focus()
                Exit Sub
            End If
            ' A fresh myDataSet2 discards the previous distribution, and MakeTableFacturas is
            ' called on it before any row is added.
            myDataSet2 = New DataSet
            MakeTableFacturas()
            Dim lectura As SqlClient.SqlDataReader


            lectura = SentPaganzas.Debitos_Proveedor(TextBox3.Tag, EmpCodigo, TextBox6.Tag)
            limpiarFactura()
            Try
                ' Each reader row is written into the single-line editor controls; then
                ' MakeDatasetFacturas is called and limpiarFactura empties the controls, so the
                ' same controls are refilled for every debt.
                While lectura.Read
                    If ImporteRecibo2 > 0 Then
                        TextBox17.Text = lectura("NUMTIPOCOMPRO")
                        TextBox23.Text = lectura("DESCOMPROBANTE")
                        TextBox18.Text = lectura("NUMCOMPRA")
                        TextBox18.Tag = lectura("CODCOMPRA")
                        TextBox20.Text = lectura("NUMMONEDA")
                        TextBox20.Tag = lectura("CODMONEDA")
                        TextBox21.Text = lectura("FECHAVENCIMIENTO")
                        TextBox19.Text = lectura("NUMEROCUOTA")
                        ' A DEBITO value of "D" stores 0 in TextBox19.Tag; any other value stores
                        ' the purchase code there.
                        If lectura("DEBITO") = "D" Then
                            TextBox19.Tag = 0
                        Else
                            TextBox19.Tag = lectura("CODCOMPRA")
                        End If
                        TxtMoneda13.Text = lectura("SALDOCUOTA")
                        TxtMoneda14.Text = lectura("SALDOCUOTA")
                        TxtMoneda11.Text = lectura("COTIZACION1")
                        ' Decimal places follow each debt's own currency, taken from DecimalMoneda
                        ' on the code in TextBox20.Tag.
                        IntDecimales = DecimalMoneda(TextBox20.Tag)
                        TxtMoneda13.TxtMonedaDecimales = IntDecimales
                        TxtMoneda14.TxtMonedaDecimales = IntDecimales
                        TxtMoneda11.TxtMonedaDecimales = IntDecimales
                        TxtMoneda9.TxtMonedaDecimales = IntDecimales
                        ImporteRecibo_Aux = TxtMoneda13.Text
                        Cotizacion2 = TxtMoneda11.Text

                        ImporteRecibo_Aux = ImporteRecibo_Aux

                        ' Each line takes the smaller of its balance and what is left of the
                        ' receipt. Example: a receipt of 100 with balances 60 and 50 gives a line
                        ' of 60 with 40 left, then a line of 40 with 0 left; a third row would
                        ' reach the Exit While.
                        If ImporteRecibo_Aux > ImporteRecibo2 Then
                            ImporteRecibo_Aux = ImporteRecibo2
                            ImporteRecibo2 = 0
                        ElseIf ImporteRecibo_Aux <= ImporteRecibo2 Then
                            ImporteRecibo2 = (ImporteRecibo2 - ImporteRecibo_Aux)
                        End If
                        TxtMoneda9.Text = ImporteRecibo_Aux
                        TotalImportes = TotalImportes + ImporteRecibo_Aux
                        ' Once nothing is left, the last line absorbs any gap between the running
                        ' total and the receipt amount, so the lines add up to the receipt.
                        If ImporteRecibo2 = 0 Then
                            If TotalImportes <> ImporteRecibo Then
                                ImporteRecibo_Aux = (ImporteRecibo_Aux + (ImporteRecibo - TotalImportes))
                                TxtMoneda9.Text = ImporteRecibo_Aux
                            End If
                        End If
                        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                        TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

                        MakeDatasetFacturas()
                        limpiarFactura()
                    Else
                        Exit While
                    End If
                End While
            Finally
                ' The Finally closes the reader even when a column conversion inside the loop
                ' throws.
                lectura.Close()
            End Try

            MakeStyleFacturas()

            dgFacturas.DataSource = myDataSet2.tables("detFactura")
            Dim cant As Integer
            cant = detFactura.Rows.Count
            ' No rows are added either when the reader is empty or when the receipt amount is 0 or
            ' less, and both cases show the same no-pending-balance message. Money left over after
            ' the debts run out is not reported here.
            If cant = 0 Then
                Mensaje("El PROVEEDOR no posee Saldo Pendiente")
                TextBox3.Focus()
            Else
            End If
        Else
        End If
    End Sub
  
    ''' <summary>
    ''' Starts a new line by emptying the line editor and resetting LineaFactu and EstadoFactura
    ''' before the cursor goes to the first line field.
    ''' </summary>
    Private Sub CmdNuevo1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdNuevo1.Click
        limpiarFactura()
        LineaFactu = -1
        EstadoFactura = 0
        TextBox17.Focus()
    End Sub

    ''' <summary>
    ''' Every line field below passes its GotFocus to MoverLineaDeb with True, whichever field is
    ''' entered.
    ''' </summary>
    Private Sub TextBox17_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.GotFocus
        MoverLineaDeb(sender, True)
    End Sub
    Private Sub TextBox18_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.GotFocus
        MoverLineaDeb(sender, True)
    End Sub
    Private Sub TextBox19_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.GotFocus
        MoverLineaDeb(sender, True)
    End Sub
    Private Sub TextBox20_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.GotFocus
        MoverLineaDeb(sender, True)
    End Sub
    Private Sub TextBox23_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.GotFocus
        MoverLineaDeb(sender, True)
    End Sub
    Private Sub TxtMoneda9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda9.GotFocus
        MoverLineaDeb(sender, True)
    End Sub
    Private Sub TxtMoneda11_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda11.GotFocus
        MoverLineaDeb(sender, True)
    End Sub
    Private Sub TxtMoneda13_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda13.GotFocus
        MoverLineaDeb(sender, True)
    End Sub
    ''' <summary>
    ''' The line fields cannot be typed into. Enter (13) moves focus along TextBox17, TextBox23,
    ''' TextBox18, TextBox19, TxtMoneda9 and then TextBox20, and every other key, Backspace
    ''' included, is swallowed through e.Handled.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox23.Focus()
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox18.Focus()
        Else
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox19.Focus()
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda9.Focus()
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox20.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The same rule applies here, with Enter going from TxtMoneda11 to TxtMoneda13.
    ''' </summary>
    Private Sub TxtMoneda11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' CheckedChanged fires on unchecking as well as checking, so either change copies this box's
    ''' Tag into TxtMoneda25. Nothing is copied while cmdGrabar is disabled.
    ''' </summary>
    Private Sub cot1compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cot1compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda25.Text = cot1compra.Tag
            TxtMoneda25.TextoText(TxtMoneda25.Text)
        End If
    End Sub

    Private Sub cot1venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cot1venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda25.Text = cot1venta.Tag
            TxtMoneda25.TextoText(TxtMoneda25.Text)
        End If
    End Sub

    ''' <summary>
    ''' The second rate follows the same pattern, written to TxtMoneda26.
    ''' </summary>
    Private Sub cot2compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cot2compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda26.Text = cot2compra.Tag
            TxtMoneda26.TextoText(TxtMoneda26.Text)
        End If
    End Sub
    Private Sub cot2venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cot2venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda26.Text = cot2venta.Tag
            TxtMoneda26.TextoText(TxtMoneda26.Text)
        End If
    End Sub
    ''' <summary>
    ''' Distributes the receipt amount over pending debts like TxtMoneda1_Validated, but in the main
    ''' currency. The receipt is converted with the rate in TxtMoneda25 and each balance with its
    ''' own COTIZACION1, and each assigned share is converted back into receipt currency. TxtMoneda1
    ''' and TxtMoneda25 must hold numbers, and TxtMoneda25 must be nonzero, because Decimal division
    ''' by zero throws.
    ''' </summary>
    Sub cargaFacturasAplicadas()
        Dim IntDecimales As Integer
        Dim Cotizacion2 As Decimal
        Dim TotalImportes As Decimal
        Dim ImporteRecibo_Aux As Decimal
        Dim ImporteRecibo_res As Decimal = TxtMoneda1.Text
        Dim ImporteRecibo_Aux2 As Decimal
        Dim CotFacMonRecibo As Decimal

        ImporteRecibo_Aux2 = TxtMoneda1.Text
        CotFacMonRecibo = TxtMoneda25.Text
        ' This is the receipt amount in main currency, the budget the loop spends. Math.Round uses
        ' banker's rounding by default, so a midpoint rounds to the even digit.
        ImporteRecibo_Aux2 = System.Math.Round((ImporteRecibo_Aux2) * (CotFacMonRecibo), candecimalMonedaPrincipal)

        If TextBox3.Text.Length = 0 Then
            Mensaje("Ingrese el Proveedor")
            TextBox3.Focus()
            Exit Sub
        End If
        myDataSet2 = New DataSet
        MakeTableFacturas()
        Dim lectura As SqlClient.SqlDataReader

        ' A positive TextBox1.Tag switches the source to Debitos_ProveedorFactura, keyed on that
        ' value instead of on the supplier and currency codes.
        If TextBox1.Tag > 0 Then

            lectura = SentPaganzas.Debitos_ProveedorFactura(TextBox1.Tag, EmpCodigo)
        Else
            lectura = SentPaganzas.Debitos_Proveedor(TextBox3.Tag, EmpCodigo, TextBox6.Tag)
        End If

        limpiarFactura()
        Try
            While lectura.Read
                If ImporteRecibo_Aux2 > 0 Then
                    TextBox17.Text = lectura("NUMTIPOCOMPRO")
                    TextBox23.Text = lectura("DESCOMPROBANTE")
                    TextBox18.Text = lectura("NUMCOMPRA")
                    TextBox18.Tag = lectura("CODCOMPRA")
                    TextBox20.Text = lectura("NUMMONEDA")
                    TextBox20.Tag = lectura("CODMONEDA")
                    TextBox21.Text = lectura("FECHAVENCIMIENTO")
                    TextBox19.Text = lectura("NUMEROCUOTA")
                    If lectura("DEBITO") = "D" Then
                        TextBox19.Tag = 0
                    Else
                        TextBox19.Tag = lectura("CODCOMPRA")
                    End If
                    TxtMoneda13.Text = lectura("SALDOCUOTA")
                    TxtMoneda14.Text = lectura("SALDOCUOTA")
                    TxtMoneda11.Text = lectura("COTIZACION1")
                    IntDecimales = DecimalMoneda(TextBox20.Tag)
                    ImporteRecibo_Aux = TxtMoneda13.Text
                    Cotizacion2 = TxtMoneda11.Text
                    ImporteRecibo_Aux = (ImporteRecibo_Aux) * (Cotizacion2) 'CONVERITMOS MONEDA EXTRANJERA EN LOCAL
                    ImporteRecibo_Aux = System.Math.Round((ImporteRecibo_Aux), candecimalMonedaPrincipal)

                    ' Both the balance and the remaining budget are in main currency here, and
                    ' each line again takes the smaller of the two.
                    If ImporteRecibo_Aux > ImporteRecibo_Aux2 Then
                        ImporteRecibo_Aux = ImporteRecibo_Aux2
                        ImporteRecibo_Aux2 = 0
                    ElseIf ImporteRecibo_Aux <= ImporteRecibo_Aux2 Then
                        ImporteRecibo_Aux2 = (ImporteRecibo_Aux2 - ImporteRecibo_Aux)
                    End If
                    ' Dividing by the receipt rate and rounding to cantdecimalRecibo places can
                    ' leave the total a cent off, which the adjustment below removes. Example with
                    ' rate 7, a receipt of 10.00 (70.00 in main currency), two decimals and
                    ' balances 20, 20 and 40 at rate 1: lines of 2.86 and 2.86, then 30/7 rounds
                    ' to 4.29 for a total of 10.01, so the last line becomes 4.28.
                    ImporteRecibo_Aux = System.Math.Round((ImporteRecibo_Aux) / (CotFacMonRecibo), cantdecimalRecibo)
                    TxtMoneda9.Text = ImporteRecibo_Aux
                    TotalImportes = TotalImportes + ImporteRecibo_Aux
                    ' The adjustment runs only when the budget reaches exactly 0. If the debts run
                    ' out first, the lines keep their rounded values.
                    If ImporteRecibo_Aux2 = 0 Then
                        If TotalImportes <> ImporteRecibo_res Then
                            ImporteRecibo_Aux = (ImporteRecibo_Aux + (ImporteRecibo_res - TotalImportes))
                            TxtMoneda9.Text = ImporteRecibo_Aux
                        End If
                    End If

                    TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    TxtMoneda9.TextoSQL(TxtMoneda9.Text)

                    MakeDatasetFacturas()
                    limpiarFactura()
                Else
                    Exit While
                End If
            End While
        Finally
            lectura.Close()
        End Try

        MakeStyleFacturas()
        dgFacturas.DataSource = myDataSet2.tables("detFactura")
        Dim cant As Integer
        cant = detFactura.Rows.Count
        ' With no rows, the no-balance message is shown. Otherwise, leftover budget means the
        ' receipt exceeds all pending debt, which is reported and sends focus back to the amount.
        If cant = 0 Then
            Mensaje("El Proveedor no posee Saldo Pendiente")
            TextBox3.Focus()
        Else
            If ImporteRecibo_Aux2 > 0 Then
                Mensaje("Importe supera Saldo Pendiente del Proveedor")
                TxtMoneda1.Focus()
            Else
            End If
        End If
    End Sub

End Class
