' Records, changes and deletes transfers between an origin and a destination branch, and lets the
' user browse saved transfers on the form. Grabar checks the header fields in order. It then
' checks the detail lines against the card, DSN and SIM card detail tables, checks the receipt's
' validity date and period when creating, and saves through SentTransferencias. After a save it
' reloads the saved record. The caption of cmdGrabar picks insert ("&Grabar") or modify ("&Grabar
' Mod."). CargarDatos is the shared flag that tells VerificarDatos to fetch the code list again
' before navigation or rebinding. Each navigation method resets EstadoDetalle, moves the position
' in dtCodigo and calls AsignarDataBinds, which loads the description row for the current code and
' fills the controls from it.
Imports BD.Funciones
Imports Transferencias

Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which shows a message and focuses
    ''' the control involved; nothing is saved until every check passes.
    ''' </summary>
    Private Sub Grabar()
        Dim n, a, b As Long
        ' Only the origin branch is trimmed; the other header fields are compared with "" as they
        ' are, so a field holding only spaces gets past its check.
        If Me.TextBox1.Text.Trim.Length = 0 Then
            Mensajes("Ingrese Sucursal de Origen..")
            Me.TextBox1.Focus()
            Exit Sub
        End If

        If Me.TextBox2.Text = "" Then
            Mensajes("Ingrese Sucursal Destino...")
            Me.TextBox2.Focus()
            Exit Sub
        End If


        If Me.TextBox3.Text = "" Then
            Mensajes("Ingrese un Comprobante")
            Me.TextBox3.Focus()
            Exit Sub
        End If

        If Me.TextBox4.Text = "" Then
            Mensajes("Ingrese un Número")
            Me.TextBox4.Focus()
            Exit Sub
        End If

        If Me.Fecha1.FechaCadena = "" Then
            Mensajes("Ingrese una Fecha")
            Me.Fecha1.Focus()
            Exit Sub
        End If

        If Me.TextBox5.Text = "" Then
            Mensajes("Ingrese una Moneda")
            Me.TextBox5.Focus()
            Exit Sub
        End If

        If Me.TxtMoneda1.Text = "" Then
            Mensajes("Ingrese una Cotizacion")
            Me.TxtMoneda1.Focus()
            Exit Sub
        End If

        ' Val reads only a leading number, so text such as "abc" gives 0 and is rejected here just
        ' like a real zero.
        If Val(Me.TxtMoneda1.Text) = 0 Then
            Mensajes("La cotizacion no puede ser 0")
            Me.TxtMoneda1.Focus()
            Exit Sub
        End If

        If Me.TxtMoneda2.Text = "" Then
            Mensajes("Ingrese una Cotizacion")
            Me.TxtMoneda2.Focus()
            Exit Sub
        End If

        If Val(Me.TxtMoneda2.Text) = 0 Then
            Mensajes("La cotizacion no puede ser 0")
            Me.TxtMoneda2.Focus()
            Exit Sub
        End If

        If Me.detTransferencias.Rows.Count = 0 Then
            Mensajes("Ingrese el detalle de Transferencias...")
            Me.TextBox6.Focus()
            Exit Sub
        End If
        ' For card lines other than CARGAEXPRES, CargarTarjetasTpyModificacion(0) is called only
        ' while detTarjeta still has no rows, so detTarjeta is loaded before it goes to the save
        ' call.
        For a = 0 To detTransferencias.Rows.Count - 1
            If detTransferencias.Rows(a)("CodLinea") = CodLineaTarjeta And detTransferencias.Rows(a)("CodProducto") <> CARGAEXPRES Then
                If detTarjeta.Rows.Count = 0 Then
                    CargarTarjetasTpyModificacion(0)
                End If
            End If
        Next
        ' DSN lines get the same treatment: CargarDsnBinds(0) is called only while detDsn is
        ' empty.
        For a = 0 To detTransferencias.Rows.Count - 1
            If detTransferencias.Rows(a)("CodLinea") = CodLineaDsn Then
                If detDsn.Rows.Count = 0 Then
                    CargarDsnBinds(0)
                End If
            End If
        Next

        ' Each SIM card line needs at least one detSimcard row with its product code. The filter
        ' is cleared on both paths so later code does not see a filtered default view.
        For a = 0 To detTransferencias.Rows.Count - 1
            If detTransferencias.Rows(a)("CodLinea") = CodLineaSimCard Then
                detSimcard.DefaultView.RowFilter = "CodProducto = " & detTransferencias.Rows(a)("CodProducto")
                If detSimcard.DefaultView.Count = 0 Then
                    Mensajes("El Producto " & detTransferencias.Rows(a)("Descripcion") & " es de la Linea SIMCARD y no Tiene Detalle de Números")
                    Me.dgDetalle.Select(a)
                    detSimcard.DefaultView.RowFilter = ""
                    Exit Sub
                End If
                detSimcard.DefaultView.RowFilter = ""
            End If
        Next


        Dim canti As Decimal
        ' For card lines other than CARGAEXPRES, the Cantidad of every detTpy row with the same
        ' product is added up. canti is reset for each line so totals do not carry over. For
        ' example, detTpy rows of 50 and 30 give 80, which fails against a line quantity of 100
        ' but passes against 80 or less.
        For a = 0 To detTransferencias.Rows.Count - 1
            canti = 0
            If detTransferencias.Rows(a)("CodLinea") = CodLineaTarjeta And detTransferencias.Rows(a)("CodProducto") <> CARGAEXPRES Then
                For b = 0 To detTpy.Rows.Count - 1
                    If detTpy.Rows(b)("CodProducto") = detTransferencias.Rows(a)("CodProducto") Then
                        canti = CDec(canti + detTpy.Rows(b)("Cantidad"))
                    End If
                Next
                If IsDBNull(canti) Then
                    canti = 0
                End If
                If canti < detTransferencias.Rows(a)("Cantidad") Then
                    Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Transferencia...")
                    Me.dgDetalle.Select(a)
                    Exit Sub
                End If
            End If
        Next

        ' A SIM card line must have exactly as many detSimcard rows as its quantity. Both more and
        ' fewer fail, unlike the card check, which accepts a surplus.
        For a = 0 To detTransferencias.Rows.Count - 1
            canti = 0
            If detTransferencias.Rows(a)("CodLinea") = CodLineaSimCard Then
                detSimcard.DefaultView.RowFilter = " CodProducto = " & detTransferencias.Rows(a)("CodProducto")
                If detSimcard.DefaultView.Count <> detTransferencias.Rows(a)("Cantidad") Then
                    Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de la Transferencia...")
                    Me.dgDetalle.Select(a)
                    detSimcard.DefaultView.RowFilter = ""
                    Exit Sub
                End If
                detSimcard.DefaultView.RowFilter = ""
            End If
        Next

        ' In create mode the receipt's validity and the period are checked before inserting; any
        ' other caption modifies the record whose code is in TextBox8.
        If Me.cmdGrabar.Text = "&Grabar" Then
            ' Looks up the validity date of an active range for the receipt type in TextBox3.Tag
            ' whose RANGO1..RANGO2 contains the entered number. The code treats a result of "0" as
            ' no validity date found.
            Me.validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)
            If validez <> "0" Then
                FechaValidez = CDate(validez)
                HOY = CDate(Me.Fecha1.Text)
                ' A validity date earlier than the transfer date blocks the save; a validity date
                ' on the same day passes.
                If CDate(FechaValidez) < HOY Then
                    Mensajes("El timbrado del comprobante ya vencio")
                    Me.Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensajes("El comprobante no tiene fecha de validez")
                Me.TextBox3.Focus()
                Exit Sub
            End If

            ' PERIODO1 and PERIODO2 bound the allowed date inclusively, and either one being "0"
            ' blocks the save. With a period from the 1st to the 31st, the 31st is accepted but
            ' the next day is not.
            If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                FechaPeriodo1 = CDate(PERIODO1)
                FechaPeriodo2 = CDate(PERIODO2)
                FECHA_temp = CDate(Me.Fecha1.Text)
                If FECHA_temp < FechaPeriodo1 Or FECHA_temp > FechaPeriodo2 Then
                    Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                    Me.Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensajes("No se cuenta con el periodo de validez de comprobantes")
                Me.TextBox1.Focus()
                Exit Sub
            End If

            ' Insert returns the new transfer code into TextBox8. A 0 is taken as failure;
            ' otherwise the receipt is printed straight away.
            Me.TextBox8.Text = SentTransferencias.Insertar(CLng(Me.TextBox1.Tag), CLng(Me.TextBox2.Tag), CLng(Me.TextBox3.Tag), Me.TextBox4.Text, Me.Fecha1.FechaCadena, CLng(Me.TextBox5.Tag), Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, EmpCodigo, UsuCodigo, Me.detTransferencias, IpMaquina, detTarjeta, detDsn, detSimcard, NumeroSugerido, Me.TxtMoneda6.TxtMonedaBase, CheckBox1.Checked, Me.TextBox11.Text.Trim)
            If Me.TextBox8.Text = 0 Then
                Mensajes("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                Mensajes("Registro grabado correctamente")
                ImprimirComprobante()
            End If
        Else
            ' The form stays disabled while the modify call runs and is enabled again on both
            ' outcomes.
            Me.Enabled = False
            If Not SentTransferencias.ModificarOtro(CLng(Me.TextBox8.Text), CLng(Me.TextBox5.Tag), UsuCodigo, EmpCodigo, CLng(Me.TextBox1.Tag), CLng(Me.TextBox2.Tag), CLng(Me.TextBox3.Tag), Me.TextBox4.Text, Me.Fecha1.FechaCadena, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda6.TxtMonedaBase, Me.detTransferencias, detTarjeta, detDsn, detSimcard, detTarjetaModificacion, detEquipoModificacion, detTpy, CARGAEXPRES, CodLineaTarjeta, CodLineaSimCard, CodLineaDsn, Me.TextBox11.Text.Trim) Then
                Mensajes("El registro no se ha modificado, vuelva a intentarlo")
                Me.Enabled = True
                Exit Sub
            Else
                Mensajes("Registro modificado correctamente")
                Me.Enabled = True
            End If
        End If


        ' The success of either branch is the only way to reach this point. The form goes back to
        ' browse state, and the caption returns to "&Grabar" so the next save is an insert.
        Me.TextBox5.ReadOnly = False
        Me.TxtMoneda1.ReadOnly = False
        Me.TxtMoneda2.ReadOnly = False
        MoverLinea(Me, False)
        HabilitarBotones()

        Me.cmdNuevo.Focus()
        Me.CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        End If
        ' The saved code is read before Limpiar clears the fields, so AsignarDataBindsBuscar can
        ' position on the record just saved.
        n = Val(Me.TextBox8.Text)


        Limpiar()
        Me.limpiarDetalle()
        HabilitarShow()
        ' actualizaDetalle ends as True, so detail loading stays on for the rebind that follows.
        Me.actualizaDetalle = False
        Me.actualizaDetalle = True
        Me.AsignarDataBindsBuscar(n)
    End Sub

    ''' <summary>
    ''' Restores the same browse state as after a save. In modify mode it also resets Linea and
    ''' EstadoDetalle and deselects the current grid row; errors from UnSelect are ignored, for
    ''' example when there is no current row.
    ''' </summary>
    Private Sub Cancelar()
        Me.TextBox5.ReadOnly = False
        Me.TxtMoneda1.ReadOnly = False
        Me.TxtMoneda2.ReadOnly = False
        MoverLinea(Me, False)
        HabilitarBotones()

        Me.cmdNuevo.Focus()
        Me.CargarDatos = True

        HabilitarShow()
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
            Me.Linea = 0
            EstadoDetalle = 0
            Try
                Me.dgDetalle.UnSelect(Me.dgDetalle.CurrentRowIndex)
            Catch ex As Exception
            End Try
        End If
        ' CargarDatos was set above, so VerificarDatos fetches the code list again and discards
        ' the unsaved edits shown.
        Call Limpiar()
        Call limpiarDetalle()
        Me.VerificarDatos()
    End Sub

    ''' <summary>
    ''' Does nothing when no transfer code is loaded.
    ''' </summary>
    Private Sub Eliminar()
        Dim Result As MsgBoxResult
        If Me.TextBox8.Text.Trim.Length = 0 Then
            Exit Sub
        End If
        ' Deletion is blocked if an accounting entry references the transfer, or if any active
        ' TPY, SIM card or equipment stock row from it already has a sale code. The checks run in
        ' that order and only the first match is reported; the confirmation prompt appears only
        ' when none of them match.
        If funcion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & Val(Me.TextBox8.Text.Trim) & " ") > 0 Then
            Mensajes("Este transferencia no se puede eliminar porque ya fue generado el asiento correspondiente")
        ElseIf funcion.Maximo("CODTPY", "TPYSTOCK WHERE ESTADO = 1 AND CODTRANSFERENCIA = " & Val(Me.TextBox8.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
            Mensajes("La Transferencia contiene algunos TPY`S que ya fueron Facturados...")
        ElseIf funcion.Maximo("CODSIMCARD", "SIMCCARDSTOCK WHERE ESTADO = 1 AND CODTRANSFERENCIA = " & Val(Me.TextBox8.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
            Mensajes("La Transferencia contiene algunos Simcard que ya fueron Facturados...")
        ElseIf funcion.Maximo("CODEQUIPO", "EQUIPOSSTOCK WHERE ESTADO = 1 AND CODTRANSFERENCIA = " & Val(Me.TextBox8.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
            Mensajes("La Transferencia contiene algunos Equipos que ya fueron Facturados...")
        Else
            Result = MsgBox("¿Desea eliminar el Comprobante? ", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Transferencia")
            If Result = MsgBoxResult.Yes Then
                If SentTransferencias.Eliminar(Me.TextBox8.Text, Me.detTransferencias, Me.TextBox1.Tag, Me.TextBox2.Tag, UsuCodigo, EmpCodigo, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TextBox3.Tag, Me.TextBox6.Tag, Me.Fecha1.FechaCadena, Me.TextBox4.Text, Me.TxtMoneda6.TxtMonedaBase) Then
                    Mensajes("Registro eliminado correctamente")
                    ' Setting CargarDatos makes VerificarDatos fetch the code list again without
                    ' the deleted transfer.
                    Me.CargarDatos = True
                    Limpiar()
                    limpiarDetalle()
                    Me.VerificarDatos()
                Else
                    Mensajes("El registro no se ha eliminado")
                End If
            End If
        End If
        cmdNuevo.Focus()
    End Sub
#Region "Navegacion"
    Public Sub Primero()
        EstadoDetalle = 0
        Me.VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        Me.AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' The binding manager keeps Position within the list, so moving past the last or first record
    ''' leaves the position at the end.
    ''' </summary>
    Public Sub Siguiente()
        EstadoDetalle = 0
        Me.VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        Me.AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        Me.VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        Me.AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        Me.VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        Me.AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Reloads only when CargarDatos is set, and restores the previous position index. After a
    ''' delete, that index shows the next record, or the last one if the deleted record was at the
    ''' end.
    ''' </summary>
    Public Sub VerificarDatos()
        If Me.CargarDatos = True Then
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            Me.dtCodigo.Rows.Clear()
            Me.dtCodigo = Me.SentTransferencias.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            Me.AsignarDataBinds()
            Me.CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox8 is bound first because its code selects the description row. With an empty code
    ''' list Val gives 0 and the remaining fields are left unbound.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Me.LimpiarDatabinds()
        Me.TextBox8.DataBindings.Add(New Binding("Text", Me.dtCodigo, "CODTRANSFERENCIA"))
        Me.dtDescripcion.Rows.Clear()
        Me.dtDescripcion = Me.SentTransferencias.DsRecorrerDescripcion(Val(Me.TextBox8.Text.Trim), EmpCodigo)
        If Val(Me.TextBox8.Text) <> 0 Then
            Me.TextBox1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
            Me.TextBox1.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODSUCURSAL"))
            Me.Label2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))

            Me.TextBox2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSALDES"))
            Me.TextBox2.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "SUCURSALDESTINO"))
            Me.Label3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSALDES"))

            Me.TextBox3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMTIPOCOMPRO"))
            Me.TextBox3.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODCOMPROBANTE"))

            Me.TextBox4.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMTRANSFERENCIA"))
            Me.Fecha1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHATRANSFERENCIA"))

            Me.TextBox5.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMMONEDA"))
            Me.TextBox5.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODMONEDA"))
            Me.Label9.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESMONEDA"))
            Me.TextBox41.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESUSUARIO"))
            Me.TextBox11.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "REFERENCIA"))
            Me.CheckBox1.DataBindings.Add(New Binding("Checked", Me.dtDescripcion, "ASR"))
            Me.TextBox10.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "ESTADO"))
            ' The status is shown in FlatCheckBox1: "1" checks it and any other value unchecks it.
            If Me.TextBox10.Text = "1" Then
                Me.FlatCheckBox1.Checked = True
            Else
                Me.FlatCheckBox1.Checked = False
            End If
            DecimalMonedas()
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION1"))
            Me.TxtMoneda2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION2"))
            Me.CodSucursalDestino = Val(Me.TextBox2.Tag)

            ' The printer is looked up for this machine's IP. Users at level 2 use the destination
            ' branch and all others use the origin branch.
            If UsuNivel = 2 Then
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Me.TextBox2.Tag & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            Else
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Me.TextBox1.Tag & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            End If
            ' Bindings are removed after the values reach the controls, so the controls keep the
            ' values while later edits are not tied to dtDescripcion.
            LimpiarDatabinds()
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
            ' The detail grid is reloaded only when actualizaDetalle is set, but the generated
            ' ranges, DSN and SIM card detail are reloaded every time.
            If Me.actualizaDetalle Then
                Me.CargarDetalle()
            End If

            CargarRangoGenerados()
            CargarDsnBinds(0)
            CargarSimCardBinds()
        End If
    End Sub
#End Region

End Class
