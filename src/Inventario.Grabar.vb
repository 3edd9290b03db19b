' Manages an inventory voucher on this form: starting a new one, switching to edit mode, checking
' and saving it, cancelling, deleting, and moving through stored vouchers. The caption of
' cmdGrabar holds the mode ("&Grabar" for new, "&Grabar Mod." for edit), and Grabar reads it to
' pick its path. Navigation always goes through VerificarDatos, which reloads the code list
' dtCodigo only when CargarDatos is set. AsignarDataBinds then binds the header controls to the
' current voucher and loads its detail. Grabar checks detInventario against the serial tables
' detTarjetas, detDsn and detSimcard before passing all of them to sentInventario.Insertar.
Imports Stock.Funcion
Imports System.Data.SqlClient
Imports Stock.BD
Imports Stock.InventarioTableAdapters
Imports vbWindowsUI


Partial Public Class Inventario
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Draws a frame of six line controls around control a, with a tab rising 25 pixels over its
    ''' left part. Example: a at (100,50), 80 wide, 20 high puts Linea2 at (98,69) 84x3 along the
    ''' bottom, Linea3 at (179,48) 3x22 on the right, Linea1 at (98,25) 3x45 on the left, and Linea6
    ''' at (98,25) 64x3 across the tab top.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)

        ' Bringing the lines to the front first keeps them drawn over the framed control and its
        ' neighbours.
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

        ' a is an Object, so Location, Width and Height are late-bound and must exist on whatever
        ' is passed.
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)

    End Sub

    Private Sub Nuevo()

        limpiar()
        DesHabilitarShow()

        ' TextBox2 shows the branch number while its Tag keeps the branch code; Insertar and
        ' eliminar read the Tag, not the text.
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox2.Tag = SucCodigo

        Label1.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Fecha1.Text = Now.ToShortDateString


        MakeTable()
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        ' Setting the caption to "&Grabar" puts the form in new-voucher mode, which Grabar checks
        ' before inserting.
        cmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False
        TextBox2.Focus()

    End Sub

    Private Sub Modificar()

        ' An empty TextBox1 means no voucher is loaded, so there is nothing to modify.
        If TextBox1.Text = "" Then
            Return
        End If

        ' TextBox8 is bound to ESTADO; the value "1" marks a closed inventory, which can't be
        ' edited.
        If TextBox8.Text = "1" Then

            Mensaje("El Inventario no puede ser " & vbNewLine & "modificado por que ya fue Cerrado")

        Else
            Dim Mensaje As New frmMensaje
            Mensaje.lblMensaje.Text = "Desea modificar el Comprobante"
            Mensaje.ShowDialog()
            If Mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                DeshabilitarBotones()
                ' The caption switch tells Grabar this is an edit; the branch field and CheckBox1
                ' are locked while editing.
                cmdGrabar.Text = "&Grabar Mod."
                TextBox2.Enabled = False
                CheckBox1.Enabled = False

            End If

            Mensaje.Dispose()

        End If

    End Sub

    Private Sub Grabar()

        Dim I As Long
        Dim Z As Decimal
        Dim N As Long

        ' A voucher needs at least one detail line and one of the two inventory-type radio buttons
        ' checked before any other check runs.
        If detInventario.Rows.Count = 0 Then

            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            TextBox9.Focus()
            Return

        ElseIf Not RadioButton1.Checked Then

            If Not RadioButton2.Checked Then

                Mensaje("Seleccione al tipo de Inventario")
                RadioButton1.Focus()
                Return

            End If

        End If

        ' TextBox13 carries the inventory type to Insertar: "1" for RadioButton1, "0" for
        ' RadioButton2.
        If RadioButton1.Checked Then

            TextBox13.Text = "1"

        Else

            TextBox13.Text = "0"

        End If

        ' The first three passes check that each product in a serial-tracked line (TARJETAS other
        ' than CARGAEXPRES, ESN, SIMCARD) has at least one row in its detail table. Each filter is
        ' cleared before returning, so the table's default view shows all rows again.
        For I = 0 To detInventario.Rows.Count - 1

            If detInventario.Rows(I)("CodLinea") = TARJETAS And _
               detInventario.Rows(I)("CodProducto") <> CARGAEXPRES Then

                ' The filter is built by joining strings, so CodProducto must form a valid filter
                ' value without quotes.
                detTarjetas.DefaultView.RowFilter = "CodProducto = " & detInventario.Rows(I)("CodProducto")

                If detTarjetas.DefaultView.Count = 0 Then

                    Mensaje("El Producto " & detInventario.Rows(I)("Descripcion") & " es de la Linea Tarjeta y no Tiene Detalle de TPY Cargado..")
                    dgDetalle.Select(I)
                    detTarjetas.DefaultView.RowFilter = ""
                    Return

                End If

                detTarjetas.DefaultView.RowFilter = ""

            End If

        Next I

        For I = 0 To detInventario.Rows.Count - 1

            If detInventario.Rows(I)("CodLinea") = ESN Then
                detDsn.DefaultView.RowFilter = "CodProducto = " & detInventario.Rows(I)("CodProducto")

                If detDsn.DefaultView.Count = 0 Then

                    Mensaje("El Producto " & detInventario.Rows(I)("Descripcion") & " es de la Linea Aparatos y no Tiene Detalle de ESN Cargado..")
                    detDsn.DefaultView.RowFilter = ""
                    dgDetalle.Select(I)
                    Return

                End If

                detDsn.DefaultView.RowFilter = ""

            End If

        Next I

        For I = 0 To detInventario.Rows.Count - 1

            If detInventario.Rows(I)("CodLinea") = SIMCARD Then
                detSimcard.DefaultView.RowFilter = "CodProducto = " & detInventario.Rows(I)("CodProducto")

                If detSimcard.DefaultView.Count = 0 Then

                    Mensaje("El Producto " & detInventario.Rows(I)("Descripcion") & " es de la Linea SIMCARD y no Tiene Detalle de Números")
                    detSimcard.DefaultView.RowFilter = ""
                    dgDetalle.Select(I)
                    Return

                End If

                detSimcard.DefaultView.RowFilter = ""

            End If

        Next I


        ' For cards, the Cantidad values of all detTarjetas rows for the product are added up.
        ' Example: rows of 60 and 40 pass for a detail Cantidad of 100; a single row of 60 is
        ' rejected.
        For I = 0 To detInventario.Rows.Count - 1

            Z = 0

            If detInventario.Rows(I)("CodLinea") = TARJETAS And _
                detInventario.Rows(I)("CodProducto") <> CARGAEXPRES Then

                For N = 0 To detTarjetas.Rows.Count - 1

                    If detTarjetas.Rows(N)("CodProducto") = detInventario.Rows(I)("CodProducto") Then

                        Z = Z + detTarjetas.Rows(N)("Cantidad")

                    End If

                Next N

                If IsDBNull(Z) Then

                    Z = 0

                End If

                If Z <> detInventario.Rows(I)("Cantidad") Then

                    Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Ajuste...")
                    dgDetalle.Select(I)
                    Return
                End If
            End If

        Next I

        ' ESN and SIMCARD detail has one row per serial, so the filtered row count must equal
        ' Cantidad. Example: Cantidad 5 needs exactly 5 rows for that product.
        For I = 0 To detInventario.Rows.Count - 1

            Z = 0

            If detInventario.Rows(I)("CodLinea") = ESN Then

                detDsn.DefaultView.RowFilter = " CodProducto = " & detInventario.Rows(I)("CodProducto")

                If detDsn.DefaultView.Count <> detInventario.Rows(I)("Cantidad") Then

                    Mensaje("Cantidad de ESN cargados no corresponde a la cantidad ingresada en el Detalle de Ajuste...")
                    detDsn.DefaultView.RowFilter = ""
                    dgDetalle.Select(I)
                    Return

                End If

                detDsn.DefaultView.RowFilter = ""
            End If

        Next I


        For I = 0 To detInventario.Rows.Count - 1

            Z = 0

            If detInventario.Rows(I)("CodLinea") = SIMCARD Then

                detSimcard.DefaultView.RowFilter = " CodProducto = " & detInventario.Rows(I)("CodProducto")

                If detSimcard.DefaultView.Count <> detInventario.Rows(I)("Cantidad") Then

                    Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Ajuste...")
                    detSimcard.DefaultView.RowFilter = ""
                    dgDetalle.Select(I)
                    Return

                End If

                detSimcard.DefaultView.RowFilter = ""

            End If

        Next I

        ' Only new-voucher mode inserts; the header, the detail and all three serial tables go to
        ' Insertar in one call.
        If cmdGrabar.Text = "&Grabar" Then

            TextBox1.Text = sentInventario.Insertar( _
                    TextBox6.Tag, _
                    UsuCodigo, _
                    EmpCodigo, _
                    TextBox2.Tag, _
                    TextBox3.Tag, _
                    TextBox4.Text, _
                    Fecha1.FechaCadena, _
                    TextBox8.Text, _
                    TxtMoneda1.TxtMonedaBase, _
                    TxtMoneda2.TxtMonedaBase, _
                    TextBox13.Text, _
                    detInventario, _
                    IpMaquina, _
                    detDsn, _
                    detSimcard, _
                    detTarjetas)

            ' Insertar returns the new CODINVENTARIO, and 0 means nothing was saved. Returning
            ' here keeps the form in edit state, so the user can retry.
            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Return
            Else
                ' The new code is turned into the voucher number for display by looking it up in
                ' INVENTARIO.
                Mensaje("Registro grabado con Numero de Comprobante: " & funcion.Descripcion_Tabla("NUMINVENTARIO", "INVENTARIO", "CODINVENTARIO", TextBox1.Text, EmpCodigo))

            End If

        Else

        End If

        HabilitarBotones()
        cmdNuevo.Focus()
        TextBox2.Enabled = True
        CheckBox1.Enabled = True
        ' CargarDatos makes the next VerificarDatos reload the code list, so the saved voucher can
        ' be reached.
        CargarDatos = True

        If cmdGrabar.Text = "&Grabar Mod." Then

            cmdGrabar.Text = "&Grabar"
        Else

            limpiar()
            VerificarDatos()

            ' After a new voucher is saved, the form clears, reloads and moves to the last row of
            ' the code list, then rebinds.
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
            HabilitarShow()

        End If


    End Sub

    Private Sub Cancelar()

        Dim frmConfirmar As New frmMensaje
        frmConfirmar.lblMensaje.Text = "Esta seguro que desea cancelar ?. "
        frmConfirmar.cmdSi.Select()

        ' Only a Yes answer discards the detail and header; any other answer leaves the voucher
        ' being edited as it was.
        If frmConfirmar.ShowDialog = Windows.Forms.DialogResult.Yes Then

            detInventario.Clear()
            limpiarDetalle()
            limpiar()
            HabilitarBotones()
            HabilitarShow()

            cmdNuevo.Focus()
            Mensaje("Operación Cancelada...")

        End If

        frmConfirmar.Dispose()


    End Sub

    Private Sub Eliminar()

        ' Closed inventories (ESTADO "1") are refused before the user is asked to confirm.
        If TextBox8.Text = "1" Then

            Mensaje("El Inventario no puede ser " & vbNewLine & "eliminado por que ya fue Cerrado")


        Else
            Dim frmConfirmar As New frmMensaje
            frmConfirmar.lblMensaje.Text = "Desea eliminar el Comprobante?"
            frmConfirmar.ShowDialog()
            If frmConfirmar.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' Val turns a non-numeric voucher code into 0. The full header and detail are
                ' passed along with the code for the delete.
                If sentInventario.eliminar(Val(TextBox1.Text), TextBox2.Tag, detInventario, TextBox13.Text, _
                                           EmpCodigo, UsuCodigo, TextBox3.Tag, TextBox6.Tag, TextBox4.Text, _
                                           TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Fecha1.FechaCadena) Then

                    Mensaje("Registro eliminado correctamente")
                    ' Setting the flag before VerificarDatos forces the list to reload without the
                    ' deleted voucher.
                    CargarDatos = True
                    VerificarDatos()
                    limpiar()
                Else
                    Mensaje("El registro no se ha eliminado")
                End If
            End If

            frmConfirmar.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Each navigation method refreshes the list first, so the position is applied to current data,
    ''' then rebinds.
    ''' </summary>
    Public Sub Primero()

        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()

    End Sub

    Public Sub Siguiente()

        VerificarDatos()
        ' The binding manager keeps Position within 0..Count-1, so Siguiente on the last row and
        ' Anterior on the first stay where they are.
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()

    End Sub

    Public Sub Anterior()

        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()

    End Sub

    Public Sub Ultimo()

        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()

    End Sub

    ''' <summary>
    ''' Reloads dtCodigo only when CargarDatos is set, and keeps the user's position across the
    ''' reload.
    ''' </summary>
    Public Sub VerificarDatos()

        If CargarDatos Then

            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()

            ' dtCodigo is replaced by a new table, so BindingContext(dtCodigo) now returns the
            ' manager for that new table. The saved position is applied to it.
            dtCodigo = sentInventario.DsRecorrerCodigo(EmpCodigo)
            BindingContext(dtCodigo).Position = posicion

            AsignarDataBinds()

            ' Clearing the flag makes later navigation skip the reload until a save or delete sets
            ' it again.
            CargarDatos = False

        End If

    End Sub

    Private Sub AsignarDataBinds()

        ' Existing bindings are removed first, because adding a second binding for the same
        ' control property throws.
        LimpiarDatabinds()

        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODINVENTARIO"))

        ' An empty or "0" code means no voucher is current, so the header stays unbound and no
        ' detail is loaded.
        If TextBox1.Text = Nothing Or TextBox1.Text = "0" Then
            Exit Sub
        End If

        dtDescripcion.Rows.Clear()

        ' The header row for the current code is fetched fresh each time, and every header control
        ' below binds to it.
        dtDescripcion = sentInventario.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMINVENTARIO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAINVENTARIO"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOINVENTARIO"))
        ' The money fields are bound only to pick up the stored rates, then unbound. TextoSQL
        ' receives that text, so editing the field doesn't write back to dtDescripcion.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        ' The detail and serial tables load after the header, once TextBox1 holds the current
        ' code.
        CargarDetalle()

        CargarDsnBinds()
        CargarSimCardBinds()
        CargarTpyBinds()

    End Sub

    ''' <summary>
    ''' Clears every binding AsignarDataBinds may add, and also CodigoLinea, so rebinding starts
    ''' from no bindings.
    ''' </summary>
    Private Sub LimpiarDatabinds()

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()

        Label1.DataBindings.Clear()
        Label20.DataBindings.Clear()
        CodigoLinea.DataBindings.Clear()

    End Sub

End Class
