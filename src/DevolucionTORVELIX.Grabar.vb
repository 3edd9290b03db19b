Imports System.Data.SqlClient
Imports Stock.Funcion
Imports Stock.BD

Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

#Region "Mantenimiento de Datos"

    ''' <summary>
    ''' Saves the return. A chain of checks runs in order, and each failure shows a message, usually
    ''' sets focus and exits without saving. Then the record is inserted or modified depending on
    ''' the caption of cmdGrabar. Afterwards navigation is refreshed, printing is offered and Nuevo
    ''' prepares a new entry.
    ''' </summary>
    Private Sub Grabar()

        Dim CantControladatotal As Decimal
        'valida la fecha----------------------------------------------
        Dim textodate As String
        Dim cantCaracter As Integer

        'settear la fecha en el label para tener siempre guardada la fecha
        textodate = Fecha1.Text
        ' The masked field shows "  /  /    " when empty. Anything shorter than 10 characters is
        ' incomplete, for example a 9-character entry with a single-digit day, and both cases are
        ' rejected.
        cantCaracter = textodate.Length

        If textodate = "  /  /    " Or cantCaracter < 10 Then
            Mensajes("Ingrese la fecha (DD/MM/AAAA)")
            Fecha1.Focus()
            Exit Sub
        End If
        'fin validar fecha -------------------------------------------
        'fin validar fecha -------------------------------------------

        'Valida si el timbrado del vendedor esta vigente
        validez = funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox13.Tag), EmpCodigo)
        ' The salesperson's validity date is looked up for this voucher type, and "0" is treated
        ' as no date. A validity date earlier than the document date is refused, while an equal
        ' date passes.
        If validez <> "0" Then
            FechaValidez = CDate(validez)
            HOY = CDate(Fecha1.Text)
            If FechaValidez < HOY Then
                Mensajes("El timbrado del comprobante ya vencio")
                ' Clearing Label61 means the later check on the number will block saving until a
                ' number is assigned again.
                Label61.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
        Else
            Mensajes("El comprobante de este vendedor no tiene fecha de validez")
            TextBox3.Focus()
            Exit Sub
        End If
        ' Client and currency tags hold codes, and 0 means nothing is selected.
        If TextBox2.Tag = 0 Then
            Mensajes("Ingrese un Cliente")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox6.Tag = 0 Then
            Mensajes("Ingrese una Moneda")
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensajes("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' Val reads non-numeric text as 0, so a rate that is not a number is refused here along
        ' with a true zero.
        If (Val(TxtMoneda1.Text) = 0) Then
            Mensajes("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensajes("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If (Val(TxtMoneda2.Text) = 0) Then
            Mensajes("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If detDevolucion.Rows.Count = 0 Then
            Mensajes("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If
        If Label61.Text = "" Then
            Mensajes("Debe ingresar el numero")
            TextBox13.Focus()
            Exit Sub
        End If
        ' Every card-line item other than the CARGAEXPRES product needs at least one row in
        ' detTarjetas. The row filter is reset on both branches so the shared view is never left
        ' filtered.
        For i As Long = 0 To detDevolucion.Rows.Count - 1
            If detDevolucion.Rows(i).Item("CodLinea") = TARJETAS And detDevolucion.Rows(i).Item("CodProducto") <> CARGAEXPRES Then
                detTarjetas.DefaultView.RowFilter = "CodProducto = " & detDevolucion.Rows(i).Item("CodProducto")
                If detTarjetas.DefaultView.Count = 0 Then
                    Mensajes("El Producto " & detDevolucion.Rows(i).Item("Descripcion") & " es de la Linea Tarjeta y no Tiene Detalle de TPY Cargado..")
                    detTarjetas.DefaultView.RowFilter = ""
                    dgDetalle.Select(i)
                    Exit Sub
                Else
                    detTarjetas.DefaultView.RowFilter = ""
                End If
            End If
        Next

        ' Every ESN-line item needs at least one row in detDsn for its product.
        For i As Long = 0 To detDevolucion.Rows.Count - 1
            If detDevolucion.Rows(i).Item("CodLinea") = ESN Then
                detDsn.DefaultView.RowFilter = "CodProducto = " & detDevolucion.Rows(i).Item("CodProducto")
                If detDsn.DefaultView.Count = 0 Then
                    Mensajes("El Producto " & detDevolucion.Rows(i).Item("Descripcion") & " es de la Linea Aparatos y no Tiene Detalle de ESN Cargado..")
                    detDsn.DefaultView.RowFilter = ""
                    dgDetalle.Select(i)
                    Exit Sub
                Else
                    detDsn.DefaultView.RowFilter = ""
                End If
            End If
        Next
        ' Every SIMCARD-line item needs at least one row in detSimcard for its product.
        For i As Long = 0 To detDevolucion.Rows.Count - 1
            If detDevolucion.Rows(i).Item("CodLinea") = SIMCARD Then
                detSimcard.DefaultView.RowFilter = "CodProducto = " & detDevolucion.Rows(i).Item("CodProducto")
                If detSimcard.DefaultView.Count = 0 Then
                    Mensajes("El Producto " & detDevolucion.Rows(i).Item("Descripcion") & " es de la Linea SIMCARD y no Tiene Detalle de Números")
                    detSimcard.DefaultView.RowFilter = ""
                    dgDetalle.Select(i)
                    Exit Sub
                Else
                    detSimcard.DefaultView.RowFilter = ""
                End If
            End If
        Next
        ' For card lines, the Cantidad values in detTarjetas are summed per product and must equal
        ' the line quantity. For example, card rows of 5 and 5 match a line of 10.
        For i As Long = 0 To detDevolucion.Rows.Count - 1
            CantControladatotal = 0
            If detDevolucion.Rows(i).Item("CodLinea") = TARJETAS And detDevolucion.Rows(i).Item("CodProducto") <> CARGAEXPRES Then
                For k As Long = 0 To detTarjetas.Rows.Count - 1
                    If detTarjetas.Rows(k).Item("CodProducto") = detDevolucion.Rows(i).Item("CodProducto") Then
                        CantControladatotal = CantControladatotal + detTarjetas.Rows(k).Item("Cantidad")
                    End If
                Next
                If IsDBNull(CantControladatotal) Then CantControladatotal = 0
                If CantControladatotal <> detDevolucion.Rows(i).Item("Cantidad") Then
                    Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Ajuste...")
                    dgDetalle.Select(i)
                    Exit Sub
                End If
            End If
        Next
        ' For ESN lines the number of detDsn rows counts, not a sum. For example, a line of 3
        ' units needs exactly 3 rows for that product.
        For i As Long = 0 To detDevolucion.Rows.Count - 1
            CantControladatotal = 0
            If detDevolucion.Rows(i).Item("CodLinea") = ESN Then
                detDsn.DefaultView.RowFilter = " CodProducto = " & detDevolucion.Rows(i).Item("CodProducto")
                If detDsn.DefaultView.Count <> detDevolucion.Rows(i).Item("Cantidad") Then
                    Mensajes("Cantidad de ESN cargados no corresponde a la cantidad ingresada en el Detalle de Ajuste...")
                    detDsn.DefaultView.RowFilter = ""
                    dgDetalle.Select(i)
                    Exit Sub
                End If
                detDsn.DefaultView.RowFilter = ""
            End If
        Next
        ' For SIMCARD lines the number of detSimcard rows for the product must equal the line
        ' quantity.
        For i As Long = 0 To detDevolucion.Rows.Count - 1
            CantControladatotal = 0
            If detDevolucion.Rows(i).Item("CodLinea") = SIMCARD Then
                detSimcard.DefaultView.RowFilter = " CodProducto = " & detDevolucion.Rows(i).Item("CodProducto")
                If detSimcard.DefaultView.Count <> detDevolucion.Rows(i).Item("Cantidad") Then
                    Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Ajuste...")
                    detSimcard.DefaultView.RowFilter = ""
                    dgDetalle.Select(i)
                    Exit Sub
                End If
                detSimcard.DefaultView.RowFilter = ""
            End If
        Next
        ' Aplicacion must return True before anything is written.
        If Not Aplicacion() Then Exit Sub
        'Verificar si el codcomprobante
        If cmdGrabar.Text = "&Grabar" Then
            ' Only a new record checks whether this number already exists under the timbrado in
            ' TextBox20.
            If funcion.Descripcion_Tabla("NUMDEVOLUCION", "DEVOLUCION", "TIMBRADO = " & Val(TextBox20.Text) & " AND NUMDEVOLUCION", TextBox4.Text, EmpCodigo) = TextBox4.Text Then
                Mensajes("Comprobante ya Existe")
                Exit Sub
            End If
        End If
        'fin Verificar si el codcomprobante
        If cmdGrabar.Text = "&Grabar" Then
            ' A PERIODO value of "0" means no period is configured, and saving is then refused.
            ' The date must fall within both bounds inclusive, and on failure the field is reset
            ' to today's date.
            If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                FechaPeriodo1 = CDate(PERIODO1)
                FechaPeriodo2 = CDate(PERIODO2)
                FECHA = Fecha1.Text
                If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                    Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                    Fecha1.Text = Now.ToShortDateString
                    Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensajes("No se cuenta con el periodo de validez de comprobantes")
                Exit Sub
            End If
            ' insertar receives the header, detDevolucion and the ESN, SIM and card tables, and
            ' returns the new code. A return of 0 is treated as failure.
            TextBox1.Text = sentDevolucion.insertar(TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox11.Tag, TextBox2.Tag, TextBox3.Tag, Label61.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase, TxtMoneda11.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TextBox7.Tag, TxtMoneda17.TxtMonedaBase, detDevolucion, IpMaquina, TextBox13.Tag, detDsn, detSimcard, detTarjetas, TextBox4.Text, NumsucursalTimb, ipboleta, TimbradoVendedor)

            If TextBox1.Text = 0 Then
                Mensajes("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                Mensajes("Registro grabado correctamente")
            End If
        Else

            ' In modify mode the period is checked only when the date differs from FEC_TEM1, and a
            ' rejected date is reset to that earlier value.
            If FEC_TEM1 <> Fecha1.Text Then
                If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                    FechaPeriodo1 = CDate(PERIODO1)
                    FechaPeriodo2 = CDate(PERIODO2)
                    FECHA = Fecha1.Text
                    If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                        Mensaje("La Fecha no se encuentra dentro del periodo establecido")
                        Fecha1.Text = FEC_TEM1
                        Fecha1.Focus()
                        Exit Sub
                    End If
                Else
                    Mensaje("No se cuenta con el periodo de validez de comprobantes")
                    TextBox11.Focus()
                    Exit Sub
                End If
            End If


            ' Modificar receives detDevolucion but not the ESN, SIM or card tables.
            If Not sentDevolucion.Modificar(TextBox1.Text, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox11.Tag, TextBox2.Tag, TextBox3.Tag, Label61.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase, TxtMoneda11.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TextBox7.Tag, TxtMoneda17.TxtMonedaBase, detDevolucion, TextBox13.Tag) Then
                Mensajes("El registro no se ha modificado, vuelva a intentarlo")
                Exit Sub
            Else
                Mensajes("Registro modificado correctamente")
            End If
        End If

        ' Setting CargarDatos makes the next VerificarDatos reload the code list. In modify mode
        ' only the caption is restored. After an insert the form is cleared, the list is reloaded
        ' and the last position is loaded with its detail. Both paths then offer printing and
        ' start a new entry.
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True

        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            HabilitarShow()
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
            CargarDetalle()
        End If

        ImprimirComprobante()
        Nuevo()

    End Sub

    ''' <summary>
    ''' Asks for confirmation. A Yes clears the form and reloads the navigation list; any other
    ''' answer leaves the current edit as it is.
    ''' </summary>
    Private Sub Cancelar()
        Dim Frm As New frmMensaje
        Frm.lblMensaje.Text = "Desea Cancelar la Devolución?..."
        Frm.cmdSi.Select()
        If Frm.ShowDialog() = Windows.Forms.DialogResult.Yes Then
            Mensajes("Operación Cancelada...")
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            HabilitarShow()
            cmdNuevo.Focus()
        End If
        Frm.Dispose()
    End Sub

    Private Sub Eliminar()
        ' Deleting is refused when COBRANZAS holds a row for this voucher type and number, which
        ' means the return was already applied. Single quotes in the number are doubled inside the
        ' literal.
        If funcion.Maximo("CODCOBRANZA", "COBRANZAS WHERE CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMCOMPROBANTE = '" & TextBox4.Text.Replace("'", "''") & "' ") > 0 Then
            Mensajes("Esta Devolución no se puede eliminar porque ya fue aplicada.")
            Exit Sub
        End If
        Dim Frm As New frmMensaje
        Frm.lblMensaje.Text = "Desea eliminar el Comprobante"
        Frm.ShowDialog()
        ' Only a Yes answer calls eliminar. On success the form, the code list and the detail are
        ' cleared and reloaded.
        If Frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            If sentDevolucion.eliminar(Val(TextBox1.Text), TextBox11.Tag, detDevolucion, UsuCodigo, EmpCodigo, TextBox6.Tag, TextBox3.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Fecha1.FechaCadena, TxtMoneda12.TxtMonedaBase, TextBox4.Text) Then
                Mensajes("Registro eliminado correctamente")
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                LimpiarDetalle()
            Else
                Mensajes("El registro no se ha eliminado")
            End If
        End If
        Frm.Dispose()
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method calls VerificarDatos first, so a pending reload happens before the
    ''' position moves. AsignarDataBinds then shows the record at the new position.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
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
    ''' Does anything only when CargarDatos is set. It keeps the current position, replaces dtCodigo
    ''' with a fresh list for the company, restores the position on the new table's binding manager
    ''' and rebinds, then clears the flag so later navigation skips the reload.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentDevolucion.DsRecorrerCodigo(EmpCodigo)
            BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Removes the data bindings from the currency and amount boxes so that they can be bound again
    ''' without duplicates.
    ''' </summary>
    Public Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()

        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()

        TxtMoneda15.DataBindings.Clear()

        TxtMoneda17.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()

        TxtMoneda20.DataBindings.Clear()
        TxtMoneda21.DataBindings.Clear()
        TxtMoneda22.DataBindings.Clear()
        TxtMoneda23.DataBindings.Clear()
        TxtMoneda24.DataBindings.Clear()

        TxtMoneda26.DataBindings.Clear()

        TxtMoneda14.DataBindings.Clear()
        TxtMoneda13.DataBindings.Clear()
    End Sub


    ''' <summary>
    ''' Removes the bindings from the header text boxes, the date, CodigoLinea and the description
    ''' labels so they can be rebound to another record.
    ''' </summary>
    Public Sub LimpiarDatabinds()

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()

        Fecha1.DataBindings.Clear()

        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()

        TextBox10.DataBindings.Clear()

        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox14.DataBindings.Clear()

        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()

        TextBox18.DataBindings.Clear()
        TextBox19.DataBindings.Clear()

        TextBox20.DataBindings.Clear()

        CodigoLinea.DataBindings.Clear()

        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label23.DataBindings.Clear()
        Label30.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label61.DataBindings.Clear()
    End Sub

#End Region

End Class
