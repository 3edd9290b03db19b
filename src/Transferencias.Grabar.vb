' Saves, cancels, deletes and browses stock transfer records on this form. Grabar_NUEVO runs a
' chain of header, receipt-validity and detail-quantity checks, then either inserts or modifies
' through SentTransferencias. The cmdGrabar caption is the shared mode flag: "&Grabar Mod." means
' editing an existing record, and "&Grabar" means a new one. Save, cancel and delete set
' CargarDatos so that VerificarDatos requeries the dtCodigo list of codes. Primero, Siguiente,
' Anterior and Ultimo call VerificarDatos, then move the BindingContext position and rebind.
Partial Public Class Transferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which shows a message and focuses
    ''' the control at fault. Nothing is written to the database unless every check passes.
    ''' </summary>
    Private Sub Grabar_NUEVO()

        ' Only the origin box is trimmed, so a value of spaces passes the other "" comparisons.
        If TextBox1.Text.Trim.Length = 0 Then
            Mensajes("Ingrese Sucursal de Origen..")
            TextBox1.Focus()
            Exit Sub
        ElseIf TextBox2.Text = "" Then
            Mensajes("Ingrese Sucursal Destino...")
            TextBox2.Focus()
            Exit Sub
        ElseIf TextBox3.Text = "" Then
            Mensajes("Ingrese un Comprobante")
            TextBox3.Focus()
            Exit Sub
        ElseIf TextBox4.Text = "" Then
            Mensajes("Ingrese un Número")
            TextBox4.Focus()
            Exit Sub
        ElseIf Fecha1.FechaCadena = "" Then
            Mensajes("Ingrese una Fecha")
            Fecha1.Focus()
            Exit Sub
        ElseIf TextBox5.Text = "" Then
            Mensajes("Ingrese una Moneda")
            TextBox5.Focus()
            Exit Sub
        ElseIf TxtMoneda1.Text = "" Then
            Mensajes("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensajes("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf TxtMoneda2.Text = "" Then
            Mensajes("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensajes("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf detTransferencias.Rows.Count = 0 Then
            Mensajes("Ingrese el detalle de Transferencias...")
            TextBox6.Focus()
            Exit Sub
        End If

        ' The raw masked text is checked: "  /  /    " is the untouched mask, and any entry
        ' shorter than the 10 characters of DD/MM/AAAA is rejected.
        Dim textoFecha As String = Fecha1.Text
        Dim Longitud As Integer = textoFecha.Length

        If textoFecha = "  /  /    " Or Longitud < 10 Then
            Mensajes("Ingrese la fecha (DD/MM/AAAA)")
            Fecha1.Focus()
            Exit Sub
        End If

        ' Uncovered products are looked up in the database by conAcopio when editing, but in the
        ' in-memory detNoCubierto table for a new record.
        If cmdGrabar.Text = "&Grabar Mod." Then
            If funcion.Maximo("CODACOPIO", "PEDIDONOCUBIERTO WHERE CODACOPIO = " & conAcopio & " ") > 0 Then
                MsgBox("Esta Remisión no se puede grabar porque existen productos no cubiertos con el stock")
                Exit Sub
            End If
        Else
            If detNoCubierto.Rows.Count > 0 Then
                MsgBox("Esta Remisión no se puede grabar porque existen productos no cubiertos con el stock")
                Exit Sub
            End If
        End If

        ' Only receipts of type "TR" have their validity date checked, taken from the active range
        ' that contains the entered number; a result of "0" is treated as no matching range.
        If TextBox3.Text = "TR" Then
            validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)

            If validez <> "0" Then
                FechaValidez = CDate(validez)

                HOY = CDate(Fecha1.Text)

                ' A validity date equal to the transfer date is accepted; only a strictly earlier
                ' one is refused.
                If FechaValidez < HOY Then
                    Mensajes("El timbrado del comprobante ya vencio")
                    Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensajes("El comprobante no tiene fecha de validez")
                TextBox3.Focus()
                Exit Sub
            End If
        End If

        ' When Label3 mentions SUBAGENTE, a client or subagent in TextBox12 becomes mandatory.
        If Global.Funcion.Cadenas.Contiene("SUBAGENTE", Label3.Text) = True Then
            If TextBox12.Text.Trim.Length = 0 Then
                Mensajes("Indique el cliente o subagente!!")
                TextBox12.Focus()
                Exit Sub
            End If
        End If

        Dim i, j As Long

        ' Each of these loops filters a detail table's DefaultView by product and clears RowFilter
        ' before moving on or exiting, because later loops reuse the same views.
        For i = 0 To detTransferencias.Rows.Count - 1
            ' The CARGAEXPRES product is exempt from the card-line checks, both here and in the
            ' quantity loop below.
            If detTransferencias.Rows(i).Item("CodLinea") = CodLineaTarjeta And detTransferencias.Rows(i).Item("CodProducto") <> CARGAEXPRES Then
                detTarjeta.DefaultView.RowFilter = "CodProducto = " & detTransferencias.Rows(i).Item("CodProducto")
                If detTarjeta.DefaultView.Count = 0 Then
                    Mensajes("El Producto " & detTransferencias.Rows(i).Item("Descripcion") & " es de la Linea Tarjeta y no Tiene Detalle de TPY generado..")
                    detTarjeta.DefaultView.RowFilter = ""
                    dgDetalle.Select(i)
                    Exit Sub
                End If
                detTarjeta.DefaultView.RowFilter = ""
            End If
        Next

        For i = 0 To detTransferencias.Rows.Count - 1
            If detTransferencias.Rows(i).Item("CodLinea") = CodLineaDsn Then
                detDsn.DefaultView.RowFilter = "CodProducto = " & detTransferencias.Rows(i).Item("CodProducto")
                If detDsn.DefaultView.Count = 0 Then
                    Mensajes("El Producto " & detTransferencias.Rows(i).Item("Descripcion") & " es de la Linea Aparatos y no Tiene Detalle de ESN generado..")
                    detDsn.DefaultView.RowFilter = ""
                    dgDetalle.Select(i)
                    Exit Sub
                End If
                detDsn.DefaultView.RowFilter = ""
            End If
        Next

        For i = 0 To detTransferencias.Rows.Count - 1
            If detTransferencias.Rows(i).Item("CodLinea") = CodLineaSimCard Then
                detSimcard.DefaultView.RowFilter = "CodProducto = " & detTransferencias.Rows(i).Item("CodProducto")
                If detSimcard.DefaultView.Count = 0 Then
                    Mensajes("El Producto " & detTransferencias.Rows(i).Item("Descripcion") & " es de la Linea SIMCARD y no Tiene Detalle de Números")
                    dgDetalle.Select(i)
                    detSimcard.DefaultView.RowFilter = ""
                    Exit Sub
                End If
                detSimcard.DefaultView.RowFilter = ""
            End If
        Next

        Dim cantidad As Decimal

        ' For card lines the quantity is the sum of the Cantidad column over matching detTarjeta
        ' rows. For example, rows of 50 and 30 must match a detail quantity of 80.
        For i = 0 To detTransferencias.Rows.Count - 1
            cantidad = 0
            If detTransferencias.Rows(i).Item("CodLinea") = CodLineaTarjeta And detTransferencias.Rows(i).Item("CodProducto") <> CARGAEXPRES Then

                For j = 0 To detTarjeta.Rows.Count - 1
                    If detTarjeta.Rows(j).Item("CodProducto") = detTransferencias.Rows(i).Item("CodProducto") Then
                        cantidad = cantidad + detTarjeta.Rows(j).Item("Cantidad")
                    End If
                Next

                If IsDBNull(cantidad) Then
                    cantidad = 0
                End If

                If cantidad <> detTransferencias.Rows(i).Item("Cantidad") Then
                    Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Transferencia...")
                    dgDetalle.Select(i)
                    Exit Sub
                End If
            End If
        Next

        ' Device and SIM lines compare a row count instead of a sum, one generated code per unit:
        ' three filtered rows match a quantity of 3.
        For i = 0 To detTransferencias.Rows.Count - 1
            cantidad = 0
            If detTransferencias.Rows(i).Item("CodLinea") = CodLineaDsn Then
                detDsn.DefaultView.RowFilter = " CodProducto = " & detTransferencias.Rows(i).Item("CodProducto")

                If detDsn.DefaultView.Count <> detTransferencias.Rows(i).Item("Cantidad") Then
                    Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de la Transferencia...")
                    detDsn.DefaultView.RowFilter = ""
                    dgDetalle.Select(i)
                    Exit Sub
                End If
                detDsn.DefaultView.RowFilter = ""
            End If
        Next

        For i = 0 To detTransferencias.Rows.Count - 1
            cantidad = 0
            If detTransferencias.Rows(i).Item("CodLinea") = CodLineaSimCard Then
                detSimcard.DefaultView.RowFilter = " CodProducto = " & detTransferencias.Rows(i).Item("CodProducto")

                If detSimcard.DefaultView.Count <> detTransferencias.Rows(i).Item("Cantidad") Then
                    Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de la Transferencia...")
                    detSimcard.DefaultView.RowFilter = ""
                    dgDetalle.Select(i)
                    Exit Sub
                End If
                detSimcard.DefaultView.RowFilter = ""
            End If
        Next


        ' The period check applies only to new records. A PERIODO value of "0" means no period is
        ' configured, and the date must fall inside the inclusive range.
        If cmdGrabar.Text = "&Grabar" Then

            If Not PERIODO1 = "0" And Not PERIODO2 = "0" Then
                FechaPeriodo1 = PERIODO1
                FechaPeriodo2 = PERIODO2

                FECHA = CDate(Fecha1.Text)

                If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                    Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                    Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensajes("No se cuenta con el periodo de validez de comprobantes")
                Exit Sub
            End If

            ' The insert returns the new transfer code, which is shown in TextBox8; a returned 0
            ' is treated as failure.
            TextBox8.Text = SentTransferencias.Insertar_NUEVOCOPIA(TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, _
            Fecha1.FechaCadena, _
            TextBox5.Tag, _
            TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, EmpCodigo, UsuCodigo, detTransferencias, _
            IpMaquina, detTarjeta, detDsn, detSimcard, NumeroSugerido, TxtMoneda6.TxtMonedaBase, CheckBox1.Checked, TextBox11.Text.Trim, tim, TextBox13.Tag, detNoCubierto, _
            TextBox12.Tag, conAcopio)

            If CDbl(TextBox8.Text) = 0 Then
                Mensajes("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                Mensajes("Registro grabado correctamente")
                ' The receipt is printed only when conAcopio is 0.
                If conAcopio = 0 Then
                    ImprimirComprobante()
                End If
            End If
        Else
            ' Modificar_NUEVO reports success as a Boolean, and a False result leaves the form in
            ' edit mode.
            If Not SentTransferencias.Modificar_NUEVO(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, _
            TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, _
            TxtMoneda2.TxtMonedaBase, TxtMoneda6.TxtMonedaBase, detTransferencias, TextBox13.Tag, TextBox12.Tag, conAcopio) Then

                Mensajes("El registro no se ha modificado, vuelva a intentarlo")
                Exit Sub
            Else
                Mensajes("Registro modificado correctamente")
            End If
        End If

        ' Reached only after a successful save: it unlocks the currency fields, restores the
        ' buttons and sets CargarDatos so the next VerificarDatos reloads the code list.
        TextBox5.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        MoverLinea(Me, False)

        HabilitarBotones()
        cmdNuevo.Focus()
        Me.CargarDatos = True
        ' Resetting the caption returns the form to new-record mode after an edit.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            ' After a new record, the detail is cleared and the saved transfer is rebound by its
            ' code when conAcopio is 0, or when ContadorTotal equals contarDetalleAgrupado;
            ' otherwise the form keeps its current detail.
            If conAcopio = 0 Then
                limpiarDetalle()
                HabilitarShow()
                actualizaDetalle = False
                actualizaDetalle = True
                AsignarDataBindsBuscar(TextBox8.Text)

            ElseIf ContadorTotal = contarDetalleAgrupado Then
                limpiarDetalle()
                HabilitarShow()
                actualizaDetalle = False
                actualizaDetalle = True
                AsignarDataBindsBuscar(TextBox8.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancelar restores the controls in either mode. In edit mode it keeps the displayed record
    ''' and only resets Linea, EstadoDetalle and the grid selection. For a new record it clears
    ''' everything and reloads the list.
    ''' </summary>
    Private Sub Cancelar()

        TextBox5.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        MoverLinea(Me, False)

        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        HabilitarShow()

        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            Me.Linea = 0
            EstadoDetalle = 0

            ' Any exception from UnSelect is swallowed, so cancelling completes even when the grid
            ' has no usable current row.
            Try
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            Catch ex As Exception
            End Try
        Else
            limpiar()
            limpiarDetalle()
            VerificarDatos()
        End If
    End Sub


    ''' <summary>
    ''' Eliminar does nothing without a loaded code. It refuses deletion if an accounting entry
    ''' exists, or if any TPY, SIM card or equipment from the transfer has been invoiced, checked in
    ''' that order.
    ''' </summary>
    Private Sub Eliminar()

        Dim Cerrado As frmMensaje

        If TextBox8.Text.Trim.Length = 0 Then
            Exit Sub
        Else

            ' A Maximo result above 0 is read as at least one matching row existing.
            If funcion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & Val(TextBox8.Text) & " ") > 0 Then
                Mensajes("Esta transferencia no se puede eliminar porque ya fue generado el asiento correspondiente")
            ElseIf funcion.Maximo("CODTPY", "TPYSTOCK WHERE ESTADO = 1 AND CODTRANSFERENCIA = " & Val(TextBox8.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
                Mensajes("La Transferencia contiene algunos TPY`S que ya fueron Facturados...")
            ElseIf funcion.Maximo("CODSIMCARD", "SIMCCARDSTOCK WHERE ESTADO = 1 AND CODTRANSFERENCIA = " & Val(TextBox8.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
                Mensajes("La Transferencia contiene algunos Simcard que ya fueron Facturados...")
            ElseIf funcion.Maximo("CODEQUIPO", "EQUIPOSSTOCK WHERE ESTADO = 1 AND CODTRANSFERENCIA = " & Val(TextBox8.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
                Mensajes("La Transferencia contiene algunos Equipos que ya fueron Facturados...")
            Else

                ' Deletion goes ahead only on a Yes answer in the confirmation dialog, and the
                ' dialog is disposed whatever the answer.
                Cerrado = New frmMensaje
                Cerrado.lblMensaje.Text = "Desea eliminar el Comprobante"

                Cerrado.ShowDialog()

                If Cerrado.DialogResult = Windows.Forms.DialogResult.Yes Then

                    If SentTransferencias.Eliminar(TextBox8.Text, _
                    detTransferencias, TextBox1.Tag, TextBox2.Tag, UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox3.Tag, TextBox6.Tag, _
                    Fecha1.FechaCadena, TextBox4.Text, TxtMoneda6.TxtMonedaBase) Then

                        Mensajes("Registro eliminado correctamente")

                        ' Setting CargarDatos makes VerificarDatos requery the list, so the
                        ' deleted code drops out of navigation.
                        CargarDatos = True
                        limpiar()
                        limpiarDetalle()
                        VerificarDatos()

                    Else
                        Mensajes("El registro no se ha eliminado")
                    End If
                End If

                Cerrado.Dispose()
            End If

            ' Focus returns to cmdNuevo whether the deletion was blocked, declined, failed or
            ' done.
            cmdNuevo.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Each navigation method resets EstadoDetalle, refreshes the list if flagged, sets the
    ''' position and then rebinds the form to the current record.
    ''' </summary>
    Public Sub Primero()

        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()

    End Sub

    Public Sub Siguiente()

        EstadoDetalle = 0
        VerificarDatos()
        ' The binding manager clamps Position to the list bounds, so Siguiente on the last record
        ' or Anterior on the first stays in place.
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()

    End Sub

    Public Sub Anterior()

        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()

    End Sub

    Public Sub Ultimo()

        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()

    End Sub


    ''' <summary>
    ''' The list is requeried only while CargarDatos is True, and clearing the flag stops navigation
    ''' from requerying on every move.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = SentTransferencias.DsRecorrerCodigo(EmpCodigo)
            ' The position is restored by index on the new table. After a deletion the same index
            ' therefore shows the neighbouring record, clamped to the last one if the list shrank.
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub


End Class
