' Handles the reprinting side of the sales form. VerificarSubDetalles replays the stored card, SIM
' card and ESN sub-details of the loaded sale through the same controls and routines used for
' manual entry. CmdImprimir_Click prints only when CheckBox2 is checked, then records the reprint
' and disables further reprints. GIROSTIGO asks for and saves a reference number before printing
' GIRC and RC vouchers. CargarPedido loads a pending order into the form. Data passes between
' routines mainly through control Text and Tag values, such as the product code in TextBox9.Tag.
Imports System.IO.File
Imports System.IO.Directory
Imports BuscarDatos.MdBuscador


Partial Public Class Ventas
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each detVentas row, the CodLinea value picks the sub-detail type sent to
    ''' ObtenerSubDetalles: 0 for TARJETAS, 1 for SIMCARD, 2 for ESN. Each reader row is copied into
    ''' the entry controls and handed to that line's loader. The controls are then cleared, so each
    ''' row starts empty.
    ''' </summary>
    Private Sub VerificarSubDetalles()
        ' t and e are never assigned. They exist only so cmdAceptarTarjeta_Click can be called
        ' with two arguments, both Nothing.
        Dim t As EventArgs
        Dim e As Object
        Dim dr As SqlClient.SqlDataReader
        Dim i As Long

        CantidadAux = 0


        For i = 0 To detVentas.Rows.Count - 1
            'si el producto es tarjeta
            If detVentas.Rows(i)("CodLinea") = TARJETAS Then
                dr = sentVentas.ObtenerSubDetalles(TextBox40.Tag, 0, detVentas.Rows(i)("CodProducto"))
                ' For cards, CantidadAux is a running total over the reader rows. With quantities
                ' 10 and 5, cmdAceptarTarjeta_Click sees 10 for the first row and 15 for the
                ' second.
                CantidadAux = 0

                If dr.HasRows Then
                    While dr.Read
                        EstadoDetalle3 = 0
                        TextBox9.Tag = dr("CODPRODUCTO")
                        TextBox35.Tag = TextBox17.Tag
                        TextBox5.Text = dr("RANGO1")
                        TextBox20.Text = dr("RANGO2")
                        TxtMoneda3.Text = dr("CANTIDAD")
                        ' TextoSQL formats the amount first. The sum below then depends on VB
                        ' converting TxtMoneda3.Text from string to number.
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

                        CantidadAux = CantidadAux + TxtMoneda3.Text
                        cmdAceptarTarjeta_Click(e, t)
                        ' Clearing the product and range controls keeps this row's values from
                        ' leaking into the next row or into later manual entry.
                        TextBox9.Tag = 0
                        TextBox9.Text = ""
                        TextBox35.Tag = 0
                        TextBox35.Text = ""
                    End While
                    ' Reset after the card loop, so the running total never carries over to
                    ' another detail row.
                    CantidadAux = 0
                End If
                ' Each branch opens its own reader for this product and closes it before moving to
                ' the next detVentas row.
                dr.Close()

                'si el producto es simcard
            ElseIf detVentas.Rows(i)("CodLinea") = SIMCARD Then
                dr = sentVentas.ObtenerSubDetalles(TextBox40.Tag, 1, detVentas.Rows(i)("CodProducto"))
                If dr.HasRows Then
                    ' For SIM cards, CantidadAux is the detail row's own Cantidad, set once per
                    ' product and not summed.
                    CantidadAux = detVentas.Rows(i)("Cantidad")
                    While dr.Read
                        EstadoDetalle7 = 0
                        TextBox9.Tag = dr("CODPRODUCTO")
                        TextBox19.Text = dr("NUMSIMCARD")
                        ' TextBox37 and TextBox10 are emptied so CargarSimCard does not pick up
                        ' leftover values.
                        TextBox37.Text = ""
                        TextBox10.Text = ""
                        TextBox19.Tag = dr("CODSIMCARD")
                        CargarSimCard()
                        TextBox9.Tag = 0
                        TextBox19.Text = ""
                        TextBox19.Tag = 0

                    End While
                End If
                dr.Close()

                'si el producto es esn
            ElseIf detVentas.Rows(i)("CodLinea") = ESN Then
                dr = sentVentas.ObtenerSubDetalles(TextBox40.Tag, 2, detVentas.Rows(i)("CodProducto"))
                If dr.HasRows Then
                    ' Same pattern as the SIM card branch: the quantity comes from the detail row,
                    ' and the equipment code travels in TextBox21.Tag.
                    CantidadAux = detVentas.Rows(i)("Cantidad")
                    While dr.Read
                        EstadoDetalle6 = 0
                        TextBox9.Tag = dr("CODPRODUCTO")
                        TextBox21.Text = dr("ESN")
                        TextBox21.Tag = dr("CODEQUIPO")
                        TextBox10.Text = ""

                        CargarDsn()
                        TextBox9.Tag = 0
                        TextBox21.Text = ""
                        TextBox21.Tag = 0

                    End While
                End If
                dr.Close()
            End If
        Next
        ' Runs once, after every detail row has been replayed.
        CapturarRangos()
    End Sub
    ''' <summary>
    ''' TextBox36 is set read-only here, but DesBloquearControles leaves it unchanged.
    ''' </summary>
    Private Sub BloquearControles()
        TextBox9.ReadOnly = True
        TextBox10.ReadOnly = True
        TextBox35.ReadOnly = True
        TextBox36.ReadOnly = True
        TxtMoneda3.ReadOnly = True
    End Sub
    Private Sub DesBloquearControles()
        TextBox9.ReadOnly = False
        TextBox10.ReadOnly = False
        TextBox35.ReadOnly = False
        TxtMoneda3.ReadOnly = False
    End Sub

    ''' <summary>
    ''' The literal "0" means no message, so callers can pass a result code straight through. Any
    ''' other text shows an auto-hiding, fading popup.
    ''' </summary>
    Private Sub Mensajes(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Private Sub cmdAceptarGrabacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarGrabacion.Click
        Panel12.Visible = False
        Label86.Text = ""
        cmdNuevo.Focus()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' Tag 10 always refuses. Tags 1 and 3 fall through without printing. Every other Tag prints
    ''' through one of two branches that differ only in setting TipoImpresion to "Factura" for the
    ''' CON, FCR, FAC and FIM codes.
    ''' </summary>
    Private Sub CmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdImprimir.Click
        If Tag = 10 Then
            Mensajes("En esta pantalla no puede imprimir Comprobantes")
            Exit Sub
        End If

        If Tag <> 1 And Tag <> 3 Then
            If TextBox3.Text = "CON" Or TextBox3.Text = "FCR" Or TextBox3.Text = "FAC" Or TextBox3.Text = "FIM" Then
                TipoImpresion = "Factura"
                If CheckBox2.Checked = False Then
                    Mensajes("Esta factura no está habilitada para imprimirse")
                    Exit Sub
                End If


                ' The order is print, then log the reprint, then disable reprinting. After this,
                ' CheckBox2 depends on whatever TextBox42 is reloaded with.
                ImprimirComprobante()
                Grabar_reimpresion()
                Deshabilitar_Reimpresion()
            Else
                If CheckBox2.Checked = False Then
                    Mensajes("Esta factura no está habilitada para imprimirse")
                    Exit Sub
                End If
                ImprimirComprobante()
                Grabar_reimpresion()
                Deshabilitar_Reimpresion()
            End If
        End If
    End Sub
    ''' <summary>
    ''' For Tag 3 with code GIRC, an existing reference in TextBox18 is shown for confirmation, and
    ''' only a Yes prints. An empty one is asked for, saved through MODIFICAR_GIROS and printed only
    ''' when the call returns -1.
    ''' </summary>
    Private Sub GIROSTIGO()
        If Tag = 3 Then
            If TextBox3.Text = "GIRC" Then
                If TextBox18.Text.Trim <> "" Then
                    Dim msj As New frmMensaje
                    msj.lblMensaje.Text = TextBox18.Text
                    msj.ShowDialog()
                    If msj.DialogResult = Windows.Forms.DialogResult.Yes Then ImprimirComprobantegiros()
                    msj.Dispose()
                ElseIf TextBox18.Text.Trim = "" Then
                    Dim numoperacion As String
                    numoperacion = ""
                    numoperacion = InputBox("Ingrese el Nro de Referencia de la Transaccion")
                    If numoperacion <> "" Then
                        TextBox18.Text = "NºRef.Trans.: " & numoperacion

                        If sentVentas.MODIFICAR_GIROS(TextBox1.Text, UsuCodigo, EmpCodigo, TextBox17.Tag, detCobranza, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, TextBox13.Text, TextBox3.Tag, Label61.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox6.Tag, vuelto, NumCaja, TextBox18.Text) = -1 Then
                            Mensaje(" Referencia de Transaccion Guardado con Nro" & numoperacion, Nothing)
                            ImprimirComprobantegiros()
                        Else
                            Mensaje(" Referencia de Transaccion No guardado Consulte con Administrador!! ", Nothing)
                            ' On a failed save the reference is cleared, so the next attempt
                            ' prompts again instead of printing an unsaved number.
                            TextBox18.Text = ""
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        ' This check does not depend on Tag. An RC voucher follows the same confirm-or-prompt
        ' flow, using an operation id and the receipt print routine.
        If TextBox3.Text = "RC" Then
            If TextBox18.Text.Trim <> "" Then
                Dim msj As New frmMensaje
                msj.lblMensaje.Text = TextBox18.Text
                msj.ShowDialog()
                If msj.DialogResult = Windows.Forms.DialogResult.Yes Then ImprimirComprobantegiros_recibo()
                msj.Dispose()
            Else
                Dim numoperacion As String
                numoperacion = ""
                numoperacion = InputBox("Ingrese el Id operacion")
                If numoperacion <> "" Then
                    TextBox18.Text = "NºOperacion : " & numoperacion

                    If sentVentas.MODIFICAR_GIROS(TextBox1.Text, UsuCodigo, EmpCodigo, TextBox17.Tag, detCobranza, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, TextBox13.Text, TextBox3.Tag, Label61.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox6.Tag, vuelto, NumCaja, TextBox18.Text) = -1 Then
                        Mensaje(" Operacion Guardada con Nro" & numoperacion, Nothing)
                        ImprimirComprobantegiros_recibo()
                    Else
                        Mensaje(" Operacion no guardada Consulte con Administrador!! ", Nothing)
                        TextBox18.Text = ""
                    End If
                End If
            End If
        End If

    End Sub
    Private Sub Label31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label31.Click
    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
    End Sub
    Private Sub cmdimpgiros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdimpgiros.Click
        GIROSTIGO()
    End Sub

    Private Sub TextBox42_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox42.TextChanged

        ' TextBox42 and CheckBox2 mirror each other, with 0 meaning printable. Val of non-numeric
        ' text is 0, so it checks the box. Typing 2 unchecks the box, whose handler rewrites
        ' TextBox42 as 1. That fires this handler again, but the box is already unchecked, so the
        ' loop stops.
        If Val(TextBox42.Text.Trim()) = 0 Then
            CheckBox2.Checked = True
        Else
            CheckBox2.Checked = False
        End If

    End Sub
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            TextBox42.Text = 0
        Else
            TextBox42.Text = 1
        End If
    End Sub
    Private Sub Deshabilitar_Reimpresion()
        ' CLng(Val(...)) turns a non-numeric sale number into 0 instead of throwing.
        sentVentas.Deshabilitar_Reimpresion(CLng(Val(TextBox1.Text)), SucCodigo, TextBox3.Tag, EmpCodigo, UsuCodigo)
    End Sub
    Private Sub Grabar_reimpresion()
        Dim res As Long
        ' The returned value is stored in res and not read afterwards.
        res = sentVentas.Insertar_reimpresion_venta(CLng(Val(TextBox1.Text)), UsuCodigo, EmpCodigo, SucCodigo, TextBox3.Tag, TextBox1.Text)
    End Sub

    ''' <summary>
    ''' F5 opens the product search and F7 shows stock for the product in TextBox9.Tag. F11 loads
    ''' due dates only while cmdGrabar is enabled. Because And does not short-circuit, both operands
    ''' are always evaluated.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F5 Then
            consultaproductos()
        End If
        If e.KeyCode = Keys.F7 Then verexistencias(Val(TextBox9.Tag))
        If e.KeyCode = Keys.F11 And cmdGrabar.Enabled Then CargarVencimiento()
    End Sub
    Private Sub consultaproductos()

        ' The search lists PRODUCTOS with two extra display columns: the original code and the
        ' entry date in dd/mm/yyyy, where style 103 turns nulls into empty text.
        Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'') ", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
    End Sub

    Private Sub CargarPedido()
        ' Reset first, so a value of 0 after Buscar_Tabla means no order was chosen.
        Campo_clave_tablas = 0
        ' Only orders of the current company that no VENTAS row references yet are offered. The
        ' trailing -- makes any text appended on the same line of the filter an SQL comment.
        Buscar_Tabla("TIPOCOMPROBANTE TC " &
                     " INNER JOIN PEDIDO P ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE" &
                     " INNER JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR" &
                     " INNER JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE" &
                     " INNER JOIN ZONA Z ON CL.CODZONA = Z.CODZONA ",
                     "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(P.NUMPEDIDO)", "P.CODPEDIDO", "P.NUMPEDIDO", "Buscar Pedido", "not exists (SELECT VE.CODPEDIDO FROM VENTAS VE WHERE VE.CODPEDIDO = P.CODPEDIDO) " &
                     " AND P.CODEMPRESA = " & EmpCodigo & vbNewLine &
                     " /*ORDER BY Z.DESZONA DESC, P.FECHAPEDIDO*/ --", "", "", "RTRIM(V.NUMVENDEDOR) + ' - ' + RTRIM(V.DESVENDEDOR)", "Vendedor", "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Cliente", "P.FECHAPEDIDO", "Fecha", "Z.DESZONA", "Zona", "")

        ' With no selection, the order fields are unlocked and the form is reset for a new sale.
        ' Otherwise the fields are locked and the header and lines of the chosen order are loaded.
        If Campo_clave_tablas = 0 Then
            DesBloquearDatosDePedido()
            limpiar()
            Nuevo()
            TextBox3.Focus()
        Else
            BloquearDatosDePedido()
            CargarDatosPedido(Campo_clave_tablas)
            CargarDetallePedido(Campo_clave_tablas)
            cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' When the order query returns no rows, the method exits and leaves the form untouched.
    ''' Otherwise only the first row is used.
    ''' </summary>
    Private Sub CargarDatosPedido(ByVal codPedido As Long)
        Dim dtPedidos As New DataTable("PEDIDOS")
        dtPedidos = sentVentas.RecorrerDescripcionPedido(codPedido)
        If dtPedidos.Rows.Count = 0 Then
            Exit Sub
        End If


        ' Traer los datos del Pedido
        lblPedido.Text = "PEDIDO " + dtPedidos.Rows(0)("NUMTIPOCOMPRO") + " - Nº " + dtPedidos.Rows(0)("NUMPEDIDO")
        lblPedido.Tag = dtPedidos.Rows(0)("CODPEDIDO")

        TextBox47.Tag = dtPedidos.Rows(0)("CODVENDEDOR")
        TextBox47.Text = dtPedidos.Rows(0)("NUMVENDEDOR")
        Label93.Text = dtPedidos.Rows(0)("DESVENDEDOR")

        TextBox2.Tag = dtPedidos.Rows(0)("CODCLIENTE")
        TextBox2.Text = dtPedidos.Rows(0)("NUMCLIENTE")
        Label19.Text = dtPedidos.Rows(0)("NOMBRECLIENTE")

        ' The customer's price list is read before TextBox2_Validated runs, which is called
        ' directly with Nothing arguments.
        listaprecio = funcion.Validar_Tabla("codlista", "clientes", "codcliente", TextBox2.Tag, EmpCodigo)
        TextBox2_Validated(Nothing, Nothing)

        TextBox18.Text = dtPedidos.Rows(0)("DIRENVIO")  ' Direccion de Entrega

        TextBox6.Tag = dtPedidos.Rows(0)("CODMONEDA")
        TextBox6.Text = dtPedidos.Rows(0)("NUMMONEDA")
        Label21.Text = dtPedidos.Rows(0)("DESMONEDA")

        ' The decimal settings are applied after the currency is set and before the exchange rates
        ' are written, so the rates use the new currency's format.
        DecimalMoneda()
        DecimalCotizacion()

        TxtMoneda1.Text = dtPedidos.Rows(0)("COTIZACION1")
        TxtMoneda2.Text = dtPedidos.Rows(0)("COTIZACION2")

        TextBox21.Tag = dtPedidos.Rows(0)("CODLISTA")
        TextBox21.Text = dtPedidos.Rows(0)("NUMLISTA")
        Label39.Text = dtPedidos.Rows(0)("DESLISTA")

        TxtMoneda7.Text = dtPedidos.Rows(0)("TOTALEXENTA")
        TxtMoneda8.Text = dtPedidos.Rows(0)("TOTALGRAVADA")
        TxtMoneda10.Text = dtPedidos.Rows(0)("TOTALDESCUENTO")
        TxtMoneda11.Text = dtPedidos.Rows(0)("TOTALIVA")
        TextBox11.Text = dtPedidos.Rows(0)("TIPOPEDIDO")

        LimpiarDatabinds()

        LimpiarDatabindsMoneda()
        ' After the bindings are cleared, each amount is passed back through TextoSQL via CDec.
        ' This requires every loaded text to convert to Decimal.
        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))
        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))

    End Sub


End Class
