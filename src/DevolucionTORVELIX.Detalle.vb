Imports Stock.Funcion
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Math

Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

#Region "Procedimientos"

    ''' <summary>
    ''' Moves detail lines between the entry controls and the detail table, and gets the form ready
    ''' for a new or modified return. CargarLinea copies the chosen row (Linea is 1-based) back into
    ''' the entry controls and recomputes totals. agregarDetalle checks the entry fields, appends a
    ''' row through MakeDataSet and opens the extra panel for card, device or SIM card lines.
    ''' txtFocus works as a command slot: buttons write a keyword into it and focus it, and its
    ''' GotFocus handler acts on that keyword. Nuevo and Modificar prepare the header, and Modificar
    ''' checks the period, the stamp date and whether the return was already applied before it
    ''' allows editing.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = detDevolucion.Rows(Linea - 1).Item("CodProducto")
        TextBox9.Text = detDevolucion.Rows(Linea - 1).Item("Codigo")
        CodigoLinea.Text = detDevolucion.Rows(Linea - 1).Item("CodLinea")
        TextBox10.Text = detDevolucion.Rows(Linea - 1).Item("Descripcion")
        Dim vCantidad As Decimal = detDevolucion.Rows(Linea - 1).Item("Cantidad")
        TxtMoneda3.Text = vCantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        Dim PrecioVB As Decimal = detDevolucion.Rows(Linea - 1).Item("Precioventabruto")
        TxtMoneda4.Text = PrecioVB
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.Text = detDevolucion.Rows(Linea - 1).Item("Exenta")
        TxtMoneda6.Text = detDevolucion.Rows(Linea - 1).Item("Gravada")
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    Public Sub agregarDetalle()
        ' A blank barcode is rejected. A blank quantity or price becomes 0 and is then rejected by
        ' the zero checks. On those failures txtFocus gets "nolimpiar", so its GotFocus handler
        ' only moves focus to TextBox9 and adds nothing.
        If TextBox9.Text = "" Then
            Mensajes("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        If TxtMoneda3.Text = 0 Then
            Mensajes("Ingrese la cantidad")
            txtFocus.Text = "nolimpiar"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text = 0 Then
            Mensajes("Ingrese el Precio de venta")
            txtFocus.Text = "nolimpiar"
            TxtMoneda4.Focus()
            Exit Sub
        End If
        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = detDevolucion
        If detDevolucion.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            TextBox7.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            TextBox7.ReadOnly = False
        End If
        ' The quantity is saved here because LimpiarDetalle clears the quantity box on the next
        ' line.
        CantidadAux = CDec(TxtMoneda3.Text)
        LimpiarDetalle()
        Dim row As Integer = detDevolucion.Rows.Count - 1
        Dim x As New DataGridCell(row, 0)
        dgDetalle.CurrentCell = x


        ' Val compares the line code as a number, so "07" matches a configured 7. A card line
        ' whose product key equals Principal.CARGAEXPRES opens no card panel. The three checks are
        ' separate Ifs, so a code equal to more than one configured value would open more than one
        ' panel.
        If Val(CodigoLinea.Text.Trim) = Val(Principal.TARJETAS) And TextBox9.Tag <> Principal.CARGAEXPRES Then
            Mensajes("Estas Ingresando la Linea Tarjetas")
            DeshabilitarPaneles()
            Panel1.Visible = True
            TextBox17.Text = ""
            TextBox17.Enabled = True
            TextBox17.Focus()
        End If


        If Val(CodigoLinea.Text.Trim) = Val(Principal.ESN) Then
            Mensajes("Estas Ingresando la Linea Aparatos")
            DeshabilitarPaneles()
            Panel8.Visible = True
            TextBox21.Text = ""
            TextBox21.Enabled = True
            TextBox21.Focus()
        End If


        If Val(CodigoLinea.Text.Trim) = Val(Principal.SIMCARD) Then
            Mensajes("Estas Ingresando la Linea SIMCARD")
            DeshabilitarPaneles()
            Panel9.Visible = True
            TextBox5.Text = ""
            TextBox5.Enabled = True
            TextBox5.Focus()
        End If

    End Sub

    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        ' "linea" is replaced with "agregarNuevoDetalle()" before agregarDetalle runs, so the next
        ' test also matches and agregarNuevoDetalle runs in the same call. If agregarDetalle fails
        ' and writes "nolimpiar", that second test is skipped and only the last test moves focus.
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then TextBox9.Focus()
    End Sub

    '*************************************************************************************************
    'PROCEDIMIENTO QUE DIBUJA EL RECTANGULO ENSEGUIDA DEL TEXTBOX
    '*************************************************************************************************  
    Public Sub MoverLinea(ByVal Objeto As Object, ByVal Mostrar As Boolean)
        ' The six Linea controls are drawn as a partial frame around the focused control and
        ' brought to the front so fields do not hide them. Objeto is late-bound, so it must have
        ' Location, Width and Height. For a box at (100,50) that is 80 wide and 20 high, Linea2
        ' sits at (98,69) and is 84 wide, and Linea3 sits at x 179 and is 22 high.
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
        Linea1.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, 3, 45)
        Linea2.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y + 19, Objeto.Width + 4, 3)
        Linea3.SetBounds(Objeto.Location.X + Objeto.Width - 1, Objeto.Location.Y - 2, 3, Objeto.Height + 2)
        Linea4.SetBounds(Objeto.Location.X + Objeto.Width - 16, Objeto.Location.Y - 2, 15, 3)
        Linea5.SetBounds(Objeto.Location.X + Objeto.Width - 18, Objeto.Location.Y - 25, 3, 25)
        Linea6.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, Objeto.Width - 16, 3)
    End Sub
    Private Sub Nuevo()
        ' The branch comes from Principal's session values and the date is today. The default VAT
        ' step runs only when CALCIVA is 1. txtFocus is primed so that the first time it gets
        ' focus a new line is added.
        Limpiar()
        LimpiarDetalle()
        DesHabilitarShow()
        HabilitarPaneles()
        TextBox11.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Principal.SucCodigo), CStr(Principal.EmpCodigo))
        TextBox11.Tag = Principal.SucCodigo
        Label30.Text = Principal.SucDescripcion
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        If Principal.CALCIVA = 1 Then IvaPredeterminado()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        TextBox2.Focus()
    End Sub

    Private Sub Modificar()
        ' Both period bounds must be set to something other than "0". The range is inclusive, so a
        ' date equal to either bound passes. Each early exit enables cmdCancelar again.
        If Principal.PERIODO1 <> "0" And Principal.PERIODO2 <> "0" Then
            FechaPeriodo1 = CDate(Principal.PERIODO1)
            FechaPeriodo2 = CDate(Principal.PERIODO2)
            FECHA = CDate(Fecha1.Text)
            If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Mensajes("No se cuenta con el periodo de validez de comprobantes")
            cmdCancelar.Enabled = True
            Exit Sub
        End If

        ' A result of "0" is treated as no validity date. Otherwise the stamp is still accepted
        ' when its date equals the voucher date, and is refused only when it is earlier.
        validez = Principal.funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox13.Tag), CStr(Principal.EmpCodigo))
        If validez <> "0" Then
            Principal.FechaValidez = CDate(validez)
            HOY = CDate(Fecha1.Text)
            If CDate(Principal.FechaValidez) < HOY Then
                Mensajes("El timbrado del comprobante ya vencio")
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Mensajes("El comprobante de este vendedor no tiene fecha de validez")
            cmdCancelar.Enabled = True
            Exit Sub
        End If
        FEC_TEM1 = Fecha1.Text
        ' Any collection row with this voucher type and number gives a maximum code above zero,
        ' and that blocks editing.
        If Principal.funcion.Maximo("CODCOBRANZA", "COBRANZAS WHERE CODCOMPROBANTE = " & TextBox3.Tag & " " & _
                                    "AND NUMCOMPROBANTE = " & CLng(Val(TextBox4.Text)) & " ") > 0 Then
            Mensajes("Esta Devolución no se puede modificar porque ya fue aplicada.")
        Else
            Dim X As New frmMensaje
            X.lblMensaje.Text = "Desea modificar el Comprobante"
            X.ShowDialog()
            ' Only a Yes answer disables the buttons and relabels the save button "&GrabarMod.".
            ' Any other answer leaves the form unchanged.
            If X.DialogResult = Windows.Forms.DialogResult.Yes Then
                DeshabilitarBotones()
                Me.cmdGrabar.Text = "&GrabarMod."
            End If
            X.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub


#End Region
 End Class
