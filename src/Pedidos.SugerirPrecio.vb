' Implements the order form's price suggestion, the recomputation of net prices on the detail
' rows, and keyboard navigation and branch lookup for the header fields. SugerirPrecio loads the
' product's price rows into detPrecio and tries nine matching rules in order. Each rule either
' keeps the stored price or converts it using the values in TxtMoneda24 and TxtMoneda1, rounded to
' canDecimales. The methods pass results through shared form state: txtPrecio is left holding the
' last price considered, and TextBox11 acts as a list code in one method and as a VAT switch in
' another. The KeyDown handlers chain Up and Down focus moves, and TextBox17's KeyPress filters
' typed characters and opens a branch search on '*'.
Imports System.data.sqlclient

Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Returns the first price found by trying rules 1 to 9 in turn over every row of detPrecio,
    ''' and 0 when the product has no price rows. It replaces the form's detPrecio and leaves
    ''' txtPrecio holding the last price it considered, so callers see that side effect as well as
    ''' the return value.
    ''' </summary>
    Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CODIGO_LISTA As Long) As Decimal
        ' Price rows are fetched for this product, the form's EmpCodigo and the given branch, and
        ' only the table named "Table" is used.
        Dim rProducto As DataSet = sentPedidos.Producto_Precio(CodProducto, EmpCodigo, CodSucursal)
        detPrecio = rProducto.Tables("Table")
        Dim Cod_Moneda_Precio As Long
        Dim DecimalP As Decimal
        Dim CotizacionP As Decimal
        Dim PrecioFinal As Decimal = 0
        Dim PrecioLista As Decimal
        Dim Cont As Integer = 1
        Dim i As Integer
        ' Each value of Cont is one rule, tried against every price row. A match in passes 1 to 8
        ' sets Cont to 9 before Exit For, so the increment at the end of the loop makes it 10
        ' and the search stops.
        Do While Cont <= 9

            For i = 0 To detPrecio.Rows.Count - 1
                ' Each row's currency code is passed to DecimalPrecio and CotizacionMonedaPrecio
                ' before any rule tests that row, on every pass, whether the row matches or not.
                Cod_Moneda_Precio = detPrecio.Rows(i).Item("CODMONEDA")
                DecimalPrecio(Cod_Moneda_Precio)
                CotizacionMonedaPrecio(Cod_Moneda_Precio)
                ' The range check is inclusive at both ends, and it picks the promotion price
                ' inside the range and the sale price outside it. It runs before the Select, so a
                ' row that matches no rule still leaves its price in txtPrecio.
                If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") _
                   And Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                    txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                Else
                    txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                End If
                txtPrecio.TextoSQL(txtPrecio.Text)
                PrecioLista = txtPrecio.Text

                ' The rules go from most to least specific. They are: branch and list; the
                ' TextBox35 branch and list; the TextBox6 currency and list; list alone; the
                ' TextBox6 currency; the TextBox15 currency; the TextBox16 currency; the TextBox11
                ' list; then any row.
                Select Case Cont
                    Case 1
                        If detPrecio.Rows(i).Item("CODSUCURSAL") = CodSucursal And detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTA Then
                            If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") And _
                            Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                            Else
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                            End If
                            Dim DecimalTemp As Decimal = TxtMoneda1.Text
                            Dim CotizacionTemp As Decimal = TxtMoneda24.Text
                            ' Converts the chosen price by multiplying by the TxtMoneda24 value
                            ' and dividing by the TxtMoneda1 value. For example, a price of 100
                            ' with 4 and 2 in those fields and canDecimales of 2 gives 200.00. A
                            ' zero in TxtMoneda1 makes the Decimal division throw.
                            txtPrecio.Text = Math.Round((CDec(txtPrecio.Text) * CotizacionTemp) / DecimalTemp, canDecimales)
                            PrecioFinal = txtPrecio.Text
                            Cont = 9
                            Exit For
                        End If
                    Case 2
                        ' Uses the branch stored in TextBox35's Tag rather than the CodSucursal
                        ' argument, and it also requires the list to match.
                        If detPrecio.Rows(i).Item("CODSUCURSAL") = Me.TextBox35.Tag And detPrecio.Rows(i).Item("codlista") = CODIGO_LISTA Then
                            If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") _
                            And Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                            Else
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                            End If
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            Dim DecimalTemp As Decimal = TxtMoneda1.Text
                            Dim CotizacionTemp As Decimal = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((CDec(txtPrecio.Text) * CotizacionTemp) / DecimalTemp, canDecimales)
                            PrecioFinal = txtPrecio.Text
                            Cont = 9
                            Exit For
                        End If
                    Case 3
                        ' When a row matches on currency and list, its price is returned as
                        ' stored, without the TxtMoneda conversion that rules 1, 2 and 4 apply.
                        If detPrecio.Rows(i).Item("CODMONEDA") = Me.TextBox6.Tag And detPrecio.Rows(i).Item("codlista") = CODIGO_LISTA Then
                            If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") _
                            And Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                            Else
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                            End If
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            PrecioFinal = txtPrecio.Text
                            Cont = 9
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("codlista") = CODIGO_LISTA Then
                            If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") _
                            And Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                            Else
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                            End If
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            Dim DecimalTemp As Decimal = TxtMoneda1.Text
                            Dim CotizacionTemp As Decimal = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((CDec(txtPrecio.Text) * CotizacionTemp) / DecimalTemp, canDecimales)
                            PrecioFinal = txtPrecio.Text
                            Cont = 9
                            Exit For
                        End If
                    Case 5

                        ' Like rule 3 but without the list condition, and the price is also
                        ' returned unconverted.
                        If detPrecio.Rows(i).Item("CODMONEDA") = Me.TextBox6.Tag Then
                            If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") _
                            And Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                            Else
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                            End If
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            PrecioFinal = txtPrecio.Text
                            Cont = 9
                            Exit For
                        End If
                    Case 6

                        ' Matches on the currency held in TextBox15's Tag and converts the price
                        ' the same way as rule 1.
                        If detPrecio.Rows(i).Item("CODMONEDA") = Me.TextBox15.Tag Then
                            If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") _
                            And Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                            Else
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                            End If
                            Dim DecimalTemp As Decimal = TxtMoneda1.Text
                            Dim CotizacionTemp As Decimal = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((CDec(txtPrecio.Text) * CotizacionTemp) / DecimalTemp, canDecimales)
                            PrecioFinal = txtPrecio.Text
                            Cont = 9
                            Exit For
                        End If
                    Case 7

                        ' Matches on the currency held in TextBox16's Tag and converts the price
                        ' the same way as rule 1.
                        If detPrecio.Rows(i).Item("CODMONEDA") = Me.TextBox16.Tag Then
                            If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") _
                            And Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                            Else
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                            End If
                            Dim DecimalTemp As Decimal = TxtMoneda1.Text
                            Dim CotizacionTemp As Decimal = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((CDec(txtPrecio.Text) * CotizacionTemp) / DecimalTemp, canDecimales)
                            PrecioFinal = txtPrecio.Text
                            Cont = 9
                            Exit For
                        End If
                    Case 8
                        ' TextBox11's text is read with Val, so text that is empty or not numeric
                        ' compares as 0.
                        If detPrecio.Rows(i).Item("CODLISTA") = Val(Me.TextBox11.Text) Then
                            If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") _
                            And Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                            Else
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                            End If
                            Dim DecimalTemp As Decimal = TxtMoneda1.Text
                            Dim CotizacionTemp As Decimal = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((CDec(txtPrecio.Text) * CotizacionTemp) / DecimalTemp, canDecimales)
                            PrecioFinal = txtPrecio.Text
                            Cont = 9
                            Exit For
                        End If
                    ' Reached only when Cont is 9. There is no Exit For here, so every row is
                    ' converted in turn and PrecioFinal ends up as the last row's converted price.
                    Case Else
                        If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") _
                           And Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                        Else
                            txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                        End If
                        Dim DecimalTemp As Decimal = TxtMoneda1.Text
                        Dim CotizacionTemp As Decimal = TxtMoneda24.Text
                        txtPrecio.Text = Math.Round((CDec(txtPrecio.Text) * CotizacionTemp) / DecimalTemp, canDecimales)
                        PrecioFinal = txtPrecio.Text

                End Select
            Next
            ' Moves to the next rule after a full pass with no match. After a match this takes
            ' Cont from 9 to 10 and ends the loop.
            Cont += 1
        Loop
        ' Still 0 when detPrecio had no rows, because no rule ran.
        Return PrecioFinal
    End Function


    ''' <summary>
    ''' After the detail grid scrolls, focus goes to TxtMoneda3 while cmdGrabar is enabled, and
    ''' otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TxtMoneda3.Focus()
        Else
            cmdNuevo.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Recomputes precioventaneto on every row of dtDetalle from precioventabruto. It applies, in
    ''' order, the porcen discount, optional VAT removal and the porcenComision deduction, and
    ''' rounds each step to canDecimales. Rerunning it gives the same result, because each pass
    ''' starts again from the gross price.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
        Dim codProducto As Long
        ' The commission percentage is reset to 0 here, before the loop reads it in the last step
        ' of each row.
        porcenComision = 0
        If dtDetalle.Rows.Count > 0 Then
            Dim i As Integer
            Dim cantidad As Decimal
            Dim precioDescuento2 As Decimal
            Dim precioNetoTemp, poriva, precioIvaDescuento2Temp As Decimal
            For i = 0 To dtDetalle.Rows.Count - 1
                codProducto = dtDetalle.Rows(i).Item("codproducto")
                Dim est As Long = funcion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codProducto, EmpCodigo)
                cantidad = dtDetalle.Rows(i).Item("cantidad")
                Dim precioNetoBrutoTemp As Decimal = dtDetalle.Rows(i).Item("precioventabruto")
                ' Discount example: a gross price of 121 with porcen 10 gives 12.10, so the net
                ' price becomes 108.90.
                precioDescuento2 = precioNetoBrutoTemp * porcen / 100
                precioDescuento2 = Math.Round(precioDescuento2, canDecimales)
                dtDetalle.Rows(i).Item("precioventaneto") = dtDetalle.Rows(i).Item("precioventabruto") - precioDescuento2
                precioNetoTemp = dtDetalle.Rows(i).Item("precioventaneto")

                ' VAT is removed only for rows with iva above 0 and only when TextBox11 holds 1.
                ' With poriva 21, 108.90 is divided by 1.21, which gives 90.00.
                If dtDetalle.Rows(i).Item("iva") > 0 Then
                    If Val(TextBox11.Text) = 1 Then
                        precioNetoTemp = dtDetalle.Rows(i).Item("precioventaneto")
                        poriva = dtDetalle.Rows(i).Item("poriva")
                        precioNetoTemp = Math.Round((precioNetoTemp / ((100 + poriva) / 100)), canDecimales)
                        dtDetalle.Rows(i).Item("precioventaneto") = precioNetoTemp
                    End If
                End If
                ' The commission is taken from the net price after any VAT removal, because
                ' precioNetoTemp holds that value in both branches above.
                precioIvaDescuento2Temp = (precioNetoTemp * porcenComision) / 100
                precioIvaDescuento2Temp = Math.Round(precioIvaDescuento2Temp, canDecimales)
                precioNetoTemp = precioNetoTemp - precioIvaDescuento2Temp
                dtDetalle.Rows(i).Item("precioventaneto") = precioNetoTemp

            Next
        End If


    End Sub

    ''' <summary>
    ''' Editing is delegated wholly to Modificar.
    ''' </summary>
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub




    Private Sub TextBox17_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        ' Together these handlers move focus with Up and Down arrow through a
        ' fixed chain of fields, and Down from TxtMoneda30 wraps back to TextBox17.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda30.Focus()

            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from TextBox2 jumps straight to TextBox9. Going up from TextBox9 passes through
    ''' TextBox6 and TextBox18 and then returns to TextBox2.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Up from TextBox24 goes to TextBox2, and Down goes to TextBox18, which leads into the
    ''' TextBox6 and TextBox9 part of the chain.
    ''' </summary>
    Private Sub TextBox24_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()

            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up from TxtMoneda3 goes to TextBox5, and Down continues through TxtMoneda29 and TxtMoneda30
    ''' before wrapping back to TextBox17.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda29.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda29_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda30.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda30_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda29.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Allows only the characters found in StringCadena. Enter and '*' get their special handling
    ''' only if StringCadena contains them.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' A character not in StringCadena is marked 0 here, so the check at the end sets Handled
        ' and the key never reaches the box.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' ASCII 13 is Enter, and it moves on to TextBox3 without being suppressed.
            If KeyAscii = 13 Then
                Me.TextBox3.Focus()
            End If

            ' ASCII 42 is '*', which opens the branch search over the SUCURSAL table. The result
            ' comes back through the shared Campo_clave_tablas, Campo_numero_tablas and
            ' Campo_descripcion_tablas values.
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of 0 means no branch was picked, so the Tag, the text and the description
                ' label are all cleared together to keep them consistent.
                If Campo_clave_tablas = 0 Then
                    Me.TextBox17.Tag = 0

                    Me.TextBox17.Text = ""
                    Me.Label31.Text = ""


                Else
                    ' The Tag keeps the branch key, the text shows its number and Label31 shows
                    ' its description.
                    Me.TextBox17.Tag = Campo_clave_tablas
                    Me.TextBox17.Text = Campo_numero_tablas
                    Me.Label31.Text = Campo_descripcion_tablas
                End If
                ' Marks the '*' as handled so it is not typed into the box after the search.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
