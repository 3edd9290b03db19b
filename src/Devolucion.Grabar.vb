' Saves, cancels, deletes and browses return ("devolución") documents on this form. Grabar checks
' the date, the validity date of the vendor's comprobante range, the header fields and the detail
' rows against the detTarjetas, detSimcard and detDsn tables. It then inserts through
' sentDevolucion.insertar or updates through Modificar, depending on the caption of cmdGrabar, and
' prints the document. The shared CargarDatos flag marks dtCodigo as stale: Grabar, Cancelar and
' Eliminar set it, and VerificarDatos, which each navigation method calls first, reloads dtCodigo
' while it is set. Navigation moves the BindingContext position of dtCodigo and then calls
' AsignarDataBinds; the two Limpiar methods drop control bindings so they can be rebound.
Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()
        Dim i, K As Long
        ' Rejects the empty mask and any partly typed date, since an unfilled position stays a
        ' space; for example "12/03/    " has length 10 but contains a space.
        If Fecha1.Text = "  /  /    " Or Fecha1.Text.Length < 10 Or Fecha1.Text.Contains(" ") Then
            Mensajes("Ingrese la fecha (DD/MM/AAAA)")
            Fecha1.Focus()
            Exit Sub
        End If
        'Verificar si el empleado tiene asignado un rango de Comprobante
        validez = Principal.funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", _
                                       " CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND CODVENDEDOR", Me.TextBox13.Tag, Principal.EmpCodigo)
        ' Descripcion_Tabla reads FECHAVALIDEZ from RANGOVENDEDOR for the comprobante in
        ' TextBox3.Tag and the vendor in TextBox13.Tag. A result of "0" is treated as no range
        ' assigned. Any other value is parsed as a date.
        If validez <> "0" Then
            Principal.FechaValidez = CDate(validez)
            HOY = CDate(Me.Fecha1.Text)
            ' The save is refused only when the validity date is strictly before the document
            ' date, so a document dated on the validity day itself passes. Clearing Label61 also
            ' makes the later number check fail until a number is entered again.
            If CDate(Principal.FechaValidez) < HOY Then
                Mensajes("El timbrado del comprobante ya vencio")
                Me.Label61.Text = ""
                Me.TextBox3.Focus()
                Exit Sub
            End If
        Else
            Mensajes("El comprobante de este vendedor no tiene fecha de validez")
            Me.TextBox3.Focus()
            Exit Sub
        End If
        ' The ElseIf chain reports only the first problem found. A Tag of 0 means no client or
        ' currency was picked. Val turns non-numeric text into 0, so a rate such as "abc" is
        ' reported as zero.
        If Me.TextBox2.Tag = 0 Then
            Mensajes("Ingrese un Cliente")
            Me.TextBox2.Focus()
        ElseIf Me.TextBox6.Tag = 0 Then
            Mensajes("Ingrese una Moneda")
            Me.TextBox6.Focus()
        ElseIf Me.TxtMoneda1.Text = Nothing Then
            Mensajes("Ingrese una Cotizacion")
            Me.TxtMoneda1.Focus()
        ElseIf Val(Me.TxtMoneda1.Text) = 0 Then
            Mensajes("La cotizacion no puede ser 0")
            Me.TxtMoneda1.Focus()
        ElseIf Me.TxtMoneda2.Text = Nothing Then
            Mensajes("Ingrese una Cotizacion")
            Me.TxtMoneda2.Focus()
        ElseIf Val(Me.TxtMoneda2.Text) = 0 Then
            Mensajes("La cotizacion no puede ser 0")
            Me.TxtMoneda2.Focus()
        ElseIf Me.detDevolucion.Rows.Count = 0 Then
            Mensajes("El comprobante número " & Me.TextBox4.Text & " no contiene lineas de Detalle ")
        ElseIf Me.Label61.Text = "" Then
            Mensajes("Debe ingresar el numero")
            Me.TextBox13.Focus()
        Else
            'recorremos el datable detalle y verificamos si la linea es tarjeta al cargarse el codigo autom´tico verificamos si exite
            'si no existe no cargamos la factura

            For i = 0 To Me.detDevolucion.Rows.Count - 1
                ' Each TARJETAS line, except the CARGAEXPRES product, must have at least one row
                ' in detTarjetas. The filter is reset to "" on both paths so that later code sees
                ' the whole view.
                If Me.detDevolucion.Rows(i)("CodLinea") = Principal.TARJETAS And Me.detDevolucion.Rows(i)("CodProducto") <> Principal.CARGAEXPRES Then
                    Me.detTarjetas.DefaultView.RowFilter = "CodProducto = " & Me.detDevolucion.Rows(i)("CodProducto")
                    If Me.detTarjetas.DefaultView.Count = 0 Then
                        Mensajes("El Producto " & Me.detDevolucion.Rows(i)("Descripcion") & " es de la Linea Tarjeta y no Tiene Detalle de TPY Cargado..")
                        Me.detTarjetas.DefaultView.RowFilter = ""
                        ' Selects the grid row that has the same index as the failing table row,
                        ' so the user lands on the offending line.
                        Me.dgDetalle.Select(i)
                        Exit Sub
                    Else
                        Me.detTarjetas.DefaultView.RowFilter = ""
                    End If
                End If
            Next

            For i = 0 To Me.detDevolucion.Rows.Count - 1
                ' Each SIMCARD line must have at least one row in detSimcard. The count check
                ' further down then demands an exact match.
                If Me.detDevolucion.Rows(i)("CodLinea") = Principal.SIMCARD Then
                    Me.detSimcard.DefaultView.RowFilter = "CodProducto = " & Me.detDevolucion.Rows(i)("CodProducto")
                    If Me.detSimcard.DefaultView.Count = 0 Then
                        Mensajes("El Producto " & Me.detDevolucion.Rows(i)("Descripcion") & " es de la Linea SIMCARD y no Tiene Detalle de Números")
                        Me.detSimcard.DefaultView.RowFilter = ""
                        Me.dgDetalle.Select(i)
                        Exit Sub
                    Else
                        Me.detSimcard.DefaultView.RowFilter = ""
                    End If
                End If
            Next

            For i = 0 To Me.detDevolucion.Rows.Count - 1
                ' TotalCodigos restarts for each detail line and sums the Cantidad of every
                ' detTarjetas row with the same CodProducto. For example, a line with Cantidad 10
                ' passes with rows of 6 and 4, but fails with 6 and 3.
                Dim TotalCodigos As Decimal = 0
                If Me.detDevolucion.Rows(i)("CodLinea") = Principal.TARJETAS And Me.detDevolucion.Rows(i)("CodProducto") <> Principal.CARGAEXPRES Then
                    For K = 0 To Me.detTarjetas.Rows.Count - 1
                        If Me.detTarjetas.Rows(K)("CodProducto") = Me.detDevolucion.Rows(i)("CodProducto") Then
                            TotalCodigos = TotalCodigos + Me.detTarjetas.Rows(K)("Cantidad")
                        End If
                    Next
                    If IsDBNull(TotalCodigos) Then TotalCodigos = 0
                    If TotalCodigos <> Me.detDevolucion.Rows(i)("Cantidad") Then
                        Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Ajuste...")
                        Me.dgDetalle.Select(i)
                        Exit Sub
                    End If
                End If
            Next

            For i = 0 To Me.detDevolucion.Rows.Count - 1
                Dim Total As Decimal = 0
                ' ESN lines are checked by counting rows in detDsn, not by summing a quantity, so
                ' one row is expected per unit. A line with Cantidad 3 needs exactly 3 filtered
                ' rows.
                If Me.detDevolucion.Rows(i)("CodLinea") = Principal.ESN Then
                    Me.detDsn.DefaultView.RowFilter = " CodProducto = " & Me.detDevolucion.Rows(i)("CodProducto")
                    If Me.detDsn.DefaultView.Count <> Me.detDevolucion.Rows(i)("Cantidad") Then
                        Mensajes("Cantidad de ESN cargados no corresponde a la cantidad ingresada en el Detalle de Ajuste...")
                        Me.detDsn.DefaultView.RowFilter = ""
                        Me.dgDetalle.Select(i)
                        Exit Sub
                    End If
                    Me.detDsn.DefaultView.RowFilter = ""
                End If
            Next

            For i = 0 To Me.detDevolucion.Rows.Count - 1
                Dim Total As Decimal = 0
                ' Same row-count rule as for ESN: a SIMCARD line with Cantidad 5 needs exactly 5
                ' detSimcard rows for that product.
                If Me.detDevolucion.Rows(i)("CodLinea") = Principal.SIMCARD Then
                    Me.detSimcard.DefaultView.RowFilter = " CodProducto = " & Me.detDevolucion.Rows(i)("CodProducto")
                    If Me.detSimcard.DefaultView.Count <> Me.detDevolucion.Rows(i)("Cantidad") Then
                        Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Ajuste...")
                        Me.detSimcard.DefaultView.RowFilter = ""
                        Me.dgDetalle.Select(i)
                        Exit Sub
                    End If
                    Me.detSimcard.DefaultView.RowFilter = ""
                End If
            Next
            ' The caption "&Grabar" means a new record, and "&Grabar Mod." means an edit. Only new
            ' records are checked for a duplicate number within the company.
            If Me.cmdGrabar.Text = "&Grabar" Then

                If Principal.funcion.Descripcion_Tabla("NUMDEVOLUCION", _
                                   "DEVOLUCION", "NUMDEVOLUCION", Me.TextBox4.Text, CStr(Principal.EmpCodigo)) = Me.TextBox4.Text Then
                    Mensajes("Comprobante ya Existe")
                    Exit Sub
                End If
            End If

            If cmdGrabar.Text = "&Grabar" Then
                ' A PERIODO value of "0" means no period is loaded. The date must lie within
                ' PERIODO1..PERIODO2 inclusive. With a period of 01/03–31/03, a date of 01/04 is
                ' refused and the field is reset to today.
                If Not Principal.PERIODO1 = "0" And Not Principal.PERIODO2 = "0" Then
                    FechaPeriodo1 = CDate(Principal.PERIODO1)
                    FechaPeriodo2 = CDate(Principal.PERIODO2)
                    FECHA = CDate(Fecha1.Text)
                    If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                        Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                        Me.Fecha1.Text = Now.ToShortDateString()
                        Me.Fecha1.Focus()
                        Exit Sub
                    End If
                Else
                    Mensajes("No se cuenta con el periodo de validez de comprobantes")
                    Exit Sub
                End If
                ' A False result from Aplicacion stops the save before anything is written.
                If Aplicacion() = False Then
                    Exit Sub
                End If
                ' insertar receives the header values, the detail table and the three code tables.
                ' It returns the new record code into TextBox1, and 0 signals failure.
                Me.TextBox1.Text = sentDevolucion.insertar(Me.TextBox6.Tag, _
                                   Principal.UsuCodigo, Principal.EmpCodigo, _
                                   Me.TextBox11.Tag, Me.TextBox2.Tag, _
                                   CInt(Me.TextBox3.Tag), Me.Label61.Text, _
                                   Me.Fecha1.FechaCadena, Me.TxtMoneda1.TxtMonedaBase, _
                                   Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda7.TxtMonedaBase, _
                                   Me.TxtMoneda8.TxtMonedaBase, Me.TxtMoneda11.TxtMonedaBase, _
                                   Me.TxtMoneda12.TxtMonedaBase, Me.TxtMoneda10.TxtMonedaBase, _
                                   Me.TextBox7.Tag, Me.TxtMoneda17.TxtMonedaBase, Me.detDevolucion, _
                                   Principal.IpMaquina, Me.TextBox13.Tag, Me.detDsn, Me.detSimcard, _
                                   Me.detTarjetas, Me.TextBox4.Text, NumsucursalTimb, ipboleta, TimbradoVendedor)

                If Me.TextBox1.Text = 0 Then
                    Mensajes("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                Else
                    Mensajes("Registro grabado correctamente")
                End If
            Else
                ' When editing, the period is checked again only if the date differs from
                ' FEC_TEM1. On failure the date goes back to FEC_TEM1 rather than to today.
                If FEC_TEM1 <> Fecha1.Text Then
                    If Not Principal.PERIODO1 = "0" And Not Principal.PERIODO2 = "0" Then
                        FechaPeriodo1 = CDate(Principal.PERIODO1)
                        FechaPeriodo2 = CDate(Principal.PERIODO2)
                        FECHA = CDate(Fecha1.Text)
                        If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                            Principal.Mensaje("La Fecha no se encuentra dentro del periodo establecido")
                            Me.Fecha1.Text = FEC_TEM1
                            Me.Fecha1.Focus()
                            Exit Sub
                        End If
                    Else
                        Principal.Mensaje("No se cuenta con el periodo de validez de comprobantes")
                        Me.TextBox11.Focus()
                        Exit Sub
                    End If
                End If

                ' Modificar uses the existing code in TextBox1. Unlike insertar, it receives only
                ' detDevolucion and not detDsn, detSimcard or detTarjetas.
                If sentDevolucion.Modificar(CLng(Me.TextBox1.Text), _
                                            Me.TextBox6.Tag, _
                                            Principal.UsuCodigo, Principal.EmpCodigo, _
                                            Me.TextBox11.Tag, Me.TextBox2.Tag, _
                                            CInt(Me.TextBox3.Tag), Me.Label61.Text, _
                                            Me.Fecha1.FechaCadena, Me.TxtMoneda1.TxtMonedaBase, _
                                            Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda7.TxtMonedaBase, _
                                            Me.TxtMoneda8.TxtMonedaBase, Me.TxtMoneda11.TxtMonedaBase, _
                                            Me.TxtMoneda12.TxtMonedaBase, Me.TxtMoneda10.TxtMonedaBase, _
                                            Me.TextBox7.Tag, Me.TxtMoneda17.TxtMonedaBase, _
                                            Me.detDevolucion, Me.TextBox13.Tag) = False Then
                    Mensajes("El registro no se ha modificado, vuelva a intentarlo")
                    Exit Sub
                Else
                    Mensajes("Registro modificado correctamente")
                End If
            End If

            ' Reached after a successful insert or update. Setting CargarDatos makes the next
            ' VerificarDatos reload dtCodigo so that the saved record is included.
            HabilitarBotones()
            Me.cmdNuevo.Focus()
            CargarDatos = True


            ' After an edit the caption returns to the insert state. After an insert,
            ' AsignarDataBindsBuscar positions the form on the newly returned code. Printing
            ' follows in both cases.
            If cmdGrabar.Text = "&Grabar Mod." Then
                Me.cmdGrabar.Text = "&Grabar"

            Else
                HabilitarShow()
                AsignarDataBindsBuscar(Me.TextBox1.Text)
            End If

            ImprimirComprobanteEligiendoImpresora_2()

        End If
    End Sub

    Private Sub Cancelar()

        ' The form is disposed whatever the answer. Only Yes clears the form, flags dtCodigo for
        ' reload and reloads it through VerificarDatos.
        Dim frmCancelar As New frmMensaje
        With frmCancelar
            .lblMensaje.Text = "Desea Cancelar la Devolución?..."
            .cmdSi.Select()

            If .ShowDialog() = Windows.Forms.DialogResult.Yes Then
                Mensajes("Operación Cancelada...")
                Limpiar()
                HabilitarBotones()
                CargarDatos = True
                VerificarDatos()
                HabilitarShow()
                Me.cmdNuevo.Focus()
            End If
            .Dispose()
        End With

    End Sub
    ''' <summary>
    ''' Deletion is blocked when COBRANZAS has any row for this comprobante type and number, which
    ''' Maximo reports as a maximum CODCOBRANZA above 0. Single quotes in the number are doubled so
    ''' they stay inside the SQL literal.
    ''' </summary>
    Private Sub Eliminar()
        'Validar que no se pueda eliminar el registro si se encuentra aplicado

        If Principal.funcion.Maximo("CODCOBRANZA", "COBRANZAS WHERE CODCOMPROBANTE = " & Val(Me.TextBox3.Tag) & " AND NUMCOMPROBANTE = '" & Replace(Me.TextBox4.Text, "'", "''") & "' ") > 0 Then
            ' No dialog is shown on this path, but focus still moves to cmdNuevo below.
            Mensajes("Esta Devolución no se puede eliminar porque ya fue aplicada.")
        Else
            Dim frmEliminar As New frmMensaje
            With frmEliminar
                .lblMensaje.Text = "Desea eliminar el Comprobante"
                .ShowDialog()

                ' The answer is read from the form's DialogResult after ShowDialog returns. Only
                ' Yes calls eliminar, which receives the record code, the detail table, the
                ' currency values and the date.
                If .DialogResult = Windows.Forms.DialogResult.Yes Then
                    If sentDevolucion.eliminar(Val(Me.TextBox1.Text), Me.TextBox11.Tag, Me.detDevolucion, _
                                        Principal.UsuCodigo, Principal.EmpCodigo, _
                                        Me.TextBox6.Tag, Me.TextBox3.Tag, Me.TxtMoneda1.TxtMonedaBase, _
                                        Me.TxtMoneda2.TxtMonedaBase, Me.Fecha1.FechaCadena, _
                                        Me.TxtMoneda12.TxtMonedaBase, Me.TextBox4.Text) Then
                        ' After a delete the current fields are cleared and dtCodigo is reloaded,
                        ' so that navigation no longer lands on the removed row.
                        Mensajes("Registro eliminado correctamente")
                        Limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        LimpiarDetalle()
                    Else
                        Mensajes("El registro no se ha eliminado")
                    End If
                End If
                .Dispose()
            End With
        End If

        ' Runs on every path, including a blocked or refused deletion.
        Me.cmdNuevo.Focus()

    End Sub


    Public Sub Primero()
        VerificarDatos()
        ' VerificarDatos runs first so that navigation works on fresh data after any save, cancel
        ' or delete.
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        ' The binding manager's Position setter clamps out-of-range values, so pressing next on
        ' the last record leaves the position unchanged.
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        ' On the first record, subtracting 1 is clamped and the position stays at 0.
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        ' Count - 1 addresses the last row of dtCodigo.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ' The position is saved before dtCodigo is replaced by a new table from
            ' DsRecorrerCodigo. The same index is then set on the new table's binding manager,
            ' which clamps it if the reloaded table has fewer rows.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentDevolucion.DsRecorrerCodigo(Principal.EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            ' Clearing the flag keeps later navigation from reloading until another save, cancel
            ' or delete sets it again.
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Drops the data bindings of the TxtMoneda controls. WinForms refuses a second binding on a
    ''' property that is already bound, so this must run before those controls are bound again.
    ''' </summary>
    Public Sub LimpiarDatabindsMoneda()
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda4.DataBindings.Clear()
        Me.TxtMoneda5.DataBindings.Clear()
        Me.TxtMoneda6.DataBindings.Clear()
        Me.TxtMoneda7.DataBindings.Clear()
        Me.TxtMoneda8.DataBindings.Clear()
        Me.TxtMoneda9.DataBindings.Clear()
        Me.TxtMoneda10.DataBindings.Clear()
        Me.TxtMoneda11.DataBindings.Clear()
        Me.TxtMoneda12.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda17.DataBindings.Clear()
        Me.TxtMoneda18.DataBindings.Clear()
        Me.TxtMoneda19.DataBindings.Clear()
        Me.TxtMoneda20.DataBindings.Clear()
        Me.TxtMoneda21.DataBindings.Clear()

        Me.TxtMoneda22.DataBindings.Clear()
        Me.TxtMoneda23.DataBindings.Clear()
        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda26.DataBindings.Clear()

        Me.TxtMoneda14.DataBindings.Clear()
        Me.TxtMoneda13.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Drops the bindings of the text boxes, the date, CodigoLinea and the labels that show the
    ''' current record, including Label61, which holds the document number.
    ''' </summary>
    Public Sub LimpiarDatabinds()

        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.Fecha1.DataBindings.Clear()

        Me.TextBox6.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.TextBox9.DataBindings.Clear()

        Me.TextBox10.DataBindings.Clear()
        Me.TextBox11.DataBindings.Clear()
        Me.TextBox12.DataBindings.Clear()
        Me.TextBox13.DataBindings.Clear()
        Me.TextBox14.DataBindings.Clear()
        Me.TextBox15.DataBindings.Clear()
        Me.TextBox16.DataBindings.Clear()
        Me.TextBox18.DataBindings.Clear()

        Me.TextBox19.DataBindings.Clear()
        Me.TextBox20.DataBindings.Clear()

        Me.CodigoLinea.DataBindings.Clear()

        Me.Label19.DataBindings.Clear()
        Me.Label20.DataBindings.Clear()
        Me.Label21.DataBindings.Clear()
        Me.Label23.DataBindings.Clear()
        Me.Label30.DataBindings.Clear()
        Me.Label31.DataBindings.Clear()
        Me.Label29.DataBindings.Clear()
        Me.Label61.DataBindings.Clear()
    End Sub


End Class
