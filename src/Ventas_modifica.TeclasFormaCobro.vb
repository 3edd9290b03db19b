' Handles keyboard and validation events for the payment-method panel of the sale-editing form.
' The panel has shared fields for payment method, currency, two exchange rates and amount, plus
' check, card and credit-note tabs. Enter moves focus forward along a fixed chain, and the arrow
' keys cycle within each group. '*' opens the MdBuscador lookup, whose key, number and description
' are copied into the field's Tag, Text and companion label. Validated handlers resolve typed
' codes through funcion and look for duplicate checks and credit notes. Credit-note rows in
' dtNotaCredito are tied to payment rows in dtFormaCobro through their shared "Linea" value.
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

#Region "Nota de Crédito"

    ''' <summary>
    ''' Adds a credit note from TextBox33. Empty input, or a number already in dtNotaCredito (the
    ''' row being edited skipped), is reported and sets aceptar to False.
    ''' </summary>
    Private Sub AgregarNotaCredito()
        Dim i As Integer
        If TextBox33.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage5
            Mensajes("Ingrese un Numero")
            aceptar = False
            TextBox33.Focus()
        Else
            ' NumNotaCredito takes the untrimmed text, and that is the value compared with each
            ' row's "Numero" below.
            NumNotaCredito = TextBox33.Text
            For i = 0 To dtNotaCredito.Rows.Count - 1
                If (modificarNotaCredito = False OrElse dtFormaCobro.Rows(lineaCobro).Item("Linea") <> dtNotaCredito.Rows(i).Item("Linea")) AndAlso NumNotaCredito = dtNotaCredito.Rows(i).Item("Numero") Then
                    TabControl1.SelectedTab = TabPage5
                    Mensajes("Ya ha ingresado este Número")
                    aceptar = False
                    TextBox33.Focus()
                    Exit Sub
                End If
            Next
            ' Reached only when no duplicate was found, because the Exit Sub above skips these
            ' four calls.
            LimpiarNotaCredito()
            MakeDatasetNotaCredito()
            MakeStyleNotaCredito()
            MostrarDataGridCaja()
        End If
    End Sub
    Private Sub EliminaNotaCredito()
        Dim l, i As Integer

        ' Removes at most one note, the first whose Linea matches the current payment row; if none
        ' matches, nothing changes. Exit For also stops the loop right after Delete alters the row
        ' collection.
        l = dtFormaCobro.Rows(lineaCobro).Item("Linea")
        For i = 0 To dtNotaCredito.Rows.Count - 1
            If dtNotaCredito.Rows(i).Item("Linea") = l Then
                dtNotaCredito.Rows(i).Delete()
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' Same search as EliminaNotaCredito, but the payment row index is passed in instead of read
    ''' from lineaCobro, so the note of any payment row can be removed.
    ''' </summary>
    Private Sub EliminaNotaCreditoParaModificar(ByVal LineaEliminar As Integer)
        Dim l, i As Integer

        l = dtFormaCobro.Rows(LineaEliminar).Item("Linea")
        For i = 0 To dtNotaCredito.Rows.Count - 1
            If dtNotaCredito.Rows(i).Item("Linea") = l Then
                dtNotaCredito.Rows(i).Delete()
                Exit For
            End If
        Next

    End Sub
    Private Sub SeleccionaNotaCredito()
        Dim r As DataRow
        ' Rows.Find searches by primary key, so dtNotaCredito must have its key on the Linea
        ' value, and a note row is expected to exist for the current payment line.
        r = dtNotaCredito.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))
        TextBox33.Text = r("Numero")
    End Sub

    Private Sub TxtMoneda12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged

        ' importeTotal follows the text on every change; empty or non-numeric text resets it to 0
        ' rather than keeping the previous amount.
        If IsNumeric(TxtMoneda12.Text) Then
            importeTotal = CDec(TxtMoneda12.Text)

        Else

            importeTotal = 0
        End If

    End Sub
    Private Sub MonedaPredeterminadaCobro()
        Try
            Dim ds As New DataSet
            ' The returned DataSet's "Table" supplies the default currency row. Existing bindings
            ' are cleared first because WinForms refuses a second binding to the same control
            ' property.
            ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox24.DataBindings.Clear()
            Label45.DataBindings.Clear()

            Label45.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))

            ' Read after binding, so codmoneda and Moneda hold the default currency just bound.
            codmoneda = TextBox24.Tag
            Moneda = TextBox24.Text

            ' MonedaCotizacionCobro reads TextBox24.Tag, so it must run after the Tag binding
            ' above.
            DecimalMonedaCobro()
            MonedaCotizacionCobro()
        Catch

        Finally
            ' Runs in Finally, so the warning appears both when the lookup threw (the Catch
            ' swallows it) and when it returned no row.
            If TextBox24.Text = "" Then
                Mensajes("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub
    Private Sub MonedaCotizacionCobro()
        Try
            Dim ds As New DataSet
            ' The quote is fetched for the currency key in TextBox24.Tag and the date text of
            ' Fecha1.
            ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox24.Tag, Fecha1.FechaCadena)
            TxtMoneda30.DataBindings.Clear()
            TxtMoneda29.DataBindings.Clear()

            ' Binding and then clearing at once copies the first row's two buying rates into the
            ' boxes as plain text and leaves the boxes unbound and editable.
            TxtMoneda30.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Compra"))
            TxtMoneda29.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2Compra"))

            TxtMoneda30.DataBindings.Clear()
            TxtMoneda29.DataBindings.Clear()

            DecimalCotizacion()
            TxtMoneda30.TextoSQL(TxtMoneda30.Text)
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        Catch
            ' On any failure both rates are blanked, which makes the Finally check report the
            ' missing quote.
            TxtMoneda30.Text = ""
            TxtMoneda29.Text = ""
        Finally
            ' Only the first rate decides the warning; an empty second rate alone is not reported.
            If TxtMoneda30.Text.Length = 0 Then
                Mensajes("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        ' The lookup is limited to methods with CAJA = 1 and its result text is shown through
        ' Mensajes. Tag then holds the resolved key, copied into codForCobro, and the trimmed
        ' number into FormaCobro.
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox23, Label48, "CODFORCOBRO", "TIPOFORMACOBRO", "DESFORCOBRO", "CAJA = 1 AND NUMFORCOBRO", EmpCodigo))
        codForCobro = TextBox23.Tag
        FormaCobro = TextBox23.Text.Trim

    End Sub

    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
        ' Currency is handled only once a payment method has been entered.
        If TextBox23.Text.Trim <> "" Then

            Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox24, Label45, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
            ' cmdSalirFormaCobro.Enabled gates the follow-up work here and in the other Validated
            ' handlers; while it is disabled only the plain lookup runs.
            If cmdSalirFormaCobro.Enabled = True Then
                ' An empty currency falls back to the default currency and jumps focus to the
                ' first exchange rate.
                If TextBox24.Text.Trim = "" Then
                    MonedaPredeterminadaCobro()
                    TxtMoneda30.Focus()
                Else
                    MonedaCotizacionCobro()
                    codmoneda = TextBox24.Tag
                    Moneda = TextBox24.Text
                    DecimalMonedaCobro()
                End If
            End If
            ' Same currency as TextBox6: the outstanding difference is proposed unchanged, rounded
            ' to canDecimalesFormaCobro places.
            If Moneda = TextBox6.Text Then
                TxtMoneda28.Text = Math.Round(diferencia, canDecimalesFormaCobro)
            Else
                ' Otherwise the difference is multiplied by TxtMoneda1's rate and divided by
                ' TxtMoneda30's rate. Example: difference 100, TxtMoneda1 20, TxtMoneda30 40 gives
                ' 100 * 20 / 40 = 50. A zero or non-numeric rate skips the conversion and leaves
                ' TxtMoneda28 as it was.
                If IsNumeric(TxtMoneda30.Text) AndAlso CDec(TxtMoneda30.Text) <> 0 Then
                    aux = TxtMoneda1.Text
                    importeAuxiliar = diferencia * aux
                    aux = TxtMoneda30.Text
                    TxtMoneda28.Text = Math.Round((importeAuxiliar / aux), canDecimalesFormaCobro)
                End If
            End If
            TxtMoneda28.TextoSQL(TxtMoneda28.Text)
        End If
    End Sub
    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox30, Label55, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", EmpCodigo))

    End Sub
    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        If cmdSalirFormaCobro.Enabled = True Then
            ' And evaluates both sides; the duplicate search runs only when both bank and check
            ' number are filled.
            If TextBox30.Text.Length <> 0 And TextBox27.Text.Length <> 0 Then
                ' The bank key is looked up from its number and concatenated into the filter, so
                ' the duplicate check is per bank.
                TextBox30.Tag = funcion.Descripcion_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox30.Text, EmpCodigo)

                If funcion.Validar_Tabla_cod_string("NUMCHEQUE", "CAJACHEQUESRECIBIDOS", "CODBANCO = " & TextBox30.Tag & " AND NUMCHEQUE", TextBox27.Text.Trim, EmpCodigo) Then
                    Mensajes("Este Cheque ya existe en el Banco " & Label55.Text.Trim)
                    ' Focus goes back to the check number, but the typed text is kept.
                    TextBox27.Focus()
                Else
                    Mensajes("Cheque nuevo")
                End If
            End If
        End If
    End Sub
    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox29, Label51, "CODESTADO", "ESTADOCHEQUE", "DESESTADO", "NUMESTADO", EmpCodigo))
    End Sub
    Private Sub TextBox28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.Validated
        If cmdSalirFormaCobro.Enabled = True Then
            If TextBox28.Text.Trim <> "" Then
                ' IsDate follows the current culture's date format. Invalid text is reported and
                ' cleared; blank or valid text is left as typed.
                If Not IsDate(TextBox28.Text.Trim) Then
                    Mensajes("La fecha esta mal escrita")
                    TextBox28.Text = ""
                Else

                End If
            End If
        End If
    End Sub
    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox32, Label56, "CODTARJETA", "TIPOTARJETA", "DESTARJETA", "NUMTIPOTARJE", EmpCodigo))
    End Sub
    Private Sub TextBox33_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.Validated
        If cmdSalirFormaCobro.Enabled = True Then
            If TextBox33.Text.Length <> 0 And TextBox23.Text.Length <> 0 Then
                ' The note number is searched in CAJANOTACREDITO under the payment method's key,
                ' without a company filter; a hit clears the field.
                If funcion.Validar_Tabla_Sin_Empresa("NUMNOTACREDITO", "CAJANOTACREDITO", "CODFORCOBRO = " & TextBox23.Tag & " AND NUMNOTACREDITO", TextBox33.Text.Trim) Then
                    Mensajes("Esta Nota de Credito ya existe!")
                    TextBox33.Text = ""
                Else
                    Mensajes("Nota de Credito nueva")
                End If
            End If
        End If
    End Sub

    Private Sub TextBox23_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        ' KeyPress pattern shared by the lookup fields: a character not in StringCadena becomes 0
        ' and is swallowed below. Enter (13) moves focus, and '*' (42) opens the lookup.
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then

                ' Enter on an empty method clears the payment entry and jumps to the exit button
                ' instead of continuing to currency.
                If TextBox23.Text.Trim = "" Then
                    LimpiarFormaCobro()
                    cmdSalirFormaCobro.Focus()
                Else
                    TextBox24.Focus()
                End If

            End If
            If KeyAscii = 42 Then
                ' The lookup is restricted to CAJA = 1, like the Validated check.
                MdBuscador.Buscar_Tabla("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Buscar Forma de Cobro", "CAJA = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of "0" means nothing was chosen, so the fields keep their values.
                ' e.Handled keeps the '*' out of the box either way.
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox23.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox23.Text = MdBuscador.Campo_numero_tablas
                    Label48.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox24_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter on currency skips both rate boxes and goes straight to the amount.
                TxtMoneda28.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Monedas", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox24.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox24.Text = MdBuscador.Campo_numero_tablas
                    Label45.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' This handler has no character filter. KeyAscii is 0 only for a typed NUL, so other input
        ' passes through.
        If KeyAscii = 13 Then
            TxtMoneda29.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TxtMoneda28.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda28.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then

            ' The first three characters of the method number pick the detail tab. "CHE" opens
            ' checks and "TAR" opens cards. Because three characters are compared, the "NC" case
            ' matches only when the trimmed text is exactly "NC". Any other method clears all
            ' three detail tabs.
            Select Case Mid(TextBox23.Text.Trim, 1, 3)
                Case "CHE"
                    TabControl1.SelectedTab = TabPage3
                    TextBox30.Focus()
                    'CARGAR FECHA DE COBRO AL CHEQUE CREADO
                    TextBox26.Tag = TextBox2.Tag
                    ' The new check's collection date is copied from TextBox2's Tag and Label19's
                    ' text.
                    TextBox26.Text = Label19.Text
                Case "TAR"
                    ' The card and note tabs are opened only while their first field is empty;
                    ' otherwise focus stays on the amount.
                    If TextBox32.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage4
                        TextBox32.Focus()
                    End If

                Case "NC"
                    If TextBox33.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage5
                        TextBox33.Focus()
                    End If

                Case Else
                    LimpiarCheque()
                    LimpiarTarjeta()
                    LimpiarNotaCredito()
                    cmdAceptaFormaCobro.Focus()
            End Select
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox30_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox27.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox30.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox30.Text = MdBuscador.Campo_numero_tablas
                    Label55.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox29.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox29_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter here continues the check chain: bank, number, state, TextBox26, TextBox28.
                TextBox26.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("ESTADOCHEQUE", "DESESTADO", "CODESTADO", "NUMESTADO", "Buscar Estados de Cheques", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox29.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox29.Text = MdBuscador.Campo_numero_tablas
                    Label51.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub
    Private Sub TextBox26_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox28.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox28_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim cadena As String
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' This date field uses its own allowed set: digits, '/', '*', backspace, Enter and space.
        ' '*' fills in funFecha() instead of typing the star.
        cadena = "0123456789/*" & Chr(8) & Chr(13) & " "
        If InStr(cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then

                ' Enter on the last check field returns to the main payment tab and the accept
                ' button.
                TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaCobro.Focus()

            End If
            If KeyAscii = 42 Then
                TextBox28.Text = funFecha()
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox32_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' After the card type, Enter moves to TextBox31, whose own Enter goes back to the
                ' accept button.
                TextBox31.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", "Buscar Tipo de Tarjetas", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox32.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox32.Text = MdBuscador.Campo_numero_tablas
                    Label56.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox31_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter on the card's last field or the credit-note field returns to TabPage2 and the
        ' accept button.
        If KeyAscii = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaCobro.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox33_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaCobro.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        ' The arrows cycle the general group: TextBox23, TextBox24, TxtMoneda30, TxtMoneda29,
        ' TxtMoneda28, wrapping at both ends.
        If e.KeyCode = Keys.Up Then
            TxtMoneda28.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox24.Focus()
        End If
    End Sub
    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox23.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda30.Focus()
        End If
    End Sub
    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox24.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda29.Focus()
        End If
    End Sub
    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda30.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda28.Focus()
        End If

    End Sub
    Private Sub TxtMoneda28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda28.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda29.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox23.Focus()
        End If

    End Sub
    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        ' The check group cycles the same way: TextBox30, TextBox27, TextBox29, TextBox26,
        ' TextBox28, wrapping at both ends.
        If e.KeyCode = Keys.Up Then
            TextBox28.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox27.Focus()
        End If
    End Sub
    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox30.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox29.Focus()
        End If

    End Sub
    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox27.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox26.Focus()
        End If

    End Sub
    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox29.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox28.Focus()
        End If

    End Sub
    Private Sub TextBox28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox26.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox30.Focus()
        End If
    End Sub


#End Region


End Class
