' Code for a customer-collection form that builds the in-memory detail tables for credit-note and
' "definido" payment lines, loads a saved collection by code into the header controls, and moves
' focus between fields with Enter and the arrow keys. EncontrarCobro binds the controls to a
' freshly fetched dataset, trims the displayed values, then detaches the currency boxes and
' reformats them through TextoSQL. It then takes the receipt's decimal count from the currency
' code and reloads payment forms and affected invoices before recomputing both totals.
' cargaFormaPago checks the payment-form entry fields in a fixed order and stops at the first one
' missing, and only then calls AceptaFP.
Imports SentCobranzas.Cobranzas

Partial Public Class CobroCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checking one of these copies its Tag into a quote box: the cot1 pair feeds TxtMoneda25 and
    ''' the cot2 pair feeds TxtMoneda26.
    ''' </summary>
    Friend WithEvents cot1venta As System.Windows.Forms.RadioButton
    Friend WithEvents cot1compra As System.Windows.Forms.RadioButton
    Friend WithEvents cot2venta As System.Windows.Forms.RadioButton
    Friend WithEvents cot2compra As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Replaces detNCredito with a new, empty table each time it runs, so rows already held in the
    ''' old table are not carried over.
    ''' </summary>
    Private Sub MakeTablaNCredito()

        detNCredito = New DataTable("detNCredito")

        Dim colLin As New DataColumn("Lin", GetType(System.Int64))
        Dim colTipCom As New DataColumn("TipCom", GetType(System.String))
        Dim colDesTipCom As New DataColumn("DesTipCom", GetType(System.String))
        Dim colCodTipCom As New DataColumn("CodTipCom", GetType(System.Int64))
        Dim colNroCredito As New DataColumn("NroCredito", GetType(System.String))
        Dim colCodMoneda As New DataColumn("CodMoneda", GetType(System.Int64))
        Dim colMoneda As New DataColumn("Moneda", GetType(System.String))
        Dim colImporte As New DataColumn("Importe", GetType(System.Decimal))
        Dim colImpRecibo As New DataColumn("ImpRecibo", GetType(System.Decimal))
        Dim colCotizacion1 As New DataColumn("Cotizacion1", GetType(System.Decimal))
        Dim colCotizacion2 As New DataColumn("Cotizacion2", GetType(System.Decimal))
        Dim colCantidadDecimales As New DataColumn("CantidadDecimales", GetType(System.Int64))
        Dim collineaFP As New DataColumn("LineaFP", GetType(System.Int64))
        Dim colTipoFP As New DataColumn("CodTipoFP", GetType(System.Int64))

        ' Columns are added in this order, not in declaration order, so index-based access sees
        ' Lin, CodTipoFP, TipCom, DesTipCom, NroCredito, CodTipCom, and then the currency, amount
        ' and quote columns, with LineaFP last.
        detNCredito.Columns.Add(colLin)
        detNCredito.Columns.Add(colTipoFP)
        detNCredito.Columns.Add(colTipCom)
        detNCredito.Columns.Add(colDesTipCom)
        detNCredito.Columns.Add(colNroCredito)
        detNCredito.Columns.Add(colCodTipCom)
        detNCredito.Columns.Add(colCodMoneda)
        detNCredito.Columns.Add(colMoneda)
        detNCredito.Columns.Add(colImporte)
        detNCredito.Columns.Add(colImpRecibo)
        detNCredito.Columns.Add(colCotizacion1)
        detNCredito.Columns.Add(colCotizacion2)
        detNCredito.Columns.Add(colCantidadDecimales)
        detNCredito.Columns.Add(collineaFP)

    End Sub

    ''' <summary>
    ''' Enter (code 13) jumps to cmdGrabar2. vChar is never changed here, so a key is suppressed
    ''' only when the typed character itself has code 0.
    ''' </summary>
    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress

        Dim vChar As Short = Asc(e.KeyChar)

        If vChar = 13 Then
            cmdGrabar2.Focus()
        End If

        If vChar = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up goes back to TextBox51, the payment-form code field, and Down goes on to cmdGrabar2.
    ''' </summary>
    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox51.Focus()
            Case Keys.Down
                cmdGrabar2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same currency, amount, quote, decimals and LineaFP columns as detNCredito, but without the
    ''' voucher-type and number columns and with DesDefinido added last; like that table, it is
    ''' rebuilt empty on every call.
    ''' </summary>
    Private Sub MakeTablaDefinido()

        detDefinido = New DataTable("detDefinido")

        Dim colLin As New DataColumn("Lin", GetType(System.Int64))
        Dim colCodMoneda As New DataColumn("CodMoneda", GetType(System.Int64))
        Dim colMoneda As New DataColumn("Moneda", GetType(System.String))
        Dim colImporte As New DataColumn("Importe", GetType(System.Decimal))
        Dim colImpRecibo As New DataColumn("ImpRecibo", GetType(System.Decimal))
        Dim colCotizacion1 As New DataColumn("Cotizacion1", GetType(System.Decimal))
        Dim colCotizacion2 As New DataColumn("Cotizacion2", GetType(System.Decimal))
        Dim colCantidadDecimales As New DataColumn("CantidadDecimales", GetType(System.Int64))
        Dim collineaFP As New DataColumn("LineaFP", GetType(System.Int64))
        Dim colTipoFP As New DataColumn("CodTipoFP", GetType(System.Int64))
        Dim colDesDefinido As New DataColumn("DesDefinido", GetType(System.String))

        detDefinido.Columns.Add(colLin)
        detDefinido.Columns.Add(colTipoFP)
        detDefinido.Columns.Add(colCodMoneda)
        detDefinido.Columns.Add(colMoneda)
        detDefinido.Columns.Add(colImporte)
        detDefinido.Columns.Add(colImpRecibo)
        detDefinido.Columns.Add(colCotizacion1)
        detDefinido.Columns.Add(colCotizacion2)
        detDefinido.Columns.Add(colCantidadDecimales)
        detDefinido.Columns.Add(collineaFP)
        detDefinido.Columns.Add(colDesDefinido)

    End Sub
    ''' <summary>
    ''' An emptied TextBox29 falls back to Label10's text, which EncontrarCobro binds to the client
    ''' name (NOMBRECLIENTE).
    ''' </summary>
    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        If TextBox29.Text.Length = 0 Then
            TextBox29.Text = Label10.Text
        End If
    End Sub

    Private Sub TextBox29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox18_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.GotFocus
        MoverLineaDeb(sender, True)
    End Sub

    ''' <summary>
    ''' Up and Down move among TextBox17, TextBox18, TextBox19 and TxtMoneda9. Down from TxtMoneda9
    ''' wraps to TextBox17, while Up from TextBox17 leaves the group for TextBox9.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda9.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Clears the invoice entry fields, then sets LineaFactu to -1 and EstadoFactura to 0 before
    ''' focusing the first invoice field.
    ''' </summary>
    Private Sub CmdNuevo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNuevo1.Click
        limpiarFactura()
        LineaFactu = -1
        EstadoFactura = 0
        TextBox17.Focus()
    End Sub

    Private Sub CmdCargar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCargar2.Click
        AgregarFactura()
    End Sub

    Private Sub TextBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Click

    End Sub

    ''' <summary>
    ''' Existing bindings are removed first because Windows Forms throws an ArgumentException when a
    ''' second binding is added for the same control property. This also detaches the controls from
    ''' the dataset that is about to be replaced.
    ''' </summary>
    Private Sub EncontrarCobro(ByVal CodCobranza As Long)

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

        ' The old dataset is disposed and cleared before the variable is pointed at the new one.
        myDataSet.Dispose()
        myDataSet.Clear()


        ' Every data member below has the form "Table.COLUMN", so all controls show the same
        ' current row of the table named "Table" in the returned dataset. Text shows the visible
        ' number and Tag holds the matching internal code, as for branch, client, voucher type,
        ' currency and collector.
        myDataSet = SentCobranzas.DsRecorrerDescripcion(Val(CodCobranza), Principal.EmpCodigo)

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

        ' Trimming runs after binding, so it acts on the values the bindings just displayed.
        ' TextBox1 was unbound above and gets no new binding, so its own current text is what gets
        ' trimmed.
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

        ' The currency and quote boxes are unbound before reformatting, so whatever TextoSQL
        ' writes and anything typed later stays in the controls and is not tied to the dataset
        ' row.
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

        ' TextBox6.Tag was bound to MONEDARECIBO above, so the receipt's decimal count comes from
        ' the receipt currency code and not from the displayed number.
        cantdecimalRecibo = DecimalMoneda(TextBox6.Tag)
        CargarFormadePago()

        CargarFacturaAfectada()

        ' Payment-form and invoice totals are recomputed only after both detail sets have been
        ' reloaded by the two calls above.
        TotalFP()

        TotalFacturas()
        ' A TIPCOBRO value of exactly "1" selects the first item of CheckedListBox1; any other
        ' value, empty included, selects the second.
        If TextBox12.Text = "1" Then
            CheckedListBox1.SelectedIndex = 0
        Else
            CheckedListBox1.SelectedIndex = 1
        End If
    End Sub


    ''' <summary>
    ''' Only digits, '/', backspace (8), Enter (13) and '*' (42) pass the filter. For example,
    ''' typing 'a' gives InStr = 0, so vChar becomes 0 and the key is suppressed.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim Filtro

        Dim vChar As Short = Asc(e.KeyChar)
        Filtro = "0123456789/" & Chr(8) & Chr(13) & "*"

        If InStr(Filtro, Chr(vChar)) = 0 Then
            vChar = 0
        ElseIf vChar = 13 Then
            TextBox6.Focus()
        ElseIf vChar = 42 Then
            TextBox30.Text = funFecha()
            Mensaje("Fecha de hoy cargada como fecha de Proceso")
            e.Handled = True
        End If

        If vChar = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' An empty date is accepted. Non-empty text that IsDate rejects shows a message and pulls
    ''' focus back to the field.
    ''' </summary>
    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        If TextBox30.Text.Trim <> "" Then
            If IsDate(TextBox30.Text) = False Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox30.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The quote is copied only while cmdGrabar is enabled, and the copied Tag is then reformatted
    ''' with TextoText. The same applies to the three handlers below.
    ''' </summary>
    Private Sub cot1compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cot1compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda25.Text = cot1compra.Tag
            TxtMoneda25.TextoText(TxtMoneda25.Text)
        End If

    End Sub

    Private Sub cot2compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cot2compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda26.Text = cot2compra.Tag
            TxtMoneda26.TextoText(TxtMoneda26.Text)
        End If
    End Sub

    Private Sub cot1venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cot1venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda25.Text = cot1venta.Tag
            TxtMoneda25.TextoText(TxtMoneda25.Text)
        End If
    End Sub

    Private Sub cot2venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cot2venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda26.Text = cot2venta.Tag
            TxtMoneda26.TextoText(TxtMoneda26.Text)
        End If
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: payment form, currency, amount, quote, and then one field that
    ''' depends on the form code. Each failure shows a message, focuses the missing field and exits
    ''' without adding anything.
    ''' </summary>
    Public Sub cargaFormaPago()
        Dim Respuesta As String
        Dim importeFP As Decimal

        ' Implicit Decimal conversion of the text; text that cannot be converted raises
        ' InvalidCastException here, before any check runs. Empty text leaves importeFP at 0.
        If TxtMoneda4.Text.Length > 0 Then importeFP = TxtMoneda4.Text

        If TextBox51.Text.Length = 0 Then
            Mensaje("Ingrese Forma de Cobro")
            TextBox51.Focus()
            Exit Sub
        End If
        If TextBox50.Text.Length = 0 Then
            Mensaje("Ingrese la Moneda")
            TextBox50.Focus()
            Exit Sub
        End If

        ' An empty amount and an amount that converts to zero (for example "0") are rejected with
        ' the same message.
        If TxtMoneda4.Text.Length = 0 Then
            Mensaje("Ingrese Importe de Forma de Cobro")
            TxtMoneda4.Focus()
            Exit Sub
        ElseIf importeFP = 0 Then
            Mensaje("Ingrese Importe de Forma de Cobro")
            TxtMoneda4.Focus()
            Exit Sub
        End If

        If TxtMoneda5.Text.Length = 0 Then
            Mensaje("Ingrese Cotizacion")
            TxtMoneda5.Focus()
            Exit Sub
        End If

        ' Each kind has both a text code and a numeric code: CHE or "2" needs a bank in TextBox7,
        ' TAR or "4" needs a card type in TextBox15, and NC or "3" needs a voucher type in
        ' TextBox26. Any other code needs no extra field.
        Respuesta = TextBox51.Text
        Select Case Respuesta
            Case "CHE"
                If TextBox7.Text.Length = 0 Then
                    Mensaje("Ingrese el Banco")
                    TextBox7.Focus()
                    Exit Sub
                End If
            Case "TAR"
                If TextBox15.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Tarjeta")
                    TextBox15.Focus()
                    Exit Sub
                End If
            Case "NC"
                If TextBox26.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Comprobante")
                    TextBox26.Focus()
                    Exit Sub
                End If

            Case "2"
                If TextBox7.Text.Length = 0 Then
                    Mensaje("Ingrese el Banco")
                    TextBox7.Focus()
                    Exit Sub
                End If
            Case "4"
                If TextBox15.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Tarjeta")
                    TextBox15.Focus()
                    Exit Sub
                End If
            Case "3"
                If TextBox26.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Comprobante")
                    TextBox26.Focus()
                    Exit Sub
                End If
        End Select


        ' TotalFP runs once after the line is accepted and again after the entry fields are
        ' cleared, and then focus returns to the payment-form code for the next line.
        AceptaFP()
        TotalFP()
        limpiarFP()
        TotalFP()
        TextBox51.Focus()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
