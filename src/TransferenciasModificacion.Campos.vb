Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws a frame of six labels around the control a (late bound: Location, Width, Height).
    ''' </summary>
    Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        ' Raised first so the frame is drawn over the control and its neighbours.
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

        ' The bottom edge sits at a fixed Y + 19, and only the right edge follows a.Height. For a
        ' control at (100, 50) that is 80 wide, the top runs from x 98 at y 25 for 64 px, steps
        ' down at x 162 to y 48, and meets the right edge at x 179, giving a tab shape above the
        ' control.
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    ''' <summary>
    ''' Starts a new transfer from the current branch, dated today, in the default currency.
    ''' </summary>
    Private Sub Nuevo()
        ' Estado 0 and the txtFocus request "agregarNuevoDetalle()" mark the form as entering a
        ' new voucher.
        limpiar()
        limpiarDetalle()
        DesHabilitarShow()
        txtFocus.Text = "agregarNuevoDetalle()"
        Estado = 0
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"

        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        MakeTable()

        ' Tag holds the branch code and Text holds its number, the same convention the lookup
        ' handlers use.
        TextBox1.Tag = SucCodigo
        TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Opens the loaded transfer for editing when its date is inside the validity period and, for
    ''' a "TR" voucher, its stamp has not expired.
    ''' </summary>
    Private Sub Modificar()
        ' Both period bounds must be set, and "0" means missing. Every refusal re-enables
        ' cmdCancelar so the user can back out.
        If (PERIODO1 <> "0") And (PERIODO2 <> "0") Then
            FechaPeriodo1 = PERIODO1
            FechaPeriodo2 = PERIODO2
            FECHA_temp = Fecha1.Text
            If (FECHA_temp < FechaPeriodo1) Or (FECHA_temp > FechaPeriodo2) Then
                Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Mensajes("No se cuenta con el periodo de validez de comprobantes")
            cmdCancelar.Enabled = True
            Exit Sub
        End If
        ' Only "TR" vouchers check the stamp. The validity date comes from the active range that
        ' contains the voucher number in TextBox4, with "0" meaning none was found, and it must
        ' not be earlier than the transfer date.
        If TextBox3.Text = "TR" Then
            validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)
            If validez <> "0" Then
                FecValidez = CDate(validez)
                HOY = Fecha1.Text
                If FecValidez < HOY Then
                    Mensajes("El timbrado del comprobante ya vencio")
                    cmdCancelar.Enabled = True
                    Exit Sub
                End If
            Else
                Mensajes("El comprobante no tiene fecha de validez")
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        End If

        ' Only Yes enters edit mode, and the dialog is disposed either way.
        Dim a As New frmMensaje
        a.lblMensaje.Text = "Desea Modificar el Comprobante"
        a.ShowDialog()
        If a.DialogResult = DialogResult.Yes Then
            DeshabilitarBotones()
            ' Currency and both rates stay locked while lines exist. EliminarDetalle unlocks them
            ' when the last line is removed.
            If detTransferencias.Rows.Count > 0 Then
                TextBox5.ReadOnly = True
                TxtMoneda1.ReadOnly = True
                TxtMoneda2.ReadOnly = True
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            Me.cmdGrabar.Text = "&Grabar Mod."
            TextBox1.Focus()
        End If
        a.Dispose()
    End Sub

End Class
