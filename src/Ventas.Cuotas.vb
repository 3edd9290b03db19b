' Builds and edits the installment schedule for a sale's collection, and handles keyboard
' navigation and date checks on the sales form. GeneraCuotas divides the invoice total in
' TxtMoneda12 by the count in NumericUpDown1. It writes each installment into TxtMoneda16,
' TxtMoneda13 and TextBox25, then calls MakeDataSetCobranza, which fills the detCobranza table
' read back afterwards. It then moves any rounding difference onto the first or last row and binds
' DgCuotas. Clicking a grid row loads that row back into the same fields through CargarLinea2, and
' agregarNuevaCuota sends the edited fields through MakeDataSetCobranza again. btAceptar_Click
' compares the installment sum in TxtMoneda14 with the invoice total before calling Grabar.
Imports System.Data.DataSet
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports Utilidades
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

#Region "VENTA DETALLE COBRANZA"


    ''' <summary>
    ''' Returns early, warning and focusing the empty field, when the amount or due date is blank,
    ''' so MakeDataSetCobranza never receives a partial row. It then rebinds the grid and recomputes
    ''' the total, and MakeTotalesCobranza warns if the sum no longer matches the invoice. The
    ''' Function declares no return type and returns no value.
    ''' </summary>
    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensajes("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
            Exit Function
        ElseIf TextBox25.Text.Length = 0 Then
            Mensajes("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
            Exit Function
        End If

        MakeDataSetCobranza()
        MakeDataStyleCobranza()

        Me.DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        MakeTotalesCobranza()
    End Function

    ''' <summary>
    ''' Rebuilds the whole schedule, so earlier edits are lost. Example with total 100, 3
    ''' installments and canDecimales 2: each row gets 33.33 and the sum is 99.99. That is short, so
    ''' the first row becomes 33.34 and TxtMoneda14 shows 100. With total 200 each row gets 66.67
    ''' and the sum is 200.01, so the last row becomes 66.66.
    ''' </summary>
    Private Function GeneraCuotas()
        Dim totcobranza As Decimal
        ' A new DataSet drops the previous detCobranza before MakeTableFpago runs, so regenerated
        ' rows do not pile onto old ones.
        myDataSet2 = New DataSet
        MakeTableFpago()
        Limpiardetallepago()

        Dim totalfac As Decimal
        Dim CantCuota As Integer
        Dim fechaVenc As DateTime
        Dim importe As Decimal

        CantCuota = NumericUpDown1.Value
        ' The text is converted implicitly to DateTime. TextBox22_Validated checks IsDate before
        ' calling this method.
        fechaVenc = TextBox22.Text ' es la fecha del primer vencimiento
        ' Clears the row selection and edit state that CargarLinea2 sets after a grid click.
        Linea_2 = 0
        EstadoDetalle2 = 0
        ' A count of zero takes the whole total as one amount and avoids dividing by zero.
        If CantCuota = 0 Then
            importe = TxtMoneda12.Text
        Else
            totalfac = TxtMoneda12.Text

            'calcula el importe de la cuota
            importe = Round(totalfac / CantCuota, canDecimales)
        End If

        'carga los campos en el dataset detCobranza
        If CantCuota = 0 Then
            ' With CantCuota 0 the range 0 To 0 runs once, so one row numbered 0 falls due on the
            ' first due date, and cuentacuota is set to 1.
            For numCuota As Integer = 0 To CantCuota
                TxtMoneda16.Text = CStr(numCuota)
                TxtMoneda13.Text = CStr(importe)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = CStr(fechaVenc)
                ' Due dates step by frecuencia days: with 30 they run D, D+30, D+60 and so on.
                fechaVenc = fechaVenc.AddDays(frecuencia)
                '-- SUMADOR DE CUOTAS
                totcobranza = totcobranza + importe
                ' The loop writes values into the fields first, MakeDataSetCobranza reads them,
                ' and Limpiardetallepago then clears the fields for the next installment.
                Me.MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            ' Installments are numbered from 1, and cuentacuota ends equal to the count.
            For numCuota As Integer = 1 To CantCuota
                TxtMoneda16.Text = CStr(numCuota)
                TxtMoneda13.Text = CStr(importe)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = CStr(fechaVenc)
                fechaVenc = fechaVenc.AddDays(frecuencia)
                '-- SUMADOR DE CUOTAS
                totcobranza = totcobranza + importe
                Me.MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = CantCuota
        End If

        'Autoajusta la diferencia
        Dim Total As Decimal

        ' The rounding adjustment only runs when rows were generated with a positive sum.
        If totcobranza > 0 Then
            Total = Me.TxtMoneda12.Text
            If totcobranza <> Total Then
                ' When the sum is too high, the excess comes off the last row, at index CantCuota
                ' - 1.
                If totcobranza > Total Then
                    importe = CDec(Me.detCobranza.Rows(CantCuota - 1).Item("Importe"))
                    Me.TxtMoneda13.Text = importe - (totcobranza - Total)
                    Me.TxtMoneda13.TextoSQL(Me.TxtMoneda13.Text)
                    Me.detCobranza.Rows(CantCuota - 1).Item("Importe") = Me.TxtMoneda13.Text
                Else 'menor
                    ' When the sum is too low, the shortfall is added to the first row.
                    importe = CDec(Me.detCobranza.Rows(0).Item("Importe"))
                    Me.TxtMoneda13.Text = importe + (Total - totcobranza)
                    Me.TxtMoneda13.TextoSQL(Me.TxtMoneda13.Text)
                    Me.detCobranza.Rows(0).Item("Importe") = Me.TxtMoneda13.Text
                End If

                '______________________
                '   Sub-Total cobranza
                totcobranza = 0
                ' Re-adds the stored row amounts so that TxtMoneda14 shows the adjusted total
                ' rather than the unadjusted one.
                For n As Integer = 1 To CantCuota
                    importe = CDec(Me.detCobranza.Rows(n - 1).Item("Importe"))
                    totcobranza = totcobranza + importe
                Next
            End If
        End If
        '______________________

        MakeDataStyleCobranza()
        Me.DgCuotas.DataSource = myDataSet2.tables("detCobranza")

        ' TxtMoneda14 holds the schedule sum that btAceptar_Click compares with TxtMoneda12.
        Me.TxtMoneda14.Text = totcobranza
        Me.TxtMoneda14.TextoSQL(Me.TxtMoneda14.Text)
    End Function

    ''' <summary>
    ''' Enter on the due date puts "linea" into textfocus2 and moves focus there. A null character
    ''' is swallowed.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case 13
                textfocus2.Text = "linea"
                textfocus2.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves on to btAceptar. Leaving this field fires TextBox22_Validated, which regenerates
    ''' the schedule.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case 13
                btAceptar.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Accepts only digits, Enter and Backspace. Any other key is changed to 0 and marked handled.
    ''' Enter moves focus to the first-due-date field.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim cadena As Object = "0123456789" & Chr(13) & Chr(8)
        If InStr(cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox22.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' While saving is disabled, a grid click only moves focus to cmdNuevo. The empty Catch
    ''' discards any exception from the hit test or cell read, which leaves the fields as they were.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp

        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim HTI As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)

            ' Column 0 of the clicked row is used as a 1-based position in detCobranza. Max keeps
            ' it at least 1, so CargarLinea2 never indexes below row 0.
            Linea_2 = Max(1, CInt(Me.DgCuotas.Item(HTI.Row, 0)))
            Me.DgCuotas.Select(HTI.Row)
            Me.CargarLinea2()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Copies row Linea_2 - 1 into the edit fields and sets EstadoDetalle2 to Modificar, the state
    ''' the next agregarNuevaCuota call runs under.
    ''' </summary>
    Private Sub CargarLinea2()

        TxtMoneda16.Text = Me.detCobranza.Rows(Me.Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = Me.detCobranza.Rows(Me.Linea_2 - 1).Item("Importe")
        TextBox25.Text = Me.detCobranza.Rows(Me.Linea_2 - 1).Item("Vencimiento")

        TxtMoneda13.Focus()
        EstadoDetalle2 = estadoP.Modificar
    End Sub

    ''' <summary>
    ''' Enter moves through the fields in order: installment number, then amount (TxtMoneda13), then
    ''' due date.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case 13
                TxtMoneda13.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case 13
                TextBox25.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The panel only closes here when CargarFormaPago is 3, the value btCancelar_Click sets.
    ''' Grabar runs whenever cmdGrabar is enabled, after the checks above.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAceptar.Click

        If cmdGrabar.Enabled = True Then
            ' verifica el cargo del coc1 control de cobranza
            If detCobranza.Rows.Count <> 0 Then

                Dim suma2, Total2 As Decimal
                suma2 = TxtMoneda14.Text
                Total2 = TxtMoneda12.Text
                If suma2 <> Total2 Then
                    Mensajes("la suma de los importes no coinciden con el total de la factura")
                    ' Setting 2 stops the CargarFormaPago = 3 branch below from closing the panel.
                    CargarFormaPago = 2
                    NumericUpDown1.Focus()
                End If
                If CargarFormaPago = 3 Then
                    Panel1.Visible = False
                    HabilitarPaneles()
                    cmdGrabar.Focus()
                End If
            Else
                Panel1.Visible() = False
            End If

            Grabar()
        Else
            ' In view mode Accept just closes the panel, re-enables the header fields and returns
            ' focus to cmdNuevo.
            Panel1.Visible() = False
            HabilitarPaneles()
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub btCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        ' Sets CargarFormaPago to 3 and discards the schedule and unbinds the grid only while the
        ' save button's caption is "&Grabar".
        CargarFormaPago = 3
        Panel1.Visible = False

        If Me.cmdGrabar.Text = "&Grabar" Then
            Me.detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If

        If cmdGrabar.Enabled = True Then
            HabilitarPaneles()
            EstadoDetalle2 = 0
        Else
            Panel2.Enabled = True
            cmdNuevo.Focus()
        End If

    End Sub

    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox44.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Arrow keys move focus between header fields. F10 is marked handled and calls CargarPedido.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox7.Focus()

        End Select

        If e.KeyCode = Keys.F10 Then
            e.Handled = True
            CargarPedido()
        End If

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs only in edit mode. The date is normalised through CDate, then checked against PERIODO1
    ''' to PERIODO2 inclusive. It is then checked against the seller's validity range in
    ''' RANGOVENDEDOR, keyed by TextBox3.Tag and TextBox7.Tag.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated

        If cmdGrabar.Enabled Then

            If Fecha1.FechaCadena = "" Then
                Mensajes("La fecha del comprobante no puede quedar en blanco")
                Fecha1.Focus()
            End If
            If IsDate(Fecha1.FechaCadena) = True Then
                Fecha1.Text = CDate(Fecha1.FechaCadena)
            Else
                Fecha1.Text = ""
                Fecha1.Refresh()
                Mensajes("La fecha introducida no es válida")
            End If

            Dim textoFecha As String = Fecha1.Text
            Dim largoFecha As Integer = textoFecha.Length
            ' A blank date shows as the mask "  /  /    ", and a complete DD/MM/AAAA date is
            ' exactly 10 characters.
            If textoFecha = "  /  /    " Or largoFecha < 10 Then
                Mensajes("Ingrese la fecha (DD/MM/AAAA)")
                Fecha1.Focus()
                Exit Sub
            End If

            ' A value of "0" in either period bound means no period is set, so focus goes to
            ' TextBox17.
            If PERIODO1 <> "0" And PERIODO2 <> "0" Then

                FechaPeriodo1 = CDate(PERIODO1)
                FechaPeriodo2 = CDate(PERIODO2)
                Fecha_TEMP = CDate(Fecha1.Text)

                If Fecha_TEMP < FechaPeriodo1 Or Fecha_TEMP > FechaPeriodo2 Then
                    Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                    Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensajes("No se cuenta con el periodo de validez de comprobantes")
                TextBox17.Focus()
                Exit Sub
            End If


            'ESTO ES PARA CONTROLAR LA FECHA DE VALIDEZ DE LOS COMPROBANTES
            validez = funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)

            ' The code treats "0" as no stored validity date. These validity checks warn and
            ' refocus without exiting.
            If validez <> "0" Then
                FechaValidez = CDate(validez)
                HOY = CDate(Fecha1.Text)
                ' A validity end before the voucher date clears Label61 as well as warning.
                If FechaValidez < HOY Then
                    Mensajes("El timbrado del comprobante ya vencio")
                    Label61.Text = ""
                    Fecha1.Focus()

                End If
            Else
                Mensajes("El comprobante de este vendedor no tiene fecha de validez")
                Fecha1.Focus()
            End If

            validez = funcion.Descripcion_Tabla("ISNULL(FECHAINICIOVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)

            If validez <> "0" Then
                FechaInicioValidez = CDate(validez)
                HOY = CDate(Fecha1.Text)

                ' A validity start later than the voucher date means the voucher is not yet valid.
                If FechaInicioValidez > HOY Then
                    Mensajes("El timbrado del comprobante todavia no estró en vigencia")
                    Fecha1.Focus()
                End If
            Else
                Mensajes("El comprobante de este vendedor no tiene fecha de INICIO de validez")
                Fecha1.Focus()
            End If


        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                DateTimePicker1.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()

        End Select
    End Sub

    Private Sub TextBox39_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox39.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' In edit mode each rate option copies the rate held in its Tag into TxtMoneda1 or TxtMoneda2.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = Me.rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = Me.rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = Me.rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = Me.rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    ''' <summary>
    ''' Regenerates the schedule each time this field is left with a valid date. It requires Fecha1
    ''' to be filled and this date not to fall before the voucher date.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated

        If TextBox22.Text = "" Then
            Mensajes("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If

        If Fecha1.FechaCadena <> "" Then

            If IsDate(TextBox22.Text) = True Then
                If CDate(TextBox22.Text) < CDate(Fecha1.FechaCadena) Then
                    Mensajes("Esta fecha no puede ser menor que la fecha del comprobante")
                    TextBox22.Focus()
                    Exit Sub
                Else
                    If NumericUpDown1.Value < 0 Then
                        Mensajes("No ha definido la cantidad de cuotas")
                        NumericUpDown1.Focus()
                    End If
                    GeneraCuotas()


                End If

            Else
                Mensajes("La fecha introducida no es válida")
                TextBox22.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sums every detCobranza amount into TxtMoneda14 and warns when the sum differs from the
    ''' invoice total in TxtMoneda12.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim suma, cota, suma2, Total2 As Decimal
        For x As Integer = 1 To detCobranza.Rows.Count
            cota = CDec(detCobranza.Rows(x - 1).Item("Importe"))
            suma = suma + cota
        Next
        Me.TxtMoneda14.Text = CStr(suma)
        Me.TxtMoneda14.TextoSQL(TxtMoneda14.Text)

        suma2 = Me.TxtMoneda14.Text
        Total2 = Me.TxtMoneda12.Text
        If suma2 <> Total2 Then
            Mensajes("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Computes the same sum without the mismatch warning, formatting through TextoText instead of
    ''' TextoSQL.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim cota As Decimal
        For x As Integer = 1 To detCobranza.Rows.Count
            cota = cota + detCobranza.Rows(x - 1).Item("Importe")
        Next
        Me.TxtMoneda14.Text = CStr(cota)
        Me.TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub

#End Region


    ''' <summary>
    ''' DehabilitarPaneles only disables Panel2, while HabilitarPaneles also re-enables each header
    ''' field one by one.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        Panel2.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        TextBox17.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox6.Enabled = True
        Fecha1.Enabled = True
        TxtMoneda17.Enabled = True
        TextBox2.Enabled = True
        TextBox7.Enabled = True
        TextBox18.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TextBox35.Enabled = True
        TextBox35.Enabled = True
        TextBox36.Enabled = True
        TextBox47.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda5.Enabled = True
        TxtMoneda6.Enabled = True
        Panel2.Enabled = True
    End Sub

    ''' <summary>
    ''' The seller field ignores keys while read-only. Enter moves focus to TextBox47.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If TextBox7.ReadOnly = True Then
            Exit Sub
        End If

        If KeyAscii = 13 Then
            TextBox47.Focus()
        End If

        ' An asterisk (code 42) opens the seller lookup. A key other than "0" stores the numeric
        ' key in Tag, the seller number in Text and the description in Label29. NROCEL is then
        ' read for the Tag, and the asterisk itself is not typed.
        If KeyAscii = 42 Then

            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                Me.TextBox7.Tag = Val(Campo_clave_tablas)
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If

            NROCEL = funcion.Descripcion_Tabla("NROCELULAR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox47.Focus()
        End Select
    End Sub
End Class
