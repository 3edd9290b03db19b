' Loads a saved transfer into the form and handles its toolbar, detail-line and key events.
' AsignarDataBinds and AsignarDataBindsBuscar take the transfer code in TextBox8 and query its
' header row into dtDescripcion. They bind the header controls to that row, look up the printer
' name, then call LimpiarDatabinds and reload the detail lines, generated ranges, DSN and SIM card
' bindings. CargarDetalle reads the detail rows through the dr reader into detTransferencias and
' shows that table in dgDetalle. EliminarDetalle removes the selected line along with the
' detTarjeta, detSimcard and detDsn rows of the product in TextBox6.Tag, then renumbers the
' remaining Lin values.
Imports Stock.SentTransferencias
Imports Stock.funcion.BD
Imports System.data.SqlClient
Partial Public Class Transferencias
    Inherits System.Windows.Forms.Form

    Private Sub AsignarDataBinds()

        'LOS DATA BINDS QUITAN EL VALOR A LOS TEXTBOX DE CONTENER ALGUNO UNA VEZ QUE HAS DEBINDADO EL POSICIONAR 
        'EL MISMO LO LIMPIA, PERO AL PERDER EL FOCO QUEDA CON EL VALOR NULL ENTONCES POR ESO AGREGO ESE FUNCION
        '"LimpiarDataBinds()" A ESTE PROCEDIMIENTO.
        LimpiarDatabinds()
        ' TextBox8 shows the code at the current position of dtCodigo, and that text is the key
        ' passed to DsRecorrerDescripcion below.
        TextBox8.DataBindings.Add(New Binding("Text", dtCodigo, "CODTRANSFERENCIA"))

        dtDescripcion.Rows.Clear()
        ' Val of empty or non-numeric text gives 0, which the next check treats as no transfer.
        dtDescripcion = SentTransferencias.DsRecorrerDescripcion(Val(TextBox8.Text.Trim), Principal.EmpCodigo)

        ' Nothing compared with a Double is 0, so binding happens only for a nonzero code; for
        ' example, empty text leaves every header control unbound and cleared.
        If Val(TextBox8.Text) <> Nothing Then
            ' Lookup fields get two bindings: Text shows the user-facing number and Tag holds the
            ' internal code. The Tags of TextBox1, TextBox2 and TextBox3 feed the printer lookup
            ' below, and TextBox1.Tag also feeds CargarTarjetas.
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALDES"))
            TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "SUCURSALDESTINO"))
            Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALDES"))
            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHATRANSFERENCIA"))
            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
            TextBox41.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
            TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "REFERENCIA"))

            ' Only the Tag of TextBox8 binds to the description row; its Text stays bound to
            ' dtCodigo.
            TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODACOPIO"))

            TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
            TextBox12.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
            Label23.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRE"))
            Label24.DataBindings.Add(New Binding("Text", dtDescripcion, "TIMBRADO"))
            ' Reads the value the TIMBRADO binding has just written and prefixes the caption to
            ' it.
            Label24.Text = "Timbrado: " + Label24.Text.Trim
            Label24.Font = New Font("Microsoft Sans Serif", 10.6, FontStyle.Bold)
            Label24.ForeColor = Color.Black
            CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ASR"))
            TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
            ' FlatCheckBox1 is checked only when ESTADO is exactly "1"; any other value, including
            ' empty, unchecks it.
            If TextBox10.Text = "1" Then FlatCheckBox1.Checked = True Else FlatCheckBox1.Checked = False
            DecimalMonedas()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
            ' Level 2 users look up the printer by the destination branch (TextBox2.Tag), all
            ' others by the origin branch (TextBox1.Tag). For example, with Tags 3 and 7 the
            ' condition text is "CODSUCURSAL = 3 AND CODCOMPROBANTE = 7 AND IP", and the machine
            ' IP is passed separately.
            If Principal.UsuNivel = 2 Then
                Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
            Else
                Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
            End If

            ' The driver is bound after the printer lookup, so that lookup does not depend on it.
            TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCHOFER"))
            TextBox13.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCHOFER"))
            Label26.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCHOFER"))

            'quitamos el balor a los documentos como lo hace databind
            LimpiarDatabinds()

            'ponemos el foco a los 2 primero textos de los dicimales de la cotizacion
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            ' The text of both rate controls is fed back through TextoSQL after LimpiarDatabinds
            ' has removed the bindings.
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            'CargamosLosDetalles
            If actualizaDetalle = True Then
                ' Detail lines reload only when actualizaDetalle is True; ranges, DSN and SIM card
                ' bindings always reload.
                CargarDetalle()
            End If
            'CargamosLosRangosGenerados
            CargarRangoGenerados()

            'CargarData binds al  textbox del DSN y SIMCARD 
            CargarDsnBinds()
            CargarSimCardBinds()
        End If

    End Sub
    'CopiaDeDatabind para cuando busca z
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        'LOS DATA BINDS QUITAN EL VALOR A LOS TEXTBOX DE CONTENER ALGUNO UNA VEZ QUE HAS DEBINDADO EL POSICIONAR 
        'EL MISMO LO LIMPIA, PERO AL PERDER EL FOCO QUEDA CON EL VALOR NULL ENTONCES POR ESO AGREGO ESE FUNCION
        '"LimpiarDataBinds()" A ESTE PROCEDIMIENTO.

        LimpiarDatabinds()
        ' Same sequence as AsignarDataBinds, except that TextBox8 is not rebound to dtCodigo, so
        ' the key is the text the caller already wrote into TextBox8.
        dtDescripcion.Rows.Clear()

        dtDescripcion = SentTransferencias.DsRecorrerDescripcion(Val(TextBox8.Text.Trim), Principal.EmpCodigo)
        ' A code of 0 or empty text skips every binding and reload below.
        If Val(TextBox8.Text) <> Nothing Then
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALDES"))
            TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "SUCURSALDESTINO"))
            Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALDES"))
            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHATRANSFERENCIA"))
            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
            TextBox41.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
            TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "REFERENCIA"))

            TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODACOPIO"))

            TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
            TextBox12.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
            Label23.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRE"))
            Label24.DataBindings.Add(New Binding("Text", dtDescripcion, "TIMBRADO"))
            Label24.Text = "Timbrado: " + Label24.Text.Trim
            Label24.Font = New Font("Microsoft Sans Serif", 10.6, FontStyle.Bold)
            Label24.ForeColor = Color.Black
            CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ASR"))
            TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
            If TextBox10.Text = "1" Then FlatCheckBox1.Checked = True Else FlatCheckBox1.Checked = False
            DecimalMonedas()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
            If Principal.UsuNivel = 2 Then
                ' Same branch choice as in AsignarDataBinds: destination branch for level 2 users,
                ' origin branch otherwise.
                Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
            Else
                Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
            End If

            TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCHOFER"))
            TextBox13.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCHOFER"))
            Label26.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCHOFER"))

            'quitamos el balor a los documentos como lo hace databind
            LimpiarDatabinds()

            'ponemos el foco a los 2 primero textos de los dicimales de la cotizacion
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            'CargamosLosDetalles
            If actualizaDetalle = True Then
                CargarDetalle()
            End If
            'CargamosLosRangosGenerados
            CargarRangoGenerados()

            'CargarData binds al  textbox del DSN y SIMCARD 
            CargarDsnBinds()
            ' The reload order matches AsignarDataBinds, so both entry points leave the form in
            ' the same state.
            CargarSimCardBinds()


        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the detail lines of the transfer in TextBox8 by reading each database row into the
    ''' entry controls and then calling MakeDataSet.
    ''' </summary>
    Public Sub CargarDetalle()
        ' Entry controls start empty so the first row does not mix with leftover input.
        limpiarDetalle()
        ' dr is a form-level reader and must be closed before it is used again; the Finally block
        ' below closes it.
        dr = SentTransferencias.drDetalle(Val(TextBox8.Text))

        ' Cleared first so a reload does not append to the lines of the previously shown transfer.
        detTransferencias.Rows.Clear()
        Try
            Dim auxTotalRenglon, auxCantidad As Decimal
            ' For each row, the entry controls are filled and converted, MakeDataSet is called,
            ' and limpiarDetalle empties them before the next read.
            While dr.Read
                TextBox6.Text = dr("CODIGO")
                TextBox6.Tag = dr("CODPRODUCTO")
                TextBox7.Text = dr("DESCRIPCION")
                CodigoLinea.Text = dr("CODLINEA")
                Fecha3.Text = dr("VENCIMIENTO")
                TextBox45.Text = dr("LOTE")
                ' Quantity and last cost go through TextoSQL and are read back with CDec from the
                ' control text, so the line total uses the values as the controls hold them.
                TxtMoneda3.TextoSQL(dr("CANTIDAD")) : auxCantidad = CDec(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(dr("COSTOULTIMO")) : auxTotalRenglon = CDec(TxtMoneda4.Text)
                ' Line total is quantity times last cost; for example, 4 and 2.50 give 10.00.
                TxtMoneda5.TextoSQL(auxCantidad * auxTotalRenglon)
                TextBox7.Tag = dr("CODMONEDA")
                TxtMoneda8.TextoSQL(dr("COSTOPROMEDIO"))
                TxtMoneda18.TextoSQL(dr("COSTOULTIMO"))
                DecimalCotizacionProducto()
                'la cotizacion guardada  transormamos a como se gueraba en la base
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            ' Runs even if a column conversion throws, so the reader is closed and the grid
            ' refreshed before the exception leaves the method.
            dr.Close()
            MakeDataStyle()
            Try
                ' With rows, the grid selects the last row at column 0; for example, 3 lines give
                ' cell (2, 0). Without rows, the styles are cleared and the grid is unbound.
                If detTransferencias.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detTransferencias
                    Dim r As New DataGridCell(detTransferencias.Rows.Count - 1, 0)
                    dgDetalle.CurrentCell = r 'limpia el la linea selecionada en detalle
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing

                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            ' Focus ends on cmdNuevo whatever the outcome.
            cmdNuevo.Focus()
        End Try
    End Sub
    ''' <summary>
    ''' Toolbar handlers only forward to the routines of the same partial class.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar_NUEVO()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea Cancelar la Carga del Comprobante"
        msg.ShowDialog()

        ' Only a Yes reply cancels; the dialog is disposed for either answer.
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            Cancelar()
            HabilitarPaneles()
            Mensajes("Operación Cancelada...")
        End If
        msg.Dispose()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' Searches the saved transfers by number (administrators all of the company, other users
    ''' those whose origin is SucCodigo) and shows the one chosen.
    ''' </summary>
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        ' Level 1 users search the whole company. Others get a branch prefix; for example,
        ' SucCodigo 4 gives "TR.CODSUCURSAL = 4  AND TR.CODEMPRESA = ".
        Dim condicion As String = "TR.CODEMPRESA = "
        If UsuNivel <> 1 Then condicion = "TR.CODSUCURSAL = " & SucCodigo & "  AND TR.CODEMPRESA = "
        MdBuscador.Buscar_Tabla("TRANFERENCIA TR INNER JOIN TIPOCOMPROBANTE T ON TR.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN SUCURSAL S ON TR.CODSUCURSAL = S.CODSUCURSAL INNER JOIN SUCURSAL SU ON TR.SUCURSALDESTINO = SU.CODSUCURSAL", _
                               "RTRIM(T.DESCOMPROBANTE)", "TR.CODTRANSFERENCIA", "TR.NUMTRANSFERENCIA", "Buscar Transferencias", condicion, "", "", "CONVERT(VARCHAR(10),TR.FECHATRANSFERENCIA,103)", "Fecha", _
                               "S.DESSUCURSAL", "Origen", "SU.DESSUCURSAL", "Destino", "", "", _
                               "")
        ' A key of 0 means no transfer was chosen, so the form is left as it was.
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox8.Text = MdBuscador.Campo_clave_tablas
            ' The chosen key is written to TextBox8 first, because AsignarDataBindsBuscar reads
            ' its query key from that text.
            AsignarDataBindsBuscar(Val(TextBox8.Text))
            CargarDatos = True
        End If
    End Sub


    ''' <summary>
    ''' Volcar2_Click and Nuevo2_Click differ only in the string they put into txtFocus before
    ''' giving it focus.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' Me.Linea is the 1-based number of the selected detail line; when it is 0, no confirmation is
    ''' asked and only the grid is refreshed.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Me.Linea <> Nothing Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            msg.ShowDialog()

            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim lin As Integer = Me.Linea - 1
                Dim i, hasta As Long

                ' Cleared before the delete, so the selection is gone even if the delete fails.
                Me.Linea = Nothing

                Try
                    detTransferencias.Rows(lin).Delete()
                    ' The product comes from TextBox6.Tag rather than from the deleted row, so
                    ' TextBox6 must still hold the selected line at this point.
                    detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & " "
                    hasta = detTarjeta.DefaultView.Count - 1
                    ' Each Delete drops the row out of the filtered view, so i is stepped back to
                    ' stay at 0 and hasta shrinks. The For limit is fixed at the start; with 3
                    ' matches, index 0 is deleted three times, then hasta is -1 and Exit For ends
                    ' the loop.
                    For i = 0 To hasta
                        If i <= hasta Then
                            detTarjeta.DefaultView.Delete(i)
                            hasta = hasta - 1
                            i = i - 1
                        Else
                            Exit For
                        End If
                    Next
                    ' The filter is cleared so the renumbering and the grids see every row again.
                    detTarjeta.DefaultView.RowFilter = ""

                    'Aqui recalculo la Lin  de cada detalle ya que quedo huecos
                    If detTarjeta.Rows.Count = 0 Then
                        ' With no cards left, detTpy is emptied as well and both grids are
                        ' unbound.
                        dgTarjeta.DataSource = Nothing
                        detTpy.Rows.Clear()
                        dgTpy.DataSource = Nothing
                    Else
                        ' detTpy is rebuilt from scratch by calling CargarTarjetas for each
                        ' remaining card row, using the origin branch in TextBox1.Tag.
                        detTpy.Rows.Clear()
                        For lin = 0 To detTarjeta.Rows.Count - 1
                            ' Lin is renumbered 1 to n so the deleted rows leave no gaps.
                            detTarjeta.Rows(lin)!Lin = lin + 1
                            CargarTarjetas(detTarjeta.Rows(lin)!CodProducto, detTarjeta.Rows(lin)!DesdeCodigo, detTarjeta.Rows(lin)!HastaCodigo, detTarjeta.Rows(lin)!Cantidad, TextBox1.Tag)
                        Next
                    End If


                    ' Same filtered delete and renumbering for SIM cards; no second table is
                    ' rebuilt here.
                    detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & " "
                    hasta = detSimcard.DefaultView.Count - 1
                    For i = 0 To hasta
                        If i <= hasta Then
                            detSimcard.DefaultView.Delete(i)
                            hasta = hasta - 1
                            i = i - 1
                        Else
                            Exit For
                        End If
                    Next
                    detSimcard.DefaultView.RowFilter = ""

                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.DataSource = Nothing
                    Else
                        For lin = 0 To detSimcard.Rows.Count - 1
                            detSimcard.Rows(lin)!Lin = lin + 1
                        Next
                    End If

                    'AQUI SE ELIMINAN LOS DSN
                    detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & " "
                    ' Same filtered delete and renumbering for DSN rows.
                    hasta = detDsn.DefaultView.Count - 1
                    For i = 0 To hasta
                        If i <= hasta Then
                            detDsn.DefaultView.Delete(i)
                            hasta = hasta - 1
                            i = i - 1
                        Else
                            Exit For
                        End If
                    Next
                    detDsn.DefaultView.RowFilter = ""

                    If detDsn.Rows.Count = 0 Then
                        dgDsn.DataSource = Nothing
                    Else
                        For lin = 0 To detDsn.Rows.Count - 1
                            detDsn.Rows(lin)!Lin = lin + 1
                        Next
                    End If

                Catch exc As Exception
                    ' Any failure in the deletes shows the exception text and then asks the user
                    ' to select a line.
                    MsgBox(exc.ToString)
                    Mensajes("Seleccione una linea!")
                End Try

                ' Totals are recomputed after the delete. Once no lines remain, the currency and
                ' both rates become editable again.
                EstadoDetalle = 0
                MakeTotales()
                If detTransferencias.Rows.Count = 0 Then
                    TextBox5.ReadOnly = False
                    TxtMoneda1.ReadOnly = False
                    TxtMoneda2.ReadOnly = False
                End If

            Else
                ' On No, the current grid row is unselected and entry returns to TextBox6.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox6.Focus()
            End If
            ' The entry controls are cleared for either answer.
            limpiarDetalle()

            msg.Dispose()
        End If

        ' The grid is re-bound even when nothing was deleted, selecting the last row as
        ' CargarDetalle does.
        If detTransferencias.Rows.Count <> 0 Then
            dgDetalle.DataSource = detTransferencias
            Dim r As New DataGridCell(detTransferencias.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = r
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

        End If
        TextBox6.Focus()
    End Sub
    '=====================================Paneles de Detalle para 

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        ' Volcar1/Volcar2 and Borrar1/Borrar2 are pairs: hovering over the first shows the second,
        ' leaving the second shows the first again, and clicks are handled on the second.
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub TextBox6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.GotFocus
        ' Entering a detail entry control calls MoverLinea with True, and leaving it calls
        ' MoverLinea with False.
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub Txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub Txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub Txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub
    Private Sub Txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, False)
    End Sub

    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Keys are checked against Principal.StringCadena; a character not in it sets key to 0 and
        ' is swallowed below.
        Dim key As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            ' Enter and * act only when they are in StringCadena; Enter moves to the destination
            ' branch.
            If key = 13 Then
                TextBox2.Focus()
            End If
            If key = 42 Then
                ' * opens the branch search. A nonzero key fills the Tag code, the number and
                ' Label2, and the * itself is never typed into the box.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
