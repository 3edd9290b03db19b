' Builds stock transfer slips from a batch order ("acopio") picked in a search dialog. The other
' handlers cover driver lookup, keyboard moves between fields, printing and lot lookup.
' Button2_Click_1 refuses a batch order that has pending not-covered orders. It checks stock for
' every product, then either stores the short rows or fills the form once per slip of up to 30
' lines, calling MakeDataSet per line and Grabar_NUEVO per slip. It shares state with the rest of
' the class: MdBuscador.Campo_clave_tablas, the reader dr, the counters contarDetalleAgrupado,
' contarRemision, ContadorLinea and ContadorTotal, and conAcopio.
Imports Funcion.Funciones
Imports Stock.Principal.BD.BaseBatos
Imports System.Data.SqlClient


Partial Public Class Transferencias
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "


    ''' <summary>
    ''' Control runs in order: search, pending-order guard, slip count, stock check over all rows,
    ''' then either slip building or storing the not-covered rows. Form controls are the working
    ''' buffer, so the order of the field assignments matters.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Only batch orders with no row in TRANFERENCIA are listed. The display text joins the
        ' receipt type and the number, and the date column uses SQL Server style 103 (dd/mm/yyyy).
        MdBuscador.Buscar_Tabla(" TIPOCOMPROBANTE TC INNER JOIN ACOPIO A ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
                                " INNER JOIN VENDEDOR V ON V.CODVENDEDOR = A.CODVENDEDOR", _
                                "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(A.NUMACOPIO)", _
                                "A.CODACOPIO", "A.NUMACOPIO", "Buscar Acopio", _
                                " NOT EXISTS (SELECT CODTRANSFERENCIA FROM TRANFERENCIA WHERE CODACOPIO = A.CODACOPIO) " & _
                                " AND A.CODEMPRESA = ", "", "", "V.DESVENDEDOR", "Repartidor", "CONVERT(VARCHAR(10), A.FECHAACOPIO, 103)", "Fecha", _
                                "", "", "", "", "")

        ' Cleared before the search, so an early exit below leaves no batch order marked.
        conAcopio = 0

        ' A key of 0 means nothing was chosen in the search, and the whole method then does
        ' nothing.
        If Not MdBuscador.Campo_clave_tablas = 0 Then


            ' Maximo over PEDIDONOCUBIERTO filtered by this key is above 0 only when a pending
            ' not-covered order exists, and then nothing is counted or built.
            If Principal.funcion.Maximo("CODACOPIO", "PEDIDONOCUBIERTO WHERE CODACOPIO = " & CLng(MdBuscador.Campo_clave_tablas) & " ") > 0 Then
                Mensajes("Este acopio no se puede remitir porque contiene pedidos no cubiertos... Modifique los pedidos por favor... ")
                Exit Sub
            End If

            ' Only the row count of this table is used: it is the number of grouped lines the
            ' slips must hold.
            Dim dtRemi As DataTable = SentTransferencias.ContarRemisiones(CLng(MdBuscador.Campo_clave_tablas))
            contarDetalleAgrupado = Nothing
            contarRemision = Nothing
            contarDetalleAgrupado = dtRemi.Rows.Count

            ' Up to 30 lines gives one slip; 0 lines also gives 1. With 60 lines the fractional
            ' part is 0, so Int(60 / 30) gives 2 slips.
            If contarDetalleAgrupado <= 30 Then
                contarRemision = 1
            Else
                contarRemision = contarDetalleAgrupado / 30 - Int(contarDetalleAgrupado / 30)
                If contarRemision > 0 Then
                    contarRemision = Int(contarDetalleAgrupado / 30) + 1
                Else : contarRemision = Int(contarDetalleAgrupado / 30)
                End If
            End If

            ' The rows are no longer needed once counted.
            dtRemi.Rows.Clear()

            ' These rows drive both the stock check and the slip lines. With none, the method ends
            ' with conAcopio still 0.
            Dim dtToCargar As DataTable = SentTransferencias.GenerarRemisiones(CLng(MdBuscador.Campo_clave_tablas))
            If dtToCargar.Rows.Count = 0 Then
                Exit Sub
            End If

            ' ii is the row offset of the current slip: the first slip reads rows 1 to 30, the
            ' second 31 to 60.
            Dim ii As Integer = 0
            ContadorLinea = 0
            ContadorTotal = 0
            Dim noEncontrado As Boolean = False

            ' Checks every row before any slip is built. If one product is short, no slip is saved
            ' for the whole batch order; only the not-covered list is stored, by the
            ' Insertar_No_Cubiertos call below.
            For i = 0 To dtToCargar.Rows.Count - 1

                Dim CODPRODUCTO As Integer = dtToCargar.Rows(i)("CODPRODUCTO")
                Dim CODSUCURSAL As Integer = dtToCargar.Rows(i)("CODSUCURSAL")
                Dim cantidadNecesaria As Decimal = dtToCargar.Rows(i)("CANTIDAD")
                Dim mensajeNoCubiertos As String
                Dim cantidadEncontrada As Decimal = 0

                ' If several rows come back, the last one read sets cantidadEncontrada. If none
                ' come back it stays 0, which counts as no stock.
                dr = SentTransferencias.Producto_Sucursal(CODPRODUCTO, CODSUCURSAL)
                mensajeNoCubiertos = ""
                While dr.Read
                    cantidadEncontrada = dr("cantidad")
                End While
                dr.Close()
                ' When STOCKNEGATIVO is nonzero, no message is set and every row passes. Example:
                ' needing 12 with 8 found gives the insufficient-stock message.
                If cantidadEncontrada = 0 And Principal.STOCKNEGATIVO = 0 Then
                    mensajeNoCubiertos = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                ElseIf cantidadNecesaria > cantidadEncontrada And Principal.STOCKNEGATIVO = 0 Then
                    mensajeNoCubiertos = "Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!"
                End If

                If mensajeNoCubiertos.Trim.Length > 0 Then
                    ' Unlike MakeDataSetNoCubierto further down, this variant also gets the
                    ' product and the needed quantity.
                    MakeDataSetNoCubierto2(MdBuscador.Campo_clave_tablas, mensajeNoCubiertos, cantidadEncontrada, CODPRODUCTO, cantidadNecesaria)
                    noEncontrado = True
                End If
            Next


            If Not noEncontrado Then
                MsgBox("Se detectan " & contarDetalleAgrupado & " artículos diferentes,  Se generará/n " & contarRemision & " Remision/es para este Acopio...", MsgBoxStyle.Information)

                ' The upper bound is read once, when the loop starts. Raising contarRemision in
                ' the lot loop below changes the message count only, not how many slips this
                ' loop makes.
                For a As Integer = 1 To contarRemision
                    ' Every slip starts from cleared fields. Header values come from row 0 each
                    ' time, so all slips of one batch order share branches, driver, user and
                    ' state.
                    limpiar()
                    limpiarDetalle()
                    cmdGrabar.Text = "&Grabar"
                    cmdGrabar.Enabled = True
                    TextBox3.ReadOnly = False
                    TextBox1.Text = dtToCargar.Rows(0)("NUMSUCURSAL")
                    TextBox1.Tag = dtToCargar.Rows(0)("CODSUCURSAL")
                    Label2.Text = dtToCargar.Rows(0)("DESSUCURSAL")
                    TextBox2.Text = dtToCargar.Rows(0)("NUMSUCURSALPRODUCTO")
                    TextBox2.Tag = dtToCargar.Rows(0)("CODSUCURSALPRODUCTO")
                    Label3.Tag = dtToCargar.Rows(0)("DESSUCURSALPRODUCTO")
                    Fecha1.Text = Now.ToShortDateString
                    TextBox13.Text = dtToCargar.Rows(0)("NUMCHOFER")
                    TextBox13.Tag = dtToCargar.Rows(0)("CODCHOFER")
                    Label26.Tag = dtToCargar.Rows(0)("DESCHOFER")

                    ' The validated handlers are called directly, with no sender or args, so their
                    ' lookups run for "TRA" and the current TextBox4 without a focus change.
                    TextBox3.Text = "TRA"
                    TextBox3_Validated(Nothing, Nothing)
                    TextBox4_Validated(Nothing, Nothing)
                    MonedaPredeterminada()

                    TextBox41.Tag = dtToCargar.Rows(0)("DESUSUARIO")

                    TextBox10.Text = dtToCargar.Rows(0)("ESTADO")
                    ' Only the text "1" checks the box; any other state unchecks it.
                    If TextBox10.Text = "1" Then
                        FlatCheckBox1.Checked = True
                    Else
                        FlatCheckBox1.Checked = False
                    End If
                    ' Runs after MonedaPredeterminada has set the currency the decimals depend on.
                    DecimalMonedas()

                    ' ContadorLinea restarts per slip, while ContadorTotal keeps counting across
                    ' slips for the exit test below.
                    ContadorLinea = 0
                    ' y is 1-based, so rows are read at y - 1. Math.Min keeps the last slip inside
                    ' the table: with 45 rows and ii = 30 the range is 31 to 45.
                    For y = 1 + ii To Math.Min(ii + 30, dtToCargar.Rows.Count)
                        Dim Precio As Decimal
                        Dim Cantidad As Decimal
                        Dim total As Decimal
                        Dim cantidadEncontrada As Decimal = 0
                        Dim cantidadVencimiento As Decimal
                        Dim cantidadPaso As Decimal
                        Dim contadorPaso As Decimal = 0
                        Dim existeVencimiento As Long
                        Dim mensajeNoCubiertos As String
                        Dim cubreTotal As Long

                        ' Reset per row, so a lot loop stops only for the row it belongs to.
                        cubreTotal = 0

                        ' A MANEJAVENC value of 0 means the product has no lot handling, so the
                        ' row becomes one line with its full quantity.
                        existeVencimiento = Principal.funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", dtToCargar.Rows(y - 1)("CODPRODUCTO"), Principal.EmpCodigo)

                        If existeVencimiento = 0 Then

                            TextBox6.Text = dtToCargar.Rows(y - 1)("CODIGO")
                            TextBox6.Tag = dtToCargar.Rows(y - 1)("CODPRODUCTO")
                            TextBox7.Text = dtToCargar.Rows(y - 1)("DESCRIPCION")
                            CodigoLinea.Text = dtToCargar.Rows(y - 1)("CODLINEA")
                            ' Values are written through TextoSQL and read back from Text, so
                            ' Cantidad and Precio are the amounts as the fields hold them.
                            TxtMoneda3.TextoSQL(dtToCargar.Rows(y - 1)("CANTIDAD"))
                            Cantidad = TxtMoneda3.Text
                            TxtMoneda4.TextoSQL(dtToCargar.Rows(y - 1)("COSTOULTIMO"))
                            Precio = TxtMoneda4.Text
                            ' Line amount is quantity times last cost, e.g. 5 × 2.40 = 12.00.
                            TxtMoneda5.TextoSQL(Cantidad * Precio)
                            TextBox7.Tag = dtToCargar.Rows(y - 1)("CODMONEDA")
                            TxtMoneda8.TextoSQL(dtToCargar.Rows(y - 1)("COSTOPROMEDIO"))
                            TxtMoneda18.TextoSQL(dtToCargar.Rows(y - 1)("COSTOULTIMO"))

                            DecimalCotizacionProducto()
                            CotizacionMonedaProducto()

                            ContadorLinea = ContadorLinea + 1
                            ContadorTotal = ContadorTotal + 1

                            Dim cantidadActual As Decimal

                            ' Stock is read again for the origin branch in TextBox1.Tag, now
                            ' against the quantity held in the field.
                            dr = SentTransferencias.Producto_Sucursal(Val(TextBox6.Tag), TextBox1.Tag)
                            cantidadActual = TxtMoneda3.Text
                            mensajeNoCubiertos = ""
                            While dr.Read
                                cantidadEncontrada = dr("cantidad")
                                If cantidadEncontrada = 0 And Principal.STOCKNEGATIVO = 0 Then
                                    mensajeNoCubiertos = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                ElseIf TxtMoneda3.Text > cantidadEncontrada And Principal.STOCKNEGATIVO = 0 Then
                                    mensajeNoCubiertos = "Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!"
                                End If

                            End While
                            dr.Close()
                            ' Repeats the in-loop test with the last value read. It also covers a
                            ' reader that returned no rows, where cantidadEncontrada stays 0.
                            If cantidadEncontrada = 0 And Principal.STOCKNEGATIVO = 0 Then
                                mensajeNoCubiertos = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            ElseIf TxtMoneda3.Text > cantidadEncontrada And Principal.STOCKNEGATIVO = 0 Then
                                mensajeNoCubiertos = "Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!"
                            End If

                            ' A line that fails here goes to the not-covered set instead of the
                            ' slip detail.
                            If mensajeNoCubiertos.Trim.Length > 0 Then
                                MakeDataSetNoCubierto(MdBuscador.Campo_clave_tablas, mensajeNoCubiertos, cantidadEncontrada)
                            Else
                                MakeDataSet()
                            End If
                            ' Clears the line fields so the next row starts empty.
                            limpiarDetalle()

                            ' Stops once every planned line has been written, counted across all
                            ' slips.
                            If ContadorTotal = contarDetalleAgrupado Then
                                Exit For
                            End If

                        Else

                            ' Products with lot handling are split over the lots the reader
                            ' returns, one line per lot used.
                            Dim codProducto As String = dtToCargar.Rows(y - 1)("CODPRODUCTO")
                            total = dtToCargar.Rows(y - 1)("CANTIDAD")
                            dr_venc = SentTransferencias.Producto_Sucursal_Vencimientos(Val(codProducto), TextBox1.Tag)

                            cantidadPaso = dtToCargar.Rows(y - 1)("CANTIDAD")
                            ' Lots are consumed in the order the reader returns them. With a row
                            ' quantity of 10 and lots of 4 and 6, the lines are 4 and 6, and the
                            ' second adds one to contarDetalleAgrupado. If the quantity is smaller
                            ' than a lot, one line is written and the loop stops at the Exit
                            ' While below.
                            While dr_venc.Read
                                cantidadVencimiento = dr_venc("CANTIDAD")

                                ' A remainder equal to the lot goes through the Else branch. That
                                ' lot is used up and the loop stops there.
                                If Val(total) < Val(cantidadVencimiento) Then
                                    ' The remaining quantity fits inside this lot, so it is
                                    ' written whole and the row is marked covered.
                                    TxtMoneda3.TextoSQL(total)
                                    Cantidad = TxtMoneda3.Text
                                    cubreTotal = 1
                                Else
                                    TxtMoneda3.TextoSQL(cantidadVencimiento)
                                    Cantidad = TxtMoneda3.Text
                                    total = total - cantidadVencimiento
                                    If total = 0 Then cubreTotal = 1
                                    contadorPaso = contadorPaso + 1

                                    ' Each lot after the first that is used up adds one more line
                                    ' than the row count planned. The count and the slip total are
                                    ' recomputed with the same rounding as at the top of the method.
                                    If contadorPaso > 1 Then
                                        contarDetalleAgrupado = contarDetalleAgrupado + 1
                                        If contarDetalleAgrupado <= 30 Then
                                            contarRemision = 1
                                        Else
                                            contarRemision = contarDetalleAgrupado / 30 - Int(contarDetalleAgrupado / 30)
                                            If contarRemision > 0 Then
                                                contarRemision = Int(contarDetalleAgrupado / 30) + 1
                                            Else : contarRemision = Int(contarDetalleAgrupado / 30)
                                            End If
                                        End If
                                    End If
                                End If

                                ' Product fields are refilled for each lot line because
                                ' limpiarDetalle cleared them after the previous line.
                                TextBox6.Text = dtToCargar.Rows(y - 1)("CODIGO")
                                TextBox6.Tag = dtToCargar.Rows(y - 1)("CODPRODUCTO")
                                TextBox7.Text = dtToCargar.Rows(y - 1)("DESCRIPCION")
                                CodigoLinea.Text = dtToCargar.Rows(y - 1)("CODLINEA")
                                TxtMoneda4.TextoSQL(dtToCargar.Rows(y - 1)("COSTOULTIMO"))
                                Precio = TxtMoneda4.Text
                                TxtMoneda5.TextoSQL(Cantidad * Precio)
                                TextBox7.Tag = dtToCargar.Rows(y - 1)("CODMONEDA")
                                TxtMoneda8.TextoSQL(dtToCargar.Rows(y - 1)("COSTOPROMEDIO"))
                                TxtMoneda18.TextoSQL(dtToCargar.Rows(y - 1)("COSTOULTIMO"))

                                DecimalCotizacionProducto()
                                CotizacionMonedaProducto()

                                ContadorLinea = ContadorLinea + 1
                                ContadorTotal = ContadorTotal + 1

                                ' Each lot line carries that lot's expiry date and lot code.
                                Fecha3.Text = dr_venc("fechavcto")
                                TextBox45.Text = dr_venc("lote")

                                Dim cantidadActual As Decimal

                                ' The stock check runs per lot line, against the lot quantity now
                                ' in TxtMoneda3.
                                dr = SentTransferencias.Producto_Sucursal(Val(TextBox6.Tag), TextBox1.Tag)
                                cantidadActual = TxtMoneda3.Text
                                mensajeNoCubiertos = ""
                                While dr.Read
                                    cantidadEncontrada = dr("cantidad")
                                    If cantidadEncontrada = 0 And Principal.STOCKNEGATIVO = 0 Then
                                        mensajeNoCubiertos = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                    ElseIf TxtMoneda3.Text > cantidadEncontrada And Principal.STOCKNEGATIVO = 0 Then
                                        mensajeNoCubiertos = "Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!"
                                    End If
                                End While
                                dr.Close()
                                If cantidadEncontrada = 0 And Principal.STOCKNEGATIVO = 0 Then
                                    mensajeNoCubiertos = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                ElseIf TxtMoneda3.Text > cantidadEncontrada And Principal.STOCKNEGATIVO = 0 Then
                                    mensajeNoCubiertos = "Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!"
                                End If

                                If mensajeNoCubiertos.Trim.Length > 0 Then
                                    MakeDataSetNoCubierto(MdBuscador.Campo_clave_tablas, mensajeNoCubiertos, cantidadEncontrada)
                                Else
                                    MakeDataSet()
                                End If
                                limpiarDetalle()

                                ' When the lots add up to less than the row quantity, the loop
                                ' instead ends with the reader, and only the lot quantities are
                                ' written.
                                If cubreTotal = 1 Then
                                    Exit While
                                End If
                            End While
                            dr_venc.Close()

                            ' Same exit as the non-lot branch above. The loop bound keeps y from
                            ' passing the last row of dtToCargar.
                            If ContadorTotal = contarDetalleAgrupado Then
                                Exit For
                            End If

                        End If

                    Next

                    ' conAcopio holds the batch order only while its slips are saved. It is set
                    ' back to 0 at the end of the method.
                    conAcopio = MdBuscador.Campo_clave_tablas

                    ' A slip with no detail rows is not saved, for example when every line in its
                    ' slice went to the not-covered set.
                    If detTransferencias.Rows.Count > 0 Then
                        Grabar_NUEVO()
                    End If


                    ' Moves the row window to the next block of 30 for the next slip.
                    ii = ii + 30

                Next
            Else

                ' Saves, in one call, all not-covered rows collected by the stock check loop
                ' above, and only when at least one row was short.
                SentTransferencias.Insertar_No_Cubiertos(detNoCubierto)

                ' Shown after the short rows are stored; no slip was built for this batch order.
                MsgBox("Se detectaron artículos que no cumplen con la existencia, favor verificar.", MsgBoxStyle.Information)

            End If

            conAcopio = 0
        End If
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub cmdPantalla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPantalla.Click
        ' Prints the current screen through ImprimePantalla.
        ImprimePantalla()
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown

        ' Up and Down arrows move between header fields; other keys are left alone.
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox4.Focus()
        End Select

    End Sub


    Private Sub TextBox13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        ' Enter (13) moves on to TextBox4. An asterisk (42) opens the driver search, and KeyAscii
        ' is then set to 0 so the asterisk is not typed.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 13 : TextBox4.Focus()
            Case 42 : MdBuscador.Buscar_Tabla("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Chofer", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox13.Tag = MdBuscador.Campo_clave_tablas
                    TextBox13.Text = MdBuscador.Campo_numero_tablas
                    ' Here the description is looked up by CODCHOFER, the key the search returned.
                    Label26.Text = Principal.funcion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                End If
                KeyAscii = 0
        End Select
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        ' An empty code shows a popup, keeps focus here and clears the driver name.
        If TextBox13.Text.Trim.Length = 0 Then
            Principal.Mensaje("Especifique Chofer...", WinPopup1)
            TextBox13.Focus()
            Label26.Text = ""
        Else
            ' Validar_Tabla returns the CODCHOFER for the typed NUMCHOFER; 0 means no match.
            TextBox13.Tag = Principal.funcion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox13.Text, Principal.EmpCodigo)
            If TextBox13.Tag = 0 Then
                Principal.Mensaje("Codigo no existe...", WinPopup1)
                TextBox13.Text = ""
                TextBox13.Focus()
                Label26.Text = ""
            Else
                ' On this path the description is looked up by NUMCHOFER, the number typed.
                Label26.Text = Principal.funcion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox13.Text, Principal.EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Prints the not-covered lines.
        ImprimePantallaNoCubiertos()
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub cmdImprimirAcopio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimirAcopio.Click
        Dim Mensaje As frmMensaje

        ' TextBox8.Tag must hold a batch order key above 0, or nothing prints.
        If TextBox8.Tag > 0 Then
            ' When not-covered orders exist, printing waits for a Yes in frmMensaje. The dialog is
            ' disposed on either answer.
            If Principal.funcion.Maximo("CODACOPIO", "PEDIDONOCUBIERTO WHERE CODACOPIO = " & CLng(TextBox8.Tag) & " ") > 0 Then
                Mensaje = New frmMensaje
                Mensaje.lblMensaje.Text = "Estas Remisiones contienen productos no cubiertos con el stock, desea continuar ?"
                Mensaje.ShowDialog()
                If (Mensaje.DialogResult = Windows.Forms.DialogResult.Yes) Then
                    ImprimirRemisionesAcopio()
                End If
                Mensaje.Dispose()
            Else
                ImprimirRemisionesAcopio()
            End If
        End If

    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown

        Select Case e.KeyCode
            ' Up goes back to the product code; Down goes on to the lot field.
            Case Keys.Up : TextBox6.Focus()
            Case Keys.Down : TextBox45.Focus()
        End Select
    End Sub

    Private Sub Fecha3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            ' An asterisk opens a lot search limited to this product and origin branch. The
            ' formatted expiry date comes back as the number field and the lot as the description.
            Case 13 : TextBox45.Focus()
            Case 42 : MdBuscador.Buscar_Tabla("PRODUCTOS p inner join PRODUCTOSUCURSALVENCIMIENTO pv on pv.CODPRODUCTO = p.codproducto", "pv.LOTE", "p.codproducto", _
                                              "convert(varchar(10),pv.FECHAVCTO, 103)", "Existencias productos", _
                                              "p.CODPRODUCTO = " & Val(TextBox6.Tag) & " and pv.CODSUCURSAL = " & Val(TextBox1.Tag) & " and p.CODEMPRESA = ", "", "", "pv.CANTIDAD", "Existencia", _
                                              "", "", "", "", "", "", "")

                If Not MdBuscador.Campo_clave_tablas = 0 Then
                    Fecha3.Text = MdBuscador.Campo_numero_tablas
                    TextBox45.Text = MdBuscador.Campo_descripcion_tablas
                End If
                ' The asterisk is consumed here directly. The KeyAscii test below applies only to
                ' a typed character of code 0, since KeyAscii is not reset in this handler.
                e.Handled = True
        End Select
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged

    End Sub

#End Region
    'Variables de datatTABLE

End Class
