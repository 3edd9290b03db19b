' Code-behind for the sale-modification form: it loads an existing sale and lets the user change
' only its payment data. `Modificar` checks the stamp's validity date, the voucher period and the
' sale's state before it unlocks editing. `Grabar` repeats the date checks and saves through
' `sentVentas.MODIFICAR_CABECERA` only while `cmdGrabar` shows the caption "&GrabarMod.", which
' `Nuevo` and `Modificar` set. `Cancelar` and a successful `Grabar` both restore the browse state
' and swap `TextBox42` back for `TextBox4`. `PrimerVencimiento` turns a day count into an
' instalment count and a first due date.
Imports WinPopup.WinPopup
Imports Funcion.Funcion
Imports Fecha.Fecha
Imports System.Drawing.Drawing2D
Imports Funcion.Funcion.ControlPermisos
Imports Funcion.Funcion.ValidaDatos
Imports vbWinUI
Imports vbWinUI.BarChart
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' `a` is late bound, so any control with `Location`, `Width` and `Height` works. The six lines
    ''' outline a tab shape: a box 25 px above the control, stepping down to its top edge near its
    ''' right side. For example, `a` at (100,50) and 80 wide gives `Linea6` at (98,25), 64 wide, and
    ''' `Linea5` at (162,25), 25 tall.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        ' Brought to front first so the outline is drawn over `a` and any neighbouring controls.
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

    Private Sub Nuevo()

        limpiar()
        limpiarDetalle()

        DesHabilitarShow()
        HabilitarPaneles()
        CmdImprimir.Enabled = False


        ' The same branch code looks up both the branch number (shown) and the description; the
        ' code is kept in `Tag` for the save call.
        TextBox17.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox17.Tag = SucCodigo
        Label31.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)

        Dim nivelUsu As String
        If UsuNivel = 1 Then
            nivelUsu = "Administrador"
        ElseIf UsuNivel = 2 Then
            nivelUsu = "Supervisor"
        Else
            nivelUsu = "Operador"
        End If
        TextBox41.Text = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo) & " - " & nivelUsu.ToCharArray

        ' `MODIFICAPRECIO`, `CALCIVA` and `CALCDESC` are tested only after this call has run.
        CargarVentasConfig()

        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        ' A date already entered is kept; only an empty field gets today's date.
        If Fecha1.FechaCadena = "" Then
            Fecha1.Text = funFecha()
        End If

        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If

        MonedaPredeterminada()

        TxtMoneda17.Text = 0

        If CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If

        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"


        TextBox8.Text = 0
        Estado = 0
        TextBox13.Text = 0
        DeshabilitarBotones()
        ' `Grabar` chooses its save path by comparing against this exact caption, so changing the
        ' text here breaks saving.
        cmdGrabar.Text = "&GrabarMod."
        CheckBox1.Enabled = False
        TextBox3.Focus()
        TextBox3.SelectionStart = 0
        TextBox3.SelectionLength = TextBox3.Text.Trim.Length


    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim dsTemp As New DataSet
            dsTemp = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Bindings are cleared first because adding a second binding for the same property of
            ' a control throws.
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dsTemp, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dsTemp, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsTemp, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            MonedaCotizacion()
        Catch
        Finally
            If TextBox6.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
        End Try
    End Sub
    Private Sub Modificar()
        ' The stamp range is looked up for this voucher type, number and seller. A result of "0"
        ' is treated as "no validity date".
        validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOVENDEDOR", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND CODVENDEDOR ", TextBox7.Tag, EmpCodigo)
        If validez <> "0" Then
            FechaValidez = CDate(validez)
            HOY = CDate(Fecha1.Text)
            If CDate(FechaValidez) < HOY Then
                Mensajes("El timbrado del comprobante ya vencio")

                cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Mensajes("El comprobante no tiene fecha de validez")
            cmdCancelar.Enabled = True
            Exit Sub
        End If
        ' Both period bounds must be present; the date must fall inclusively between them.
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = CDate(PERIODO1)
            FechaPeriodo2 = CDate(PERIODO2)
            FECHA_temp = CDate(Fecha1.Text)
            If FECHA_temp < FechaPeriodo1 Or FECHA_temp > FechaPeriodo2 Then
                Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
            cmdCancelar.Enabled = True
            Exit Sub
        End If

        ' With an empty sale code nothing happens and no message is shown.
        If TextBox1.Text.Length > 0 Then
            Dim venta As Long
            venta = TextBox1.Text

            ' The checks run in order and only the first failing reason is reported: voided,
            ' collections applied, accounting entry generated, credit sale (`MODALIDADPAGO` = 1),
            ' or already in the sales book.
            If funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo) = 1 Then
                Mensaje("Esta factura está anulada y no se puede modificar", WinPopup1)
            Else
                If funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & venta & " ") > 0 Then
                    Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados", WinPopup1)
                ElseIf funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede modificar porque ya fue generado el asiento correspondiente", WinPopup1)
                ElseIf funcion.Validar_Tabla("MODALIDADPAGO", "VENTAS", "CODVENTA", venta, EmpCodigo) = 1 Then
                    Mensaje("Solo se pueden modificar la forma de cobro de ventas al contado", WinPopup1)
                ElseIf funcion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                    Mensaje("Esta venta no se puede modificar porque ya fue generado en el Libro de Ventas", WinPopup1)
                Else
                    If MsgBox("¿Desea modificar el Comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ventas") = vbYes Then
                        DeshabilitarBotones()
                        cmdCobro.Enabled = True
                        cmdGrabar.Enabled = True
                        cmdModificar.Enabled = False
                        cmdEliminar.Enabled = False
                        cmdCancelar.Enabled = True
                        cmdGrabar.Text = "&GrabarMod."
                        ' While editing, `TextBox42` shows the stored number from `Label61` in
                        ' place of `TextBox4`. `Grabar` and `Cancelar` swap them back.
                        TextBox4.Visible = False
                        TextBox42.Visible = True
                        TextBox42.Text = Label61.Text
                        DesHabilitarShow()
                        HabilitarPaneles()
                        cmdMostrarTPY.Enabled = True
                        CmdMostrarESN.Enabled = True
                        cmdMostrarSimcard.Enabled = True
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub Grabar()
        Dim modalidadpago As Integer
        ' Unlike `Modificar`, this validates against active ranges (`ACTIVO` = 1) rather than the
        ' seller's range.
        validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)
        If validez <> "0" Then
            FechaValidez = CDate(validez)
            HOY = CDate(Fecha1.Text)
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
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = CDate(PERIODO1)
            FechaPeriodo2 = CDate(PERIODO2)
            FECHA_temp = CDate(Fecha1.Text)
            If FECHA_temp < FechaPeriodo1 Or FECHA_temp > FechaPeriodo2 Then
                Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                ' An out-of-period date is replaced with today before focus returns, so the user
                ' must confirm it again.
                Fecha1.Text = Now.ToShortDateString()
                Fecha1.Focus()
                Exit Sub
            End If
        Else
            Mensajes("No se cuenta con el periodo de validez de comprobantes")
            TextBox17.Focus()
            Exit Sub
        End If

        If RadioButton1.Checked = True Then
            modalidadpago = 0
        Else
            modalidadpago = 1
            ' A credit sale is refused for the general customer, and the customer fields are
            ' cleared.
            If TextBox2.Tag = CLIENTESGENERALES Then
                Mensaje("No puede hacer una venta crédito al Cliente Salón", WinPopup1)
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label19.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If
        End If

        If cmdGrabar.Text = "&Grabar" Then
        End If

        If cmdGrabar.Text = "&GrabarMod." Then
            ' Success is signalled only by a return value of -1. Any other value leaves the form
            ' in edit mode.
            If sentVentas.MODIFICAR_CABECERA(TextBox1.Text, UsuCodigo, EmpCodigo, TextBox17.Tag, detCobranza, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, TextBox13.Text, TextBox3.Tag, Label61.Text, CDate(Fecha1.FechaCadena), DateTimePicker1.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox6.Tag, vuelto, NumCaja, TextBox2.Tag) = -1 Then
                TextBox4.Visible = True
                TextBox42.Visible = False
                Mensaje("Registro Modificado", WinPopup1)
            Else
                Mensaje("Registro No se Modifico", WinPopup1)
                Exit Sub
            End If
        End If


        ' This reset runs after a successful save. With any caption other than "&GrabarMod." no
        ' save call is made, but these steps still run.
        CheckBox1.Enabled = True
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        HabilitarBotones()
        cmdModificar.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&GrabarMod." Then
            actualizaDetalle = False
            actualizaDetalle = True
            HabilitarShow()
            ' The sale is reloaded from storage, so the form shows what was actually saved.
            AsignarDataBindsBuscar(TextBox1.Text)
        End If

        ' The form's `Tag` selects the follow-up: 0 prints the voucher, and 10 shows the stamped
        ' number in `Panel12` for acceptance.
        If Me.Tag = 0 Then

            ImprimirComprobante()
        End If

        If Me.Tag = 10 Then
            Label86.Text = funcion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
            Panel12.Visible = True
            cmdAceptarGrabacion.Focus()
        End If
        CmdImprimir.Enabled = True
    End Sub
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0
        ' Examples: 20 days gives 0 instalments and a due date of the sale date + 20. 90 days
        ' gives 3 instalments every 30 days, with the first due at the sale date + 30.
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            If cantidadcuotas = Int(cantidadcuotas) Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If
        ' Setting `NumericUpDown.Value` throws if the count lies outside the control's
        ' `Minimum`/`Maximum`.
        NumericUpDown1.Value = cantidadcuotas
        ' The due date is counted from `Fecha1.FechaCadena`, not from today.
        TextBox22.Text = CDate(Fecha1.FechaCadena).AddDays(frecuencia)
    End Sub
    Private Sub Cancelar()
        If MsgBox("¿Realmente desea Cancelar la carga de este Comprobante?", vbQuestion + vbYesNo, "Modificación de Ventas") = vbYes Then
            limpiar()
            CmdImprimir.Enabled = True
            limpiarDetalle()
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            CheckBox1.Enabled = True
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdModificar.Focus()
            HabilitarShow()
            TextBox4.Visible = True
            TextBox42.Visible = False
        End If
        ' Focus moves to `cmdModificar` whether or not the user confirmed.
        cmdModificar.Focus()
    End Sub

End Class
