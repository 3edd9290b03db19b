' Saves, cancels and deletes adjustment vouchers, and steps through stored vouchers by rebinding
' the form's controls to the current record. Grabar runs a chain of checks. Each failing check
' shows a message, focuses the control at fault and leaves, and only when all of them pass does it
' call sentAjustes.Insertar or Modificar, chosen by the caption of cmdGrabar. The navigation
' methods first call VerificarDatos, which reloads dtCodigo only when the shared CargarDatos flag
' is set, then move the BindingContext position and call AsignarDataBinds to fill the header from
' dtDescripcion. A successful save, a successful delete or a confirmed cancel sets CargarDatos so
' the next navigation reloads the list.
Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Header fields are checked first, then the detail rows against their per-line tables; the
    ''' first failed rule ends the method, so nothing is written until every rule holds.
    ''' </summary>
    Private Sub Grabar()
        Dim i As Long
        ' The Tag of TextBox7 and of TextBox6 holds the selected code, and a Tag of 0 is treated
        ' as nothing chosen.
        If TextBox7.Tag = 0 Then
            Mensaje("Debe cargar un concepto", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        If TextBox6.Tag = 0 Then
            Mensaje("No ha seleccionado una moneda para este Comprobante", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If

        If Fecha2.Text = "" Then
            Mensaje("Ingrese la fecha de vencimiento", WinPopup1)
            Fecha2.Focus()
            Exit Sub
        End If

        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If

        ' Val gives 0 for text that does not start with a number, so an entry like "abc" is
        ' refused here as well as "0"; blank text gets its own message just above.
        If Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If

        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If

        If Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If

        ' One of the two radio buttons must be checked; the choice is kept in TextBox13 as 1 for
        ' RadioButton1 or 0 for RadioButton2 and passed on as the adjustment type.
        If Me.RadioButton1.Checked = False Then
            If Me.RadioButton2.Checked = False Then
                Mensaje("Seleccione al tipo de ajuste", WinPopup1)
                Me.RadioButton1.Focus()
                Exit Sub
            End If
        End If

        If Me.detAjustes.Rows.Count = 0 Then
            Mensaje("El comprobante número " & Textbox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        If Me.RadioButton1.Checked = True Then
            Me.TextBox13.Text = 1
        Else
            Me.TextBox13.Text = 0
        End If

        ' Verificar detalle tarjetas'
        For i = 0 To detAjustes.Rows.Count - 1
            ' Every TARJETAS line except product CARGAEXPRES needs at least one row in detTarjetas
            ' with the same product; the code goes into the filter unquoted, and the filter is
            ' cleared on both branches so later code sees the full view.
            If detAjustes.Rows(i).Item("CodLinea") = TARJETAS And detAjustes.Rows(i).Item("CodProducto") <> CARGAEXPRES Then
                detTarjetas.DefaultView.RowFilter = "CodProducto = " & detAjustes.Rows(i).Item("CodProducto")
                If detTarjetas.DefaultView.Count = 0 Then
                    Mensaje("El Producto " & detAjustes.Rows(i).Item("Descripcion") & " es de la Linea Tarjeta y no Tiene Detalle de TPY Cargado..", WinPopup1)
                    ' The table index i is used as the grid row, so the highlighted row matches
                    ' the failing line only while the grid shows detAjustes in table order.
                    Me.dgDetalle.Select(i)
                    detTarjetas.DefaultView.RowFilter = ""
                    Exit Sub
                Else

                    detTarjetas.DefaultView.RowFilter = ""

                End If
            End If
        Next

        ' Verificar detalle ESN '
        For i = 0 To detAjustes.Rows.Count - 1
            ' Same rule for ESN lines against detDsn: at least one detail row for the product must
            ' exist.
            If detAjustes.Rows(i).Item("CodLinea") = ESN Then
                detDsn.DefaultView.RowFilter = "CodProducto = " & detAjustes.Rows(i).Item("CodProducto")
                If detDsn.DefaultView.Count = 0 Then
                    Mensaje("El Producto " & detAjustes.Rows(i).Item("Descripcion") & " es de la Linea Aparatos y no Tiene Detalle de ESN Cargado..", WinPopup1)
                    Me.detDsn.DefaultView.RowFilter = ""
                    Me.dgDetalle.Select(i)
                    Exit Sub
                Else
                    detDsn.DefaultView.RowFilter = ""
                End If
            End If
        Next

        'verificar Simcard
        For i = 0 To detAjustes.Rows.Count - 1
            ' Same rule for SIMCARD lines against detSimcard.
            If detAjustes.Rows(i).Item("CodLinea") = SIMCARD Then
                detSimcard.DefaultView.RowFilter = "CodProducto = " & detAjustes.Rows(i).Item("CodProducto")
                If detSimcard.DefaultView.Count = 0 Then
                    Mensaje("El Producto " & detAjustes.Rows(i).Item("Descripcion") & " es de la Linea SIMCARD y no Tiene Detalle de Números", WinPopup1)
                    Me.detSimcard.DefaultView.RowFilter = ""
                    Me.dgDetalle.Select(i)
                    Exit Sub
                Else
                    Me.detSimcard.DefaultView.RowFilter = ""
                End If
            End If
        Next

        'Verificaciones Cantidad Vs. Detalle'
        'Tarjetas'
        Dim j As Long
        Dim x As Long
        Dim CANTIDADTARJETAS As Decimal
        ' For each TARJETAS line, the Cantidad of every detTarjetas row with the same product is
        ' summed and must equal the line's Cantidad; rows of 10 and 15 pass a line of 25 and fail
        ' a line of 20. Two lines with the same product are each compared with the whole sum.
        For i = 0 To detAjustes.Rows.Count - 1
            CANTIDADTARJETAS = 0

            If detAjustes.Rows(i).Item("CodLinea") = TARJETAS And detAjustes.Rows(i).Item("CodProducto") <> CARGAEXPRES Then
                For j = 0 To detTarjetas.Rows.Count - 1
                    If detTarjetas.Rows(j).Item("CodProducto") = detAjustes.Rows(i).Item("CodProducto") Then
                        CANTIDADTARJETAS = CANTIDADTARJETAS + detTarjetas.Rows(j).Item("Cantidad")
                    End If
                Next
                If IsDBNull(CANTIDADTARJETAS) Then CANTIDADTARJETAS = 0

                If CANTIDADTARJETAS <> detAjustes.Rows(i).Item("Cantidad") Then
                    Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Ajuste...", WinPopup1)
                    Me.dgDetalle.Select(i)
                    Exit Sub
                End If
            End If
        Next

        'ESN
        Dim CANTIDADDSN As Decimal
        ' ESN lines are checked by counting filtered rows, not by adding a quantity column, so a
        ' line with Cantidad 3 needs exactly three detDsn rows for that product.
        For x = 0 To detAjustes.Rows.Count - 1
            CANTIDADDSN = 0
            If detAjustes.Rows(x).Item("CodLinea") = ESN Then
                Me.detDsn.DefaultView.RowFilter = " CodProducto = " & detAjustes.Rows(x).Item("CodProducto")
                If Me.detDsn.DefaultView.Count <> detAjustes.Rows(x).Item("Cantidad") Then
                    Mensaje("Cantidad de ESN cargados no corresponde a la cantidad ingresada en el Detalle de Ajuste...", WinPopup1)
                    Me.detDsn.DefaultView.RowFilter = ""
                    Me.dgDetalle.Select(x)
                    Exit Sub
                End If
            End If
        Next
        Me.detDsn.DefaultView.RowFilter = ""


        'Simcard
        Dim CANTIDADSIMCARD As Decimal
        ' SIMCARD lines follow the ESN rule, one detSimcard row per unit, and share the message
        ' used for TARJETAS.
        For j = 0 To detAjustes.Rows.Count - 1
            CANTIDADSIMCARD = 0
            If detAjustes.Rows(j).Item("CodLinea") = SIMCARD Then
                Me.detSimcard.DefaultView.RowFilter = " CodProducto = " & detAjustes.Rows(j).Item("CodProducto")
                If Me.detSimcard.DefaultView.Count <> detAjustes.Rows(j).Item("Cantidad") Then
                    Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Ajuste...", WinPopup1)
                    Me.detSimcard.DefaultView.RowFilter = ""
                    Me.dgDetalle.Select(j)
                    Exit Sub
                End If
            End If
        Next
        Me.detSimcard.DefaultView.RowFilter = ""

        ' The button caption picks the action: "&Grabar" inserts, and any other caption, such as
        ' the "&Grabar Mod." reset below, modifies the loaded record.
        If Me.cmdGrabar.Text = "&Grabar" Then

            ' Only inserts are checked against the period. Both bounds must differ from "0", and
            ' Fecha1 must lie between them with both ends allowed; if it is outside, Fecha1 is
            ' reset to today's date before leaving.
            If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                FechaPeriodo1 = CDate(PERIODO1)
                FechaPeriodo2 = CDate(PERIODO2)
                FECHA = CDate(Me.Fecha1.Text)
                If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                    Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                    Me.Fecha1.Text = Now.ToShortDateString
                    Me.Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
                TextBox2.Focus()
                Exit Sub
            End If
            ' Insertar receives the header values plus detAjustes, detDsn, detSimcard and
            ' detTarjetas, and its result becomes the code in TextBox1; a result of 0 is taken as
            ' a failed insert.
            Me.TextBox1.Text = Me.sentAjustes.Insertar(TextBox6.Tag, UsuCodigo, EmpCodigo, Val(TextBox2.Tag), TextBox3.Tag, Textbox4.Text, Fecha1.FechaCadena, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, TextBox7.Tag, Me.TextBox13.Text, TxtMoneda12.TxtMonedaBase, Me.detAjustes, IpMaquina, detDsn, detSimcard, detTarjetas, Fecha2.FechaCadena)
            If CDbl(TextBox1.Text) = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If

            ' The stored NUMAJUSTE is read back for the new code. If it differs from the number
            ' typed in Textbox4, the user is told which number was actually kept.
            Me.numero = funcion.Descripcion_Tabla("NUMAJUSTE", "AJUSTE", "CODAJUSTE", Me.TextBox1.Text, EmpCodigo)
            If Me.numero <> Me.Textbox4.Text Then
                Mensaje("Registro grabado con Numero de Comprobante: " + numero, WinPopup1)
            Else
                Mensaje("Registro grabado correctamente", WinPopup1)
            End If

        Else
            ' Modificar is given the code from TextBox1 and detAjustes, but not the ESN, SIMCARD
            ' or TARJETAS detail tables; a False result stops before the form is reset.
            If Me.sentAjustes.Modificar(TextBox1.Text, TextBox6.Tag, UsuCodigo, EmpCodigo, Val(TextBox2.Tag), TextBox3.Tag, Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TextBox7.Tag, CInt(Me.TextBox13.Text), Me.TxtMoneda12.TxtMonedaBase, Me.detAjustes, Me.Fecha2.FechaCadena) = False Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
            Mensaje("Registro modificado correctamente", WinPopup1)
        End If


        Me.HabilitarBotones()
        Me.cmdNuevo.Focus()

        ' Setting the flag makes the next VerificarDatos reload dtCodigo, so navigation picks up
        ' the newly saved record.
        CargarDatos = True

        ' After a modify, the caption returns to insert mode. After an insert, the form rebinds to
        ' the new code through AsignarDataBindsBuscar with actualizaDetalle left True, so the
        ' detail grid is reloaded too.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Me.actualizaDetalle = False
            Me.actualizaDetalle = True
            Me.HabilitarShow()
            Me.AsignarDataBindsBuscar(TextBox1.Text)

        End If

        ' Printing runs after both a successful insert and a successful modify, never after a
        ' failed one, because every failure path leaves the method earlier.
        Call ImprimirComprobante()

    End Sub

    Private Sub Cancelar()

        ' Nothing changes unless the user answers Yes. Then the form is cleared and CargarDatos is
        ' set, so VerificarDatos reloads the list and rebinds the row at the saved position.
        If MsgBox("¿Esta seguro de cancelar la carga del Comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajustes") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada....", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
            HabilitarShow()
        End If

    End Sub

    Private Sub Eliminar()
        ' With no code in TextBox1 there is no stored voucher, so nothing is deleted.
        If Val(TextBox1.Text) = 0 Then Exit Sub
        ' Each check runs funcion.Maximo over the rows of one stock table that belong to this
        ' adjustment, have ESTADO 1 and a CODVENTA. A result above zero blocks the delete, and the
        ' confirmation is asked only when all three checks pass.
        If funcion.Maximo("CODTPY", "TPYSTOCK WHERE ESTADO = 1 AND CODAJUSTE = " & Val(TextBox1.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
            Mensaje("El ajuste contiene algunos TPY`S que ya fueron Facturados...", WinPopup1)

        ElseIf funcion.Maximo("CODSIMCARD", "SIMCCARDSTOCK WHERE ESTADO = 1 AND CODAJUSTE = " & Val(TextBox1.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
            Mensaje("El ajuste contiene algunos Simcard que ya fueron Facturados...", WinPopup1)

        ElseIf funcion.Maximo("CODEQUIPO", "EQUIPOSSTOCK WHERE ESTADO = 1 AND CODAJUSTE = " & Val(TextBox1.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
            Mensaje("El ajuste contiene algunos Equipos que ya fueron Facturados...", WinPopup1)

        ElseIf MsgBox("¿Desea eliminar el Comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajustes") = MsgBoxResult.Yes Then
            ' Besides the code, eliminar receives the header values, the adjustment type from
            ' TextBox13 and detAjustes. On success, the form and detail are cleared and the list
            ' is reloaded.
            If sentAjustes.eliminar(Val(TextBox1.Text), Val(TextBox2.Tag), detAjustes, Val(TextBox13.Text), EmpCodigo, TextBox3.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, Fecha1.FechaCadena, TextBox6.Tag, UsuCodigo, Textbox4.Text) = True Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If

        ' Focus returns to cmdNuevo whatever the outcome, including a delete blocked by the checks
        ' above.
        Me.cmdNuevo.Focus()
    End Sub


#Region " Funciones Recorrer "

    ''' <summary>
    ''' Each navigation method reloads if needed, moves the current position of dtCodigo, then
    ''' rebinds the header and detail to the row now current.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        ' The CurrencyManager behind BindingContext keeps Position inside the list, so stepping
        ' past the last or first row stays on that row.
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' The list is only reloaded when CargarDatos is set, so plain navigation reuses dtCodigo and
    ''' avoids a query per step.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            ' The index is saved before the table is replaced and then reapplied to the new table,
            ' so the same index is shown after a reload; after a delete this index may land on a
            ' different voucher.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentAjustes.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox1 is bound first so it holds the current CODAJUSTE, which DsRecorrerDescripcion
    ''' needs; the header controls are then bound to dtDescripcion before LimpiarDatabinds and
    ''' LimpiarDatabindsMoneda run again.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtCodigo, "CODAJUSTE"))

        Me.dtDescripcion.Rows.Clear()
        ' An empty dtCodigo leaves TextBox1 blank, and Val turns that into code 0 for the query.
        Me.dtDescripcion = sentAjustes.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo)

        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODSUCURSAL"))
        Me.Label1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESCOMPROBANTE"))
        Me.Textbox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMAJUSTE"))
        Me.Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "FECHAAJUSTE"))
        Me.Fecha2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "FECHAVENCIMIENTO"))
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODCONCEPTO"))
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMCONCEPTO"))
        Me.Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESCONCEPTO"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODMONEDA"))

        ' DecimalMoneda runs after the currency code is bound to TextBox6's Tag and before the
        ' amount boxes receive their values.
        DecimalMoneda()

        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "COTIZACION2"))
        Me.TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "TIPOAJUSTE"))
        Me.TxtMoneda12.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "TOTALCOSTOAJUSTE"))
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' The values read from the bindings are passed back through TextoSQL of each amount box.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        ' The detail grid is reloaded only while actualizaDetalle is True, and the ESN, SIMCARD,
        ' TPY and range data below are loaded on every call.
        If actualizaDetalle = True Then
            CargarDetalle()
        End If

        ' The adjustment type cannot be changed while browsing stored vouchers; the radio buttons
        ' are disabled on each rebind.
        Me.RadioButton1.Enabled = False
        Me.RadioButton2.Enabled = False

        ' Cargar detalles varios.....
        CargarDsnBinds()
        CargarSimCardBinds()
        CargarTpyBinds()
        CargarRangoGenerados()

    End Sub

#End Region

End Class
