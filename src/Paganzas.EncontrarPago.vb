Partial Public Class Paganzas

    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

#End Region

    ''' <summary>
    ''' Removes the payment-method line selected through LineaFP, after a Yes on the confirmation
    ''' dialog. LineaFP is 1-based and is 0 or less when nothing is selected. Besides the line
    ''' itself, it removes the invoice lines tied to that line's bank debit, renumbers both grids
    ''' and recomputes the payment total.
    ''' </summary>
    Private Sub CmdBorrar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdBorrar2.Click
        Dim f As frmMensaje
        Dim L As Integer
        Dim CodBanco As Long
        Dim NroCheque As String
        Dim sqlCodDebito As Long
        Dim i As Integer
        Dim j As Integer
        Dim dt As DataSet

        dtCompras = New DataTable("DATOS")

        If LineaFP <= 0 Then
            Mensaje("No ha selecionado ningún detalle para eliminar")
            Exit Sub
        End If
        f = New frmMensaje
        f.lblMensaje.Text = "Desea eliminar la Forma de Pago " + TextBox51.Text.Trim + "?"
        f.ShowDialog()
        If f.DialogResult = DialogResult.Yes Then

            dt = New DataSet
            i = 0

            ' LineaFP is a line number, so the row index is one less. Example: the third line is
            ' Rows(2).
            L = LineaFP - 1
            ' The bank code and cheque number are read before the Delete below, because the debit
            ' lookup and the invoice removal still need them afterwards.
            CodBanco = detFormaPago.Rows(L).Item("codBanco")
            NroCheque = detFormaPago.Rows(L).Item("numeroCheque")

            ' Finds the debit code by bank and cheque number. LiteralSQL doubles any single quote
            ' in the cheque number before it is placed inside the quoted value.
            sqlCodDebito = Funcion.Descripcion_Tabla("CODDEBITO", "DEBITOS", "CODBANCO = " & CodBanco & " AND NUMBOLETA", LiteralSQL(NroCheque), EmpCodigo)

            detFormaPago.Rows(L).Delete()

            For L = 0 To detFormaPago.Rows.Count - 1
                detFormaPago.Rows(L).Item("Lin") = L + 1
            Next

            '--------------------------------ELIMINAR DETALLLE DE LAS FACTURAS RELACIONADAS CON EL DEBITO (FORMA DE PAGO)-------------
            dtCompras = SentPaganzas.DatosFacturas(sqlCodDebito, EmpCodigo)

            ' For each purchase tied to the debit, only the first detFactura row with the same
            ' CODCOMPRA is deleted. Exit For leaves the inner loop right after the Delete, so the
            ' indices that shift are not walked.
            For i = 0 To dtCompras.Rows.Count - 1

                For j = 0 To detFactura.Rows.Count - 1
                    If detFactura.Rows(j).Item("CODCOMPRA") = dtCompras.Rows(i).Item("CODCOMPRA") Then

                        detFactura.Rows(j).Delete()
                        Exit For
                    End If
                Next
            Next

            ' Invoice lines are renumbered too, because the invoice grid click reads Lin as the
            ' line number.
            For i = 0 To detFactura.Rows.Count - 1
                detFactura.Rows(i).Item("Lin") = i + 1

            Next

            ' With no payment lines left, the receipt currency and its two rates can be changed
            ' again.
            If detFormaPago.Rows.Count = 0 Then
                TextBox6.Enabled = True
                TxtMoneda25.Enabled = True
                TxtMoneda26.Enabled = True
            End If

            ' The grid style is rebuilt and the grid rebound so it shows the table after the
            ' removal. The input boxes and EstadoFP then return to a new, empty line.
            MakeStyleFormaPago()
            dgformas.DataSource = myDataSet.tables("detFormaPago")
            limpiarFP()
            EstadoFP = 0
            TotalFP()

        End If
        f.Dispose()

    End Sub

    Private Sub CmdCargar1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCargar1.Click
        AgregarFP()
    End Sub

    Private Sub TextBox17_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox17.GotFocus
        MoverLineaDeb(sender, True)
    End Sub

    Private Sub TextBox19_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox19.GotFocus
        MoverLineaDeb(sender, True)
    End Sub

    Private Sub TxtMoneda9_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtMoneda9.GotFocus
        MoverLineaDeb(sender, True)
    End Sub
    ''' <summary>
    ''' Converts the amount in TxtMoneda9 using the debit rate in TxtMoneda11 over the day rate in
    ''' TxtMoneda25. The result is rounded to the decimals of the line's currency in TextBox20.Tag.
    ''' Example: 500 * 7.5 / 7.2 = 520.8333, which becomes 520.83 with 2 decimals. The three boxes
    ''' must hold numbers for the implicit conversions to work.
    ''' </summary>
    Private Sub CalcularImporteFactura()
        Dim cantDecimales As Integer
        cantDecimales = DecimalMoneda(TextBox20.Tag)
        TxtMoneda13.Text = Math.Round(TxtMoneda9.Text * TxtMoneda11.Text / TxtMoneda25.Text, cantDecimales)
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)
        TxtMoneda13.TextoText(TxtMoneda13.Text)
    End Sub
    Private Sub TextBox18_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox18.GotFocus
        MoverLineaDeb(sender, True)
    End Sub

    ''' <summary>
    ''' Up and Down move focus around the invoice fields in a cycle: TextBox17, TextBox18,
    ''' TextBox19, TxtMoneda9 and back to TextBox17. Up from TextBox17 leaves the block for
    ''' TextBox2.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox18.Focus()

        End Select
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda9.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda9_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Starts a new invoice line. LineaFactu -1 means no line is selected, so EliminarFactura does
    ''' nothing, and EstadoFactura 0 makes the next save append a row.
    ''' </summary>
    Private Sub CmdNuevo1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdNuevo1.Click
        limpiarFactura()
        LineaFactu = -1
        EstadoFactura = 0
        TextBox17.Focus()
    End Sub

    Private Sub CmdCargar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCargar2.Click
        AgregarFactura()

    End Sub
    ''' <summary>
    ''' Loads the payment CodPaganzas into the header controls. It binds them to the table named
    ''' Table in the DataSet from DsRecorrerDescripcion, then loads the payment lines and recomputes
    ''' both totals.
    ''' </summary>
    Private Sub EncontrarPago(ByVal CodPaganzas As Long)

        ' Bindings are cleared first because a second binding to the same control property throws
        ' ArgumentException.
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
        myDataSet = SentPaganzas.DsRecorrerDescripcion(Val(CodPaganzas), EmpCodigo)

        ' Each lookup box shows the user-facing number in Text and keeps the internal code in Tag.
        ' Later lookups and filters read the Tag.
        TextBox2.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("tag", myDataSet, "Table.CODSUCURSAL"))
        Label9.DataBindings.Add(New Binding("Text", myDataSet, "Table.DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMPROVEEDOR"))
        TextBox3.DataBindings.Add(New Binding("Tag", myDataSet, "Table.CODPROVEEDOR"))
        Label10.DataBindings.Add(New Binding("Text", myDataSet, "Table.NOMBREPROVEEDOR"))
        TextBox4.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMTIPOCOMPRO"))
        TextBox4.DataBindings.Add(New Binding("Tag", myDataSet, "Table.CODCOMPROBANTE"))
        Label11.DataBindings.Add(New Binding("Text", myDataSet, "Table.DESCOMPROBANTE"))
        TextBox5.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMCOMPROBANTE"))

        TextBox6.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMMONEDARECIBO"))
        TextBox6.DataBindings.Add(New Binding("Tag", myDataSet, "Table.MONEDARECIBO"))

        TxtMoneda25.DataBindings.Add(New Binding("Text", myDataSet, "Table.COTIZACION1MR"))
        TxtMoneda26.DataBindings.Add(New Binding("Text", myDataSet, "Table.COTIZACION2MR"))
        Label12.DataBindings.Add(New Binding("Text", myDataSet, "Table.DESMONEDARECIBO"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", myDataSet, "Table.IMPORTERECIBONETO"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", myDataSet, "Table.TOTALDESCUENTO"))
        TextBox9.DataBindings.Add(New Binding("Text", myDataSet, "Table.FECHAPAGO"))
        TextBox12.DataBindings.Add(New Binding("Text", myDataSet, "Table.TIPPAGO"))


        TxtMoneda3.DataBindings.Add(New Binding("Text", myDataSet, "Table.SALDOMONEDARECIBO"))


        ' The amount and rate boxes are unbound right after they take their values. They keep the
        ' loaded figures as plain text and are not tied to the DataSet afterwards.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()

        ' para las cotizaciones
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()


        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        ' The receipt's decimal count comes from the currency code bound to TextBox6.Tag, so this
        ' step must follow the binding above.
        cantdecimalRecibo = DecimalMoneda(TextBox6.Tag)

        'Para el detalle de las formas de pagos
        CargarFormadePago()
        TotalFP()
        TotalFacturas()

        ' A TIPPAGO of "1" selects the first entry of CheckedListBox1, and any other value selects
        ' the second.
        If TextBox12.Text = "1" Then
            CheckedListBox1.SelectedIndex = 0
        Else
            CheckedListBox1.SelectedIndex = 1
        End If

    End Sub

    ''' <summary>
    ''' Only while cmdGrabar is enabled does choosing this option copy the rate held in its Tag into
    ''' the first rate box. Otherwise the loaded rate stays.
    ''' </summary>
    Private Sub cot1compra_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cot1compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda25.Text = cot1compra.Tag
            TxtMoneda25.TextoText(TxtMoneda25.Text)
        End If
    End Sub

    Private Sub cot1venta_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cot1venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda25.Text = cot1venta.Tag
            TxtMoneda25.TextoText(TxtMoneda25.Text)
        End If
    End Sub

    ''' <summary>
    ''' Same as the first-rate options, but writes the second rate box, TxtMoneda26.
    ''' </summary>
    Private Sub cot2compra_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cot2compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda26.Text = cot2compra.Tag
            TxtMoneda26.TextoText(TxtMoneda26.Text)
        End If
    End Sub

    Private Sub cot2venta_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cot2venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda26.Text = cot2venta.Tag
            TxtMoneda26.TextoText(TxtMoneda26.Text)
        End If

    End Sub


    ''' <summary>
    ''' Validates the cheque number typed in TextBox11 for the bank in TextBox7.Tag and, when it
    ''' fits, fills in the due date and beneficiary. TextBox11.Tag receives the code of a
    ''' non-annulled debit with that number, reached through a payment order. The code treats 0 as
    ''' no match.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox11.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox11.Text.Trim <> "" Then
                TextBox11.Tag = sentFuncion.Descripcion_Tabla("D.CODDEBITO", "DEBITOS D INNER JOIN ORDENPAGOCHEQUE OPC ON D.CODDEBITO = OPC.CODDEBITO INNER JOIN ORDENPAGO OP ON OPC.NROORDEN = OP.NROORDEN", "D.CODBANCO = " & Val(TextBox7.Tag) & " AND D.ANULADO <> 1 AND D.NUMBOLETA ", LiteralSQL(TextBox11.Text.Trim) & " ' AND D.CODEMPRESA = " & EmpCodigo & " ---", EmpCodigo)

                If Val(TextBox11.Tag) <> "0" Then
                    Dim codcompra As Long
                    Dim NumCheque As String
                    Dim codProveedor As Long
                    ' A cheque counts as already used when a purchase row points at its debit or a
                    ' CHEQUEEMITIDO row exists for that bank and number. The code treats 0 from
                    ' these lookups as no row found.
                    codcompra = sentFuncion.Descripcion_Tabla("CODCOMPRA", "COMPRASCHEQUESEMITIDOS", "CODDEBITO", Val(TextBox11.Tag) & "' ----", EmpCodigo)
                    'Para saber el cheque esta o no asignado
                    NumCheque = sentFuncion.Descripcion_Tabla("NUMEROCHEQUE", "CHEQUEEMITIDO", "CODBANCO = " & Val(TextBox7.Tag) & " AND NUMEROCHEQUE", LiteralSQL(TextBox11.Text.Trim), EmpCodigo)
                    'para sabe el cheque corresponde al proveedor de la compra
                    codProveedor = sentFuncion.Descripcion_Tabla("OP.CODPROVEEDOR", "DEBITOS D INNER JOIN ORDENPAGOCHEQUE OPC ON D.CODDEBITO = OPC.CODDEBITO INNER JOIN ORDENPAGO OP ON OPC.NROORDEN = OP.NROORDEN", "D.CODBANCO = " & Val(TextBox7.Tag) & " AND D.ANULADO <> 1 AND D.NUMBOLETA ", LiteralSQL(TextBox11.Text.Trim) & " ' AND D.CODEMPRESA = " & EmpCodigo & " ---", EmpCodigo)


                    ' The checks run in order: the already-used check first, then a supplier
                    ' mismatch against TextBox3.Tag. Either failure returns focus to TextBox11.
                    If codcompra <> 0 Or NumCheque <> "0" Then
                        Mensaje("El cheque corresponde a otro pago")
                        TextBox11.Focus()
                    ElseIf codProveedor <> Val(TextBox3.Tag) Then
                        Mensaje("El cheque corresponde a otro proveedor")
                        TextBox11.Focus()
                    Else
                        ' CONVERT style 103 gives the due date as dd/mm/yyyy.
                        TextBox13.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAVENCIMIENTO,103)", "DEBITOS", "CODDEBITO", Val(TextBox11.Tag), EmpCodigo)
                        TextBox14.Text = sentFuncion.Descripcion_Tabla("RTRIM(NOMBREBENE)", "DEBITOS", "CODDEBITO", Val(TextBox11.Tag), EmpCodigo)

                    End If


                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads every purchase linked to the debit in TextBox11.Tag into the invoice grid. For each
    ''' row it fills the invoice boxes and runs the same path as a manual entry:
    ''' CalcularImporteFactura, AgregarFactura, limpiarFactura and TotalFacturas. A row that fails
    ''' AgregarFactura's empty-field checks shows a message and is not added.
    ''' </summary>
    Private Sub CargarFacturasAFectadas()

        Dim cantDecimales As Integer
        Dim cantdecimalmoneda As Integer
        Dim i As Integer

        dtDatosFacturas = New DataTable("DATOS")

        Try
            dtDatosFacturas = SentPaganzas.DatosFacturas(TextBox11.Tag, EmpCodigo)
            For i = 0 To dtDatosFacturas.Rows.Count - 1


                ' Currencies with DECIMALES 0 round to whole units, and the others to
                ' CANDECIMALESIMPORTE places. Example: an IMPORTE of 1234.6 in a zero-decimal
                ' currency becomes 1235.
                cantDecimales = dtDatosFacturas.Rows(i).Item("DECIMALES")
                If cantDecimales = 0 Then
                    cantdecimalmoneda = 0
                Else
                    cantdecimalmoneda = CANDECIMALESIMPORTE
                End If
                TxtMoneda14.Text = Math.Round(dtDatosFacturas.Rows(i).Item("IMPORTE"), cantdecimalmoneda)
                ' TextBox20.Tag is set before CalcularImporteFactura runs, because that method
                ' takes its decimal count from it.
                TextBox20.Tag = dtDatosFacturas.Rows(i).Item("CODMONEDA")
                TextBox20.Text = dtDatosFacturas.Rows(i).Item("NUMMONEDA")
                TextBox19.Text = dtDatosFacturas.Rows(i).Item("NUMEROCUOTA")
                TxtMoneda11.Text = Math.Round(dtDatosFacturas.Rows(i).Item("COTIZACION1"), cantdecimalmoneda)
                TxtMoneda9.Text = Math.Round(dtDatosFacturas.Rows(i).Item("SALDOCUOTA"), cantdecimalmoneda)

                TextBox17.Tag = dtDatosFacturas.Rows(i).Item("CODCOMPROBANTE")
                TextBox17.Text = dtDatosFacturas.Rows(i).Item("NUMCOMPROBANTE")
                TextBox23.Text = dtDatosFacturas.Rows(i).Item("DESCOMPROBANTE")
                TextBox18.Tag = dtDatosFacturas.Rows(i).Item("CODCOMPRA")
                TextBox18.Text = dtDatosFacturas.Rows(i).Item("NUMCOMPRA")
                TextBox21.Text = dtDatosFacturas.Rows(i).Item("FECHAVENCIMIENTO")

                CalcularImporteFactura()
                AgregarFactura()

                limpiarFactura()
                TotalFacturas()


            Next
            ' The debit panel is brought forward only when at least one purchase was found.
            If dtDatosFacturas.Rows.Count > 0 Then
                PanelFP.Visible = False
                Panelcheque.Visible = False
                PanelDebitos.Visible = True
                PanelDebitos.BringToFront()
            End If


        Catch ex As Exception
            ' On an error, the rows already added before the failure stay in the grid.
            Mensaje("Error al cargar las facturas del cheque: " & ex.Message)
        End Try
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged

    End Sub

    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a quoted SQL value. Example: a'b
    ''' becomes a''b. Nothing is returned unchanged.
    ''' </summary>
    Private Function LiteralSQL(ByVal valor As String) As String
        If valor Is Nothing Then
            Return valor
        End If
        Return valor.Replace("'", "''")
    End Function
End Class
