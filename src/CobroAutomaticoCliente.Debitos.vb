' Loads a saved collection record into the form and lets the user spread a received amount over
' the client's pending debits. EncontrarCobro binds the header controls to the first row of the
' dataset returned by SentCobranzas, keeps the values, then loads the payment and invoice grids
' and their totals. TxtMoneda1_Validated reads the client's debits in the order the reader returns
' them and fills a fresh detFactura table until the amount runs out. The remaining handlers move
' focus along the debit line fields, copy exchange rates from the radio buttons, and add or remove
' payment-method lines. These members share form-level state: myDataSet, myDataSet2, detFactura,
' detFormaCobro, LineaFP, LineaFactu, EstadoFactura, EstadoFP and cantdecimalRecibo.
Partial Public Class CobroAutomaticoCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds every header binding against a newly fetched dataset, then detaches the amount
    ''' boxes so they hold plain formatted text. The grids and totals are reloaded last because they
    ''' depend on the header values set here.
    ''' </summary>
    Private Sub EncontrarCobro(ByVal CodCobranza As Long)

        ' Each control's bindings are cleared before new ones are added, because WinForms rejects
        ' a second binding to the same property. TextBox1 is cleared but never rebound, so it
        ' keeps whatever text it already had.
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
        TextBox30.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label12.DataBindings.Clear()
        Label16.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()

        ' The previous dataset is released before the variable is pointed at the newly fetched
        ' one.
        myDataSet.Dispose()
        myDataSet.Clear()

        myDataSet = SentCobranzas.DsRecorrerDescripcion(Val(CodCobranza), EmpCodigo)

        ' "Table.X" binds to column X of the table named Table, so each control shows the current
        ' row, which is the first row right after binding. Text carries the displayed number and
        ' Tag carries the internal code for the same entity.
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("tag", myDataSet, "Table.CODSUCURSAL"))
        Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCLIENTE"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCLIENTE"))
        Label10.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NOMBRECLIENTE"))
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
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.FECHACOBRO"))
        TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCOBRADOR"))
        TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCOBRADOR"))
        Label16.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESCOBRADOR"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.TIPCOBRO"))
        TxtMoneda3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.SALDOMONEDARECIBO"))
        TextBox30.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.FECHAPROCESO"))


        ' The bound values may arrive padded, so each displayed text is trimmed once after
        ' binding.
        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
        TextBox3.Text = TextBox3.Text.Trim
        TextBox4.Text = TextBox4.Text.Trim
        TextBox5.Text = TextBox5.Text.Trim
        TextBox6.Text = TextBox6.Text.Trim
        TextBox9.Text = TextBox9.Text.Trim
        TextBox30.Text = TextBox30.Text.Trim
        TextBox10.Text = TextBox10.Text.Trim
        TextBox12.Text = TextBox12.Text.Trim
        Label9.Text = Label9.Text.Trim
        Label10.Text = Label10.Text.Trim
        Label11.Text = Label11.Text.Trim
        Label12.Text = Label12.Text.Trim
        Label16.Text = Label16.Text.Trim

        ' The amount boxes are unbound once their values are read, so the TextoSQL formatting that
        ' follows works on plain text and is no longer tied to the row.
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

        ' The decimal count comes from the receipt currency code that the MONEDARECIBO binding
        ' placed in TextBox6.Tag.
        cantdecimalRecibo = DecimalMoneda(TextBox6.Tag)

        ' Totals run after both grids are loaded because they add up the rows those loads create.
        CargarFormadePago()   'cargo los datos (registros) de la formapago 
        CargarFacturaAfectada() 'cargo los datos (registros) de  las facturas afectadas
        TotalFP()
        TotalFacturas()

    End Sub


    ''' <summary>
    ''' Allocates the entered net amount across the client's debits in the order the reader returns
    ''' them. Example: with 150 entered and debits of 100 and 80, the first line takes 100 and
    ''' leaves 50. The second line takes 50 and leaves 0, and the loop stops at the next row. If 300
    ''' is entered against debits totalling 180, 120 is left over and the excess warning is shown.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated


        ' A zero amount leaves the debit grid as it was. Empty text is not converted here and is
        ' left to the length check below.
        If TxtMoneda1.Text.Length > 0 AndAlso CDbl(TxtMoneda1.Text) = 0 Then Exit Sub
        If Me.TxtMoneda1.Text.Length > 0 Then

            Dim Importeneto As Decimal
            Dim ImporteNetook As Decimal
            Dim Cotiz1 As Decimal
            Dim ImporteProceso As Decimal = 0
            ' This local shadows the cantdecimalRecibo that EncontrarCobro sets, so the assignment
            ' inside the loop changes only the local.
            Dim cantdecimalRecibo As Integer

            Dim RestoCobro As Decimal
            Dim Resto As Decimal

            ' The text converts implicitly to Decimal; the length test above guarantees it is not
            ' empty at this point.
            Importeneto = TxtMoneda1.Text
            RestoCobro = TxtMoneda1.Text

            Cotiz1 = CDec(TxtMoneda25.Text)


            ' A client is required because its code in TextBox3.Tag is the filter for the debit
            ' query.
            If Me.TextBox3.Text.Length = 0 Then
                Mensaje("Ingrese el Cliente")
                Me.TextBox3.Focus()
                Exit Sub
            End If
            Dim myReader As SqlClient.SqlDataReader

            ' A new dataset is built on every validation, so earlier allocation lines are
            ' discarded. MakeTableFacturas runs on it before any rows are added.
            myDataSet2 = New DataSet
            MakeTableFacturas()

            Dim totalpago As Decimal

            ' Debits are filtered by client code, company and the receipt currency code held in
            ' TextBox6.Tag.
            myReader = SentCobranzas.Debitos_Cliente(Me.TextBox3.Tag, EmpCodigo, TextBox6.Tag)
            limpiarFactura()
            Try
                While myReader.Read()
                    ' Once the remaining amount reaches zero, the next row read ends the loop, and
                    ' the Finally block closes the reader.
                    If RestoCobro > 0 Then

                        TextBox17.Text = myReader("NUMTIPOCOMPRO")
                        TextBox23.Text = myReader("DESCOMPROBANTE")
                        TextBox18.Text = myReader("NUMVENTA")
                        TextBox18.Tag = myReader("CODVENTA")
                        TextBox20.Text = myReader("NUMMONEDA")
                        TextBox20.Tag = myReader("CODMONEDA")
                        TextBox21.Text = myReader("FECHAVENCIMIENTO")
                        TextBox19.Text = myReader("CODNUMEROCUOTA")
                        ' Rows flagged "D" get a cuota Tag of 0; all other rows get the sale code
                        ' there instead.
                        If myReader("DEBITO") = "D" Then
                            TextBox19.Tag = 0
                        Else
                            TextBox19.Tag = myReader("CODVENTA")
                        End If

                        ' Both balance boxes start from the same pending balance of the
                        ' instalment.
                        TxtMoneda13.Text = myReader("SALDOCUOTA")
                        TxtMoneda14.Text = myReader("SALDOCUOTA")
                        TxtMoneda11.Text = myReader("COTIZACION1")

                        'Trato el decimal de las cotizaciones
                        cantdecimalRecibo = DecimalMoneda(TextBox20.Tag)

                        Dim debito As Decimal

                        Dim importeprocesofactu As Decimal
                        Dim importeOriginalfactu As Decimal
                        debito = TxtMoneda13.Text
                        importeOriginalfactu = TxtMoneda11.Text

                        ImporteProceso = debito
                        ' A debit larger than what remains takes only the remainder, which zeroes
                        ' RestoCobro. Otherwise the whole debit is taken and subtracted from the
                        ' remainder.
                        If ImporteProceso > RestoCobro Then
                            ImporteProceso = RestoCobro
                            RestoCobro = 0
                        ElseIf ImporteProceso <= RestoCobro Then
                            RestoCobro = RestoCobro - ImporteProceso
                        End If

                        'si el importe del recibo es mayor o lo suficiente como para cubrir la cuota que se selecciono se totaliza..
                        TxtMoneda9.Text = ImporteProceso

                        ' Resto accumulates the amounts assigned so far. When the remainder hits
                        ' zero, any gap between the entered amount and that sum is added to the
                        ' current line.
                        Resto = Resto + ImporteProceso
                        If RestoCobro = 0 Then
                            If Not Resto = Importeneto Then
                                'aumento el importe procesado hasta completar el importe ingresado
                                ImporteProceso = ImporteProceso + (Importeneto - Resto)
                                TxtMoneda9.Text = ImporteProceso
                            End If
                        End If

                        ' The line amounts are formatted before MakeDatasetFacturas is called, and
                        ' the fields are cleared afterwards so the next row starts empty.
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

                ' The reader is closed even if converting a row's values throws.
                myReader.Close()
            End Try

            MakeStyleFacturas()
            dgFacturas.DataSource = myDataSet2.tables("detFactura")

            ' An empty table means the query returned no pending debits for this client and
            ' currency.
            If detFactura.Rows.Count = 0 Then
                'si el cliente no posee saldo en el momento de hacer la forma de la factura
                Mensaje("El Cliente no posee Saldo Pendiente")
                Me.TextBox3.Focus()
                Exit Sub
            End If

            ' chequeo si el importe supera el saldo pendiente
            If RestoCobro > 0 Then
                Mensaje("Importe supera Saldo Pendiente del Cliente")
                TxtMoneda1.Focus()
            Else

            End If

        End If

    End Sub

    ''' <summary>
    ''' Resets the line state to "no line selected" and "new entry" before focusing the first debit
    ''' field.
    ''' </summary>
    Private Sub CmdNuevo1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdNuevo1.Click
        limpiarFactura()
        LineaFactu = -1
        EstadoFactura = 0
        TextBox17.Focus()
    End Sub

    ''' <summary>
    ''' Every debit line field reports focus to MoverLineaDeb with itself as sender, so focus
    ''' anywhere on the line is handled the same way.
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
    ''' Enter moves focus along the fixed chain TextBox17, TextBox23, TextBox18, TextBox19,
    ''' TxtMoneda9, TextBox20. Any other key is swallowed, so typing cannot change these fields.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox23.Focus()
        Else
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox18.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox19.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda9.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox20.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from TxtMoneda11 to TxtMoneda13; every other key is discarded.
    ''' </summary>
    Private Sub TxtMoneda11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts only digits, "/", Backspace, Enter and "*". A rejected key sets KeyAscii to 0, which
    ''' the final check turns into Handled. Enter moves focus to TextBox6. "*" fills in today's date
    ''' from funFecha and is itself suppressed.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Valid As Object
        Valid = "0123456789/" & Chr(Keys.Back) & Chr(13) & "*"
        If InStr(Valid, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox6.Focus()
        ElseIf KeyAscii = 42 Then
            TextBox30.Text = funFecha()
            Mensaje("Fecha de hoy cargada como Fecha Proceso")
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows step to the neighbouring fields TextBox9 and TextBox6.
    ''' </summary>
    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' A blank process date is allowed; a non-blank value that IsDate rejects keeps focus in the
    ''' box.
    ''' </summary>
    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        If TextBox30.Text.Trim <> "" Then
            If Not IsDate(TextBox30.Text) Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox30.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The rate is copied only while cmdGrabar is enabled. The handler runs on every change of
    ''' Checked without testing its value. Rate 1 options write to TxtMoneda25 and rate 2 options
    ''' write to TxtMoneda26, each taking the value from the radio button's Tag.
    ''' </summary>
    Private Sub cot1compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cot1compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda25.Text = cot1compra.Tag
            TxtMoneda25.TextoText(TxtMoneda25.Text)
        End If
    End Sub

    Private Sub cot2compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cot2compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda26.Text = cot2compra.Tag
            TxtMoneda26.TextoText(TxtMoneda26.Text)
        End If
    End Sub

    Private Sub cot2venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cot2venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda26.Text = cot2venta.Tag
            TxtMoneda26.TextoText(TxtMoneda26.Text)
        End If
    End Sub

    Private Sub cot1venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cot1venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda25.Text = cot1venta.Tag
            TxtMoneda25.TextoText(TxtMoneda25.Text)
        End If
    End Sub


    ''' <summary>
    ''' LineaFP is the 1-based selected payment line, so a value of 0 or below means nothing is
    ''' selected. The row index used for deletion is one less than that value.
    ''' </summary>
    Private Sub CmdBorrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBorrar1.Click

        If LineaFP <= 0 Then
            Mensaje("No ha selecionado ningún detalle para eliminar")
        Else
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Desea eliminar la Forma de Cobro " & TextBox51.Text.Trim & "?"
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim Vacio As New DataSet


                Dim lin As Integer = LineaFP - 1

                detFormaCobro.Rows(lin).Delete()

                For lin = 0 To detFormaCobro.Rows.Count - 1
                    detFormaCobro.Rows(lin).Item("Lin") = lin + 1
                Next

                ' With no payment lines left, the receipt currency and its rates can be edited
                ' again.
                If detFormaCobro.Rows.Count = 0 Then
                    TextBox6.Enabled = True
                    TxtMoneda25.Enabled = True
                    TxtMoneda26.Enabled = True
                End If

                MakeStyleFormaCobro()
                dgformas.DataSource = myDataSet.tables("detFormaCobro")

                ' After a deletion the entry fields are cleared, EstadoFP returns to 0 and the
                ' total is recomputed.
                limpiarFP()
                EstadoFP = 0
                TotalFP()

            End If

            frm.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Checks the field each payment type needs before accepting the line. "CHE" and "2" need a
    ''' bank, "TAR" and "4" need a card type, and "NC" and "3" need a voucher type. Any other code
    ''' is accepted without extra checks.
    ''' </summary>
    Sub cargaFormaPago()

        Select Case TextBox51.Text

            Case "CHE"

                If Me.TextBox7.Text.Length = 0 Then
                    Mensaje("Ingrese el Banco")
                    TextBox7.Focus()
                    Exit Sub
                End If

            Case "TAR"

                If Me.TextBox15.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Tarjeta")
                    Me.TextBox15.Focus()
                    Exit Sub
                End If

            Case "NC"

                If Me.TextBox26.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Comprobante")
                    TextBox26.Focus()
                    Exit Sub
                End If

            Case "2"

                If Me.TextBox7.Text.Length = 0 Then
                    Mensaje("Ingrese el Banco")
                    TextBox7.Focus()
                    Exit Sub
                End If

            Case "4"

                If Me.TextBox15.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Tarjeta")
                    Me.TextBox15.Focus()
                    Exit Sub
                End If

            Case "3"

                If Me.TextBox26.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Comprobante")
                    TextBox26.Focus()
                    Exit Sub
                End If


        End Select

        ' The total is recomputed after the line is accepted and again after the entry fields are
        ' cleared. Focus then returns to the payment-type field for the next line.
        AceptaFP()
        TotalFP()

        limpiarFP()
        TotalFP()
        TextBox51.Focus()

    End Sub

End Class
