' Handles saving on the sales form: it loads the default currency, prepares an existing sale for
' editing, validates and saves a new or edited sale, and works out the first due date for credit
' sales. The caption of cmdGrabar serves as the mode flag. Modificar sets it to "&GrabarMod.", and
' Grabar reads it to choose between sentVentas.InsertarNuevo and sentVentas.MODIFICAR. Modificar
' and Grabar share the period bounds PERIODO1/PERIODO2 and the validity dates held in
' RANGOVENDEDOR. cmdCobro.Enabled is set during modification and later decides whether Grabar
' checks the cash payment. Grabar runs its checks in order before writing anything, then returns
' the form to browse mode and may print.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports vb = Microsoft.VisualBasic

Partial Public Class Ventas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Gets the default currency row through funcion.Predeterminado and binds its description,
    ''' number and code to Label21 and TextBox6. The old bindings are cleared first because WinForms
    ''' throws when two bindings target the same property of one control.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds9 As New DataSet
            ds9 = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            Me.TextBox6.DataBindings.Clear()
            Me.Label21.DataBindings.Clear()
            Me.Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds9, "Table.DESMONEDA"))
            Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds9, "Table.NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds9, "Table.CODMONEDA"))
            ' codmoneda takes whatever Tag holds once the binding is added. MonedaCotizacion is
            ' called afterwards, so it runs with that currency.
            codmoneda = TextBox6.Tag
            MonedaCotizacion()
        Catch EX As Exception
        Finally
            ' The Finally block also runs after a failed lookup. An empty TextBox6 means no
            ' currency was bound, whether there was no row or an exception, and the user is asked
            ' to create one.
            If TextBox6.Text = "" Then
                Mensajes("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs a chain of checks before an existing sale, identified by the code in TextBox1, can be
    ''' edited. The period checks leave the method. The two validity-date checks only show a message
    ''' and enable cmdCancelar, so execution carries on past them.
    ''' </summary>
    Private Sub Modificar()
        Dim cliente As Long
        ' A bound of "0" means the period is not set up. The date must lie within
        ' PERIODO1..PERIODO2 inclusive, since only a date strictly before or after the bounds
        ' fails.
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = PERIODO1
            FechaPeriodo2 = PERIODO2
            Fecha_TEMP = Fecha1.Text
            If Fecha_TEMP < FechaPeriodo1 Or Fecha_TEMP > FechaPeriodo2 Then
                Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Mensajes("No se cuenta con el periodo de validez de comprobantes")
            cmdCancelar.Enabled = True
            Exit Sub
        End If


        ' Looks up the expiry date for the voucher type in TextBox3.Tag and the seller in
        ' TextBox7.Tag. A result of "0" is treated as no row. An expired date here only warns,
        ' whereas Grabar stops.
        validez = funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)
        If validez <> "0" Then
            FechaValidez = CDate(validez)
            HOY = Fecha1.Text
            If FechaValidez < HOY Then
                Mensajes("El timbrado del comprobante ya vencio")
                cmdCancelar.Enabled = True
            End If
        Else
            Mensajes("El comprobante de este vendedor no tiene fecha de validez")
            cmdCancelar.Enabled = True
        End If

        ' The same lookup for the start-of-validity date. A start date later than the sale date
        ' warns but does not stop.
        validez = funcion.Descripcion_Tabla("ISNULL(FECHAINICIOVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)
        If validez <> "0" Then
            FechaInicioValidez = CDate(validez)
            HOY = Fecha1.Text
            If FechaInicioValidez > HOY Then
                Mensajes("El timbrado del comprobante todavia no estró en vigencia")
                cmdCancelar.Enabled = True
            End If
        Else
            Mensajes("El comprobante de este vendedor no tiene fecha de INICIO de validez")
            cmdCancelar.Enabled = True
        End If

        ' Only runs when a sale is loaded. A voided sale (ESTADO = 1) can never be edited.
        If TextBox1.Text.Length > 0 Then
            cliente = TextBox1.Text
            If funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo) = 1 Then
                Mensajes("Esta factura está anulada y no se puede modificar")
                Exit Sub
            End If
            ' Maximo filtered by this CODVENTA gives a value above zero when a row exists, meaning
            ' payments are already applied. Level-1 users may go on after confirming; all other
            ' users are stopped.
            If funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & cliente & " ") > 0 Then
                If UsuNivel = 1 Then
                    ' The Yes branch is empty on purpose, so the method continues. Answering No
                    ' leaves it.
                    If (MsgBox("La Factura ya posee cobros aplicados, solo podrá modificar la distribución del ingreso. " & vbCrLf & _
                                   "Desea continuar de todas formas?", vb.MsgBoxStyle.Question + vb.MsgBoxStyle.YesNo, "Factura a Pagar")) = MsgBoxResult.Yes Then
                    Else : Exit Sub
                    End If
                Else
                    Mensajes("Esta venta no se puede modificar porque ya tiene cobros aplicados")
                    Exit Sub
                End If
            End If
            ' The same pattern as the payments check, applied to rows in CONVENTAS.
            If funcion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                If UsuNivel = 1 Then
                    If (MsgBox("Solo podrá modificar la distribución del ingreso. " & vbCrLf & "Desea continuar de todas formas?", vb.MsgBoxStyle.Question + vb.MsgBoxStyle.YesNo, "Factura a Pagar")) = MsgBoxResult.Yes Then
                    Else : Exit Sub
                    End If
                Else
                    Mensajes("Esta venta no se puede eliminar porque ya fue generado en el libro de ventas")
                    Exit Sub
                End If
            End If
            ' A sale already recorded in CAJAFACTURASCOBRADAS blocks every user, whatever their
            ' level.
            If funcion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensajes("Esta venta no se puede modificar porque ya fue ingresado en Caja")
                Exit Sub
            End If
            If (MsgBox("¿Desea modificar el Comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ventas")) = MsgBoxResult.Yes Then

                DeshabilitarBotones()

                ' MODALIDADPAGO 0 opens the payment-entry path. It loads the priority-1 payment
                ' form into TextBox23 and shows Panel3. It then removes the stored payment rows so
                ' they can be entered again, and enables cmdCobro, which makes Grabar validate the
                ' amount paid.
                If funcion.Validar_Tabla("MODALIDADPAGO", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo) = 0 Then
                    Panel2.Enabled = False
                    TextBox23.Text = funcion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "PRIORIDAD", 1, EmpCodigo)
                    Panel3.Visible = True
                    cmdAceptaFormaCobro.Enabled = True
                    ' Panel3 was made visible just above, so the branch that hides the detail-row
                    ' buttons is the one taken.
                    If Panel3.Visible = True Then
                        Borrar1.Visible = False
                        Borrar2.Visible = False
                        Nuevo1.Visible = False
                        Nuevo2.Visible = False
                        Volcar1.Visible = False
                        Volcar2.Visible = False
                        Zoom2.Visible = False
                        Zoom1.Visible = False
                        Copiar1.Visible = False
                        Copiar2.Visible = False
                    ElseIf Panel3.Visible = False Then
                        Borrar1.Visible = True
                        Borrar2.Visible = True
                        Nuevo1.Visible = True
                        Nuevo2.Visible = True
                        Volcar1.Visible = True
                        Volcar2.Visible = True
                        Zoom2.Visible = True
                        Zoom1.Visible = True
                        Copiar1.Visible = True
                        Copiar2.Visible = True
                    End If
                    EliminarFormaCobroParaModificar()

                    MostrarDataGridCaja()

                    cmdCobro.Enabled = True

                Else
                    ' For any other payment mode only the detail-row buttons are hidden, and no
                    ' payment data is reloaded.
                    Borrar1.Visible = False
                    Borrar2.Visible = False
                    Nuevo1.Visible = False
                    Nuevo2.Visible = False
                    Volcar1.Visible = False
                    Volcar2.Visible = False
                    Zoom2.Visible = False
                    Zoom1.Visible = False
                    Copiar1.Visible = False
                    Copiar2.Visible = False
                End If

                ' Grabar detects this caption and calls sentVentas.MODIFICAR instead of inserting
                ' a new sale.
                cmdGrabar.Text = "&GrabarMod."

                ' The click handler is called directly with Nothing for the sender and the event
                ' arguments, so that handler must not depend on them.
                cmdCargarGastosCompras_Click(Nothing, Nothing)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates in order: date, period, validity dates, number, payment or credit, then client.
    ''' Every failed check leaves before the database call, except the start-of-validity check,
    ''' which only warns. After saving it resets the form, reloads the sale and may print.
    ''' </summary>
    Private Sub Grabar()
        Dim index As Integer

        ' An unfilled mask gives "  /  /    ". Any text shorter than the 10 characters of
        ' DD/MM/AAAA is also rejected.
        If Fecha1.Text = "  /  /    " Or Fecha1.Text.Length < 10 Then
            Mensajes("Ingrese la fecha (DD/MM/AAAA)")
            Fecha1.Focus()
            Exit Sub
        End If
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = PERIODO1
            FechaPeriodo2 = PERIODO2
            Fecha_TEMP = Fecha1.Text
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

        ' Unlike Modificar, an expired or missing expiry date stops the save here. It also clears
        ' Label61, so the number has to be entered again.
        validez = funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)
        If validez <> "0" Then
            FechaValidez = CDate(validez)
            HOY = Fecha1.Text
            If FechaValidez < HOY Then
                Mensajes("El timbrado del comprobante ya vencio")
                Label61.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
        Else
            Mensajes("El comprobante de este vendedor no tiene fecha de validez")
            TextBox3.Focus()
            Exit Sub
        End If
        ' Label61 holds the voucher number, and the sale cannot be saved without it.
        If Label61.Text = "" Then
            Mensajes("Debe ingresar el numero")
            TextBox3.Focus()
            Exit Sub
        End If


        ' This check only warns and enables cmdCancelar. The save continues even when the validity
        ' has not started yet.
        validez = funcion.Descripcion_Tabla("ISNULL(FECHAINICIOVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)
        If validez <> "0" Then
            FechaInicioValidez = CDate(validez)
            HOY = Fecha1.Text
            If FechaInicioValidez > HOY Then
                Mensajes("El timbrado del comprobante todavia no estró en vigencia")
                cmdCancelar.Enabled = True
            End If
        Else
            Mensajes("El comprobante de este vendedor no tiene fecha de INICIO de validez")
            cmdCancelar.Enabled = True
        End If


        ' TextBox13 = 1 selects the credit path. With no installment rows yet, PrimerVencimiento
        ' sets the first due date and GeneraCuotas builds the installments. If TextBox22 is not a
        ' date, a message is shown but the save goes on.
        If TextBox13.Text = 1 Then
            If detCobranza.Rows.Count = 0 Then
                PrimerVencimiento()
                If IsDate(TextBox22.Text) Then
                    ' Converting through CDate and back rewrites the text in the current culture's
                    ' date format before GeneraCuotas reads it.
                    TextBox22.Text = CDate(TextBox22.Text)
                    GeneraCuotas()
                Else
                    Mensajes("Configurar en ventas el Vencimiento de facturas")
                End If
            Else 'Crédito vendedor (cuotas)
                MakeTotalesCobranza2()

                ' The two totals recalculated by MakeTotalesCobranza2 must be exactly equal. A
                ' difference of even one unit sets CargarFormaPago to 3 and returns focus to
                ' RadioButton2.
                Dim totalFC As Decimal = TxtMoneda14.Text
                Dim totalFV As Decimal = TxtMoneda12.Text
                If totalFC <> totalFV Then
                    Mensajes("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                    CargarFormaPago = 3
                    RadioButton2.Focus()
                    Exit Sub
                End If
            End If
        Else
            ' For non-credit sales, any installments are discarded and the grid is unbound, so
            ' none are saved with the sale.
            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
            ' The cash checks apply only when payment entry is enabled. For today's date, a till
            ' already closed today blocks the save. For a future date the user is warned, and only
            ' level-1 users may continue.
            If cmdCobro.Enabled = True Then 'Si se habilito la forma apagar
                If CDate(Fecha1.FechaCadena) = CDate(Now.ToShortDateString) Then
                    If sentCierreCaja.VerificarCierre(NumCaja, EmpCodigo, Fecha1.FechaCadena, "=") = True Then
                        Mensajes("Atención.!!! La Caja " & NumeroCaja & " ya está cerrada el dia hoy.!")
                        Exit Sub
                    End If
                ElseIf CDate(Fecha1.FechaCadena) > CDate(Now.ToShortDateString) Then
                    Mensajes("Atención.!!! No puede ingresar movimientos con fecha mayor a la del día!")

                    If UsuNivel <> 1 Then
                        TextBox5.Text = ""
                        Fecha1.Focus()
                        Exit Sub
                    End If
                ElseIf sentCierreCaja.VerificarCierre(NumCaja, EmpCodigo, Fecha1.FechaCadena, "<=") = True Then
                    If cmdCobro.Enabled = True Then
                        If UsuNivel <> 1 Then
                        Else
                        End If
                    End If
                End If
                ' Underpayment blocks the save and reopens the payment panel. For example, a total
                ' of 100000 with 90000 entered is rejected, while 100000 or 120000 passes.
                If importeTotal > importeIngresado Then
                    Mensajes("El importe cobrado debe ser " & vbCrLf & " mayor o igual al importe total!")
                    Panel3.Visible = True
                    If Panel3.Visible = True Then
                        Borrar1.Visible = False
                        Borrar2.Visible = False
                        Nuevo1.Visible = False
                        Nuevo2.Visible = False
                        Volcar1.Visible = False
                        Volcar2.Visible = False
                        Zoom2.Visible = False
                        Zoom1.Visible = False
                        Copiar1.Visible = False
                        Copiar2.Visible = False
                    ElseIf Panel3.Visible = False Then
                        Borrar1.Visible = True
                        Borrar2.Visible = True
                        Nuevo1.Visible = True
                        Nuevo2.Visible = True
                        Volcar1.Visible = True
                        Volcar2.Visible = True
                        Zoom2.Visible = True
                        Zoom1.Visible = True
                        Copiar1.Visible = True
                        Copiar2.Visible = True
                    End If

                    MostrarDataGridCaja()
                    Exit Sub
                End If
            End If
        End If

        If RadioButton1.Checked = True Then
            index = 0
        Else
            index = 1
            ' A credit sale, meaning RadioButton1 is not checked, cannot use the general client.
            ' The client fields are cleared so a different client has to be chosen.
            If TextBox2.Tag = CLIENTESGENERALES Then
                Mensaje("No puede hacer una venta crédito al Cliente General", WinPopup1)
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label19.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If

        End If
        ' tim falls back to NroTimbrado. VB compares Nothing as equal to "", so both cases get the
        ' default.
        If tim Is Nothing Or tim = "" Then
            tim = NroTimbrado
        End If
        If cmdGrabar.Text = "&Grabar" Then
            ' InsertarNuevo receives the header fields, the detail tables and the payment tables,
            ' and returns the new sale code into TextBox1. A code of 0 means nothing was stored.
            TextBox1.Text = sentVentas.InsertarNuevo(TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, Sucursal, Ip, TextBox2.Tag, TextBox3.Tag, Label61.Text, TextBox4.Text, Fecha1.FechaCadena, DateTimePicker1.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, TextBox47.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, TextBox18.Text, IpMaquina, NumCaja, vuelto, dtFormaCobro, dtTipoIngreso, dtCheque, dtTarjeta, dtNotaCredito, detTarjeta, detDsn, detSimcard, TextBox39.Tag, RANGOTICKET, RANGOCOMPROBANTE, TxtMoneda12.TxtMonedaBase, TextBox40.Tag, NROCEL, codcompro, tim, TextBox44.Tag, (Val(lblPedido.Tag)))

            If TextBox1.Text = 0 Then
                Mensajes("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                If cmdGrabar.Text <> "&GrabarMod." Then
                    Dim n1 As String = ""
                    ' The stored number is read back. When it differs from NumeroSugerido, the
                    ' message shows the number actually saved.
                    n1 = funcion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                    If n1 <> NumeroSugerido Then
                        Mensajes("Registro grabado correctamente con Número " & n1)
                    Else
                        Mensajes("Registro grabado correctamente")
                    End If
                Else
                    Dim n2 As String = ""
                    n2 = funcion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                    If n2 <> NumeroSugerido Then
                        Mensajes("Registro modificado correctamente con Número " & n2)
                    Else
                        Mensajes("Registro modificado correctamente")
                    End If
                End If
            End If
        End If

        ' Edit mode sends only the header, installments and payment tables to MODIFICAR. A False
        ' result leaves the form in edit mode.
        If cmdGrabar.Text = "&GrabarMod." Then
            If sentVentas.MODIFICAR(TextBox1.Text, UsuCodigo, EmpCodigo, TextBox17.Tag, detCobranza, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, dtTipoIngreso, TextBox13.Text, TextBox3.Tag, Label61.Text, Fecha1.FechaCadena, DateTimePicker1.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox6.Tag, vuelto, NumCaja) = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If

        ' The form returns to browse mode and CargarDatos is set.
        CheckBox1.Enabled = True
        CheckBox2.Enabled = True
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True

        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            actualizaDetalle = False
            actualizaDetalle = True
            HabilitarShow()
            ' Reloads the saved sale by the code in TextBox1 into the bound controls.
            AsignarDataBindsBuscar(TextBox1.Text)
        End If
        ' Printing happens only when the form's Tag is 0 and the caption is "&Grabar". An
        ' unchecked CheckBox2 exits here, which skips the ReadOnly reset and GIROSTIGO below.
        ' TipoImpresion is set to "Factura" only for the four listed codes and otherwise keeps its
        ' earlier value.
        If Tag = 0 Then
            If TextBox3.Text = "CON" Or TextBox3.Text = "FCR" Or TextBox3.Text = "FAC" Or TextBox3.Text = "FIM" Then
                TipoImpresion = "Factura"
                If Me.cmdGrabar.Text = "&Grabar" Then
                    If CheckBox2.Checked = False Then
                        Mensajes("Esta factura no está habilitada para imprimirse")
                        Exit Sub
                    End If
                    ImprimirComprobante()
                    TextBox42.Text = 1
                End If
            Else
                If Me.cmdGrabar.Text = "&Grabar" Then
                    If CheckBox2.Checked = False Then
                        Mensajes("Esta factura no está habilitada para imprimirse")
                        Exit Sub
                    End If
                    ImprimirComprobante()
                    TextBox42.Text = 1
                End If
            End If
        End If
        TextBox2.ReadOnly = False
        ' When the form's Tag is 10, Panel12 is shown with the stored number and focus moves to
        ' the accept button.
        If Me.Tag = 10 Then
            Label86.Text = funcion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
            Panel12.Visible = True
            cmdAceptarGrabacion.Focus()
        End If
        CmdImprimir.Enabled = True
        GIROSTIGO()
    End Sub

    ''' <summary>
    ''' Turns diasVencimiento into a frequency and an installment count for GeneraCuotas, and sets
    ''' TextBox22 to the sale date plus the frequency. Up to 30 days gives one due date at that many
    ''' days and 0 installments. A whole multiple of 30 gives 30-day steps; for example, 90 gives 3
    ''' installments with the first due 30 days after the sale. A non-whole quotient falls back to a
    ''' single due date at diasVencimiento days.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(Fecha1.FechaCadena).AddDays(Convert.ToDouble(frecuencia))
    End Sub

End Class
