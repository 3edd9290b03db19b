' Validated handlers for a purchase-return form: each runs after the user leaves a field, checks
' or resolves what was typed, and updates the dependent fields. The quantity and price handlers
' share one check against the remaining returnable balance (canCompra minus cantidadDevuelta) and
' put the rounded line total in one of two amount fields. The return-number and invoice handlers
' build their lookups from the Tag of the supplier and voucher-type boxes, so those fields need
' resolved keys first. Most checks run only while cmdGrabar is enabled.
Imports SentDevolucionCompra
Imports System.Drawing.Printing
Partial Public Class DevolucionCompra
    Inherits System.Windows.Forms.Form

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        ' An empty quantity defaults to 1, but nothing is computed until a price is present.
        If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(1)
        If TxtMoneda4.Text = "" Then Exit Sub
        If cmdGrabar.Enabled Then
            ' The cap applies only while some balance remains; e.g. canCompra 10 and
            ' cantidadDevuelta 4 leave 6, so entering 8 shows a message, resets the quantity to 6
            ' and exits without recomputing the totals.
            If (canCompra - cantidadDevuelta) > 0 Then
                If CDec(TxtMoneda3.Text) > (canCompra - cantidadDevuelta) Then
                    Mensaje("La cantidad ingresada es mayor al saldo")
                    TxtMoneda3.TextoSQL(canCompra - cantidadDevuelta)
                    Exit Sub
                End If
            End If
            Dim pre_prom As Decimal = CDec(TxtMoneda4.Text)
            ' When TxtMoneda19 is zero the total goes to TxtMoneda5 and TxtMoneda6 is zeroed,
            ' otherwise the reverse; e.g. 2.5 × 10.125 = 25.3125 becomes 25.31 with canDecimales
            ' 2.
            If CDbl(TxtMoneda19.Text) = 0 Then
                TxtMoneda5.TextoSQL(Math.Round((CDec(TxtMoneda3.Text) * pre_prom), canDecimales))
                TxtMoneda6.Text = 0
            Else
                TxtMoneda5.Text = 0
                TxtMoneda6.TextoSQL(Math.Round((CDec(TxtMoneda3.Text) * pre_prom), canDecimales))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same balance check and total split as the quantity handler, except that an empty quantity is
    ''' not defaulted here and the handler just exits.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text = "" Then Exit Sub
        If TxtMoneda4.Text = "" Then Exit Sub
        If cmdGrabar.Enabled Then
            If (canCompra - cantidadDevuelta) > 0 Then
                If CDec(TxtMoneda3.Text) > (canCompra - cantidadDevuelta) Then
                    Mensaje("La cantidad ingresada es mayor al saldo")
                    TxtMoneda3.TextoSQL(canCompra - cantidadDevuelta)
                    Exit Sub
                End If
            End If
            Dim pre_prom As Decimal = CDec(TxtMoneda4.Text)
            If CDbl(TxtMoneda19.Text) = 0 Then
                TxtMoneda5.TextoSQL(Math.Round((CDec(TxtMoneda3.Text) * pre_prom), canDecimales))
                TxtMoneda6.Text = 0
            Else
                TxtMoneda5.Text = 0
                TxtMoneda6.TextoSQL(Math.Round((CDec(TxtMoneda3.Text) * pre_prom), canDecimales))
            End If
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Resolves the supplier code and shows the supplier's surname and name in Label19.
        Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo)
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled Then
            If TextBox4.Text <> "" Then
                Dim a As String
                ' Finds the timbrado whose DESDENUMERO–HASTANUMERO range contains the typed number
                ' for the selected supplier; apostrophes are doubled because the text is embedded
                ' in SQL.
                tim = Principal.funcion.Descripcion_Tabla("NUMTIMBRADO", "PROVEEDORTIMBRADO", " '" + TextBox4.Text.Trim.Replace("'", "''") + "' BETWEEN DESDENUMERO AND HASTANUMERO /*AND ACTIVO = 1*/ AND CODPROVEEDOR", TextBox2.Tag, EmpCodigo)
                TextBox12.Text = tim
                a = Principal.funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag, EmpCodigo)
                ' Whatever the type's CONTROLTIMBRADO value, a number already used by another
                ' return with the same supplier and voucher type is cleared and focus returns to
                ' it.
                If a = 1 Then
                    If Principal.funcion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCIONCOMPRA", "CODPROVEEDOR = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND NUMDEVOLUCION", TextBox4.Text.Replace("'", "''"), EmpCodigo) > 0 Then
                        Mensaje("El número ingresado pertenece a otra devolución")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                    End If
                Else
                    If Principal.funcion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCIONCOMPRA", "CODPROVEEDOR = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND NUMDEVOLUCION", TextBox4.Text.Replace("'", "''"), EmpCodigo) > 0 Then
                        Mensaje("El número ingresado pertenece a otra devolución")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                    End If
                End If

            End If
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' A period value of "0" means no validity period is set, so the date cannot be checked and
        ' focus moves to TextBox11.
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = CDate(PERIODO1)
            FechaPeriodo2 = CDate(PERIODO2)
            FECHA = CDate(Fecha1.Text)
            ' Both bounds are inclusive; an out-of-range date is replaced by today's date.
            If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                Mensaje("La Fecha no se encuentra dentro del periodo establecido")
                Fecha1.Text = Now.ToShortDateString
                Fecha1.Focus()
                Exit Sub
            End If
        Else
            Mensaje("No se cuenta con el periodo de validez de comprobantes")
            TextBox11.Focus()
            Exit Sub
        End If
        ' Fecha1's own message is shown only after the date has passed the period check.
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' A throwaway label takes the description, since only the returned message and the Tag are
        ' used.
        Dim lblMoneda As New Label
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, lblMoneda, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        ' A Tag of 0 means no currency resolved, so the default currency is applied; otherwise its
        ' decimals are loaded before its exchange rate.
        If TextBox6.Tag = 0 Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled = True Then
            ' Clearing the invoice number unlocks the voucher type and price and empties the
            ' loaded detail rows.
            If TextBox7.Text = "" Then
                TextBox8.Text = ""
                Label23.Text = ""
                TextBox8.ReadOnly = False
                TxtMoneda4.ReadOnly = False
                dtCompra.Rows.Clear()
                Exit Sub
            End If
            ' A nonzero Tag is reused without a new lookup; the extra filter is appended to the
            ' company argument so the invoice must match the chosen voucher type and supplier.
            If Val(TextBox7.Tag) = 0 Then TextBox7.Tag = Principal.funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox7.Text.Replace("'", "''"), EmpCodigo & " AND CODCOMPROBANTE = " & TextBox8.Tag & " AND CODPROVEEDOR = " & TextBox2.Tag & " ")
            If Val(TextBox7.Tag) = 0 Then
                Mensaje("Factura de Compra no existe")
                TextBox7.Text = ""
                TextBox7.Focus()
                Exit Sub
            Else
                ' Once the invoice is found, its voucher type and price are locked.
                TextBox8.ReadOnly = True
                TxtMoneda4.ReadOnly = True
            End If

            ' For invoices with MODALIDADPAGO 1 and a zero outstanding balance the user must
            ' confirm; answering No clears the number and its Tag.
            If Principal.funcion.Validar_Tabla("MODALIDADPAGO", "COMPRAS", "CODCOMPRA", TextBox7.Tag, EmpCodigo) = 1 Then
                If sentDevolucion.SaldoFactura(CLng(TextBox7.Tag)) = 0 Then
                    If MsgBox("Esta Factura Crédito está cancelada. ¿Desea continuar?", MsgBoxStyle.YesNo, "Devolución") = MsgBoxResult.No Then
                        TextBox7.Text = ""
                        TextBox7.Tag = 0
                        TextBox7.Focus()
                        Exit Sub
                    End If
                End If
            End If
            ' Loads the invoice's lines only after every check above has passed.
            CargarDetalleCompra()
        End If
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo)
        ' An empty voucher type also clears the invoice number and unlocks the supplier; a chosen
        ' type locks the supplier.
        If TextBox8.Text = "" Then
            TextBox7.Text = ""
            TextBox2.ReadOnly = False
        Else
            TextBox2.ReadOnly = True
        End If
    End Sub

End Class
