' Runs the entry steps of a customer collection form: loading an installment to pay, checking and
' appending its amount, validating and appending forms of payment, and moving focus with the arrow
' keys. Validating TextBox19 looks up the installment, either among sale debit installments or
' promissory note installments depending on EsUnPagare, and binds its balance, number and due date
' to the form fields. Pressing Enter in TxtMoneda9 checks that amount against that balance and the
' receipt total, converts it back into TxtMoneda13, then calls AgregarFactura, limpiarFactura and
' TotalFacturas in that order. Amounts are scaled by TxtMoneda11 and TxtMoneda25 whenever
' TextBox20.Tag and TextBox6.Tag differ.
Partial Public Class CobroCliente
    Inherits System.Windows.Forms.Form


    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Dim Valor As Integer
        Dim Numero As Long
        Dim Cuota As String
        Dim I As Integer
        Dim DsCuotas As DataSet
        Dim DsCuotasPagare As DataSet
        ' A lookup happens only when an installment number was typed, the form is in edit mode
        ' (cmdGrabar enabled) and EstadoFactura is not 2; otherwise the handler leaves every field
        ' as it is.
        If TextBox19.Text.Length > 0 Then
            If Me.cmdGrabar.Enabled = True Then
                If EstadoFactura <> 2 Then
                    Dim Num As Integer
                    Valor = 0
                    If detFactura.Rows.Count > 0 Then
                        ' Scans the installment detail for a row with the same sale number
                        ' (TextBox18) and the same installment (TextBox19), so one installment
                        ' can't be added twice; Valor becomes 1 on the first match and the loop
                        ' stops.
                        For Num = 0 To detFactura.Rows.Count - 1
                            If detFactura.Rows(Num).Item("Numventa") = TextBox18.Text Then
                                If detFactura.Rows(Num).Item("Cuota") = TextBox19.Text Then
                                    Valor = 1
                                    Exit For
                                End If
                            End If
                        Next
                    Else
                        If EstadoFactura = 2 Then
                            Valor = 0
                        End If
                    End If
                    If Valor > 0 Then
                        Call Mensaje("Esta cuota ya existe en el Detalle")
                        Me.TextBox19.Focus()
                    Else
                        ' EsUnPagare = 0 reads sale debit installments; any other value reads
                        ' promissory note installments, whose columns are named SALDO and
                        ' NUMEROCUOTA and which also carry CODPAGARE.
                        If Me.EsUnPagare = 0 Then
                            ' Builds the filter from the sale code in TextBox18.Tag and the
                            ' numeric value of the typed text. Str puts a leading space before
                            ' non-negative numbers and Val stops at the first non-digit, so a sale
                            ' code of 15 and the text "3a" give " FC.codventa =  15 AND
                            ' FC.CODNUMEROCUOTA =  3".
                            Cuota = " FC.codventa = " + Str(Me.TextBox18.Tag) + " AND FC.CODNUMEROCUOTA = " + Str(Val(Me.TextBox19.Text))
                            Numero = Me.TextBox17.Tag
                            DsCuotas = New DataSet
                            DsCuotas.Dispose()
                            DsCuotas.Clear()
                            ' Old bindings must be removed before new ones are added, because
                            ' WinForms throws when a second binding targets the same property of a
                            ' control.
                            Me.TextBox19.DataBindings.Clear()
                            Me.TxtMoneda9.DataBindings.Clear()
                            Me.TextBox21.DataBindings.Clear()
                            Me.TxtMoneda14.DataBindings.Clear()
                            ' The query result replaces the dataset. Each "Table.X" binding path
                            ' reads column X from the current row of the table named Table.
                            DsCuotas = Me.SentCobranzas.Ventas_Debitos_Cuotas(Cuota, Principal.EmpCodigo)
                            Me.TxtMoneda9.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsCuotas, "Table.SALDOCUOTA"))
                            ' Rebinding TextBox19 replaces the typed text with the installment
                            ' number returned by the query.
                            Me.TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("text", DsCuotas, "Table.CODNUMEROCUOTA"))
                            Me.TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("text", DsCuotas, "Table.FECHAVCTO"))

                            Me.TxtMoneda14.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsCuotas, "Table.SALDOCUOTA"))
                            ' Tag is reset to 0 here. The note branch instead binds Tag to
                            ' CODPAGARE once the balance is known to be nonzero.
                            Me.TextBox19.Tag = 0

                            ' A zero balance rejects the installment. The number and amount are
                            ' cleared and focus returns so the user can enter another one.
                            If Me.TxtMoneda9.Text = 0 Then
                                Call Mensaje("Cuota no posee saldo pendiente")
                                Me.TextBox19.Text = ""
                                Me.TextBox19.Tag = 0
                                Me.TxtMoneda9.Text = ""
                                Me.TextBox19.Focus()
                            Else
                                ' TxtMoneda9 is unbound before it is overwritten, so the converted
                                ' amount lives only in the control. TxtMoneda14 stays bound and
                                ' keeps the unconverted balance, which the Enter check reuses.
                                Me.TxtMoneda9.DataBindings.Clear()
                                Me.TxtMoneda13.Tag = 0
                                ' TxtMoneda13 receives the balance as read, before any conversion.
                                Me.TxtMoneda13.Text = Me.TxtMoneda9.Text
                                ' When the two tags differ, the balance is converted for the
                                ' amount field. A balance of 200 with TxtMoneda11 = 3 and
                                ' TxtMoneda25 = 2 gives 200 * 3 / 2 = 300, rounded to
                                ' cantdecimalRecibo decimals; CalcularImporteFactura later applies
                                ' the inverse factor.
                                If Me.TextBox20.Tag <> Me.TextBox6.Tag Then
                                    Me.TxtMoneda9.Text = System.Math.Round(CDbl(Me.TxtMoneda9.Text) * CDbl(Me.TxtMoneda11.Text) / CDbl(Me.TxtMoneda25.Text), cantdecimalRecibo)
                                End If

                                Me.TxtMoneda9.TextoText(Me.TxtMoneda9.Text)
                                Me.TxtMoneda13.TextoText(Me.TxtMoneda13.Text)
                                Me.TxtMoneda14.TextoText(Me.TxtMoneda14.Text)

                            End If
                        Else
                            DsCuotasPagare = New DataSet
                            DsCuotasPagare.Dispose()
                            DsCuotasPagare.Clear()
                            Me.TextBox19.DataBindings.Clear()
                            Me.TxtMoneda9.DataBindings.Clear()
                            Me.TextBox21.DataBindings.Clear()
                            Me.TxtMoneda14.DataBindings.Clear()
                            ' Note installments are looked up by the code in TextBox18.Tag and the
                            ' raw text of TextBox19, without the Val conversion used for sale
                            ' debits.
                            DsCuotasPagare = Me.SentCobranzas.PAGARE_CUOTAS(Me.TextBox18.Tag, Me.TextBox19.Text, Principal.EmpCodigo)
                            Me.TxtMoneda9.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsCuotasPagare, "Table.SALDO"))
                            Me.TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsCuotasPagare, "Table.NUMEROCUOTA"))
                            Me.TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsCuotasPagare, "Table.FECHAVCTO"))
                            Me.TxtMoneda14.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsCuotasPagare, "Table.SALDO"))

                            ' Same zero-balance rejection as the debit branch. Here TextBox19.Tag
                            ' is not bound yet, so setting it to 0 holds.
                            If Me.TxtMoneda9.Text = 0 Then
                                Call Mensaje("Cuota no posee saldo pendiente")
                                Me.TextBox19.Text = ""
                                Me.TextBox19.Tag = 0
                                Me.TxtMoneda9.Text = ""
                                Me.TextBox19.Focus()
                            Else
                                ' The note code is bound to TextBox19.Tag only after the balance
                                ' check passes, so a rejected installment leaves Tag at 0.
                                Me.TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsCuotasPagare, "Table.CODPAGARE"))
                                Me.TxtMoneda9.DataBindings.Clear()
                                Me.TxtMoneda13.Tag = 0
                                Me.TxtMoneda13.Text = Me.TxtMoneda9.Text
                                If Me.TextBox20.Tag <> Me.TextBox6.Tag Then
                                    ' Same conversion as the debit branch, e.g. 200 * 3 / 2 = 300
                                    ' when the tags differ.
                                    Me.TxtMoneda9.Text = System.Math.Round(CDbl(Me.TxtMoneda9.Text) * CDbl(Me.TxtMoneda11.Text) / CDbl(Me.TxtMoneda25.Text), cantdecimalRecibo)
                                End If

                                Me.TxtMoneda9.TextoText(Me.TxtMoneda9.Text)
                                Me.TxtMoneda13.TextoText(Me.TxtMoneda13.Text)
                                Me.TxtMoneda14.TextoText(Me.TxtMoneda14.Text)
                            End If
                        End If

                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TxtMoneda9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter commits the installment line. The checks inside run only in edit mode; with
        ' cmdGrabar disabled, the line is converted and added without them.
        If KeyAscii = 13 Then
            If Me.cmdGrabar.Enabled = True Then
                ' Empty amount fields are set to 0 first, because CDec throws on empty text.
                If Me.TxtMoneda9.TextLength = 0 Then
                    Me.TxtMoneda9.Text = 0
                End If
                If Me.TxtMoneda15.TextLength = 0 Then
                    Me.TxtMoneda15.Text = 0
                End If
                If Me.TxtMoneda14.Text.Length = 0 Then
                    Me.TxtMoneda14.Text = 0
                End If
                ' CAN1 is the receipt total (TxtMoneda15), CAN2 the entered amount and CAN3 the
                ' installment balance kept in TxtMoneda14.
                Dim CAN1 As Decimal = CDec(Me.TxtMoneda15.Text)
                Dim CAN2 As Decimal = CDec(Me.TxtMoneda9.Text)
                Dim CAN3 As Decimal = CDec(Me.TxtMoneda14.Text)

                ' The balance is brought to the same basis as the entered amount with the load
                ' factor. A balance of 200 with factor 3 / 2 becomes 300, so entering 310 fails
                ' the next test.
                If Me.TextBox20.Tag <> Me.TextBox6.Tag Then
                    CAN3 = System.Math.Round(CDbl(Me.TxtMoneda14.Text) * CDbl(Me.TxtMoneda11.Text) / CDbl(Me.TxtMoneda25.Text), cantdecimalRecibo)
                End If

                ' An amount above the converted balance stops here: focus returns to the amount
                ' and nothing is added.
                If CAN2 > CAN3 Then
                    Call Mensaje("Importe Supera al Saldo de la Cuota")
                    Me.TxtMoneda9.Focus()
                    Exit Sub
                End If

                ' The amount is also capped by the receipt total. With a total of 250, an amount
                ' of 300 is refused even when the balance allows it.
                If CAN2 > CAN1 Then
                    Call Mensaje("Importe Supera al Total del Recibo")
                    Me.TxtMoneda9.Focus()
                    Exit Sub
                End If
            End If

            ' CalcularImporteFactura runs before AgregarFactura, so TxtMoneda13 already holds the
            ' converted amount when the line is appended. The fields are cleared, totals
            ' recomputed and focus goes back to TextBox17 for the next installment.
            Call CalcularImporteFactura()
            Call AgregarFactura()
            Call limpiarFactura()
            Call TotalFacturas()
            Me.TextBox17.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Appends the current installment without the balance and total checks or the conversion done
    ''' on Enter, and totals before clearing the fields.
    ''' </summary>
    Private Sub CmdGrabar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGrabar1.Click
        Call AgregarFactura()
        Call TotalFacturas()
        Call limpiarFactura()
    End Sub

    Private Sub cmdGrabar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar2.Click
        Dim ImporteFP As Decimal

        ' The required payment fields are checked in order. The first empty one gets a message and
        ' focus, and no line is added.
        If Me.TextBox51.Text.Length = 0 Then
            Call Mensaje("Ingrese Forma de Cobro")
            Me.TextBox51.Focus()
        ElseIf Me.TextBox50.Text.Length = 0 Then
            Call Mensaje("Ingrese la Moneda")
            Me.TextBox50.Focus()
        ElseIf Me.TxtMoneda4.Text.Length = 0 Then
            Call Mensaje("Ingrese Importe de Forma de Cobro")
            Me.TxtMoneda4.Focus()
        ElseIf CDec(Me.TxtMoneda4.Text) = 0 Then
            Call Mensaje("Ingrese Importe de Forma de Cobro")
            Me.TxtMoneda4.Focus()
        ElseIf Me.TxtMoneda5.Text.Length = 0 Then
            Call Mensaje("Ingrese Cotizacion")
            Me.TxtMoneda5.Focus()
        Else
            ' Some method codes need one more field, and a letter code and a numeric code map to
            ' each check: CHE and 2 need the bank (TextBox7), TAR and 4 the card type (TextBox15),
            ' NC and 3 the voucher type (TextBox26). Any other code needs nothing extra.
            Select Case Me.TextBox51.Text
                Case "CHE"
                    If Me.TextBox7.Text.Length = 0 Then
                        Call Mensaje("Ingrese el Banco")
                        Me.TextBox7.Focus()
                        Exit Sub
                    End If
                Case "TAR"
                    If Me.TextBox15.Text.Length = 0 Then
                        Call Mensaje("Ingrese el Tipo de Tarjeta")
                        Me.TextBox15.Focus()
                        Exit Sub
                    End If
                Case "NC"
                    If Me.TextBox26.Text.Length = 0 Then
                        Call Mensaje("Ingrese el Tipo de Comprobante")
                        Me.TextBox26.Focus()
                        Exit Sub
                    End If

                Case "2"
                    If Me.TextBox7.Text.Length = 0 Then
                        Call Mensaje("Ingrese el Banco")
                        Me.TextBox7.Focus()
                        Exit Sub
                    End If
                Case "4"
                    If Me.TextBox15.Text.Length = 0 Then
                        Call Mensaje("Ingrese el Tipo de Tarjeta")
                        Me.TextBox15.Focus()
                        Exit Sub
                    End If
                Case "3"
                    If Me.TextBox26.Text.Length = 0 Then
                        Call Mensaje("Ingrese el Tipo de Comprobante")
                        Me.TextBox26.Focus()
                        Exit Sub
                    End If

            End Select
            ' The line is accepted and totalled, the fields are cleared, and TotalFP runs again on
            ' the cleared form before focus returns to the method code.
            Call AceptaFP()
            Call TotalFP()
            Call limpiarFP()
            Call TotalFP()
            Me.TextBox51.Focus()
        End If

    End Sub

    Private Sub Borrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CheckedListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckedListBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' The flag in TextBox12 is first set from the index. The text test below then decides
            ' the final value: "1" only when the selected item reads "Afecta Comprobantes".
            If CheckedListBox1.SelectedIndex = 0 Then
                Me.TextBox12.Text = "1"
            Else
                Me.TextBox12.Text = "0"
            End If

            If CheckedListBox1.SelectedItem = "Afecta Comprobantes" Then
                Me.TextBox12.Text = "1"
            Else
                Me.TextBox12.Text = "0"
            End If
            Me.TextBox51.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Emulates a single choice: every item is unchecked, then only the selected one is checked
    ''' again, and TextBox12 is set the same way as on Enter.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        Dim Num As Integer
        Dim Valor_Slect As Integer

        Valor_Slect = CheckedListBox1.SelectedIndex

        For Num = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(Num, False)
        Next

        CheckedListBox1.SetItemChecked(Valor_Slect, True)
        If CheckedListBox1.SelectedIndex = 0 Then
            Me.TextBox12.Text = "1"
        Else
            Me.TextBox12.Text = "0"
        End If

        If CheckedListBox1.SelectedItem = "Afecta Comprobantes" Then
            Me.TextBox12.Text = "1"
        Else
            Me.TextBox12.Text = "0"
        End If
    End Sub

    Private Sub CheckedListBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox1.Validated
        ' Leaving the list sets the flag once more from the selected text, so TextBox12 matches
        ' the selection even without Enter or a change of selection.
        If CheckedListBox1.SelectedItem = "Afecta Comprobantes" Then
            Me.TextBox12.Text = "1"
        Else
            Me.TextBox12.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move focus between TextBox5, TextBox9 and TextBox30.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
            Case Keys.Down
                Me.TextBox30.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' The arrow keys walk a fixed chain: TextBox6, TxtMoneda25, TxtMoneda26, TxtMoneda1,
    ''' TextBox10, TxtMoneda2, TextBox51, TextBox50, TxtMoneda5, TxtMoneda6, TxtMoneda4. Each
    ''' handler sends Up to the previous field and Down to the next.
    ''' </summary>
    Private Sub TxtMoneda25_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda25.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()

            Case Keys.Down
                Me.TxtMoneda26.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda25.Focus()

            Case Keys.Down
                Me.TxtMoneda1.Focus()
        End Select

    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda26.Focus()

            Case Keys.Down
                Me.TextBox10.Focus()

        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()

            Case Keys.Down
                Me.TxtMoneda2.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()

            Case Keys.Down
                Me.TextBox51.Focus()
        End Select
    End Sub
    Private Sub TextBox51_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox51.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda2.Focus()

            Case Keys.Down
                Me.TextBox50.Focus()
        End Select
    End Sub
    Private Sub TextBox50_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox50.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox51.Focus()

            Case Keys.Down
                Me.TxtMoneda5.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox50.Focus()

            Case Keys.Down
                Me.TxtMoneda6.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda5.Focus()

            Case Keys.Down
                Me.TxtMoneda4.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down from the payment amount goes back to TextBox51, so the payment fields form a loop under
    ''' the arrow keys.
    ''' </summary>
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda6.Focus()

            Case Keys.Down
                Me.TextBox51.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TextBox24 hands focus to TextBox50 as soon as it gets it, so keyboard focus skips it.
    ''' TextBox25 and TextBox8 below do the same toward TxtMoneda5 and TextBox7.
    ''' </summary>
    Private Sub TextBox24_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.GotFocus
        Me.TextBox50.Focus()
    End Sub
    Private Sub TextBox25_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.GotFocus
        Me.TxtMoneda5.Focus()
    End Sub
    ''' <summary>
    ''' The bank fields TextBox7, TextBox11, TextBox13 and TextBox14 form a loop for Down. Up from
    ''' TextBox7 returns to the payment amount.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda4.Focus()

            Case Keys.Down
                Me.TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.GotFocus
        Me.TextBox7.Focus()
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()

            Case Keys.Down
                Me.TextBox13.Focus()
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()

            Case Keys.Down
                Me.TextBox14.Focus()
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox13.Focus()

            Case Keys.Down
                Me.TextBox7.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up from TextBox15 returns to the payment amount. TextBox15 and TextBox16 otherwise alternate
    ''' on either arrow.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda4.Focus()

            Case Keys.Down
                Me.TextBox16.Focus()
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox15.Focus()

            Case Keys.Down
                Me.TextBox15.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' LineaFP = -1 marks that no payment line is selected, and EstadoFP = 0 resets the line state,
    ''' so the next acceptance starts from cleared fields.
    ''' </summary>
    Private Sub CmdNuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNuevo2.Click
        Call limpiarFP()
        Me.LineaFP = -1
        Me.EstadoFP = 0
        Me.TextBox51.Focus()
    End Sub
    Private Sub CmdBorrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBorrar2.Click
        Dim respuesta As Integer
        Dim myDelDataSet As DataSet
        ' LineaFP is a 1-based line number, so any value of 0 or below means nothing is selected.
        If Me.LineaFP <= 0 Then
            Call Mensaje("No ha selecionado ningún detalle para eliminar")
        Else
            Dim f2 As New frmMensaje()
            f2.lblMensaje.Text = "Desea eliminar la Forma de Cobro " & Me.TextBox51.Text.Trim() & "?"
            f2.ShowDialog()
            If f2.DialogResult = DialogResult.Yes Then

                myDelDataSet = New DataSet()
                ' Converts the 1-based line to a row index: LineaFP = 3 deletes row 2.
                respuesta = Me.LineaFP - 1
                detFormaCobro.Rows(respuesta).Delete()
                Dim Num As Integer
                For Num = 0 To detFormaCobro.Rows.Count - 1
                    detFormaCobro.Rows(Num).Item("Lin") = Num + 1
                Next

                ' TextBox6, TxtMoneda25 and TxtMoneda26 are enabled again only when the last
                ' payment line is gone.
                If (detFormaCobro.Rows.Count = 0) Then
                    Me.TextBox6.Enabled = True
                    Me.TxtMoneda25.Enabled = True
                    Me.TxtMoneda26.Enabled = True
                End If
                ' The grid is restyled and rebound to the detFormaCobro table of myDataSet so it
                ' shows the renumbered rows. The fields are then cleared and totals recomputed.
                Call MakeStyleFormaCobro()
                Me.dgformas.DataSource = myDataSet.Tables("detFormaCobro")
                Call limpiarFP()
                Me.EstadoFP = 0
                Call TotalFP()
            End If
            f2.Dispose()
        End If
    End Sub
    Private Sub CmdCargar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCargar1.Click

        Call AgregarFP()

    End Sub
    ''' <summary>
    ''' The installment fields call MoverLineaDeb when they get focus. The voucher fields further
    ''' down call MoverLinea instead.
    ''' </summary>
    Private Sub TextBox17_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.GotFocus
        Call MoverLineaDeb(sender, True)
    End Sub
    Private Sub TextBox19_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.GotFocus
        Call MoverLineaDeb(sender, True)
    End Sub
    Private Sub TxtMoneda9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda9.GotFocus
        Call MoverLineaDeb(sender, True)
    End Sub
    ''' <summary>
    ''' Converts the entered amount with the factor TxtMoneda25 / TxtMoneda11 and rounds to the
    ''' decimals of the installment currency. Unlike the load step, the conversion always applies.
    ''' An amount of 300 with TxtMoneda11 = 3 and TxtMoneda25 = 2 gives 200.
    ''' </summary>
    Private Sub CalcularImporteFactura()
        Dim Imp_Decimal As Integer

        Imp_Decimal = DecimalMoneda(Me.TextBox20.Tag)

        ' Inverse of the factor used when the installment was loaded. The 300 shown for a balance
        ' of 200 with TxtMoneda11 = 3 and TxtMoneda25 = 2 goes back to 200.
        Me.TxtMoneda13.Text = System.Math.Round(CDbl(Me.TxtMoneda9.Text) * CDbl(Me.TxtMoneda25.Text) / CDbl(Me.TxtMoneda11.Text), Imp_Decimal)
        Me.TxtMoneda13.TextoSQL(Me.TxtMoneda13.Text)
        Me.TxtMoneda13.TextoText(Me.TxtMoneda13.Text)
    End Sub
    Private Sub TextBox26_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.GotFocus
        Call MoverLinea(sender, True)
    End Sub
    Private Sub TextBox28_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.GotFocus
        Call MoverLinea(sender, True)
    End Sub
    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim DsTipoComprobante As DataSet
        ' Enter moves on to the voucher number. The "*" key (code 42) opens a lookup, but only in
        ' edit mode.
        If KeyAscii = 13 Then
            Me.TextBox28.Focus()
        End If

        If KeyAscii = 42 And Me.cmdGrabar.Enabled = True Then

            DsTipoComprobante = New DataSet()

            ' buscar_tabla runs first. The value of campo_clave_tablas after it returns selects
            ' the row whose NUMCODIGO is then bound to TextBox26.
            Call buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            Me.TextBox26.DataBindings.Clear()
            DsTipoComprobante.Dispose()
            DsTipoComprobante.Clear()

            DsTipoComprobante = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(campo_clave_tablas), Principal.EmpCodigo)
            Me.TextBox26.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsTipoComprobante, "Table.NUMCODIGO"))
            Me.TextBox26.Text = Me.TextBox26.Text.Trim
            ' Marking the key as handled keeps the "*" itself from being typed into the code.
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda4.Focus()

            Case Keys.Down
                Me.TextBox28.Focus()
        End Select
    End Sub
    Private Sub TextBox26_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.Validated
        Dim Codigo As Long
        Dim Descripcion As String

        ' The code is upper-cased and the description cleared before the lookup, so an unknown
        ' code never keeps the previous description.
        Me.TextBox26.Text = Me.TextBox26.Text.ToUpper()
        Me.TextBox27.Text = ""

        ' Tag holds the code returned for the typed text. A value of 0 means no match: a message
        ' appears and focus returns to the field.
        Codigo = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox26.Text, Principal.EmpCodigo)
        Me.TextBox26.Tag = Codigo

        If Codigo = 0 Then
            Call Mensaje("Codigo no existe...Verifique!!!")
            Me.TextBox26.Focus()
        Else
            Descripcion = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox26.Text, Principal.EmpCodigo)
            Me.TextBox27.Text = Descripcion
        End If
    End Sub
    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Alfa As Object
        ' Only digits, Backspace, Enter and "*" pass. Any other key sets KeyAscii to 0 and is
        ' discarded through e.Handled.
        Alfa = "0123456789" + Chr(Keys.Back) + Chr(13) + "*"
        If InStr(Alfa, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.cmdGrabar2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        ' Up jumps to the accept button, and Down returns to the voucher type, closing the loop of
        ' the voucher fields.
        Select Case e.KeyCode
            Case Keys.Up
                Me.cmdGrabar2.Focus()

            Case Keys.Down
                Me.TextBox26.Focus()
        End Select
    End Sub

End Class
