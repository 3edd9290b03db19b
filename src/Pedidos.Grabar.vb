' Handles the save, cancel, delete and record navigation for the order (pedido) form. Navigation
' keeps a list of order codes in dtCodigo. AsignarDataBinds loads the current code's header into
' dtDescripcion, copies its values into the controls through temporary bindings, then removes
' those bindings. CargarDatos is a shared flag: Grabar, Cancelar and Eliminar set it, and the next
' VerificarDatos call then reloads dtCodigo. The text of cmdGrabar picks the save path: "&Grabar"
' inserts and "&GrabarMod." modifies. HabilitarBotones and DeshabilitarBotones switch the form
' between browse mode and edit mode.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports WinReportes
Imports LaMarvin.Windows.Forms
Imports System.Drawing.Printing

Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the header fields in a fixed order and stops at the first failure, focusing that
    ''' control. A Tag of 0 on a lookup box means nothing was selected. Only when every check passes
    ''' does it insert or modify, depending on the caption of cmdGrabar.
    ''' </summary>
    Private Sub Grabar()
        Dim rf As String
        Dim bool1 As Boolean
        ''''''''''''''''''''''''''''''''''''''''''CONTROLES''''''''''''''''''''''''''''''''''''''''''''''''
        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese Cliente")
            TextBox2.Focus()
        ElseIf TextBox6.Tag = 0 Then
            Mensaje("Ingrese Moneda")
            TextBox6.Focus()
        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese Cotización")
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese Cotización")
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
        ElseIf dtDetalle.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
        ElseIf TextBox21.Tag = 0 Then
            Mensaje("No existe Lista de Precio")
            TextBox21.Focus()
        Else
            ' The duplicate check runs only when inserting. It looks for the typed number under
            ' the same company and voucher type (TextBox3.Tag), so modifying a record never
            ' collides with itself.
            If Me.cmdGrabar.Text = "&Grabar" Then
                If funcion.Descripcion_Tabla("NUMPEDIDO", "PEDIDO", "NUMPEDIDO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag) = TextBox4.Text Then
                    Mensaje("Comprobante ya Existe")
                    Exit Sub
                End If
            End If
            ' The radio buttons become modalidad, which is sent to both Insertar and Modificar.
            ' AsignarDataBinds maps the stored value back the same way: 0 selects RadioButton1 and
            ' any other value selects RadioButton2.
            If RadioButton1.Checked = True Then
                modalidad = 0
            Else
                modalidad = 1
            End If

            If Me.cmdGrabar.Text = "&Grabar" Then
                ' Insertar returns the new order code, which lands in TextBox1. A 0 is treated as
                ' failure. Insertar gets 1 in the position after TextBox7.Tag, where Modificar
                ' gets 0.
                TextBox1.Text = sentPedidos.Insertar(TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, CStr(0), TextBox7.Tag, 1, TextBox11.Text, dtDetalle, Principal.IpMaquina, tipoprecio, TextBox18.Text, Principal.IpMaquina2, TextBox24.Tag, TextBox21.Tag, TextBox17.Text, CStr(0), modalidad)
                If TextBox1.Text = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                Else
                    ' The stored number is read back by the new code. If it differs from the typed
                    ' one (for example, typed 100 but saved as 101), the user is shown the number
                    ' actually used.
                    rf = funcion.Descripcion_Tabla("NUMPEDIDO", "PEDIDO", "CODPEDIDO", TextBox1.Text, EmpCodigo)
                    If rf <> TextBox4.Text Then
                        Mensaje("Registro grabado con Numero de Comprobante: " & rf)
                    Else
                        Mensaje("Registro grabado correctamente")
                    End If

                End If
            End If
            ' This is a separate If, not an ElseIf. It runs only when the caption is
            ' "&GrabarMod.", so an insert never also triggers a modify.
            If Me.cmdGrabar.Text = "&GrabarMod." Then
                bool1 = sentPedidos.Modificar(Val(TextBox1.Text), TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, CStr(0), TextBox7.Tag, 0, TextBox11.Text, dtDetalle, Principal.IpMaquina, tipoprecio, TextBox18.Text, Principal.IpMaquina2, TextBox24.Tag, TextBox21.Tag, TextBox17.Text, CStr(0), modalidad)
                If bool1 = True Then
                    Mensaje("Registro grabado correctamente")
                Else
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If
            End If

            ' Reached only after a successful save, because each failure path exits first. The
            ' form goes back to browse mode and is flagged so the next VerificarDatos reloads the
            ' code list with the new or changed record.
            Call HabilitarBotones()
            Me.cmdNuevo.Focus()
            CargarDatos = True
            TextBox3.ReadOnly = False
            TextBox2.ReadOnly = False
            Call Nuevo()
        End If
    End Sub

    ''' <summary>
    ''' Answering No leaves the form untouched, still in edit mode. Answering Yes clears the form,
    ''' returns to browse mode and forces an immediate reload of the code list through CargarDatos
    ''' and VerificarDatos.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación actual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pedidos") = MsgBoxResult.No Then
            Exit Sub
        End If
        TextBox3.ReadOnly = False
        Call limpiar()
        Call HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Deletion is refused when no order is loaded (Val of an empty TextBox1 is 0), when the order
    ''' appears in ACOPIODETALLE, or when it appears in VENTAS for this company. The confirmation
    ''' box comes only after these checks pass.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then
            Exit Sub
        End If
        ' The ACOPIODETALLE check uses the company-independent lookup, so a reference from any
        ' company blocks the delete. The VENTAS check below is limited to EmpCodigo.
        If funcion.Validar_Tabla_Sin_Empresa("CODACOPIO", "ACOPIODETALLE", "CODPEDIDO", Val(TextBox1.Text)) > 0 Then
            Mensaje("Este pedido ya ingresó a un Acopio, no se puede eliminar...")
            Exit Sub
        End If
        If funcion.Validar_Tabla("CODVENTA", "VENTAS", "CODPEDIDO", Val(TextBox1.Text), EmpCodigo) > 0 Then
            Mensaje("Este pedido ya fue facturado")
            Exit Sub
        End If
        Dim cual As Boolean
        If MsgBox("¿Desea eliminar el comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pedidos") = MsgBoxResult.No Then
            Exit Sub
        End If
        ' Besides the code, the call receives the detail table, the header identifiers, the rates
        ' and TxtMoneda12's amount, all taken from the controls as currently shown.
        cual = sentPedidos.Eliminar(Val(TextBox1.Text), TextBox17.Tag, dtDetalle, UsuCodigo, EmpCodigo, TextBox4.Text, TextBox3.Tag, TextBox6.Tag, TextBox2.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Fecha1.FechaCadena)
        If cual = True Then
            Mensaje("Registro eliminado correctamente")
            limpiar()
            CargarDatos = True
            VerificarDatos()
        Else
            Mensaje("El registro no se ha eliminado")
        End If
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method resets EstadoDetalle, reloads the list if it is flagged, moves the
    ''' currency manager of dtCodigo, and then repaints the controls from the new current row.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        Call AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' The currency manager clamps Position to the valid row range. Siguiente on the last row
        ' therefore stays on it, and Anterior on the first row stays at 0.
        BindingContext(dtCodigo).Position += 1
        Call AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        Call AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' With 5 codes this sets Position to 4, the last index.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        Call AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Does nothing unless CargarDatos is set, so repeated navigation does not query the database
    ''' each time. It clears the flag after reloading.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            ' The index is saved before dtCodigo is replaced and restored on the new table. For
            ' example, a user on row 3 stays on row 3 after a reload, and the currency manager
            ' clamps the index if the new list is shorter.
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Clear()
            dtCodigo = sentPedidos.RecorrerCodigo(Principal.EmpCodigo, Principal.SucCodigo)
            BindingContext(dtCodigo).Position = posicion
            Call AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the form from the current row of dtCodigo. The code is bound to TextBox1 first,
    ''' because RecorrerDescripcion reads TextBox1 to fetch the header. The remaining fields are
    ''' bound to dtDescripcion only long enough to copy their values, then LimpiarDatabinds and
    ''' LimpiarDatabindsMoneda remove every binding, so later edits do not write back to either
    ''' table.
    ''' </summary>
    Private Sub AsignarDataBinds()
        If dtCodigo.Rows.Count = 0 Then
            Exit Sub
        End If
        ' Existing bindings are cleared first. Adding a second Text binding to the same control
        ' raises an exception, which matters because this method runs on every navigation.
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtCodigo, "CODPEDIDO"))
        dtDescripcion.Clear()
        dtDescripcion = sentPedidos.RecorrerDescripcion(Val(TextBox1.Text), Principal.SucCodigo)
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPEDIDO"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAPEDIDO"))

        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESVENDEDOR"))

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DIRENVIO"))

        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESMONEDA"))
        ' DecimalMoneda and DecimalCotizacion run after the currency fields are bound and before
        ' the rate fields, so TextBox6 already holds this record's currency when they run.
        Call DecimalMoneda()
        Call DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))

        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMLISTA"))
        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODLISTA"))
        Label39.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESLISTA"))

        TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALIVA"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIPOPEDIDO"))

        GroupBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        ' MODALIDADPAGO is read through the group box Tag. 0 selects RadioButton1 and anything
        ' else selects RadioButton2, the same mapping Grabar uses when saving.
        If Val(GroupBox4.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        Label50.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "USUARIO"))

        Label7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "ESTADO"))
        Label7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "VENTA"))
        ' An empty VENTA means the order has no linked sale, so the label is blanked at its narrow
        ' width. Otherwise the sale text is prefixed with "FACTURADO EN " and the label is widened
        ' to 500 to fit.
        If Label7.Text = "" Then
            Label7.Text = ""
            Label7.Width = 216
        Else
            Label7.Text = "FACTURADO EN " & Label7.Text
            Label7.Width = 500
        End If

        ' Once the bindings are removed, the rate and total boxes keep the text the bindings left
        ' behind. That text is converted to Decimal and passed to TextoSQL for each box.
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))

        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))

        ' The detail lines are loaded last, after the header fields are filled.
        Call CargarDetalle()

    End Sub

    ''' <summary>
    ''' Does the same work as AsignarDataBinds, with two differences: it neither clears existing
    ''' bindings first nor binds TextBox1. The caller must already have put the wanted order code in
    ''' TextBox1 and cleared the controls' bindings, or the Add calls will conflict.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()
        If dtCodigo.Rows.Count = 0 Then
            Exit Sub
        End If
        dtDescripcion.Clear()
        dtDescripcion = sentPedidos.RecorrerDescripcion(Val(TextBox1.Text), Principal.SucCodigo)
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPEDIDO"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAPEDIDO"))

        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESVENDEDOR"))

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DIRENVIO"))

        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESMONEDA"))
        Call DecimalMoneda()
        Call DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))

        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMLISTA"))
        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODLISTA"))
        Label39.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESLISTA"))

        TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALIVA"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIPOPEDIDO"))

        GroupBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        If Val(GroupBox4.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        Label50.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "USUARIO"))

        Label7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "ESTADO"))
        Label7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "VENTA"))
        If Label7.Text = "" Then
            Label7.Text = ""
            Label7.Width = 216
        Else
            Label7.Text = "FACTURADO EN " & Label7.Text
            Label7.Width = 500
        End If

        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))

        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))

        Call CargarDetalle()

    End Sub

    ''' <summary>
    ''' Puts the form in browse mode: navigation, new, modify, delete and search are on; save and
    ''' cancel are off; and the Volcar and Borrar controls are hidden. DeshabilitarBotones sets
    ''' every one of these to the opposite state.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' Fills the currency from the record that funcion.Predeterminado returns. The values are
    ''' reached through the "Table." prefix of the returned DataSet, and codmoneda is copied from
    ''' TextBox6.Tag before MonedaCotizacion runs. Unlike AsignarDataBinds, these bindings stay in
    ''' place.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dts As New DataSet
            dts = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Only TextBox6 and Label21 are cleared here. Clearing them lets this method run again
            ' without adding duplicate bindings.
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dts, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dts, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dts, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            Call MonedaCotizacion()
        Catch ex As Exception
            MsgBox("No existe moneda predeterminada")
        Finally
            ' The Finally block runs even after the Catch, so a failure can show two messages. It
            ' also warns when the lookup succeeded but returned no currency number.
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The toolbar handlers below only forward to the matching routines above, so all the logic
    ''' stays in those routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub

    ''' <summary>
    ''' Writes "linea" into txtFocus and moves focus to it.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

End Class
