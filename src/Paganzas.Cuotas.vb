Partial Public Class Paganzas
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Runs only when the entered voucher number is non-empty, cmdGrabar is enabled and
    ''' EstadoFactura is not 2. It finds the purchase's CODCOMPRA for this company, voucher type
    ''' (TextBox17.Tag) and supplier (TextBox3.Tag). It then loads that purchase's payable data into
    ''' the detail controls and rejects it if the supplier differs, no balance is left, or the
    ''' currency differs from the receipt's.
    ''' </summary>
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox18.Validated
        Dim cod, codProveedor, codCuenta As Long, ds As DataSet

        If TextBox18.Text.Length > 0 Then
            If Me.cmdGrabar.Enabled = True Then
                If EstadoFactura <> 2 Then
                    cod = TextBox17.Tag
                    codProveedor = TextBox3.Tag
                    ' The company code is passed with extra AND conditions on voucher type and
                    ' supplier concatenated after it. The CODCOMPRA that comes back is kept in
                    ' TextBox18.Tag and is the key for every later lookup of this voucher.
                    TextBox18.Tag = sentFuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox18.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & cod & " AND CODPROVEEDOR = " & codProveedor & "  ")
                    ' Confirms the purchase has rows in FACTURAPAGAR. A result of 0 or less goes
                    ' to the "Comprobante no existe" branch, and the controls keep their previous
                    ' values.
                    codCuenta = sentFuncion.Validar_Tabla("CODCOMPRA", "FACTURAPAGAR", "CODCOMPRA", TextBox18.Tag, Principal.EmpCodigo)
                    If codCuenta > 0 Then
                        ds = New DataSet()
                        ds.Dispose()
                        ds.Clear()
                        ' Every detail control is unbound before rebinding, because WinForms
                        ' raises an error when a second binding targets a property that already
                        ' has one.
                        TxtMoneda9.DataBindings.Clear()
                        TxtMoneda14.DataBindings.Clear()
                        TxtMoneda11.DataBindings.Clear()
                        TextBox17.DataBindings.Clear()
                        TextBox18.DataBindings.Clear()
                        TextBox23.DataBindings.Clear()
                        TextBox20.DataBindings.Clear()
                        TextBox21.DataBindings.Clear()
                        TextBox19.DataBindings.Clear()
                        ' No installment filter is passed here, so the bound controls show the row
                        ' at the binding's current position in Table. That is the first
                        ' installment the query returns.
                        ds = SentPaganzas.Ventas_Debitos(TextBox18.Tag, Principal.EmpCodigo, "")
                        ' The supplier code goes to TextBox23.Tag, the balance to both TxtMoneda14
                        ' and TxtMoneda9, the currency code and number to TextBox20's Tag and
                        ' Text, the installment to TextBox19 and the exchange rate to TxtMoneda11.
                        TextBox23.DataBindings.Add(New Binding("Tag", ds, "Table.CODPROVEEDOR"))
                        TxtMoneda14.DataBindings.Add(New Binding("Text", ds, "Table.SALDO"))
                        TextBox20.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
                        TextBox20.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
                        TextBox19.DataBindings.Add(New Binding("Text", ds, "Table.CUOTACONSALDO"))
                        TxtMoneda11.DataBindings.Add(New Binding("Text", ds, "Table.COTIZACION1"))
                        TxtMoneda9.DataBindings.Add(New Binding("Text", ds, "Table.SALDO"))

                        ' Three checks run in order: supplier, balance, then currency. Each
                        ' rejection blanks the voucher number, resets its Tag to 0, clears the
                        ' balance and returns focus to TextBox18, so the user must type the
                        ' voucher again.
                        If TextBox3.Tag <> TextBox23.Tag Then
                            Mensaje("Comprobante no corresponde al Proveedor")
                            TextBox18.Text = ""
                            TextBox18.Tag = 0
                            TxtMoneda14.Text = ""
                            TextBox18.Focus()
                            Exit Sub
                        End If
                        ' Val gives 0 for empty or non-numeric text as well as for a real zero, so
                        ' a missing SALDO is handled like a fully paid voucher.
                        If Val(TxtMoneda14.Text) = 0 Then
                            Mensaje("Comprobante no posee saldo pendiente")
                            TextBox18.Text = ""
                            TextBox18.Tag = 0
                            TextBox23.Tag = ""
                            TxtMoneda14.Text = ""
                            TextBox18.Focus()
                            Exit Sub
                        End If
                        ' TextBox6.Tag holds the receipt's currency. This handler refuses a
                        ' voucher in another currency, whereas the installment handler below
                        ' accepts it and converts the amount.
                        If TextBox20.Tag <> TextBox6.Tag Then
                            Mensaje("Comprobante Debe ser de la misma moneda al Comprobante de Cobro")
                            TextBox18.Text = ""
                            TextBox18.Tag = 0
                            TxtMoneda14.Text = ""
                            TextBox18.Focus()
                            Exit Sub
                        End If

                        Dim MontoCotizacion As Decimal
                        If TextBox12.Text.Length > 0 Then
                            MontoCotizacion = TxtMoneda11.Text
                        End If

                        ' The balance and rate boxes are detached from the dataset before their
                        ' text is passed through TextoSQL and then TextoText. After this the shown
                        ' values are plain control text and are not tied to the dataset columns.
                        TxtMoneda14.DataBindings.Clear()
                        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

                        TxtMoneda11.DataBindings.Clear()
                        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

                        TxtMoneda14.TextoText(TxtMoneda14.Text)
                        TxtMoneda11.TextoText(TxtMoneda11.Text)


                    Else
                        ' Reached when the voucher number, type and supplier find no purchase with
                        ' FACTURAPAGAR rows.
                        Mensaje("Comprobante no existe")
                        TextBox18.Focus()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter jumps to the amount box. The '*' key (code 42), while saving is enabled, opens a
    ''' search grid listing the current voucher's installments that still have SALDOCUOTA above
    ''' zero.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TxtMoneda9.Focus()
        End If
        'ALT + *
        If tecla = 42 And Me.cmdGrabar.Enabled = True Then
            ' The description column is IMPORTECUOTA converted to text with its last six
            ' characters removed.
            Dim nombrecampo As String = "SUBSTRING(CONVERT(VARCHAR,F.IMPORTECUOTA),1, LEN (F.IMPORTECUOTA) - 6)", sentencia As String
            ' NumeroSql turns the typed voucher number into an integer literal, so blank or
            ' non-numeric text enters the clause as 0 instead of as raw text.
            sentencia = "F.CODCOMPRA = C.CODCOMPRA AND F.SALDOCUOTA > 0 AND C.CODPROVEEDOR = " & TextBox3.Tag & " AND C.NUMCOMPRA = " & NumeroSql(TextBox18.Text) & " AND C.CODEMPRESA = "
            Dim Lista As New Stock.BuscadoresGrilla
            Dim MHF As New Funcion.Funcion
            ' The search setup is written to Principal's fields before the dialog opens. The
            ' purchase key goes in CodigoBus and the installment number in NumCodigoBus.
            Principal.CodigoBus = "F.CODCOMPRA"
            Principal.NumCodigoBus = "F.NUMEROCUOTA"
            Principal.DescripcionBus = nombrecampo
            Principal.NombretablaBus = "FACTURAPAGAR F, COMPRAS C"
            Lista.sentencia_where = sentencia
            Lista.Text = "Cuota Comprobante"
            Lista.ShowDialog()

            ' On OK the chosen key goes to TextBox19.Tag and the installment number to its Text.
            ' Marking the key as handled keeps the '*' out of the box whether or not a row was
            ' chosen.
            If Lista.DialogResult = DialogResult.OK Then
                Dim RESULTADO_ As parametros
                RESULTADO_ = Lista.ResultadoBusqueda

                TextBox19.Tag = RESULTADO_.CodBuscar
                TextBox19.Text = RESULTADO_.NumBuscar

            End If
            Lista.Dispose()
            e.Handled = True
        End If
        ' A null character (code 0) is swallowed.
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' First rejects an installment already in detFactura for the same voucher number. It then
    ''' reloads the voucher filtered to that installment and checks supplier and balance. Last, it
    ''' fills the amount to pay, converted to the receipt currency when the two currencies differ.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox19.Validated
        Dim cod, codProveedor, codCuenta As Long, ds As DataSet
        Dim i As Integer
        Dim existe As Integer = 0
        If TextBox19.Text.Length > 0 Then
            If Me.cmdGrabar.Enabled = True Then
                If EstadoFactura <> 2 Then
                    If detFactura.Rows.Count > 0 Then
                        For i = 0 To detFactura.Rows.Count - 1
                            ' A duplicate is a row whose NumCompra equals the typed voucher number
                            ' and whose Cuota equals the typed installment. The scan stops at the
                            ' first match.
                            If detFactura.Rows(i).Item("NumCompra") = Me.TextBox18.Text Then
                                If detFactura.Rows(i).Item("Cuota") = TextBox19.Text Then
                                    existe = 1
                                    Exit For
                                End If
                            End If
                        Next
                        If EstadoFactura = 2 Then
                            existe = 0
                        End If
                        If existe > 0 Then
                            Mensaje("Esta cuota ya existe en el Detalle")
                            TextBox19.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If
        If TextBox19.Text.Length > 0 Then
            If cmdGrabar.Enabled = True Then
                If Not EstadoFactura = 2 Then
                    cod = TextBox17.Tag
                    codProveedor = TextBox3.Tag
                    ' Repeats the voucher lookup from TextBox18_Validated so TextBox18.Tag matches
                    ' the current voucher number before the installment query.
                    TextBox18.Tag = sentFuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox18.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & cod & " AND CODPROVEEDOR = " & codProveedor & " ")
                    codCuenta = sentFuncion.Validar_Tabla("CODCOMPRA", "FACTURAPAGAR", "CODCOMPRA", TextBox18.Tag, Principal.EmpCodigo)
                    If codCuenta > 0 Then
                        ds = New DataSet()
                        ds.Dispose()
                        ds.Clear()
                        TxtMoneda9.DataBindings.Clear()
                        TxtMoneda14.DataBindings.Clear()
                        TxtMoneda11.DataBindings.Clear()
                        TextBox17.DataBindings.Clear()
                        TextBox18.DataBindings.Clear()
                        TextBox23.DataBindings.Clear()
                        TextBox20.DataBindings.Clear()
                        TextBox21.DataBindings.Clear()
                        TextBox19.DataBindings.Clear()
                        ' The extra filter limits Ventas_Debitos to the typed installment.
                        ' NumeroSql turns a blank or non-numeric entry into 0.
                        ds = SentPaganzas.Ventas_Debitos(TextBox18.Tag, Principal.EmpCodigo, "AND FC.NUMEROCUOTA = " & NumeroSql(TextBox19.Text) & " ")
                        TextBox23.DataBindings.Add(New Binding("Tag", ds, "Table.CODPROVEEDOR"))
                        TxtMoneda14.DataBindings.Add(New Binding("Text", ds, "Table.SALDO"))
                        TextBox20.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
                        TextBox20.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
                        TextBox19.DataBindings.Add(New Binding("Text", ds, "Table.CUOTACONSALDO"))
                        TxtMoneda11.DataBindings.Add(New Binding("Text", ds, "Table.COTIZACION1"))
                        TxtMoneda9.DataBindings.Add(New Binding("Text", ds, "Table.SALDO"))

                        If TextBox3.Tag <> TextBox23.Tag Then
                            Mensaje("Comprobante no corresponde al Proveedor")
                            TextBox18.Text = ""
                            TextBox18.Tag = 0
                            TxtMoneda14.Text = ""
                            TextBox18.Focus()
                            Exit Sub
                        End If
                        ' Only supplier and balance are checked here. A currency difference is
                        ' converted further down, not rejected.
                        If Val(TxtMoneda14.Text) = 0 Then
                            Mensaje("Comprobante no posee saldo pendiente")
                            TextBox18.Text = ""
                            TextBox18.Tag = 0
                            TextBox23.Tag = ""
                            TxtMoneda14.Text = ""
                            TextBox18.Focus()
                            Exit Sub
                        End If
                        Dim MontoCotizacion As Decimal
                        If TextBox12.Text.Length > 0 Then
                            MontoCotizacion = TxtMoneda11.Text
                        End If
                        TxtMoneda13.Tag = DecimalMoneda(TextBox20.Tag)

                        ' Unbinding TxtMoneda9 lets the amount to pay be rewritten locally.
                        ' TxtMoneda13 receives the balance in the voucher's own currency, and
                        ' TxtMoneda9 may then be replaced with the converted value.
                        TxtMoneda9.DataBindings.Clear()

                        TxtMoneda13.Tag = 0
                        TxtMoneda13.Text = TxtMoneda9.Text
                        If TextBox20.Tag <> TextBox6.Tag Then
                            ' The balance is multiplied by the voucher rate (TxtMoneda11), divided
                            ' by the receipt rate (TxtMoneda25) and rounded to cantdecimalRecibo
                            ' places. For example, a balance of 100 at rate 20 with a receipt rate
                            ' of 4 gives 500. CDbl throws on empty or non-numeric rate text.
                            TxtMoneda9.Text = Math.Round(CDbl(TxtMoneda9.Text) * CDbl(TxtMoneda11.Text) / CDbl(TxtMoneda25.Text), Me.cantdecimalRecibo)
                        End If
                        TxtMoneda9.TextoText(TxtMoneda9.Text)
                        TxtMoneda13.TextoText(TxtMoneda13.Text)
                        TxtMoneda14.TextoText(TxtMoneda14.Text)
                    Else
                        Mensaje("Comprobante no Existe")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter in the amount box checks the amount against the installment balance and against the
    ''' receipt amount. If both pass, it adds the detail line and prepares for the next one. Nothing
    ''' happens unless saving is enabled.
    ''' </summary>
    Private Sub TxtMoneda9_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If Me.cmdGrabar.Enabled = True Then
            If tecla = Keys.Enter Then
                If TxtMoneda9.Text.Trim = "" Then
                    Mensaje("Debe Ingresar un importe....")
                    TxtMoneda9.Focus()
                    Exit Sub
                End If
                ' An empty receipt amount or detail amount is set to 0 so the Decimal conversions
                ' below have a numeric string to work with.
                If TxtMoneda15.TextLength = 0 Then TxtMoneda15.Text = 0
                If TxtMoneda9.TextLength = 0 Then TxtMoneda9.Text = 0
                Dim SaldoRecibo, SaldoDeuda, SaldoCuota As Decimal
                SaldoRecibo = TxtMoneda15.Text
                SaldoDeuda = TxtMoneda9.Text
                If TxtMoneda14.Text.Length = 0 Then TxtMoneda14.Text = 0
                SaldoCuota = TxtMoneda14.Text

                ' The installment balance is converted with the same formula as in
                ' TextBox19_Validated, so both sides of the comparison are in the receipt
                ' currency. For example, a balance of 100 at rate 20 with a receipt rate of 4
                ' allows up to 500.
                If TextBox20.Tag <> TextBox6.Tag Then
                    SaldoCuota = Math.Round(CDbl(TxtMoneda14.Text) * CDbl(TxtMoneda11.Text) / CDbl(TxtMoneda25.Text), Me.cantdecimalRecibo)
                End If
                If SaldoDeuda > SaldoCuota Then
                    Mensaje("Importe Supera al Saldo de la Cuota")
                    TxtMoneda9.Focus()
                    Exit Sub
                End If
                ' TxtMoneda15 is the receipt amount compared against. An amount above it is
                ' refused even when the installment balance would allow it.
                If SaldoDeuda > SaldoRecibo Then
                    Mensaje("Importe Supera al Total del Recibo")
                    TxtMoneda9.Focus()
                    Exit Sub
                End If
                ' The steps run in order: compute the amount, add the line, clear the entry
                ' fields, recompute the totals. Focus then returns to TextBox17 to start the next
                ' detail line.
                CalcularImporteFactura()
                AgregarFactura()
                limpiarFactura()
                TotalFacturas()
                TextBox17.Focus()
            End If
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The button adds the line without the balance and receipt checks made on Enter in TxtMoneda9
    ''' and without calling CalcularImporteFactura. It recomputes totals before clearing the entry
    ''' fields.
    ''' </summary>
    Private Sub CmdGrabar1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdGrabar1.Click
        AgregarFactura()
        TotalFacturas()
        limpiarFactura()
    End Sub
    ''' <summary>
    ''' Checks the payment-method entry in a fixed order: method, currency, a non-empty and non-zero
    ''' amount, then rate. It stops at the first missing value with a message and focus on that
    ''' field, and adds the entry only when every check passes.
    ''' </summary>
    Private Sub cmdGrabar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar2.Click
        Dim total As Decimal
        If TextBox51.Text.Length = 0 Then
            Mensaje("Ingrese Forma de Pago")
            TextBox51.Focus()
        Else
            If TextBox50.Text.Length = 0 Then
                Mensaje("Ingrese la Moneda")
                TextBox50.Focus()
            Else
                If TxtMoneda4.Text.Length = 0 Then
                    Mensaje("Ingrese Importe de Forma de Pago")
                    TxtMoneda4.Focus()
                Else
                    ' Assigning the text to a Decimal throws on non-numeric input. A zero amount
                    ' gets the same message as an empty one.
                    total = TxtMoneda4.Text
                    If total = 0 Then
                        Mensaje("Ingrese Importe de Forma de Pago")
                        TxtMoneda4.Focus()
                    Else
                        If TxtMoneda5.Text.Length = 0 Then
                            Mensaje("Ingrese Cotizacion")
                            TxtMoneda5.Focus()
                        Else
                            ' Payment methods "CHE" and "2" also require a bank in TextBox7. Every
                            ' other code skips this check.
                            Select Case TextBox51.Text
                                Case "CHE"
                                    If TextBox7.Text.Length = 0 Then
                                        Mensaje("Ingrese el Banco")
                                        TextBox7.Focus()
                                        Exit Sub
                                    End If
                                Case "2"
                                    If TextBox7.Text.Length = 0 Then
                                        Mensaje("Ingrese el Banco")
                                        TextBox7.Focus()
                                        Exit Sub
                                    End If
                            End Select
                            AceptaFP()
                            TotalFP()
                            ' mFPAgregada is read after AceptaFP and TotalFP have both run. When
                            ' it is false the entry stays on screen instead of being cleared and
                            ' refocused.
                            If Not mFPAgregada Then Exit Sub
                            limpiarFP()
                            TextBox51.Focus()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter sets the TextBox12 flag from the current choice. The second test overrides the first,
    ''' so the result is "1" only when the selected item's text is "Afecta Comprobantes", and "0"
    ''' otherwise.
    ''' </summary>
    Private Sub CheckedListBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles CheckedListBox1.KeyPress

        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            If CheckedListBox1.SelectedIndex = 0 Then
                TextBox12.Text = "1"
            Else
                TextBox12.Text = "0"
            End If
            If CheckedListBox1.SelectedItem = "Afecta Comprobantes" Then
                TextBox12.Text = "1"
            Else
                TextBox12.Text = "0"
            End If
            TextBox51.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Makes the checked list act as a single choice: every item is unchecked, then only the
    ''' selected one is checked. SetItemChecked throws if SelectedIndex is -1. The flag in TextBox12
    ''' is then derived the same way as on Enter.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        Dim ind As Integer = CheckedListBox1.SelectedIndex, i As Integer
        For i = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, False)
        Next
        CheckedListBox1.SetItemChecked(ind, True)
        If CheckedListBox1.SelectedIndex = 0 Then
            TextBox12.Text = "1"
        Else
            TextBox12.Text = "0"
        End If
        If CheckedListBox1.SelectedItem = "Afecta Comprobantes" Then
            TextBox12.Text = "1"
        Else
            TextBox12.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Keeps the list in step with the flag. Val of "1" selects item 0, and any other value,
    ''' including empty text, selects item 1. When the index changes, this raises
    ''' CheckedListBox1_SelectedIndexChanged, which rewrites TextBox12 from the selected item's
    ''' text.
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox12.TextChanged
        If Val(TextBox12.Text) = 1 Then
            CheckedListBox1.SelectedIndex = 0
        Else
            CheckedListBox1.SelectedIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' On leaving the list, the flag is set again from the selected item's text, the same rule as
    ''' on Enter.
    ''' </summary>
    Private Sub CheckedListBox1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles CheckedListBox1.Validated
        If CheckedListBox1.SelectedItem = "Afecta Comprobantes" Then
            TextBox12.Text = "1"
        Else
            TextBox12.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' These KeyDown handlers map the Up and Down arrows to the previous and next field. They form
    ''' the chain TextBox5, TextBox9, TextBox6, TxtMoneda25, TxtMoneda26, TxtMoneda1, TxtMoneda2,
    ''' TextBox51, TextBox50, TxtMoneda5, TxtMoneda6, TxtMoneda4, and Down from TxtMoneda4 wraps
    ''' back to TextBox51.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox9.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up '38 
                TextBox5.Focus()
            Case Keys.Down '40
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda25_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda25.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up '38 
                TextBox6.Focus()
            Case Keys.Down '40
                TxtMoneda26.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda26_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda26.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up '38 
                TxtMoneda25.Focus()
            Case Keys.Down '40
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up '38 
                TxtMoneda26.Focus()
            Case Keys.Down '40
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up '38 
                TxtMoneda1.Focus()
            Case Keys.Down '40
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda2.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up '38 
                TxtMoneda1.Focus()
            Case Keys.Down '40
                TextBox51.Focus()
        End Select
    End Sub

    Private Sub TextBox51_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox51.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up '38 
                TxtMoneda2.Focus()
            Case Keys.Down '40
                TextBox50.Focus()
        End Select
    End Sub

    Private Sub TextBox50_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox50.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up '38 
                TextBox51.Focus()
            Case Keys.Down '40
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda5.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up '38 
                TextBox50.Focus()
            Case Keys.Down '40
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda6.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up '38 
                TxtMoneda5.Focus()
            Case Keys.Down '40
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda4.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up '38 
                TxtMoneda6.Focus()
            Case Keys.Down '40
                TextBox51.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox24 and TextBox25 pass focus straight on, to the currency box and the rate box
    ''' respectively, as soon as they receive it.
    ''' </summary>
    Private Sub TextBox24_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox24.GotFocus
        TextBox50.Focus()
    End Sub

    Private Sub TextBox25_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox25.GotFocus
        TxtMoneda5.Focus()
    End Sub

    ''' <summary>
    ''' Bank details form their own loop: TextBox7, TextBox11, TextBox13, TextBox14, with Down from
    ''' TextBox14 wrapping to TextBox7. Up from TextBox7 returns to the amount box TxtMoneda4.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox7.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up '38 
                TxtMoneda4.Focus()
            Case Keys.Down '40
                TextBox11.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox8 hands focus to the bank box TextBox7 as soon as it receives it.
    ''' </summary>
    Private Sub TextBox8_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox8.GotFocus
        TextBox7.Focus()
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox11.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up '38 
                TextBox7.Focus()
            Case Keys.Down '40
                TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox13.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up '38 
                TextBox11.Focus()
            Case Keys.Down '40
                TextBox14.Focus()
        End Select
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox14.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up '38 
                TextBox13.Focus()
            Case Keys.Down '40
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Starts a fresh payment-method entry. After clearing the fields it sets LineaFP to -1 and
    ''' EstadoFP to 0, so whatever reads those fields next sees no current line and the initial
    ''' state.
    ''' </summary>
    Private Sub CmdNuevo2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdNuevo2.Click
        limpiarFP()
        LineaFP = -1
        EstadoFP = 0
        TextBox51.Focus()
    End Sub

    ''' <summary>
    ''' Turns text into a Long for building SQL strings. Nothing, non-numeric text such as "12A",
    ''' and values outside the Long range give 0. Surrounding spaces are trimmed, so " 45 " gives
    ''' 45, and a sign is kept, so "-7" gives -7.
    ''' </summary>
    Private Shared Function NumeroSql(ByVal texto As String) As Long
        Dim numero As Long
        If texto Is Nothing OrElse Not Long.TryParse(texto.Trim(), numero) Then
            numero = 0
        End If
        Return numero
    End Function



End Class
