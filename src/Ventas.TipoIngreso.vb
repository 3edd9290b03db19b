Imports Funcion.Funcion
Imports TxtMoneda.TxtMoneda
Imports SentCierreCaja.SentCierreCaja
Imports SentConcepto.SentConcepto
Imports BD.BD
Imports sentCircuito.sentCircuito
Imports SentVentas.SentVentas
Imports SentAuditoria.SentAuditoria
Imports sentLimiteCredito.sentLimiteCredito
Imports sentconsultatpy.sentconsultatpy


Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the income-type distribution for the current invoice and opens VentasTipoIngreso to
    ''' show or edit it. It seeds the dialog with the totals that MakeTotales left on the form. It
    ''' then walks detVentas and folds each line's net price into dtTipoIngreso_Aux, grouping by
    ''' sales account, expense type, branch and cost center. With saving enabled, the dialog's
    ''' dtDetalle replaces dtTipoIngreso on OK; otherwise the dialog opens read-only and its result
    ''' is dropped.
    ''' </summary>
    Private Sub cmdCargarGastosCompras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCargarGastosCompras.Click
        Dim frm As New VentasTipoIngreso
        Dim i, j As Integer
        Dim AuxInt As Integer
        Dim AuxCod As String
        Dim CodCentroCelda As String
        Dim CuentaVentaCelda As String
        Dim NroCentroCelda As String
        Dim NroCentroCeldaAux As String
        Dim NumTipoGastoCelda As String
        Dim CodTipoGastoCelda As String
        Dim CodProducto As String
        Dim NumTipoGastoAux As String
        Dim ImporteAmountExenta, ImporteAmountGravada As Decimal

        frm.canDecimales = canDecimales
        ' Val gives 0 when TextBox1 does not start with a number.
        frm.Codigo = Val(TextBox1.Text)
        frm.DtDatos = dtTipoIngreso

        ' The exempt total goes to both the debit and the credit side, so exempt amounts balance
        ' by themselves.
        If TxtMoneda7.Text <> "" Then
            frm.TotalExentaDebe = TxtMoneda7.Text
            frm.TotalExentaHaber = TxtMoneda7.Text
        Else
            frm.TotalExentaDebe = 0
            frm.TotalExentaHaber = 0
        End If

        If TxtMoneda8.Text <> "" Then
            ' TxtMoneda8.Tag holds the taxed amount net of IVA that MakeTotales writes, so the
            ' debit is that net amount plus IVA. Example: montograd 121 and iva 21 give Tag 100
            ' and TxtMoneda11 21, so TotalGravadaDebe is 121.
            frm.TotalGravadaDebe = CDec(TxtMoneda8.Tag) + If(TxtMoneda11.Text <> "", CDec(TxtMoneda11.Text), 0D)
        Else
            frm.TotalGravadaDebe = 0
        End If

        ' The credit side takes only the net taxed amount, and only when an IVA figure is shown.
        ' With an empty TxtMoneda11 it is 0 even if a taxed total exists.
        If TxtMoneda8.Text <> "" And TxtMoneda11.Text <> "" Then
            frm.TotalGravadaHaber = TxtMoneda8.Tag
        Else
            frm.TotalGravadaHaber = 0
        End If

        If TextBox17.Text <> "" Then
            frm.TextBox17.Text = TextBox17.Text
        End If

        If TextBox44.Text <> "" Then
            frm.TextBox2.Text = TextBox44.Text
        End If


        ' Rows(0) needs at least one detail line; with none, this throws before the dialog opens.
        CodProducto = detVentas.Rows(0)("CodProducto")

        ' The first line's product picks the expense-type number prefilled in the dialog. It stays
        ' blank when that account has no TIPOGASTODET entry.
        CodCentroCelda = Funcion.Descripcion_Tabla("CUENTAVENTAPUBLICO", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo)
        NumTipoGastoAux = Funcion.Descripcion_Tabla("NUMTIPOGASTODET", "TIPOGASTODET", "CODPLANCUENTA", CodCentroCelda & "' --", EmpCodigo)

        If NumTipoGastoAux <> "" Then
            frm.TextBox1.Text = NumTipoGastoAux
        End If

        AuxInt = 0

        ' Each detail line is classified and merged on its own. The Aux totals and the match flag
        ' are reset for every line, so nothing carries over from the previous line.
        For i = 0 To detVentas.Rows.Count - 1 Step 1
            TotalExentaHaberAux = 0
            TotalGravadaHaberAux = 0
            AuxInt = 0

            AuxCod = detVentas.Rows(i)("CodProducto")
            NroCentroCeldaAux = Funcion.Descripcion_Tabla("CODCENTRO", "PRODUCTOS", "CODPRODUCTO", AuxCod, EmpCodigo)
            CuentaVentaCelda = Funcion.Descripcion_Tabla("CUENTAVENTAPUBLICO", "PRODUCTOS", "CODPRODUCTO", AuxCod, EmpCodigo)
            NumTipoGastoCelda = Funcion.Descripcion_Tabla("NUMTIPOGASTODET", "TIPOGASTODET", "CODPLANCUENTA", CuentaVentaCelda & "' --", EmpCodigo)
            CodTipoGastoCelda = Funcion.Descripcion_Tabla("CODTIPOGASTODET", "TIPOGASTODET", "CODPLANCUENTA", CuentaVentaCelda & "' --", EmpCodigo)
            NroCentroCelda = Funcion.Descripcion_Tabla("NUMCENTRO", "CENTROCOSTO", "CODCENTRO", NroCentroCeldaAux & "' --", EmpCodigo)

            precioventaNeto = CDec(detVentas.Rows(i)("Precioventaneto"))

            ' A product whose CODIVA lookup yields 1 counts its net price as exempt; any other
            ' result counts it as taxed. Each line fills only one of the two amounts.
            If Funcion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", AuxCod, EmpCodigo) = 1 Then
                TotalExentaHaberAux = precioventaNeto
            Else
                TotalGravadaHaberAux = precioventaNeto
            End If


            ' A row matches when the account, expense type, branch (TextBox17.Tag) and cost center
            ' all equal the line's values, and every matching row gets the amounts added. Example:
            ' two lines on the same account and center, with 100 exempt and 50 taxed, end in one
            ' row holding 100 and 50.
            For j = 0 To dtTipoIngreso_Aux.Rows.Count - 1 Step 1
                If dtTipoIngreso_Aux.Rows(j)("CODPLANCUENTA") = CuentaVentaCelda And _
                dtTipoIngreso_Aux.Rows(j)("CODTIPOGASTO") = CodTipoGastoCelda And _
                dtTipoIngreso_Aux.Rows(j)("CODSUCURSAL") = Val(TextBox17.Tag) And _
                dtTipoIngreso_Aux.Rows(j)("CODCENTRO") = NroCentroCeldaAux Then
                    ImporteAmountExenta = dtTipoIngreso_Aux.Rows(j)("IMPORTEEXENTA") + TotalExentaHaberAux
                    ImporteAmountGravada = dtTipoIngreso_Aux.Rows(j)("IMPORTEGRAVADA") + TotalGravadaHaberAux
                    dtTipoIngreso_Aux.Rows(j)("IMPORTEEXENTA") = ImporteAmountExenta
                    dtTipoIngreso_Aux.Rows(j)("IMPORTEGRAVADA") = ImporteAmountGravada
                    AuxInt = 1
                End If
            Next j

            ' With no match, a new row is appended. LIN takes the zero-based index of the detail
            ' line that created it, and the row is added to the table before its columns are
            ' filled.
            If AuxInt = 0 Then
                newRow1 = dtTipoIngreso_Aux.NewRow()
                newRow1("LIN") = i
                dtTipoIngreso_Aux.Rows.Add(newRow1)
                newRow1("CODPLANCUENTA") = CuentaVentaCelda
                newRow1("IMPORTEEXENTA") = TotalExentaHaberAux
                newRow1("IMPORTEGRAVADA") = TotalGravadaHaberAux
                newRow1("CODTIPOGASTO") = CodTipoGastoCelda
                newRow1("NUMTIPOGASTO") = NumTipoGastoCelda
                newRow1("CODSUCURSAL") = TextBox17.Tag
                newRow1("CODCENTRO") = NroCentroCeldaAux
                newRow1("NUMCENTRO") = NroCentroCelda
            End If
        Next i

        frm.detVentas = detVentas
        frm.dtDetalleAux = dtTipoIngreso_Aux
        frm.codProveedor = TextBox2.Tag

        ' An enabled cmdGrabar means the invoice is still being edited, so modificar 1 lets the
        ' dialog change the distribution.
        If cmdGrabar.Enabled = True Then
            frm.modificar = 1

            If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Only an OK result replaces dtTipoIngreso; cancelling keeps the previous
                ' distribution.
                dtTipoIngreso = frm.dtDetalle
            End If

            frm.Dispose()
            Me.cmdGrabar.Focus()

        Else
            frm.modificar = 0
            frm.ShowDialog()
            frm.Dispose()
            Me.cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Checks that the distribution matches the invoice. It sums the exempt plus taxed amounts of
    ''' rows with MOVIMIENTO 0 and compares that sum with TxtMoneda9, the pre-discount total set by
    ''' MakeTotales. It returns False only when the sum is nonzero and differs, so an empty
    ''' distribution passes. Example: rows of 100 and 50 against 150 give True; against 140 they
    ''' give False.
    ''' </summary>
    Private Function TotalTipoIngreso() As Boolean
        Dim i As Integer
        Dim Total As Decimal

        Total = 0

        For i = 0 To dtTipoIngreso.Rows.Count - 1 Step 1
            If dtTipoIngreso.Rows(i)("MOVIMIENTO") = 0 Then
                Total = Total + CDec(dtTipoIngreso.Rows(i)("IMPORTEEXENTA")) + CDec(dtTipoIngreso.Rows(i)("IMPORTEGRAVADA"))
            End If
        Next i

        If Total <> CDec(TxtMoneda9.Text) And Total <> 0 Then
            Return (False)
        Else
            Return (True)
        End If

    End Function

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub Fecha1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.Leave

    End Sub

    Private Sub TextBox44_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox44.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox2, and an asterisk opens the cost-center search instead of being
    ''' typed.
    ''' </summary>
    Private Sub TextBox44_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox44.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then

            TextBox2.Focus()

        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo")
            ' A zero key means the search was closed without a pick, so the current values stay.
            If Campo_clave_tablas <> 0 Then
                TextBox44.Tag = Campo_clave_tablas
                TextBox44.Text = Campo_numero_tablas
                Label90.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox44_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox44.TextChanged

    End Sub

    ''' <summary>
    ''' An empty field is allowed. Otherwise the number is checked against CENTROCOSTO and the
    ''' result is shown in the popup.
    ''' </summary>
    Private Sub TextBox44_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox44.Validated
        If TextBox44.Text.Trim = "" Then
            Exit Sub
        End If

        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox44, Me.Label90, _
                "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub Label88_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label88.Click

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub

    Private Sub TextBox36_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox36.MouseMove

    End Sub

    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox45.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' An asterisk lists the stock lots with expiry dates for the product in TextBox9.Tag at the
    ''' branch in TextBox35.Tag. The pick puts the expiry, formatted by SQL Server style 103 as
    ''' dd/mm/yyyy, in Fecha3 and the lot in TextBox45.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox45.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS p inner join PRODUCTOSUCURSALVENCIMIENTO pv on pv.CODPRODUCTO = p.codproducto", "pv.LOTE", "p.codproducto", "convert(varchar(10),pv.FECHAVCTO, 103)", "Existencias productos", _
            "p.CODPRODUCTO = " & TextBox9.Tag & " and pv.CODSUCURSAL = " & TextBox35.Tag & " and p.CODEMPRESA = ", "", "", "pv.CANTIDAD", "Existencia")
            If Campo_clave_tablas <> 0 Then
                Fecha3.Text = Campo_numero_tablas
                TextBox45.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' A read-only date still has Enter and the search handled above, but no typed character
        ' reaches it.
        If Fecha3.ReadOnly = True Then e.Handled = True
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged

    End Sub

    ''' <summary>
    ''' VB gives And priority over Or, so both tests apply only to an editable field: an empty mask
    ''' or any text that is not 10 characters long is rejected. A read-only field is cleared and
    ''' skipped.
    ''' </summary>
    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        If Fecha3.ReadOnly = False And Fecha3.Text = "  /  /    " Or Fecha3.ReadOnly = False And Fecha3.TextLength <> 10 Then
            Mensaje("Debe cargar una Fecha de Vencimiento!!", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        Else
            If Fecha3.ReadOnly = True Then
                Fecha3.Text = ""
                Exit Sub
            End If
        End If

        If Fecha3.Text <> "  /  /    " Then
            ' Only a date after today passes; past dates and today itself keep the focus here.
            ' Only a passing date goes on to load the lot.
            If Fecha3.FechaDate < Now.ToShortDateString Then
                Mensaje("La Fecha de Vencimiento es menor a la Fecha actual", WinPopup1)
                Fecha3.Focus()
                Exit Sub
            End If
            If Fecha3.FechaDate = Now.ToShortDateString Then
                Mensaje("La Fecha de Vencimiento es igual a la Fecha actual", WinPopup1)
                Fecha3.Focus()
                Exit Sub
            End If

            Call CargarLote()
        End If

    End Sub

    ''' <summary>
    ''' Finds a lot for the product and branch whose expiry falls in the month typed in Fecha3,
    ''' among lots with stock above zero. Substring(3, 7) of dd/mm/yyyy is mm/yyyy, and the LIKE
    ''' pattern with a leading % matches any day of that month. Fecha3 must hold at least 10
    ''' characters, which Fecha3_Validated enforces before calling.
    ''' </summary>
    Sub CargarLote()
        Dim Lote As String
        Lote = funcion.ExecuteScalar("SELECT ISNULL(LOTE,'') AS LOTE FROM PRODUCTOSUCURSALVENCIMIENTO " _
                                     & "WHERE CODPRODUCTO = " & TextBox9.Tag _
                                     & " AND CODSUCURSAL = " & TextBox35.Tag _
                                     & " AND CONVERT(VARCHAR(10),FECHAVCTO,103) LIKE '%" & Fecha3.Text.Substring(3, 7) & "'" _
                                     & " AND CANTIDAD > 0 ")

        TextBox45.Text = Lote

    End Sub

    ''' <summary>
    ''' Shows the stock for the product in TextBox9.Tag at the branch in TextBox17.Tag. A product
    ''' with MANEJAVENC 1 sums only the rows of the lot in TextBox34 that expire in Fecha3's month;
    ''' any other product sums its whole branch stock.
    ''' </summary>
    Sub CargarExistencia()
        Dim Cantidad As String

        If Funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) = 1 Then
            ' Quotes in the lot text are doubled so it stays inside the SQL string literal.
            Cantidad = Funcion.ExecuteScalar("SELECT SUM(CANTIDAD) AS EXIST FROM PRODUCTOSUCURSALVENCIMIENTO" _
                                            & " WHERE CODPRODUCTO = " & TextBox9.Tag _
                                            & " AND CONVERT(VARCHAR(10),FECHAVCTO,103) LIKE '%" & Fecha3.Text.Substring(3, 7) & "'" _
                                            & " AND CODSUCURSAL = " & TextBox17.Tag _
                                            & " AND LOTE = '" & Replace(TextBox34.Text, "'", "''") & "'")
        Else
            Cantidad = Funcion.ExecuteScalar("SELECT SUM(CANTIDAD) AS EXIST FROM PRODUCTOSUCURSAL" _
                                            & " WHERE CODPRODUCTO = " & TextBox9.Tag _
                                            & " AND CODSUCURSAL = " & TextBox17.Tag & "")

        End If

        TxtMoneda34.Text = Cantidad
        TxtMoneda34.TextoSQL(TxtMoneda34.Text)
    End Sub

    Private Sub TextBox9_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.VisibleChanged

    End Sub

    Private Sub TextBox45_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox45.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
            Case Keys.Down
                TextBox35.Focus()
        End Select
    End Sub

    Private Sub TextBox45_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox45.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox35.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox45_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox45.TextChanged

    End Sub

    Private Sub TextBox45_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox45.Validated

    End Sub

    ''' <summary>
    ''' Export runs only when TextBox3 equals FIM; any other type also disables the button.
    ''' </summary>
    Private Sub cmdExportarPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportarPDF.Click

        If TextBox3.Text <> "FIM" Then
            cmdExportarPDF.Enabled = False
            Exit Sub
        End If

        ' Tag 10 stops here with a message.
        If Me.Tag = 10 Then
            Mensajes("En esta pantalla es posible exportar el Comprobante")
            Exit Sub
        End If

        ' With Tag 1 or 3 nothing is exported.
        If Me.Tag <> 1 And Me.Tag <> 3 Then
            ' Given the first check, TextBox3 is FIM here, so this branch runs. It sets
            ' TipoImpresion to Factura before printing, then records the reprint and disables
            ' reprinting.
            If TextBox3.Text = "CON" Or TextBox3.Text = "FCR" Or TextBox3.Text = "FIM" Then
                TipoImpresion = "Factura"
                Call ImprimirComprobantePDF()
                Call Grabar_reimpresion()
                Call Deshabilitar_Reimpresion()
            Else
                Call ImprimirComprobantePDF()
                Call Grabar_reimpresion()
                Call Deshabilitar_Reimpresion()
            End If


        End If

    End Sub
    ''' <summary>
    ''' Lets the user choose the export folder. TextBox46 changes only on OK, so a cancel keeps any
    ''' earlier path and warns only when no path was ever chosen.
    ''' </summary>
    Private Sub BuscarDireccion()
        FolderBrowserDialog1.Description = "Exportar a: "
        FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.MyComputer
        FolderBrowserDialog1.ShowNewFolderButton = True
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            TextBox46.Text = FolderBrowserDialog1.SelectedPath
        End If
        If TextBox46.Text = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
        Else
        End If

    End Sub

    Private Sub WinPopup1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinPopup1.Load

    End Sub

    Private Sub TextBox47_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox47.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select

    End Sub


    ''' <summary>
    ''' While TextBox7 is read-only, every key is left to the control, including Enter and the
    ''' asterisk search.
    ''' </summary>
    Private Sub TextBox47_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox47.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If TextBox7.ReadOnly = True Then Exit Sub
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor")
            If Campo_clave_tablas <> "0" Then
                TextBox47.Tag = Val(Campo_clave_tablas)
                TextBox47.Text = Campo_numero_tablas
                Label93.Text = Campo_descripcion_tablas
            End If

            ' The phone number is read for whatever TextBox47.Tag holds, so a cancelled search
            ' reloads the previous seller's number.
            NROCEL = Funcion.Descripcion_Tabla("NROCELULAR", "VENDEDOR", "CODVENDEDOR", TextBox47.Tag, EmpCodigo)

            e.Handled = True
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox47_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox47.TextChanged

    End Sub

    ''' <summary>
    ''' After the shared check, the seller number is looked up again; a Tag of 0 means there is no
    ''' such seller, and focus goes back to the field. Label93 is cleared first so a failed lookup
    ''' never leaves the old name.
    ''' </summary>
    Private Sub TextBox47_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox47.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox47, Me.Label93, _
               "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))

        Label93.Text = ""
        TextBox47.Tag = funcion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox47.Text, EmpCodigo)

        If TextBox47.Tag = 0 Then
            Mensajes("Codigo no existe...Verifique!!!")
            TextBox47.Focus()
            Exit Sub
        End If
        Label93.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox47.Text, EmpCodigo)
    End Sub


    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub Panel8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint

    End Sub

    Private Sub TextBox23_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox23.TextChanged

    End Sub

    Private Sub Label60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label60.Click

    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub DateTimePicker1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DateTimePicker1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Only digits, slash, backspace, Enter, space and asterisk pass; any other key is set to 0 and
    ''' swallowed at the end.
    ''' </summary>
    Private Sub DateTimePicker1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        Dim caracteres = "0123456789/" & Chr(8) & Chr(13) & " " & "*"

        If InStr(caracteres, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            ' Enter moves to TextBox6 when it is enabled; otherwise focus stays on the picker.
            If KeyAscii = 13 Then
                If TextBox6.Enabled = True Then
                    TextBox6.Focus()
                Else
                    DateTimePicker1.Focus()
                End If
            End If

            ' An asterisk sets the picker to today and is swallowed rather than typed.
            If KeyAscii = 42 Then
                DateTimePicker1.Value = Now.ToShortDateString

                KeyAscii = 0
            End If

        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub DateTimePicker1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.Validated

    End Sub

    Private Sub DateTimePicker1_ValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged

    End Sub
End Class
