' Handles the record lifecycle of a purchase-order form: creating, modifying, saving, cancelling,
' deleting and browsing orders. The caption of cmdGrabar doubles as the mode flag: "&Grabar" makes
' Grabar insert, and "&Grabar Mod." makes it update. Browsing runs through dtCodigo and its
' binding position. AsignarDataBinds turns the current code into header fields read from
' dtDescripcion. Setting CargarDatos to True makes the next VerificarDatos call reload dtCodigo,
' and actualizaDetalle decides whether the detail grid is loaded too. Saves and deletes pass the
' header values and the detOrdenCompra table to sentOrdenCompra.
Imports SentOrdenCompra

Partial Public Class OrdenCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Frames control a with six line controls, and Mostrar shows or hides them. For a at (100,50)
    ''' with width 80, Linea6 runs along y=25 from x=98 to 162 and Linea5 drops from there to y=50.
    ''' Linea4 then runs at y=48 to x=179, and Linea3 descends along x=179. Linea1 at x=98 and
    ''' Linea2 at y=69 close the left and bottom sides. a is late-bound, so any object with
    ''' Location, Width and Height works.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        ' Brings the lines above the other controls so the frame is not hidden behind the framed
        ' control.
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Me.Linea1.Visible = Mostrar
        Me.Linea2.Visible = Mostrar
        Me.Linea3.Visible = Mostrar
        Me.Linea4.Visible = Mostrar
        Me.Linea5.Visible = Mostrar
        Me.Linea6.Visible = Mostrar
        Me.Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Me.Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Me.Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Me.Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)

        Me.Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Me.Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)


    End Sub
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        ' txtFocus.Text names the next focus step to take.
        txtFocus.Text = "agregarNuevoDetalle()"
        TextBox8.Text = "1"      '   - estado 1 para todos los comprobantes ya que no requieren confirmacion si, habrian que confirmarse tendria
        Estado = 0
        TextBox11.Text = 0      '   que aceptarse la orden anterior.
        TextBox13.Text = 0      '   que aceptarse la orden anterior.
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        ' Gives the new order an empty DataSet, which MakeTable rebuilds.
        myDataSet = New DataSet
        MakeTable()
        ' Defaults the branch to the user's branch, keeping the code in Tag and the displayed
        ' number and description in the text fields.
        TextBox17.Tag = SucCodigo
        TextBox17.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label31.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox17.Focus()

    End Sub
    Private Sub Modificar()
        ' An order whose ESTADO is 1 counts as accepted and is refused here before any
        ' confirmation is asked.
        If funcion.Validar_Tabla("ESTADO", "ORDENCOMPRA", "CODORDENCOMPRA", CStr(Val(TextBox1.Text)), EmpCodigo) = 1 Then
            Mensajes("Este Comprobante no puede ser modificado por que ya fue aceptado.")
            Exit Sub
        End If
        Dim a As New frmMensaje()
        a.lblMensaje.Text = "Desea modificar el Comprobante"
        a.ShowDialog()
        Dim vChar As Boolean = a.DialogResult = DialogResult.Yes
        If vChar = True Then
            DeshabilitarBotones()
            ' Once detail lines exist, the currency and both quotations are locked, since the
            ' lines were entered under them; with no lines the grid is simply emptied.
            If detOrdenCompra.Rows.Count > 0 Then
                TextBox6.ReadOnly = True
                TxtMoneda1.ReadOnly = True
                TxtMoneda2.ReadOnly = True
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            TextBox17.ReadOnly = True
            TextBox2.ReadOnly = True
            TextBox3.ReadOnly = True
            CheckBox1.Enabled = False
            ' Switches Grabar into its update branch.
            cmdGrabar.Text = "&Grabar Mod."
            Fecha1.Focus()
        End If
        a.Dispose()
    End Sub
    ' Este procedimiento ejecuta el metodo insertar para guardar los datos
    ' de la Tabla en la base de datos y ejecuta el metodo grabar para 
    ' grabar los datos de prueba
    Private Sub Grabar()
        Dim valor As Boolean

        '- Validaciones
        valor = (TextBox2.Text = "")
        ' Validations stop at the first failure, show a message and focus the field to correct; an
        ' empty number moves focus to Fecha1.
        If valor Then
            Mensajes("Ingrese un Proveedor")
            TextBox2.Focus()
            Exit Sub
        End If

        valor = (TextBox3.Text = "")
        If valor Then
            Mensajes("Ingrese un Comprobante")
            TextBox3.Focus()
            Exit Sub
        End If

        valor = (Textbox4.Text = "")
        If valor Then
            Mensajes("Ingrese un Numero")
            Fecha1.Focus()
            Exit Sub
        End If

        valor = (Fecha1.FechaCadena = "")
        If valor Then
            Mensajes("Ingrese una Fecha")
            Fecha1.Focus()
            Exit Sub
        End If

        valor = (TextBox6.Text = "")
        If valor Then
            Mensajes("Ingrese una Moneda")
            TextBox6.Focus()
            Exit Sub
        End If
        valor = (TxtMoneda1.Text = "")
        If valor Then
            Mensajes("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' Val turns non-numeric text into 0, so a quotation such as "abc" is rejected here as
        ' zero.
        valor = (Val(TxtMoneda1.Text) = 0)
        If valor Then
            Mensajes("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        valor = (TxtMoneda2.Text = "")
        If valor Then
            Mensajes("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        valor = (Val(TxtMoneda2.Text) = 0)
        If valor Then
            Mensajes("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        End If

        valor = (TextBox7.Text = "")
        If valor Then
            Mensajes("Ingrese un Transporte")
            TextBox7.Focus()
            Exit Sub
        End If

        valor = (TextBox5.Text = "")
        If valor Then
            Mensajes("Ingrese un Responsable de la Orden")
            TextBox5.Focus()
            Exit Sub
        End If

        ' A header with no detail lines is never saved.
        valor = (detOrdenCompra.Rows.Count = 0)
        If valor Then
            Mensajes("Ingrese el detalle de Orden de Compra")
            Exit Sub
        End If
        '- Fin validaciones ..........


        If CStr(Me.cmdGrabar.Text) = "&Grabar" Then
            ' insertar returns the new order code, and that code is stored in TextBox1; a value of
            ' 0 means nothing was written.
            TextBox1.Text = sentOrdenCompra.insertar(CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CInt(TextBox17.Tag), CLng(TextBox2.Tag), 0, CLng(TextBox7.Tag), CInt(TextBox3.Tag), Textbox4.Text, Fecha1.FechaCadena, TextBox18.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detOrdenCompra, IpMaquina, TxtMoneda12.TxtMonedaBase, TextBox5.Text)
            If CDbl(TextBox1.Text) = 0 Then
                Mensajes("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                Mensajes("Registro grabado correctamente")

            End If
        Else
            ' Modificar takes the existing code from TextBox1 and the state from TextBox8, and
            ' reports success as a Boolean.
            If sentOrdenCompra.Modificar(CLng(TextBox1.Text), CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CLng(TextBox17.Tag), CLng(TextBox2.Tag), CLng(TextBox3.Tag), Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, CLng(TextBox7.Tag), CInt(TextBox8.Text), Me.TextBox18.Text, detOrdenCompra, TxtMoneda12.TxtMonedaBase, TextBox5.Text) = False Then
                Mensajes("El registro no se ha modificado, vuelva a intentarlo")
                Exit Sub
            Else
                Mensajes("Registro modificado correctamente")
            End If
        End If

        ' Printing follows both a successful insert and a successful update.
        ImprimirComprobante()
        CheckBox1.Enabled = True
        TextBox17.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox3.ReadOnly = False
        TextBox6.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        MoverLinea(Me, False)
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Marks the code list as stale so the next VerificarDatos reloads it.
        CargarDatos = True

        'Limpia los campos del formulario
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            Exit Sub
        Else

            limpiar()
            limpiarDetalle()
            ' Reloads the code list with detail loading switched off, so the detail is read only
            ' once, by the AsignarDataBinds call below.
            actualizaDetalle = False
            VerificarDatos()
            actualizaDetalle = True

            ' Moves to the last row of the reloaded code list before binding the header and
            ' detail.
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub
    ' Este procedimiento se encarga de restaurar los valores actuales
    ' de los datos almacenados en la base de datos
    ' sobre los controles para cancelar los cambios que no se quieren permitir 
    ' sobre los datos almacenados
    Private Sub Cancelar()
        ' Unlocks the fields that Modificar locked and restores browsing, whichever mode was
        ' active.
        TextBox17.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox3.ReadOnly = False
        TextBox6.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        CheckBox1.Enabled = True
        MoverLinea(Me, False)
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        'Limpia los campos del formulario
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            ' Linea and EstadoDetalle are reset to 0, as the navigation methods do for
            ' EstadoDetalle, so no detail edit stays pending.
            Linea = 0
            EstadoDetalle = 0
            ' UnSelect can fail when the grid has no valid current row, and that failure is
            ' ignored on purpose.
            Try
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            Catch ex As Exception
            End Try
            ' Re-reads the header of the current code, which discards the edits on screen.
            AsignarDataBinds()

        Else
            ' Cancelling a new order clears the form and reloads the list, since CargarDatos was
            ' set just above.
            limpiar()
            limpiarDetalle()
            VerificarDatos()
        End If
    End Sub

    ' Este procedimiento elimina el registro activo de la tabla donde
    ' se ubica el puntero del Bookmark
    Private Sub Eliminar()
        ' Accepted orders (ESTADO 1) cannot be deleted, and the confirmation dialog is shown only
        ' for the others.
        If funcion.Validar_Tabla("ESTADO", "ORDENCOMPRA", "CODORDENCOMPRA", CStr(Val(TextBox1.Text)), EmpCodigo) = 1 Then
            Mensajes("Este Comprobante no puede ser eliminado por que ya fue aceptado.")
        Else
            Dim a As New frmMensaje()
            a.lblMensaje.Text = "Desea eliminar el Comprobante"
            a.ShowDialog()
            Dim vChar As Boolean = a.DialogResult = DialogResult.Yes
            If vChar = True Then

                ' The header values and detOrdenCompra are passed along with the code to eliminar.
                If sentOrdenCompra.eliminar(CLng(Val(TextBox1.Text)), EmpCodigo, UsuCodigo, CLng(TextBox17.Tag), CLng(TextBox6.Tag), Textbox4.Text, Me.Fecha1.FechaCadena, CLng(TextBox3.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detOrdenCompra, TxtMoneda12.TxtMonedaBase) Then
                    Mensajes("Registro eliminado correctamente")
                    limpiar()
                    CargarDatos = True
                    ' The reload keeps the same position index, which now points at whichever
                    ' order follows the deleted one.
                    VerificarDatos()
                    Mensajes("Registro Eliminado")
                Else
                    Mensajes("El registro no se ha eliminado")
                End If
            End If
            a.Dispose()
        End If

        cmdNuevo.Focus()
    End Sub


    ''' <summary>
    ''' Each navigation step clears EstadoDetalle and refreshes a stale list first, so the position
    ''' is applied to current data. The binding manager keeps Position within 0 to Count-1, so
    ''' stepping past either end stays on the first or last row.
    ''' </summary>
    Sub Primero()

        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Does nothing unless CargarDatos is set, so the code list is fetched only after a save,
    ''' delete or cancel.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos Then
            ' The position is saved as an index, so after the reload it selects the row at that
            ' index, not necessarily the same order.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentOrdenCompra.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the current code from dtCodigo, fetches its header into dtDescripcion and fills the
    ''' controls through bindings.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtCodigo, "CODORDENCOMPRA"))
        dtDescripcion.Rows.Clear()
        ' The code is read from TextBox1 right after the binding fills it, and Val makes an empty
        ' list give code 0.
        dtDescripcion = sentOrdenCompra.DsRecorrerDescripcion(CLng(Val(TextBox1.Text.Trim)), EmpCodigo)

        ' Code 0 means no current order, so the header fields and the detail are left untouched.
        If Val(TextBox1.Text) <> 0 Then
            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
            Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPROVEEDOR"))
            TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
            TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PLAZO"))
            Textbox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMORDENCOMPRA"))
            Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAORDEN"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
            Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESMONEDA"))
            DecimalMoneda()
            DecimalCotizacion()
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODTRANSPORTE"))
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTRANSPORTE"))
            Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESTRANSPORTE"))
            TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "ESTADO"))
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
            TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))
            TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))

            TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMRESPONSABLE"))
            Label13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESRESPONSABLE"))

            ' The printer lookup uses the branch and voucher-type codes just bound to the Tags. It
            ' puts them in the column argument ahead of the IP column, and IpMaquina is the value
            ' it is matched against.
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            ' The bindings are cleared once they have copied the row into the controls, before the
            ' quotation text is passed to TextoSQL.
            LimpiarDatabinds()
            LimpiarDatabindsMoneda()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            ' Grabar turns this off during its reload so the detail is not loaded twice.
            If actualizaDetalle Then
                CargarDetalle()
            End If
        End If

    End Sub

End Class
