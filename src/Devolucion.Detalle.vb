Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Builds the only grid style for the detail grid. DataGrid applies a style only to a bound
    ''' table whose TableName equals MappingName, so the detail table must be named "detDevolucion".
    ''' Columns show in the order they are added. The style is rebuilt on every call. TableStyles is
    ''' cleared first because the collection rejects a second style with the same MappingName.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim ts As New DataGridTableStyle
        ts.MappingName = "detDevolucion"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False

        Dim cs6 As New DataGridTextBoxColumn
        cs6.MappingName = "Lin"
        cs6.HeaderText = ""
        cs6.Width = 20
        ts.GridColumnStyles.Add(cs6)

        Dim cs1 As New DataGridTextBoxColumn
        cs1.MappingName = "Codigo"
        cs1.HeaderText = "Codigo"
        cs1.Width = 90
        ts.GridColumnStyles.Add(cs1)

        Dim cs3 As New DataGridTextBoxColumn
        cs3.MappingName = "Descripcion"
        cs3.HeaderText = "Descripción"
        ' The description column takes whatever width the fixed columns leave, measured when this
        ' method runs. For example, a form 1000 wide gives 470. Later resizing does not change it
        ' until the style is rebuilt.
        cs3.Width = Me.Width - 530
        ts.GridColumnStyles.Add(cs3)

        Dim cs9 As New DataGridTextBoxColumn
        cs9.MappingName = "Fechavcto"
        cs9.HeaderText = "FechaVcto"
        cs9.Width = 90
        cs9.Alignment = HorizontalAlignment.Right
        cs9.TextBox.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        cs9.TextBox.ForeColor = Color.IndianRed
        ts.GridColumnStyles.Add(cs9)

        Dim cs10 As New DataGridTextBoxColumn
        cs10.MappingName = "Lote"
        cs10.HeaderText = "Lote"
        cs10.Width = 90
        cs10.Alignment = HorizontalAlignment.Right
        cs10.TextBox.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        cs10.TextBox.ForeColor = Color.IndianRed
        ts.GridColumnStyles.Add(cs10)


        Dim cs4 As New DataGridTextBoxColumn
        cs4.MappingName = "Cantidad"
        cs4.HeaderText = "Cantidad"
        cs4.Width = 70
        ts.GridColumnStyles.Add(cs4)

        Dim cs8 As New DataGridTextBoxColumn
        cs8.MappingName = "Precioventabruto"
        cs8.HeaderText = "Precio"
        cs8.Width = 70
        ts.GridColumnStyles.Add(cs8)

        Dim cs5 As New DataGridTextBoxColumn
        cs5.MappingName = "Exenta"
        cs5.HeaderText = "Exenta"
        cs5.Width = 90
        ts.GridColumnStyles.Add(cs5)

        Dim cs11 As New DataGridTextBoxColumn
        cs11.MappingName = "Gravada"
        cs11.HeaderText = "Gravada"
        cs11.Width = 90
        ts.GridColumnStyles.Add(cs11)

        ts.SelectionBackColor = Color.PaleGreen

        ' Rows are never edited in the grid itself. A row is changed by loading it into the entry
        ' fields (see CargarLinea) and saving it again.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts)
    End Sub

    ''' <summary>
    ''' Starts a blank line. Linea 0 and EstadoDetalle 0 mean no grid row is being edited, as
    ''' opposed to the 2 that CargarLinea sets.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        Linea = 0
        EstadoDetalle = 0
        LimpiarDetalle()
        TextBox9.Focus()
    End Sub


    ''' <summary>
    ''' Copies detail row number Linea into the entry fields. Linea is 1-based, so Linea = 3 reads
    ''' Rows(2). Callers must set Linea to at least 1 beforehand.
    ''' </summary>
    Private Sub CargarLinea()
        ' The Tag keeps the internal product key, while Text shows the visible product code.
        TextBox9.Tag = detDevolucion.Rows(Me.Linea - 1).Item("CodProducto")
        TextBox9.Text = detDevolucion.Rows(Me.Linea - 1).Item("Codigo")
        CodigoLinea.Text = detDevolucion.Rows(Me.Linea - 1).Item("CodLinea")

        TextBox10.Text = detDevolucion.Rows(Me.Linea - 1).Item("Descripcion")

        Dim dblCantidad As Decimal
        ' Quantity and price pass through Decimal before being put back in the text box and
        ' reformatted by TextoSQL.
        dblCantidad = detDevolucion.Rows(Me.Linea - 1).Item("Cantidad")
        TxtMoneda3.Text = dblCantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        Dim dblPrecioBruto As Decimal
        dblPrecioBruto = detDevolucion.Rows(Me.Linea - 1).Item("Precioventabruto")
        TxtMoneda4.Text = dblPrecioBruto
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

        TxtMoneda5.Text = detDevolucion.Rows(Me.Linea - 1).Item("Exenta")
        TxtMoneda6.Text = detDevolucion.Rows(Me.Linea - 1).Item("Gravada")
        Fecha3.Text = detDevolucion.Rows(Me.Linea - 1).Item("FechaVcto")
        TextBox45.Text = detDevolucion.Rows(Me.Linea - 1).Item("Lote")

        ' Totals are recomputed for the loaded row. EstadoDetalle = 2 then marks the line as under
        ' edit.
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Validates the entry fields and commits the line through MakeDataSet. It then rebinds the
    ''' grid and clears the fields. Finally it may open an extra entry panel, depending on the
    ''' product's line code.
    ''' </summary>
    Public Sub agregarDetalle()

        Dim N As Integer
        If TextBox9.Text = "" Then
            Mensajes("El codigo ingresado no existe")
            TextBox9.Focus()
        Else
            ' Blank quantity or price becomes 0 before the numeric comparisons below. Comparing ""
            ' with 0 would fail the implicit string-to-number conversion.
            If TxtMoneda3.Text = "" Then
                TxtMoneda3.Text = 0
            End If
            If TxtMoneda4.Text = "" Then
                TxtMoneda4.Text = 0
            End If


            If TxtMoneda3.Text = 0 Then
                Mensajes("Ingrese la cantidad")
                ' Replacing txtFocus's text keeps a later focus on txtFocus from running its
                ' "linea" or "agregarNuevoDetalle()" branches.
                txtFocus.Text = "nolimpia"
                TxtMoneda3.Focus()
            ElseIf TxtMoneda4.Text = 0 Then
                Mensajes("Ingrese el Precio de venta")
                txtFocus.Text = "nolimpia"
                TxtMoneda4.Focus()
            Else
                MakeDataSet()

                ' The style is rebuilt before binding, so the freshly bound table is shown with
                ' these columns.
                MakeDataStyle()
                dgDetalle.DataSource = detDevolucion
                ' Once lines exist, the currency group and the sale number box (TextBox7) are
                ' locked. This keeps every line tied to the same sale and currency.
                If detDevolucion.Rows.Count > 0 Then

                    GroupBox2.Enabled = False

                    TextBox7.ReadOnly = True
                Else '''' If detDevolucion empty
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                    TextBox7.ReadOnly = False
                End If

                ' The quantity is captured before LimpiarDetalle clears the field.
                CantidadAux = CDec(TxtMoneda3.Text)
                LimpiarDetalle()

                ' Puts the grid cursor on the last row. With 4 rows, N = 3 selects cell (3, 0).
                N = detDevolucion.Rows.Count - 1
                Dim gridcell As New DataGridCell(N, 0)
                dgDetalle.CurrentCell = gridcell

                ' Line codes are compared through Val, so text such as "05" matches 5. The three
                ' checks are independent, and each opens its own panel with an empty entry box. A
                ' product whose Tag equals CARGAEXPRES does not trigger the first one.
                If Val(CodigoLinea.Text.Trim) = Val(TARJETAS) And TextBox9.Tag <> CARGAEXPRES Then
                    Mensajes("Estas Ingresando la Linea Tarjetas")
                    DeshabilitarPaneles()
                    Panel1.Visible = True
                    TextBox17.Text = ""
                    TextBox17.Enabled = True
                    TextBox17.Focus()
                End If

                If Val(CodigoLinea.Text.Trim) = Val(ESN) Then
                    Mensajes("Estas Ingresando la Linea Aparatos")
                    DeshabilitarPaneles()
                    Panel8.Visible = True
                    TextBox21.Text = ""
                    TextBox21.Enabled = True
                    TextBox21.Focus()
                End If

                If Val(CodigoLinea.Text.Trim) = Val(SIMCARD) Then
                    Mensajes("Estas Ingresando la Linea SIMCARD")
                    DeshabilitarPaneles()
                    Panel9.Visible = True
                    TextBox5.Text = ""
                    TextBox5.Enabled = True
                    TextBox5.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does not act directly. It loads a command word into txtFocus and focuses it, so
    ''' txtFocus_GotFocus runs agregarNuevoDetalle.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' txtFocus works as a dispatcher: its text picks the action taken when it gets focus. The
    ''' checks run in order and each sees text changed by the one before. For "linea", the text is
    ''' set to "agregarNuevoDetalle()" before agregarDetalle runs. If that call succeeds, the second
    ''' check also starts a blank line. If it fails validation, it rewrites the text and the second
    ''' branch is skipped.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Draws a six-piece frame of Linea controls around control a. The argument is late-bound, so
    ''' it must expose Location, Width and Height. For a control at (100, 200) that is 80 wide,
    ''' Linea2 is a 3-high bar at y = 219 from x = 98, 84 wide. Linea6 runs along y = 175 for 64.
    ''' The bottom bar sits 19 below the top, so it assumes a control about 20 high. BringToFront
    ''' keeps the frame drawn above neighbouring controls.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)

        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    ''' <summary>
    ''' Resets header and detail for a new return. It fills the branch from session values, uses
    ''' today's date and the default currency, and sets the default IVA only when CALCIVA = 1. It
    ''' arms txtFocus so the next focus starts a detail line. The save button gets the "&amp;Grabar"
    ''' caption, as opposed to the "&amp;GrabarMod." used by Modificar.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        LimpiarDetalle()
        DesHabilitarShow()
        HabilitarPaneles()

        TextBox11.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox11.Tag = SucCodigo
        Label30.Text = SucDescripcion

        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        If CALCIVA = 1 Then IvaPredeterminado()

        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Allows editing only after three checks pass in order: the date lies in the configured
    ''' period, the comprobante timbrado has not expired, and no collection uses this document.
    ''' After that the user must confirm. Each early exit re-enables cmdCancelar so the user can
    ''' back out. A period value of "0" is treated as not configured.
    ''' </summary>
    Private Sub Modificar()
        If Not PERIODO1 = "0" And Not PERIODO2 = "0" Then
            FechaPeriodo1 = PERIODO1
            FechaPeriodo2 = PERIODO2
            FECHA = CDate(Fecha1.Text)
            If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                Me.cmdCancelar.Enabled = True

                Exit Sub
            End If
        Else
            Mensajes("No se cuenta con el periodo de validez de comprobantes")
            Me.cmdCancelar.Enabled = True

            Exit Sub
        End If

        ' The column argument carries the comprobante filter and ends in CODVENDEDOR, with
        ' TextBox13.Tag as its value, so validity is looked up per comprobante type and
        ' salesperson.
        validez = funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR" _
                                            , TextBox13.Tag, CStr(EmpCodigo))
        If Not validez = "0" Then
            FechaValidez = CDate(validez)
            HOY = Fecha1.Text
            ' A validity day earlier than the document date blocks editing; the same day still
            ' passes.
            If FechaValidez < HOY Then
                Mensajes("El timbrado del comprobante ya vencio")
                Me.cmdCancelar.Enabled = True

                Exit Sub
            End If
        Else
            Mensajes("El comprobante de este vendedor no tiene fecha de validez")
            Me.cmdCancelar.Enabled = True
            Exit Sub

        End If
        FEC_TEM1 = Fecha1.Text

        ' Any collection row with this comprobante type and number means the return has already
        ' been applied, so editing is refused.
        If funcion.Maximo("CODCOBRANZA", "COBRANZAS WHERE CODCOMPROBANTE = " & TextBox3.Tag & " " & _
                          "AND NUMCOMPROBANTE = " & CLng(Val(TextBox4.Text)) & " ") > 0 Then
            Mensajes("Esta Devolución no se puede modificar porque ya fue aplicada.")
        Else

            Dim fAviso As New frmMensaje()
            fAviso.lblMensaje.Text = "Desea modificar el Comprobante"
            fAviso.ShowDialog()

            Dim respuesta As DialogResult = fAviso.DialogResult

            ' Only a Yes answer switches to edit mode. The dialog is disposed whatever the answer.
            If respuesta = System.Windows.Forms.DialogResult.Yes Then
                DeshabilitarBotones()
                cmdGrabar.Text = "&GrabarMod."

            End If
            fAviso.Dispose()
        End If

        Me.cmdNuevo.Focus()

    End Sub
End Class
