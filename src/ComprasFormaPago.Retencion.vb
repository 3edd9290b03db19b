' Manages the payment-method step of a purchase form: the user picks payment lines from a grid,
' edits them, and records retention vouchers for lines of type RET. Clicking a grid row loads that
' line into the editing controls and shared form fields. It also takes the line's converted amount
' out of the running total and sends control to a type-specific loader, which sets a matching
' modify flag. Retention data is kept in dtRetencion, built by MakeTableRetencion and keyed on its
' Linea column. AgregarRetencion checks the inputs before MakeDatasetRetencion updates or appends
' a row, and MakeStyleRetencion and MostrarDataGridFormaPago then refresh the grids.
Partial Public Class ComprasFormaPago
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When modificar is 0 the form is view-only and a click only moves focus to Accept. While a
    ''' line is already being edited (modificarFormaPago), clicks reselect that line instead of
    ''' switching to a new one.
    ''' </summary>
    Private Sub dgFormaPago_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFormaPago.MouseUp
        Dim a As Integer
        Dim importePrevio As Decimal
        Dim cargando As Boolean = False

        If modificar = 0 Then
            cmdAceptar.Focus()
        Else
            Try
                If modificarFormaPago = True Then
                    dgFormaPago.Select(lineaPago)
                Else
                    Dim dg As System.Windows.Forms.DataGrid = CType(sender, System.Windows.Forms.DataGrid)
                    Dim hti As System.Windows.Forms.DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)

                    ' The previous line index and total are saved so the Catch block can restore
                    ' them. A click outside any row gives hti.Row = -1, and the row accesses below
                    ' then throw.
                    a = lineaPago
                    importePrevio = importeIngresado
                    ' Set only after the saved values are captured, so the Catch block restores
                    ' state only when this handler has started changing it.
                    cargando = True
                    lineaPago = hti.Row
                    dgFormaPago.Select(hti.Row)

                    ' From here on, further clicks return to this line through the branch above,
                    ' until the flag is cleared elsewhere.
                    modificarFormaPago = True

                    ' Each control keeps the stored code in Tag and the visible number in Text.
                    ' The description is looked up from the TIPOPAGO table by that code.
                    TextBox5.Tag = detFormaPago.Rows(lineaPago).Item("CODTIPOPAGO")
                    TextBox5.Text = detFormaPago.Rows(lineaPago).Item("NUMTIPOPAGO")
                    Label60.Text = funcion.Descripcion_Tabla("DESTIPOPAGO", "TIPOPAGO", "CODTIPOPAGO", TextBox5.Tag, EmpCodigo)

                    TextBox24.Tag = detFormaPago.Rows(lineaPago).Item("CODMONEDA")
                    TextBox24.Text = detFormaPago.Rows(lineaPago).Item("NUMMONEDA")
                    Label55.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox24.Tag, EmpCodigo)

                    TxtMoneda36.TextoSQL(CDec(detFormaPago.Rows(lineaPago).Item("COTIZACION1")))
                    TxtMoneda34.TextoSQL(CDec(detFormaPago.Rows(lineaPago).Item("COTIZACION2")))

                    TextBox1.Tag = detFormaPago.Rows(lineaPago).Item("NUMCAJA")
                    TextBox1.Text = detFormaPago.Rows(lineaPago).Item("NUMEROCAJA")

                    TextBox2.Tag = detFormaPago.Rows(lineaPago).Item("CODCONCEPTO")
                    TextBox2.Text = detFormaPago.Rows(lineaPago).Item("NUMCONCEPTO")
                    Label2.Text = detFormaPago.Rows(lineaPago).Item("DESCONCEPTO")
                    NumeroEgreso = detFormaPago.Rows(lineaPago).Item("NUMEROEGRESO")

                    ' These form-level fields mirror the controls, and the type-specific and save
                    ' routines read them later.
                    CodTipoPago = TextBox5.Tag
                    TipoPago = TextBox5.Text.Trim
                    NumCaja = TextBox1.Tag
                    NumeroCaja = TextBox1.Text.Trim
                    CodConcepto = TextBox2.Tag
                    NumConcepto = TextBox2.Text.Trim
                    DesConcepto = Label2.Text.Trim
                    codmoneda = TextBox24.Tag
                    Moneda = TextBox24.Text.Trim
                    cotizacion1.TextoSQL(CDec(TxtMoneda36.Text))
                    cotizacion2.TextoSQL(CDec(TxtMoneda34.Text))

                    DecimalMonedaPago()

                    TxtMoneda32.TextoSQL(CDec(detFormaPago.Rows(lineaPago).Item("IMPORTE")))
                    TxtImporteFormaPago.TextoSQL(CDec(TxtMoneda32.Text))

                    ' Rounding uses 0 decimals when the currency identified by NumMoneda has
                    ' DECIMALES = 0, and CANDECIMALESIMPORTE otherwise.
                    If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", NumMoneda, EmpCodigo) = 0 Then
                        canDecimalesRedondeoFormaPago = 0
                    Else
                        canDecimalesRedondeoFormaPago = CANDECIMALESIMPORTE
                    End If

                    ' The line's amount is converted with cotizacion1 / TxtMonedaC1 and taken out
                    ' of the entered total, so the line does not count while it is being edited.
                    ' For example, 100 × 7000 / 1 rounded to 0 decimals removes 700000.
                    importeIngresado = importeIngresado - Math.Round((CDec(TxtImporteFormaPago.Text) * CDec(cotizacion1.Text)) / CDec(TxtMonedaC1.Text), canDecimalesRedondeoFormaPago)
                    CalcularVuelto()
                    TxtImporteIngresado.TextoSQL(importeIngresado)

                    ' CHE and CHRH share the cheque loader. Each branch sets its own modify flag
                    ' so a later save updates the existing detail row instead of adding a new one.
                    Select Case TextBox5.Text.Trim
                        Case "CHE"
                            SeleccionaCheque()
                            modificarCheque = True
                        Case "CHRH"
                            SeleccionaCheque()
                            modificarCheque = True
                        Case "TAR"
                            SeleccionaTarjeta()
                            modificarTarjeta = True
                        Case "NC"
                            SeleccionaNotaCredito()
                            modificarNotaCredito = True
                        Case "RET"
                            SeleccionaRetencion()
                            modificarRetencion = True
                    End Select
                    ' Delete is enabled only once a line has been loaded successfully.
                    cmdEliminaFormaPago.Enabled = True
                End If
            Catch ex As Exception
                ' Undoes the selection and the total adjustment, so a failed load, such as a RET
                ' line with no retention row, leaves the total unchanged.
                If cargando Then
                    lineaPago = a
                    modificarFormaPago = False
                    importeIngresado = importePrevio
                    CalcularVuelto()
                    TxtImporteIngresado.TextoSQL(importeIngresado)
                End If
            Finally
                ' Runs even after a failure, returning the user to the payment-type field.
                TextBox5.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Any tab change re-renders the payment grids so they reflect edits made on other tabs.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        MostrarDataGridFormaPago()
    End Sub

    ''' <summary>
    ''' A payment date is always required. The forms-of-payment total (Label74) must equal the
    ''' invoice total (Label75) only when modificar = 1. Because And evaluates both sides, both
    ''' labels must hold numeric text even in view mode.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        If Fecha2.FechaCadena = "" Then
            Mensaje("Ingrese la Fecha de Pago", WinPopup1)
            Fecha2.Focus()
        ElseIf CDec(Label74.Text) <> CDec(Label75.Text) And modificar = 1 Then
            Mensaje("El Total de Forma de Pago debe ser igual al Total de Factura", WinPopup1)
            TextBox5.Focus()
        Else
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Suggests the amount for the current line. RET lines always take the retention total. Other
    ''' types take the outstanding diferencia, converted when the payment currency differs: for
    ''' example, diferencia 700000 × cotizacion2 1 / cotizacion1 7000 = 100.
    ''' </summary>
    Private Sub TxtMoneda34_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda34.Validated
        If Moneda = NumMoneda Then
            If TextBox5.Text.Trim = "RET" Then
                TxtMoneda32.Text = Math.Round(CDec(TxtTotalImporteRetencion.Text), canDecimalesFormaPago)
            Else
                TxtMoneda32.Text = Math.Round(diferencia, canDecimalesFormaPago)
            End If
        Else
            If TextBox5.Text.Trim = "RET" Then
                TxtMoneda32.Text = Math.Round(CDec(TxtTotalImporteRetencion.Text), canDecimalesFormaPago)
            Else
                aux = CDec(TxtMoneda34.Text)
                importeAuxiliar = (diferencia * aux)
                aux = CDec(TxtMoneda36.Text)
                TxtMoneda32.Text = Math.Round((importeAuxiliar / aux), canDecimalesFormaPago)
            End If
        End If
        TxtMoneda32.TextoSQL(TxtMoneda32.Text)
    End Sub

    ''' <summary>
    ''' Arrow keys move between the amount field above and the payment-type field below.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda32.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Shows the date control's message and keeps focus there until its text parses as a date.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, WinPopup1)
        If Not IsDate(Fecha2.FechaCadena) Then
            Fecha2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter (13) advances to the payment type. "*" (42) shows the control's message and is
    ''' swallowed. Code 0 is also swallowed.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 13 Then
            TextBox5.Focus()
        End If
        If car = 42 Then
            Mensaje(Fecha2.Mensaje, WinPopup1)
            e.Handled = True
        End If
        If car = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds dtRetencion from a saved detail table. Each source row is copied into the shared
    ''' Ret fields and then handed to MakeDatasetRetencion. Rows are appended only while
    ''' modificarRetencion is False, and lineaPago is left at the last row's LINEA.
    ''' </summary>
    Private Sub CargarRetencion(ByVal detRetencion As DataTable)
        Dim det As DataTable = detRetencion
        dtRetencion.Rows.Clear()
        Try
            For i As Integer = 0 To det.Rows.Count - 1
                lineaPago = det.Rows(i).Item("LINEA")
                CodComprobanteRet = det.Rows(i).Item("CODCOMPROBANTERET")
                NumComprobanteRet = det.Rows(i).Item("NUMCOMPROBANTERET")
                DesComprobanteRet = det.Rows(i).Item("DESCOMPROBANTERET")
                CodigoRet = det.Rows(i).Item("CODIGORET")
                NumeroRet = det.Rows(i).Item("NUMERORET")
                FechaRet = det.Rows(i).Item("FECHARET")
                TimbradoRet = det.Rows(i).Item("TIMBRADORET")
                MakeDatasetRetencion()
            Next
        Catch ex As Exception
            ' After an error, rows added before the failing one stay in the table, and the Finally
            ' block still restyles and refreshes the grids.
            MsgBox(ex.ToString)
        Finally
            MakeStyleRetencion()
            MostrarDataGridFormaPago()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the retention input controls. A Tag of 0 means no voucher type or code is selected.
    ''' </summary>
    Public Sub LimpiarRetencion()
        TextBox6.Tag = 0
        TextBox6.Text = ""
        TextBox7.Tag = 0
        TextBox7.Text = ""
        Label9.Text = ""
        Fecha4.ResetText()
        Label13.Text = ""
    End Sub

    ''' <summary>
    ''' Checks are made in order: number present, at least 13 characters, date present. Each failure
    ''' jumps to the retention tab, focuses the field and sets aceptar = False. TextBox7 accepts
    ''' only digits, so "12345" passes the first check and fails the second.
    ''' </summary>
    Private Sub AgregarRetencion()
        Dim i As Integer
        If TextBox7.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage6
            Mensaje("Ingrese un Numero", WinPopup1)
            aceptar = False
            TextBox7.Focus()
        ElseIf TextBox7.Text.Trim.Length < 13 Then
            TabControl1.SelectedIndex = 4
            Mensaje("El número del Comprobante debe tener 13 digitos", WinPopup1)
            aceptar = False
            TextBox7.Focus()
        ElseIf Fecha4.FechaCadena = "" Then
            TabControl1.SelectedTab = TabPage6
            Mensaje("Ingrese una Fecha", WinPopup1)
            aceptar = False
            Fecha4.Focus()
        Else
            CodComprobanteRet = TextBox6.Tag
            NumComprobanteRet = TextBox6.Text
            DesComprobanteRet = Label9.Text
            CodigoRet = TextBox7.Tag
            NumeroRet = TextBox7.Text
            FechaRet = Fecha4.FechaCadena
            ' The stamp number comes from the active range whose RANGO1..RANGO2 contains the
            ' voucher number cast to NUMERIC(18,0), filtered by voucher type. Single quotes are
            ' doubled before the text is embedded in the SQL fragment.
            TimbradoRet = funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOSACTIVOS", " CAST('" & TextBox7.Text.Trim.Replace("'", "''") & "' AS NUMERIC(18,0)) BETWEEN RANGO1 AND RANGO2 AND ACTIVO = 1 AND CODCOMPROBANTE", TextBox6.Tag, EmpCodigo)

            ' The same number may not appear on a different payment line. Reusing it on the line
            ' being edited is allowed, so editing a retention keeps its number.
            For i = 0 To dtRetencion.Rows.Count - 1
                If NumeroRet = dtRetencion.Rows(i).Item("NUMERORET") And detFormaPago.Rows(lineaPago).Item("LIN") <> dtRetencion.Rows(i).Item("LINEA") Then
                    TabControl1.SelectedTab = TabPage6
                    Mensaje("Ya ha ingresado este Número", WinPopup1)
                    TextBox7.Focus()
                    Exit Sub
                End If
            Next

            ' Inputs are cleared only after the Ret fields hold the values, so the row written
            ' next still gets the entered data.
            LimpiarRetencion()
            MakeDatasetRetencion()
            MakeStyleRetencion()
            MostrarDataGridFormaPago()

        End If

    End Sub

    ''' <summary>
    ''' The table name "dtRetencion" must match the MappingName in MakeStyleRetencion for the grid
    ''' style to apply. The primary key on Linea enables Rows.Find in SeleccionaRetencion and makes
    ''' a duplicate Linea throw on Add. Column lookups ignore case, so "LINEA" elsewhere finds
    ''' "Linea".
    ''' </summary>
    Private Sub MakeTableRetencion()
        dtRetencion = New DataTable("dtRetencion")
        dtRetencion.Clear()
        Dim PrimaryKey(1) As DataColumn

        Dim columnaLinea As New DataColumn("Linea")
        columnaLinea.DataType = GetType(System.Int32)

        Dim columnaCodComprobanteRet As New DataColumn("CODCOMPROBANTERET")
        columnaCodComprobanteRet.DataType = GetType(System.Int32)

        Dim columnaNumComprobanteRet As New DataColumn("NUMCOMPROBANTERET")
        columnaNumComprobanteRet.DataType = GetType(System.String)

        Dim columnaDesComprobanteRet As New DataColumn("DESCOMPROBANTERET")
        columnaDesComprobanteRet.DataType = GetType(System.String)

        Dim columnaCodigoRet As New DataColumn("CODIGORET")
        columnaCodigoRet.DataType = GetType(System.String)

        Dim columnaNumeroRet As New DataColumn("NUMERORET")
        columnaNumeroRet.DataType = GetType(System.String)

        Dim columnaFechaRet As New DataColumn("FECHARET")
        columnaFechaRet.DataType = GetType(System.String)

        Dim columnaTimbradoRet As New DataColumn("TIMBRADORET")
        columnaTimbradoRet.DataType = GetType(System.String)

        dtRetencion.Columns.Add(columnaLinea)
        PrimaryKey(0) = columnaLinea
        dtRetencion.PrimaryKey = PrimaryKey
        dtRetencion.Columns.Add(columnaCodComprobanteRet)
        dtRetencion.Columns.Add(columnaNumComprobanteRet)
        dtRetencion.Columns.Add(columnaDesComprobanteRet)
        dtRetencion.Columns.Add(columnaCodigoRet)
        dtRetencion.Columns.Add(columnaNumeroRet)
        dtRetencion.Columns.Add(columnaFechaRet)
        dtRetencion.Columns.Add(columnaTimbradoRet)

    End Sub

    ''' <summary>
    ''' In edit mode, the row whose LINEA equals the current line's LIN is overwritten; if none
    ''' matches, nothing changes. Otherwise a new row is appended keyed by lineaPago.
    ''' </summary>
    Private Sub MakeDatasetRetencion()
        Dim i As Integer
        Dim j As Integer
        Dim fila As DataRow
        'FILA EDICION
        If modificarRetencion = True Then
            For i = 0 To dtRetencion.Rows.Count - 1
                If detFormaPago.Rows(lineaPago).Item("LIN") = dtRetencion.Rows(i).Item("LINEA") Then
                    dtRetencion.Rows(i).Item("CODCOMPROBANTERET") = CodComprobanteRet
                    dtRetencion.Rows(i).Item("NUMCOMPROBANTERET") = NumComprobanteRet
                    dtRetencion.Rows(i).Item("DESCOMPROBANTERET") = DesComprobanteRet
                    dtRetencion.Rows(i).Item("CODIGORET") = CodigoRet
                    dtRetencion.Rows(i).Item("NUMERORET") = NumeroRet
                    dtRetencion.Rows(i).Item("FECHARET") = FechaRet
                    dtRetencion.Rows(i).Item("TIMBRADORET") = TimbradoRet
                    Exit Sub
                End If
            Next
            'FILA NUEVA
        Else
            j = dtRetencion.Rows.Count + 1
            ' LINEA is set before Add because a row with a null primary key cannot be added.
            fila = dtRetencion.NewRow
            fila.Item("LINEA") = lineaPago
            dtRetencion.Rows.Add(fila)
            ' j was computed before Add, so j - 1 is the index of the row just added. With 2
            ' existing rows, j = 3 and the new row sits at index 2.
            dtRetencion.Rows(j - 1).Item("LINEA") = lineaPago
            dtRetencion.Rows(j - 1).Item("CODCOMPROBANTERET") = CodComprobanteRet
            dtRetencion.Rows(j - 1).Item("NUMCOMPROBANTERET") = NumComprobanteRet
            dtRetencion.Rows(j - 1).Item("DESCOMPROBANTERET") = DesComprobanteRet
            dtRetencion.Rows(j - 1).Item("CODIGORET") = CodigoRet
            dtRetencion.Rows(j - 1).Item("NUMERORET") = NumeroRet
            dtRetencion.Rows(j - 1).Item("FECHARET") = FechaRet
            dtRetencion.Rows(j - 1).Item("TIMBRADORET") = TimbradoRet
        End If
    End Sub

    ''' <summary>
    ''' LINEA has width 0, so it stays in the style but is hidden. The two columns without headers
    ''' show the voucher description and the retention number.
    ''' </summary>
    Private Sub MakeStyleRetencion()
        Dim dgTableStyleFormaPago As New DataGridTableStyle
        With dgTableStyleFormaPago
            .MappingName = "dtRetencion"
            .AlternatingBackColor = Color.LightGray
        End With
        Dim Col As DataGridTextBoxColumn

        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "LINEA"
            .HeaderText = "Linea"
            .Width = 0
        End With
        dgTableStyleFormaPago.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "NUMCOMPROBANTERET"
            .HeaderText = "Comprobante"
            .Width = 80
        End With
        dgTableStyleFormaPago.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "DESCOMPROBANTERET"
            .HeaderText = ""
            .Width = 100
        End With
        dgTableStyleFormaPago.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "NUMERORET"
            .HeaderText = ""
            .Width = 100
        End With
        dgTableStyleFormaPago.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "FECHARET"
            .HeaderText = "Fecha"
            .Width = 80
        End With
        dgTableStyleFormaPago.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "TIMBRADORET"
            .HeaderText = "Nro. Timbrado"
            .Width = 80
        End With
        dgTableStyleFormaPago.GridColumnStyles.Add(Col)

        With dgTableStyleFormaPago
            .SelectionBackColor = Color.PaleGreen
        End With
        dgRetencion.ReadOnly = True
        ' Existing styles are cleared first because the collection rejects a second style with the
        ' same MappingName on repeated calls.
        dgRetencion.TableStyles.Clear()
        dgRetencion.TableStyles.Add(dgTableStyleFormaPago)
    End Sub

    ''' <summary>
    ''' Removes the retention row tied to the current payment line's LIN, stopping at the first
    ''' match. Delete removes a row added since the last AcceptChanges outright and marks any other
    ''' row as Deleted.
    ''' </summary>
    Private Sub EliminaRetencion()
        Dim i As Integer
        Dim columnaLinea As Integer = detFormaPago.Rows(lineaPago).Item("LIN")
        For i = 0 To dtRetencion.Rows.Count - 1
            If dtRetencion.Rows(i).Item("Linea") = columnaLinea Then
                dtRetencion.Rows(i).Delete()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Find looks up the primary key with the line's LIN. If no retention row exists, fila is
    ''' Nothing and the next line throws, which the MouseUp handler catches and rolls back.
    ''' </summary>
    Private Sub SeleccionaRetencion()
        Dim fila As DataRow
        fila = dtRetencion.Rows.Find(detFormaPago.Rows(lineaPago).Item("LIN"))

        TextBox6.Tag = fila.Item("CODCOMPROBANTERET")
        TextBox6.Text = fila.Item("NUMCOMPROBANTERET")
        Label9.Text = fila.Item("DESCOMPROBANTERET")

        TextBox7.Tag = fila.Item("CODIGORET")
        TextBox7.Text = fila.Item("NUMERORET")
        Fecha4.Text = fila.Item("FECHARET")
        Label13.Text = fila.Item("TIMBRADORET")

    End Sub

    ''' <summary>
    ''' Characters not in StringCadena are swallowed. Enter moves to the retention number. "*" opens
    ''' the voucher-type lookup and accepts its result unless the returned key is "0".
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim car As Short
        car = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(car)) = 0 Then
            car = 0
        Else : If car = 13 Then
                TextBox7.Focus()
            End If
            If car = 42 Then
                Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox6.Tag = Val(Campo_clave_tablas)
                    TextBox6.Text = Campo_numero_tablas
                    Label9.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If car = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only digits, Backspace (8) and Enter (13) pass; Enter moves focus on to the retention date.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim car As Short
        Dim str As String
        car = Asc(e.KeyChar)
        str = "01234567890" & Chr(8) & Chr(13)
        If InStr(str, Chr(car)) = 0 Then
            car = 0
        Else : If car = 13 Then
                Fecha4.Focus()
            End If
        End If
        If car = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
