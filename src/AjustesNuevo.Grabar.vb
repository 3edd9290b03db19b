' Saves, cancels, deletes and browses stock adjustment vouchers on this form. Grabar checks the
' header fields, then checks each detail line against its serial tables (detTarjetas, detDsn,
' detSimcard). It then inserts or modifies through sentAjustes, depending on the save button's
' caption, and prints the voucher. The navigation methods first call VerificarDatos, which reloads
' the dtCodigo key list only while the shared CargarDatos flag is True. They then call
' AsignarDataBinds, which fills the header controls from the current row. Grabar, Cancelar and
' Eliminar set CargarDatos to True so that the next navigation or check reloads the list.
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Checks run in a fixed order. The first one that fails shows a message, focuses the related
    ''' control and leaves without saving. Header fields come first, then the detail lines, then the
    ''' existence of serial rows per line, then the quantity match per line.
    ''' </summary>
    Private Sub Grabar()
        ' A Tag of 0 means no concept has been chosen, even if the box shows text.
        If TextBox7.Tag = 0 Then
            Mensaje("Debe cargar un concepto", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If
        ''consulta si seleccono una moneda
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
        ''cotizacion 1
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' Val returns 0 for text that is not numeric, so a quotation such as "abc" is rejected
        ' here just like "0".
        If Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ''cotizacion 2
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

        ' The nested single-line If shows the message only when both radio buttons are unchecked.
        If RadioButton1.Checked = False Then If RadioButton2.Checked = False Then Mensaje("Seleccione al tipo de ajuste", WinPopup1) : RadioButton1.Focus() : Exit Sub
        'contar los registros
        If detAjustes.Rows.Count = 0 Then
            Mensaje("El comprobante número " & Textbox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        ' TextBox13 carries the adjustment type sent to Insertar and Modificar: 1 for
        ' RadioButton1, 0 otherwise. It is read back from TIPOAJUSTE in AsignarDataBinds.
        If RadioButton1.Checked = True Then
            TextBox13.Text = 1
        Else
            TextBox13.Text = 0
        End If

        ''Para saber saber que no creo tpy sin detalle de codigos recibidos
        Dim r As Long
        ' Each TARJETAS line, except the CARGAEXPRES product, needs at least one detTarjetas row
        ' for its product. The filter is cleared both on failure and after each pass, so the
        ' shared DefaultView is not left filtered for later loops or for any control showing that
        ' view.
        For r = 0 To detAjustes.Rows.Count - 1
            If detAjustes.Rows(r).Item("CodLinea") = TARJETAS And detAjustes.Rows(r).Item("CodProducto") <> CARGAEXPRES Then
                detTarjetas.DefaultView.RowFilter = "CodProducto = " & detAjustes.Rows(r).Item("CodProducto")
                If detTarjetas.DefaultView.Count = 0 Then
                    Mensaje("El Producto " & detAjustes.Rows(r).Item("Descripcion") & " es de la Linea Tarjeta y no Tiene Detalle de TPY Cargado..", WinPopup1)
                    ' Selects the grid row whose index matches the failing row in detAjustes.
                    dgDetalle.Select(r)
                    detTarjetas.DefaultView.RowFilter = ""
                    Exit Sub
                End If
                detTarjetas.DefaultView.RowFilter = ""
            End If
        Next

        Dim i As Long
        For i = 0 To detAjustes.Rows.Count - 1
            ' Same existence rule for ESN lines, checked against detDsn.
            If detAjustes.Rows(i).Item("CodLinea") = ESN Then
                detDsn.DefaultView.RowFilter = "CodProducto = " & detAjustes.Rows(i).Item("CodProducto")
                If detDsn.DefaultView.Count = 0 Then
                    Mensaje("El Producto " & detAjustes.Rows(i).Item("Descripcion") & " es de la Linea Aparatos y no Tiene Detalle de ESN Cargado..", WinPopup1)
                    detDsn.DefaultView.RowFilter = ""
                    dgDetalle.Select(i)
                    Exit Sub
                End If
                detDsn.DefaultView.RowFilter = ""
            End If
        Next

        Dim k As Long
        For k = 0 To detAjustes.Rows.Count - 1
            ' Same existence rule for SIMCARD lines, checked against detSimcard.
            If detAjustes.Rows(k).Item("CodLinea") = SIMCARD Then
                detSimcard.DefaultView.RowFilter = "CodProducto = " & detAjustes.Rows(k).Item("CodProducto")
                If detSimcard.DefaultView.Count = 0 Then
                    Mensaje("El Producto " & detAjustes.Rows(k).Item("Descripcion") & " es de la Linea SIMCARD y no Tiene Detalle de Números", WinPopup1)
                    detSimcard.DefaultView.RowFilter = ""
                    dgDetalle.Select(k)
                    Exit Sub
                End If
                detSimcard.DefaultView.RowFilter = ""
            End If
        Next
        Dim cantidadSel As Decimal
        Dim j As Long
        Dim fila As Long
        ' For card lines, the Cantidad values of all detTarjetas rows with the same product are
        ' added up and must equal the line's Cantidad. For example, a line of 10 with card rows of
        ' 6 and 4 passes, while rows of 6 and 3 add up to 9 and fail.
        For j = 0 To detAjustes.Rows.Count - 1
            cantidadSel = 0
            If detAjustes.Rows(j).Item("CodLinea") = TARJETAS And detAjustes.Rows(j).Item("CodProducto") <> CARGAEXPRES Then
                For fila = 0 To detTarjetas.Rows.Count - 1
                    If detTarjetas.Rows(fila).Item("CodProducto") = detAjustes.Rows(j).Item("CodProducto") Then
                        cantidadSel += detTarjetas.Rows(fila).Item("Cantidad")
                    End If
                Next
                If IsDBNull(cantidadSel) Then cantidadSel = 0
                If cantidadSel <> detAjustes.Rows(j).Item("Cantidad") Then
                    Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Ajuste...", WinPopup1)
                    dgDetalle.Select(j)
                    Exit Sub
                End If
            End If
        Next
        Dim m As Long
        For m = 0 To detAjustes.Rows.Count - 1
            cantidadSel = 0
            ' For ESN lines, each detDsn row counts as one unit, so the filtered row count must
            ' equal Cantidad. For example, Cantidad 3 with two ESN rows fails.
            If detAjustes.Rows(m).Item("CodLinea") = ESN Then
                detDsn.DefaultView.RowFilter = " CodProducto = " & detAjustes.Rows(m).Item("CodProducto")
                If detDsn.DefaultView.Count <> detAjustes.Rows(m).Item("Cantidad") Then
                    Mensaje("Cantidad de ESN cargados no corresponde a la cantidad ingresada en el Detalle de Ajuste...", WinPopup1)
                    detDsn.DefaultView.RowFilter = ""
                    dgDetalle.Select(m)
                    Exit Sub
                End If
                detDsn.DefaultView.RowFilter = ""
            End If
        Next

        Dim A As Long
        For A = 0 To detAjustes.Rows.Count - 1
            cantidadSel = 0
            ' SIMCARD lines follow the same row-count rule against detSimcard.
            If detAjustes.Rows(A).Item("CodLinea") = SIMCARD Then
                detSimcard.DefaultView.RowFilter = " CodProducto = " & detAjustes.Rows(A).Item("CodProducto")
                If detSimcard.DefaultView.Count <> detAjustes.Rows(A).Item("Cantidad") Then
                    Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Ajuste...", WinPopup1)
                    detSimcard.DefaultView.RowFilter = ""
                    dgDetalle.Select(A)
                    Exit Sub
                End If
                detSimcard.DefaultView.RowFilter = ""
            End If
        Next

        ' The caption "&Grabar" means a new voucher, which is inserted. Any other caption modifies
        ' the record whose code is in TextBox1.
        If Me.cmdGrabar.Text = "&Grabar" Then
            ''Validar la fecha
            If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                FechaPeriodo1 = PERIODO1
                FechaPeriodo2 = PERIODO2
                FECHA = Fecha1.Text
                If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                    Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                    Fecha1.Text = Now.ToShortDateString
                    Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
                TextBox2.Focus()
                Exit Sub
            End If
            ' Insertar returns the new adjustment code, which is shown in TextBox1. Only this
            ' insert path receives the ESN, SIMCARD and card serial tables and the machine IP;
            ' Modificar receives only detAjustes.
            TextBox1.Text = sentAjustes.Insertar(TextBox6.Tag, UsuCodigo, EmpCodigo, Val(TextBox2.Tag), TextBox3.Tag, Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, TextBox13.Text, TxtMoneda12.TxtMonedaBase, detAjustes, IpMaquina, detDsn, detSimcard, detTarjetas, Fecha2.FechaCadena)

            ' A returned code of 0 means the insert did not take place, so the form stays in edit
            ' mode.
            If TextBox1.Text = 0 Then Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1) : Exit Sub

            ' The stored voucher number is read back for the new code. If it differs from the
            ' number typed, for example 106 stored against 105 typed, the user is told the number
            ' actually assigned.
            numero = funcion.Descripcion_Tabla("NUMAJUSTE", "AJUSTE", "CODAJUSTE", TextBox1.Text, EmpCodigo)

            If numero <> Textbox4.Text Then
                Mensaje("Registro grabado con Numero de Comprobante: " & numero, WinPopup1)
            Else
                Mensaje("Registro grabado correctamente", WinPopup1)
            End If
        Else
            If sentAjustes.Modificar(TextBox1.Text, TextBox6.Tag, UsuCodigo, EmpCodigo, Val(TextBox2.Tag), TextBox3.Tag, Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, TextBox13.Text, TxtMoneda12.TxtMonedaBase, detAjustes, Fecha2.FechaCadena) = False Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
            Mensaje("Registro modificado correctamente", WinPopup1)
        End If

        ' Both paths reach this point only after a successful save. Setting CargarDatos makes the
        ' next VerificarDatos reload dtCodigo so that it includes the saved record.
        Call HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True

        ' After a modification, the caption is reset for the next new voucher. After an insert,
        ' the saved record is shown by its new code with detail reloading turned on. The voucher
        ' is printed in both cases.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            actualizaDetalle = False
            actualizaDetalle = True
            HabilitarShow()
            AsignarDataBindsBuscar(TextBox1.Text)
        End If
        ImprimirComprobante()
    End Sub

    Private Sub Cancelar()
        ' Nothing changes unless the user confirms. Limpiar clears the form, and the raised
        ' CargarDatos flag makes VerificarDatos reload the list and rebind the current position.
        If MsgBox("¿Esta seguro de cancelar la carga del Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ajustes") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada....", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            Me.cmdNuevo.Focus()
            HabilitarShow()
        End If
    End Sub

    Private Sub Eliminar()
        ' Does nothing when no record is loaded, meaning the code box is empty or 0.
        If Val(TextBox1.Text) = 0 Then Exit Sub
        ' Deletion is refused when any active stock row from this adjustment already has a
        ' CODVENTA. The tables are checked in this order: TPY, then SIMCARD, then equipment. Only
        ' the first match is reported. funcion.Maximo is used as an existence test, where a result
        ' above 0 means at least one match.
        If funcion.Maximo("CODTPY", "TPYSTOCK WHERE ESTADO = 1 AND CODAJUSTE = " & Val(TextBox1.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
            Mensaje("El ajuste contiene algunos TPY`S que ya fueron Facturados...", WinPopup1)
        ElseIf funcion.Maximo("CODSIMCARD", "SIMCCARDSTOCK WHERE ESTADO = 1 AND CODAJUSTE = " & Val(TextBox1.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
            Mensaje("El ajuste contiene algunos Simcard que ya fueron Facturados...", WinPopup1)
        ElseIf funcion.Maximo("CODEQUIPO", "EQUIPOSSTOCK WHERE ESTADO = 1 AND CODAJUSTE = " & Val(TextBox1.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
            Mensaje("El ajuste contiene algunos Equipos que ya fueron Facturados...", WinPopup1)
        ElseIf MsgBox("¿Desea eliminar el Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ajustes") = MsgBoxResult.Yes Then
            ' On success, the form and detail are cleared and the list is marked for reload. Focus
            ' returns to cmdNuevo whether or not anything was deleted.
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
        Me.cmdNuevo.Focus()
    End Sub

    Public Sub Primero()
        Call VerificarDatos()
        ' Each navigation method first lets VerificarDatos apply any pending reload, then moves
        ' the CurrencyManager position. The CurrencyManager keeps the position inside the list's
        ' range, so Anterior on the first record stays on it. AsignarDataBinds then shows the
        ' record at that position.
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Keeps the position index, not the record. After a reload, the same index may point to a
    ''' different voucher; for example, after deleting the record at position 4, position 4 shows
    ''' the one that followed it. The flag is cleared so that later navigation does not reload
    ''' again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentAjustes.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox1 is bound first so that its Text holds the current CODAJUSTE before dtDescripcion is
    ''' fetched for that code. DecimalMoneda runs after the currency code Tag is set and before the
    ''' quotation boxes are filled.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtCodigo, "CODAJUSTE"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentAjustes.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo)
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Textbox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMAJUSTE"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAAJUSTE"))
        Fecha2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAVENCIMIENTO"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCONCEPTO"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCONCEPTO"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCONCEPTO"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
        Call DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))
        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIPOAJUSTE"))
        TxtMoneda12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALCOSTOAJUSTE"))
        ' All bindings are removed again once filled, so the controls keep the values as plain
        ' text. Later edits are then not written back into dtDescripcion or dtCodigo.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        ' The detail grid is reloaded only while actualizaDetalle is True. The radio buttons are
        ' locked so the type of a loaded voucher cannot be changed here, and then the serial
        ' tables and generated ranges are bound.
        If actualizaDetalle = True Then CargarDetalle()
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
        CargarDsnBinds()
        CargarSimCardBinds()
        CargarTpyBinds()
        CargarRangoGenerados()
    End Sub

End Class
