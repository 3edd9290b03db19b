' Builds, edits and checks the installment schedule (cuotas) shown in DgCuotas, and handles
' keyboard navigation and date checks for the sale header fields. GeneraCuotas splits the total in
' TxtMoneda12 into NumericUpDown1 installments. Each row is staged in TxtMoneda16, TxtMoneda13 and
' TextBox25, MakeDataSetCobranza is called, and the sum is balanced back to the total. The grid is
' always restyled with MakeDataStyleCobranza before DataSource is bound to myDataSet2's
' "detCobranza" table. Shared state passes through detCobranza, Linea_2, EstadoDetalle2,
' CargarFormaPago and cuentacuota. btAceptar and the totals routines compare the summed importes
' in TxtMoneda14 with TxtMoneda12.
Imports Funcion.Funciones
Imports Funcion.Funcion
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form
    Private Function MakeDataStyleCobranza() As Object

        Dim myDataColumStyle As DataGridTextBoxColumn
        Dim myDataGridTableStyle As New DataGridTableStyle
        myDataGridTableStyle.MappingName = "detCobranza"
        myDataGridTableStyle.AlternatingBackColor = Color.LightGray

        'DEFINIR COLUMNAS'
        myDataColumStyle = New DataGridTextBoxColumn
        myDataColumStyle.MappingName = "Lin"
        myDataColumStyle.HeaderText = "Lin"
        ' Width 0 hides Lin but keeps it as grid column 0, which DgCuotas_MouseUp reads to get the
        ' 1-based line number of a clicked row.
        myDataColumStyle.Width = 0
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumStyle)

        myDataColumStyle = New DataGridTextBoxColumn
        myDataColumStyle.MappingName = "Cuota"
        myDataColumStyle.HeaderText = "Cuota"
        myDataColumStyle.Width = 50
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumStyle)

        myDataColumStyle = New DataGridTextBoxColumn
        myDataColumStyle.MappingName = "Importe"
        myDataColumStyle.HeaderText = "Importe"
        myDataColumStyle.Width = 100
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumStyle)

        myDataColumStyle = New DataGridTextBoxColumn
        myDataColumStyle.MappingName = "Vencimiento"
        myDataColumStyle.HeaderText = "Vencimiento"
        myDataColumStyle.Width = 100
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumStyle)


        myDataGridTableStyle.SelectionBackColor = Color.PaleGreen
        'DEFINIR ESTILOS'
        DgCuotas.ReadOnly = True
        ' Clearing first matters because a DataGrid rejects a second table style with the same
        ' MappingName, and this routine runs again on every regeneration or added cuota.
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(myDataGridTableStyle)

    End Function
    Private Function agregarcuotas()
        Limpiardetallepago()
        TxtMoneda16.Focus()
    End Function
    Private Function cargardetalle2()
        ' Linea_2 is 1-based, so row Linea_2 - 1 is read back into the three entry boxes for
        ' editing.
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda16.Focus()
        ' EstadoDetalle2 = 2 is the same state CargarLinea2 sets after loading an existing row;
        ' GeneraCuotas and btCancelar reset it to 0.
        EstadoDetalle2 = 2
    End Function
    Private Function agregarNuevaCuota()

        ' An importe and a due date must both be entered before the staged row is appended;
        ' otherwise focus returns to the missing field.
        If Me.TxtMoneda13.Text.Length = 0 Then
            Mensajes("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
        ElseIf Me.TextBox25.Text.Length = 0 Then
            Me.Mensajes("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
        Else
            Me.MakeDataSetCobranza()
            Me.MakeDataStyleCobranza()
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            ' Re-sums every row and warns if the new total no longer matches the invoice total.
            Me.MakeTotalesCobranza()
        End If

    End Function
    Private Function GeneraCuotas()
        '1° RECUPERAMOS LOS VALORES DEFINIDOS POR EL USUARIO
        Dim IMPORTETOTAL, SALDO, totalcuota As Decimal
        Dim fechavencimiento As Date
        Dim indice, i As Integer


        ' A fresh DataSet drops any previously generated schedule before MakeTableFpago runs and
        ' the rows are rebuilt.
        myDataSet2 = New DataSet
        MakeTableFpago()
        Limpiardetallepago()


        '2da. DEFINIMOS EL IMPORTE DE LA CUOTA
        indice = Convert.ToInt32(NumericUpDown1.Value)
        ' Implicit String-to-Date conversion; TextBox22_Validated only calls this after IsDate has
        ' accepted the text.
        fechavencimiento = TextBox22.Text

        Linea_2 = 0
        EstadoDetalle2 = 0


        ' With zero installments the whole total becomes one cuota, numbered 0, because the loop
        ' For i = 0 To 0 runs once.
        If indice = 0 Then
            totalcuota = TxtMoneda12.Text
        Else
            IMPORTETOTAL = TxtMoneda12.Text

            ' Math.Round uses banker's rounding to canDecimales places. With a total of 100, 3
            ' cuotas and 2 decimals, each cuota is 33.33 and the running sum is 99.99.
            totalcuota = Math.Round(IMPORTETOTAL / indice, canDecimales)
        End If


        If indice = 0 Then
            For i = 0 To indice
                TxtMoneda16.Text = i
                TxtMoneda13.Text = totalcuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = fechavencimiento
                ' Each next due date is frecuencia days after the previous one; with frecuencia 30
                ' the cuotas fall on day d, d+30, d+60 from the first date.
                fechavencimiento = fechavencimiento.AddDays(frecuencia)
                SALDO = SALDO + totalcuota
                ' The row is taken from the staged boxes, and the boxes are then cleared for the
                ' next one.
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            For i = 1 To indice
                TxtMoneda16.Text = i
                TxtMoneda13.Text = totalcuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = fechavencimiento
                fechavencimiento = fechavencimiento.AddDays(frecuencia)
                SALDO = SALDO + totalcuota
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = indice
        End If

        Dim total As Decimal
        ' Rounding can make the sum of cuotas miss the total. The difference is pushed into one
        ' row so the schedule adds up exactly.
        If SALDO > 0 Then
            total = Me.TxtMoneda12.Text
            If SALDO <> total Then
                If SALDO > total Then
                    ' Over the total: with 200 in 3 cuotas and 0 decimals, each is 67, the sum is
                    ' 201, and the last row becomes 67 - 1 = 66.
                    IMPORTETOTAL = Me.detCobranza.Rows(indice - 1).Item("Importe")
                    TxtMoneda13.Text = IMPORTETOTAL - (SALDO - total)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    Me.detCobranza.Rows(indice - 1).Item("Importe") = TxtMoneda13.Text
                Else
                    ' Under the total: in the 100 / 3 example the first row becomes 33.33 + 0.01 =
                    ' 33.34.
                    IMPORTETOTAL = Me.detCobranza.Rows(0).Item("Importe")
                    TxtMoneda13.Text = IMPORTETOTAL + (total - SALDO)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    Me.detCobranza.Rows(0).Item("Importe") = TxtMoneda13.Text
                End If

                'BORRAMOS LA VARIABLE SALDO
                SALDO = 0

                'SUMAMOS LOS VALORES PARA OBTENER EL SALDO LUEGO DEL AJUSTE
                For i = 1 To indice
                    ' Re-adds the rows so SALDO reflects the adjusted table, not the
                    ' pre-adjustment running sum.
                    IMPORTETOTAL = Me.detCobranza.Rows(i - 1).Item("Importe")
                    SALDO = SALDO + IMPORTETOTAL
                Next

            End If
        End If


        Me.MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detCobranza")

        ' TxtMoneda14 holds the schedule sum that btAceptar_Click later compares with TxtMoneda12.
        TxtMoneda14.Text = SALDO
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

    End Function
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Select Case Asc(e.KeyChar)
            ' Keys.Return is 13; Enter after the due date hands focus to textfocus2, marked with
            ' "linea".
            Case Keys.Return
                textfocus2.Text = "linea"
                textfocus2.Focus()
            ' A NUL character is swallowed; all other keys pass through.
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Return
                btAceptar.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim c As Short
        c = Asc(e.KeyChar)
        Dim mybuscar
        ' Only digits, carriage return and backspace are accepted; any other key sets c to 0 and
        ' is marked handled so it never reaches the control.
        mybuscar = "0123456789" & vbCr & vbBack

        If InStr(mybuscar, Chr(c)) = 0 Then
            c = 0
        ElseIf e.KeyChar = Chr(13) Then
            ' Enter moves on to the first due date, whose Validated handler regenerates the
            ' schedule.
            TextBox22.Focus()
        End If
        If c = 0 Then e.Handled = True

    End Sub

    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        ' While cmdGrabar is disabled the form is not in edit mode, so clicking the grid loads
        ' nothing and focus goes to cmdModificar.
        If Me.cmdGrabar.Enabled = False Then
            cmdModificar.Focus()
            Exit Sub
        End If
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' Linea_2 comes from the hidden Lin column, not the visual row index. Math.Max keeps
            ' it at least 1 so Rows(Linea_2 - 1) never gets a negative index.
            Me.Linea_2 = Math.Max(1, CType(DgCuotas.Item(hti.Row, 0), Integer))
            DgCuotas.Select(hti.Row)
            CargarLinea2()
        Catch
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Same as cargardetalle2, but focus lands on the importe box because a clicked row is usually
    ''' edited for its amount.
    ''' </summary>
    Private Sub CargarLinea2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub

    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress

        Select Case Asc(e.KeyChar)
            ' Enter chains the entry boxes: cuota number, then importe, then due date.
            Case Keys.Enter
                TxtMoneda13.Focus()
            Case 0
                e.Handled = True
        End Select

    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TextBox25.Focus()
            Case 0
                e.Handled = True
        End Select

    End Sub


    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        If Me.cmdGrabar.Enabled = True Then
            ' With rows present, the schedule sum must equal the invoice total. A mismatch sets
            ' CargarFormaPago to 2 and keeps the panel open.
            If detCobranza.Rows.Count <> 0 Then
                Dim NUMCUOTAS As Integer
                NUMCUOTAS = detCobranza.Rows.Count

                Dim MONTOCUOTA, MONTOTOTAL As Decimal
                MONTOCUOTA = TxtMoneda14.Text
                MONTOTOTAL = TxtMoneda12.Text

                If MONTOCUOTA <> MONTOTOTAL Then
                    Mensajes("la suma de los importes no coinciden con el total de la factura")
                    CargarFormaPago = 2
                    NumericUpDown1.Focus()
                End If

                ' Panel1 only closes when CargarFormaPago is 3, the value btCancelar_Click sets.
                ' Grabar is still called after this check.
                If CargarFormaPago = 3 Then
                    Panel1.Visible = False
                    HabilitarPaneles()
                    cmdGrabar.Focus()
                End If
            Else
                Panel1.Visible = False
            End If
            Grabar()

        Else
            ' Outside edit mode, accepting just closes the payment panel and restores the other
            ' controls.
            Panel1.Visible = False
            HabilitarPaneles()
            cmdModificar.Focus()

        End If
    End Sub

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click

        ' Setting CargarFormaPago to 3 lets a later btAceptar close the panel.
        CargarFormaPago = 3
        Panel1.Visible = False
        ' When the caption is "&GrabarMod." the schedule is discarded and the grid unbound, so a
        ' later generation starts from an empty table.
        If Me.cmdGrabar.Text = "&GrabarMod." Then
            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If

        If Me.cmdGrabar.Enabled = True Then
            HabilitarPaneles()
            EstadoDetalle2 = 0
        Else
            Panel2.Enabled = True
            cmdModificar.Focus()
        End If
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        ' Up and Down arrows move focus between header fields in a fixed order shared by the
        ' KeyDown handlers below.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated

        ' Date checks run only in edit mode. A blank date shows a message but processing continues
        ' to the IsDate test.
        If Me.cmdGrabar.Enabled = True Then
            If Fecha1.FechaCadena = "" Then
                Me.Mensajes("La fecha del comprobante no puede quedar en blanco")
                Fecha1.Focus()
            End If

            If IsDate(Fecha1.FechaCadena) = True Then
                Fecha1.Text = CDate(Fecha1.FechaCadena)
            Else
                Fecha1.Text = ""
                Fecha1.Refresh()
                Mensajes("La fecha introducida no es válida")
                Exit Sub
            End If
            ' Val turns TextBox3.Tag and TextBox4.Text into numbers, so non-numeric input becomes
            ' 0. The lookup takes the validity date of the active range whose RANGO1..RANGO2
            ' contains the comprobante number, and a result of "0" is treated as no date found.
            validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)
            If Not validez = "0" Then
                FechaValidez = CDate(validez)
                HOY = Me.Fecha1.Text
                ' A validity date earlier than the comprobante date stops further checks with a
                ' message.
                If CDate(FechaValidez) < HOY Then
                    Mensajes("El timbrado del comprobante ya vencio")
                    Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensajes("El comprobante no tiene fecha de validez")
                TextBox3.Focus()
                Exit Sub
            End If
            If Not PERIODO1 = "0" And Not PERIODO2 = "0" Then
                FechaPeriodo1 = PERIODO1
                FechaPeriodo2 = PERIODO2
                FECHA_temp = Fecha1.Text
                ' A date outside PERIODO1..PERIODO2 is replaced with today's short date and focus
                ' returns for correction.
                If FECHA_temp < FechaPeriodo1 Or FECHA_temp > FechaPeriodo2 Then
                    Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                    Fecha1.Text = Now.ToShortDateString
                    Fecha1.Focus()
                Else
                End If
            Else
                ' If either period bound is "0", no period check is possible; focus goes to
                ' TextBox17.
                Mensajes("No se cuenta con el periodo de validez de comprobantes")
                TextBox17.Focus()
            End If
        Else
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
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

    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            ' Each exchange-rate radio button carries its rate in Tag, and checking one copies
            ' that rate into TxtMoneda1 only while editing is enabled.
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)

        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)

        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text = "" Then
            Me.Mensajes("La fecha del 1er. vencimiento no puede quedar en blanco")
            Me.TextBox22.Focus()
        End If

        ' Without a comprobante date, a first due date is accepted without comparison and no
        ' schedule is generated.
        If Not Fecha1.FechaCadena = "" Then
            If IsDate(Me.TextBox22.Text) Then
                ' The first due date may not be earlier than the comprobante date.
                If CDate(Me.TextBox22.Text) < CDate(Fecha1.FechaCadena) Then
                    Mensajes("Esta fecha no puede ser menor que la fecha del comprobante")
                    Me.TextBox22.Focus()
                    Exit Sub
                End If
                If Me.NumericUpDown1.Value < 0 Then
                    Mensajes("No ha definido la cantidad de cuotas")
                    Me.NumericUpDown1.Focus()
                End If
                ' Any valid first due date rebuilds the whole schedule, replacing cuotas edited by
                ' hand.
                GeneraCuotas()

            Else
                Mensajes("La fecha introducida no es válida")
                Me.TextBox22.Focus()
            End If

        Else
        End If
    End Sub
    Private Sub MakeTotalesCobranza()
        Dim TotalCob, TotalPago, COSTO_cobranza As Decimal
        Dim IMPORTETOTAL, total As Decimal

        Dim i As Integer
        ' Rows are walked 1-based with i - 1 as the index; an empty table gives a total of 0.
        For i = 1 To detCobranza.Rows.Count
            IMPORTETOTAL = Me.detCobranza.Rows(i - 1).Item("Importe")
            TotalCob = TotalCob + IMPORTETOTAL
        Next
        TxtMoneda14.Text = TotalCob
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        COSTO_cobranza = TxtMoneda14.Text
        TotalPago = TxtMoneda12.Text
        ' Unlike MakeTotalesCobranza2, this compares the sum with the invoice total and warns on
        ' mismatch.
        If COSTO_cobranza <> TotalPago Then
            Mensajes("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()

        End If
    End Sub

    Private Sub MakeTotalesCobranza2()
        Dim TotalCob As Decimal

        Dim i As Integer
        For i = 1 To detCobranza.Rows.Count
            TotalCob += Me.detCobranza.Rows(i - 1).Item("Importe")
        Next

        TxtMoneda14.Text = TotalCob
        ' Sums the same way but only displays the total, formatted with TextoText instead of
        ' TextoSQL, with no comparison.
        TxtMoneda14.TextoText(TxtMoneda14.Text)

    End Sub

    Private Sub DehabilitarPaneles()
        Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()

        ' Re-enables the header and amount fields along with Panel2.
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

        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda5.Enabled = True
        TxtMoneda6.Enabled = True

        Panel2.Enabled = True

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TextBox2.Focus()
            ' Asterisk (code 42) opens the VENDEDOR lookup. The choice comes back through the
            ' shared Campo_*_tablas fields, with "0" meaning nothing was chosen.
            Case 42 ' *
                Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = "0" Then
                    TextBox7.Tag = Val(Campo_clave_tablas)
                    TextBox7.Text = Campo_numero_tablas
                    Label29.Text = Campo_descripcion_tablas

                End If
                ' The cell number is looked up for whatever code is in TextBox7.Tag, whether or
                ' not a new seller was picked.
                NROCEL = funcion.Descripcion_Tabla("NROCELULAR", "VENDEDOR", "CODVENDEDOR", CType(TextBox7.Tag, String), EmpCodigo)
                ' Marking the key handled keeps the asterisk out of the text box.
                e.Handled = True
            Case 0
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
End Class
