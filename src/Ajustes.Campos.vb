Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws a frame of six labels around the control a (late bound: Location, Width, Height).
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        ' The six labels are brought to the front so the frame is drawn over the focused control
        ' and any neighbours it overlaps.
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

        ' For a control at (100,50) with width 80, the frame has a left post at x 98 running up to
        ' y 25, a bottom edge at y 69, a right post at x 179 and a top edge ending near x 162. The
        ' bottom edge is a fixed 19 pixels below the top, while the right post follows Height.
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    ''' <summary>
    ''' Starts a new voucher for the current branch, dated today, with the default concept and
    ''' currency.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        DesHabilitarShow()
        ' The branch number goes into Text and the branch code into Tag, the same pairing the
        ' branch lookup and the header bindings use.
        TextBox2.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox2.Tag = SucCodigo
        Label1.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ConceptoPredeterminado()
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        ' This caption tells a new voucher apart from a modification, which sets "&Grabar Mod.".
        cmdGrabar.Text = "&Grabar"
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Opens the loaded voucher for editing, only when its date lies inside the validity period.
    ''' </summary>
    Private Sub Modificar()
        ' A period value of "0" means it is not set, and both ends are required. Both bounds are
        ' inclusive, so a date equal to either end is accepted.
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = CDate(PERIODO1)
            FechaPeriodo2 = CDate(PERIODO2)
            FECHA = Fecha1.Text
            If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
            cmdCancelar.Enabled = True
            Exit Sub
        End If
        Dim a As New frmMensaje
        a.lblMensaje.Text = "Desea modificar el Comprobante"
        a.ShowDialog()
        ' Only Yes enters edit mode. Any other answer leaves the form as it was.
        If a.DialogResult = DialogResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
            TextBox3.Focus()
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after its result has been read.
        a.Dispose()
    End Sub

End Class
