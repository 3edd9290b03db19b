Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.IO   'libreria usada para manipular archivos
Imports System.Text 'libreria usada para manipular codificadores  de texto
Imports Stock.BD.CapaAccesoDatos.clsDatos
Imports Funcion.Funciones
Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles entry of a product barcode for a return line. It loads the product's data, rejects
    ''' inactive products, and converts costs when the product's currency differs from TextBox6.Tag.
    ''' It then matches the product against the loaded sale lines in detVentas. When the product is
    ''' found there, the sale's price, VAT and discount are reused, and the quantity is capped by
    ''' the amount not yet returned. bonificado replays this handler with EstadoDetalle set to 9.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        If TextBox9.Text <> "" Then
            ' Looks up CODPRODUCTO by the trimmed barcode for the current company. The code treats
            ' 0 as "not found", which leads to the message in the final Else branch.
            Dim CodProd As Long = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo)
            If CodProd <> 0 Then
                ' A quantity of 1 is proposed only when EstadoDetalle is 0. In the bonus replay
                ' (EstadoDetalle = 9), the quantity already typed is kept.
                If EstadoDetalle = 0 Then
                    TxtMoneda3.Text = 1
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If

                Dim dt As New DataTable()
                TextBox9.Tag = CodProd
                If dt.Rows.Count > 0 Then
                    dt.Rows.Clear()
                End If
                dt = sentDevolucion.Productos_Datos(CodProd, EmpCodigo)
                ' All earlier bindings are cleared before new ones are added. WinForms throws when
                ' a second binding targets a property that is already bound, so removing these
                ' clears would break the second product entered.
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                activotxt.DataBindings.Clear()
                TextBox10.DataBindings.Add(New Binding("Text", dt, "DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", dt, "CODMONEDA"))
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                TxtMoneda18.DataBindings.Add(New Binding("Text", dt, "ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", dt, "PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", dt, "COHEFICIENTEIVA"))
                TxtMoneda21.DataBindings.Add(New Binding("Text", dt, "PORCENTAJEDESCUENTO"))
                TxtMoneda14.DataBindings.Add(New Binding("Text", dt, "COSTOPROMEDIO"))

                ' PRODUCTOACTIVO is bound to the Tag and read back below. The inactive check
                ' therefore depends on this binding having been added first.
                TextBox19.DataBindings.Add(New Binding("Tag", dt, "PRODUCTOACTIVO"))

                CodigoLinea.DataBindings.Add(New Binding("Text", dt, "CODLINEA"))

                If TextBox19.Tag = 0 Then
                    Mensajes("Este producto ya está INACTIVO...")
                    TextBox9.Text = ""
                    LimpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If


                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)

                ' A product with MANEJAVENC = 1 makes the expiry date and lot fields editable.
                ' Otherwise they become read-only, and Fecha3_Validated then blanks the date.
                If funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) = 1 Then
                    Fecha3.ReadOnly = False
                    TextBox45.ReadOnly = False
                Else
                    Fecha3.ReadOnly = True
                    TextBox45.ReadOnly = True
                End If
                ' The suggested list price depends on the product, TextBox11.Tag and
                ' TextBox14.Tag. It is also kept in precioventalista.
                TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, TextBox11.Tag, TextBox14.Tag)
                precioventalista = TxtMoneda4.Text

                '' calculos para devolucion
                If TextBox10.Tag <> TextBox6.Tag Then

                    Dim precuniDev As Decimal
                    Dim precosDev As Decimal
                    Dim cotmon1 As Decimal
                    Dim cotmon2 As Decimal
                    Dim resultado As Decimal

                    ' When either exchange rate fails to parse, or the divisor rate is zero, the
                    ' line is abandoned before any division can fail.
                    If Not Decimal.TryParse(TxtMoneda15.Text, cotmon1) OrElse Not Decimal.TryParse(TxtMoneda1.Text, cotmon2) OrElse cotmon2 = 0 Then
                        Mensajes("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una")
                        LimpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    precuniDev = CDec(TxtMoneda18.Text)
                    precosDev = CDec(TxtMoneda14.Text)
                    resultado = 0
                    resultado = precuniDev * cotmon1
                    resultado = resultado / cotmon2
                    precuniDev = resultado
                    resultado = 0
                    resultado = precosDev * cotmon1
                    resultado = resultado / cotmon2
                    precosDev = resultado
                End If
                '' ---------------------------------------------------------------------


                '' Ultimo costo
                Dim precuni As Decimal

                precuni = CDec(TxtMoneda18.Text)
                If TextBox10.Tag <> TextBox6.Tag Then
                    ' The last cost is converted only when the product currency (bound CODMONEDA)
                    ' differs from TextBox6.Tag. The formula is cost × TxtMoneda15 / TxtMoneda1,
                    ' rounded by Ajuste to Candecimales decimals. For example, a cost of 100 with
                    ' rates 7000 and 1 gives 700000.
                    precuni = CDec(funcion.Ajuste(CDec(CDbl(precuni) * CDbl(TxtMoneda15.Text) / CDbl(TxtMoneda1.Text)), Candecimales))
                End If

                TxtMoneda18.Text = precuni

                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                '' ---------------------------------------------------------------------

                '' Costo Prom
                Dim precos As Decimal

                precos = CDec(TxtMoneda14.Text)
                If TextBox10.Tag <> TextBox6.Tag Then
                    ' The average cost goes through the same conversion and rounding as the last
                    ' cost above.
                    precos = CDec(funcion.Ajuste(CDec(CDbl(precos) * CDbl(TxtMoneda15.Text) / CDbl(TxtMoneda1.Text)), Candecimales))
                End If

                TxtMoneda14.Text = precos

                TxtMoneda14.TextoSQL(TxtMoneda14.Text)
                '' ---------------------------------------------------------------------

                canventa = 0
                ' These sale-line values are reset so that a previous product's figures cannot
                ' carry over when this product is not found in the sale.
                prebruventa = 0
                prenetventa = 0
                prelisventa = 0
                cosventa = 0
                ivaventa = 0
                descventa = 0
                porcomiventa = 0

                encontro = 0

                ' Without a sale number in TextBox7, the sale lines are discarded. The product
                ' then always falls into the Rows.Count = 0 branch below.
                If TextBox7.Text.Trim.Length = 0 Then detVentas.Rows.Clear()

                For i As Integer = 1 To detVentas.Rows.Count

                    ' Only the first sale line with this product is used.
                    If CodProd = detVentas.Rows(i - 1).Item("codproducto") Then
                        encontro = 1
                        canventa = detVentas.Rows(i - 1).Item("cantidad")

                        Dim saldo_Cantidad As Decimal = 0
                        ' When the reader returns several rows, the last one wins. With no rows,
                        ' the returned amount stays 0.
                        dr = sentDevolucion.cantidad_devuelta(TextBox7.Tag, TextBox9.Tag)
                        While dr.Read
                            saldo_Cantidad = dr("cantidaddevuelta")
                        End While
                        dr.Close()
                        ' Remaining balance is sold quantity minus quantity already returned. For
                        ' example, 10 sold and 4 returned leaves 6. With 10 returned the balance
                        ' is 0, and the line is rejected below.
                        canventa = canventa - saldo_Cantidad

                        prebruventa = detVentas.Rows(i - 1).Item("precioventabruto")
                        prelisventa = detVentas.Rows(i - 1).Item("precioventalista")
                        cosventa = detVentas.Rows(i - 1).Item("ultimocosto")
                        ivaventa = detVentas.Rows(i - 1).Item("poriva")
                        porcomiventa = detVentas.Rows(i - 1).Item("precioventalista")
                        ' The average cost is replaced by the value recorded on the sale line,
                        ' overriding the converted cost computed above.
                        precos = detVentas.Rows(i - 1).Item("costopromedio")
                        prenetventa = detVentas.Rows(i - 1).Item("precioventaneto")
                        descventa = detVentas.Rows(i - 1).Item("Pordesc")
                        Exit For
                    End If
                Next

                If encontro = 1 Then
                    If canventa > 0 Then
                        ' The balance becomes the proposed quantity, unless this is the bonus
                        ' replay (EstadoDetalle = 9).
                        If EstadoDetalle <> 9 Then TxtMoneda3.Text = canventa
                        TxtMoneda4.Text = prebruventa
                        ' The line total goes to TxtMoneda5 when the sale's VAT rate is zero, and
                        ' to TxtMoneda6 otherwise. The other field is zeroed. For example, a price
                        ' of 2500 with a balance of 3 puts 7500 in TxtMoneda6 when VAT is 10.
                        If ivaventa = 0 Then
                            TxtMoneda5.Text = prebruventa * canventa
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.Text = prebruventa * canventa
                        End If
                        TxtMoneda17.Text = descventa
                        TxtMoneda18.Text = cosventa
                        TxtMoneda19.Text = ivaventa
                        TxtMoneda21.Text = descventa
                        TxtMoneda14.Text = precos

                        Me.TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                        Me.TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                        Me.TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                        Me.TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                        Me.TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                        Me.TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                        Me.TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                        Me.TxtMoneda14.TextoSQL(TxtMoneda14.Text)

                    Else
                        Mensajes("Este producto ya fue completamente devuelto")
                        LimpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub

                    End If
                ElseIf detVentas.Rows.Count = 0 Then
                    '' calculos para devolucion
                    CotizacionMonedaProducto()
                    If TextBox10.Tag <> TextBox6.Tag Then

                        Dim precuniDev As Decimal
                        Dim cotmon1 As Decimal
                        Dim cotmon2 As Decimal
                        Dim resultado As Decimal

                        precuniDev = CDec(TxtMoneda4.Text)
                        cotmon1 = CDec(TxtMoneda15.Text)
                        cotmon2 = CDec(TxtMoneda1.Text)
                        resultado = 0
                        resultado = precuniDev * cotmon1
                        resultado = resultado / cotmon2
                    End If
                    '' ---------------------------------------------------------------------

                    TxtMoneda21.Text = CDec(funcion.Descripcion_Tabla("'') AS NADA,ISNULL(D.PORCENTAJEDESCUENTO,0", "DESCUENTOPRODUCTO D, DESCUENTOCLIENTEPRODUCTO DC WHERE DC.CODDESCUENTO = D.CODDESCUENTO AND DC.CODCLIENTE = " & TextBox2.Tag & " AND DC.CODPRODUCTO = " & TextBox9.Tag & " AND DC.CODEMPRESA = " & EmpCodigo & "--- ", "", "", EmpCodigo))
                    Me.TxtMoneda21.TextoSQL(TxtMoneda21.Text)

                ElseIf funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) = 1 Then
                    Mensajes("Este producto no se encuentra en la venta especificada...!")
                    LimpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If


                If encontro = 1 Then

                    If TxtMoneda3.Text.Length = 0 Then
                        TxtMoneda3.Text = 1
                        Me.TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If
                    Dim can As Decimal
                    can = CDec(TxtMoneda3.Text)
                    ' An excess quantity only warns and moves focus. It does not exit, so the
                    ' totals below are still computed with that quantity.
                    If can > canventa Then
                        Mensajes("La cantidad ingresada es mayor al saldo")
                        TxtMoneda3.Focus()
                    End If
                End If

                ' An empty price counts as 0 so CDec does not fail. An empty quantity here would
                ' still make CDec throw.
                If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                Dim cantidad As Decimal
                Dim preunit As Decimal

                cantidad = CDec(TxtMoneda3.Text)
                preunit = CDec(TxtMoneda4.Text)

                ' This repeats the split used in txtmoneda4_Validated, with TxtMoneda19 (the VAT
                ' rate now shown) choosing the target field.
                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoText(cantidad * preunit)
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda6.TextoText(cantidad * preunit)
                    TxtMoneda5.Text = 0
                End If


            Else
                Mensajes("El codigo de producto no existe")
                LimpiarDetalle()
                TextBox9.Focus()
            End If

        Else

            ' An empty product code is taken as the end of line entry, so focus jumps to the save
            ' button.
            Me.cmdGrabar.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Recomputes the line total whenever the price is edited. Empty quantity or price fields are
    ''' first set to 0, so the product is 0.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0

        Dim cantidad As Decimal
        Dim preunit As Decimal


        cantidad = CDec(TxtMoneda3.Text)
        preunit = CDec(TxtMoneda4.Text)

        If CDbl(TxtMoneda19.Text) = 0 Then
            TxtMoneda5.TextoText(cantidad * preunit)
            TxtMoneda6.Text = 0
        Else
            TxtMoneda6.TextoText(cantidad * preunit)
            TxtMoneda5.Text = 0
        End If
    End Sub

    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        ' Enter (character 13) advances to TxtMoneda11, and a zero character is swallowed.
        If Keyascii = 13 Then TxtMoneda11.Focus()
        If Keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda10_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        ' Any change to this field recalculates the document totals through MakeTotales.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus between header fields. Up goes to TextBox11 and Down goes to
    ''' TextBox3.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up

                TextBox11.Focus()

            Case Keys.Down

                TextBox3.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up goes to TextBox2 and Down goes to TextBox13.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up

                TextBox2.Focus()

            Case Keys.Down

                TextBox13.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up goes to TextBox3 and Down goes to Fecha1.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode

            Case Keys.Up

                TextBox3.Focus()

            Case Keys.Down

                Fecha1.Focus()

        End Select

    End Sub

    Private Sub Fecha1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Dim Txt As String
        Dim Long_Txt As Integer

        Txt = Fecha1.Text
        Long_Txt = Txt.Length
        ' "  /  /    " is the empty date mask. Anything shorter than 10 characters is also
        ' refused.
        If Txt = "  /  /    " Or Long_Txt < 10 Then
            Mensajes("Ingrese la fecha (DD/MM/AAAA)")
            Fecha1.Focus()
        Else
            ' Reads the validity date of the voucher range for voucher TextBox3.Tag and seller
            ' TextBox13.Tag. The result "0" is treated as "no validity date".
            validez = funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox13.Tag, EmpCodigo)
            If validez <> "0" Then
                FechaValidez = CDate(validez)
                HOY = CDate(Fecha1.Text)

                'Controlar que el comprobante no sea mas viejo que la fecha de hoy
                If CDate(FechaValidez) < HOY Then
                    Mensajes("El timbrado del comprobante ya vencio")
                    Label61.Text = ""
                    TextBox3.Focus()
                End If
            Else
                Mensajes("El comprobante de este vendedor no tiene fecha de validez")
                TextBox3.Focus()
            End If

            ' With the button reading "&Grabar", the date is always checked against
            ' PERIODO1..PERIODO2 and reset to today when outside. Otherwise the check runs only
            ' when the date differs from FEC_TEM1, and no reset is made.
            If Me.cmdGrabar.Text = "&Grabar" Then
                If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                    FechaPeriodo1 = CDate(PERIODO1)
                    FechaPeriodo2 = CDate(PERIODO2)
                    FECHA = CDate(Fecha1.Text)

                    ' The bounds are inclusive. For a period of 01/03 to 31/03, 31/03 passes and
                    ' 01/04 is refused.
                    If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                        Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                        Fecha1.Text = Now.ToShortDateString
                        Fecha1.Focus()
                        Exit Sub
                    End If

                Else
                    Mensajes("No se cuenta con el periodo de validez de comprobantes")
                    TextBox11.Focus()
                    Exit Sub
                End If
            Else
                If FEC_TEM1 <> Fecha1.Text Then
                    If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                        FechaPeriodo1 = CDate(PERIODO1)
                        FechaPeriodo2 = CDate(PERIODO2)
                        FECHA = CDate(Fecha1.Text)

                        If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                            Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                            Fecha1.Focus()
                            Exit Sub
                        End If
                    Else
                        Mensajes("No se cuenta con el periodo de validez de comprobantes")
                        TextBox11.Focus()
                        Exit Sub
                    End If
                End If
            End If

            ' This is reached only when no period check exited early.
            Mensajes(Me.Fecha1.Mensaje)
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode

            Case Keys.Up

                TextBox20.Focus()

            Case Keys.Down

                TextBox8.Focus()

        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up

                TextBox6.Focus()

            Case Keys.Down

                TxtMoneda2.Focus()

        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up

                TxtMoneda1.Focus()

            Case Keys.Down

                TextBox7.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' The rate radio buttons copy their Tag into the rate fields, but only while the save button
    ''' is enabled.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub


    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    ''' <summary>
    ''' The second rate field is filled the same way from the second pair of buttons.
    ''' </summary>
    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub


    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

End Class
