Imports System.Globalization

Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form
#Region "variables"

#End Region

    ''' <summary>
    ''' Runs once a list number in TextBox5 is accepted. It checks the list against the seller, the
    ''' product's price rows and the quantity range, then fills TxtMoneda4 with the suggested price
    ''' adjusted for IVA. While an order is being edited it also fills the line's exempt or taxed
    ''' amount.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' The Tag keeps the list code found for the typed number, and MakeDataSet later stores it
        ' as the line's codlista. A result of 0 means no list with that number exists for the
        ' company.
        TextBox5.Tag = funcion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox5.Text, EmpCodigo)
        If TextBox5.Tag = 0 Then
            Mensaje("Código no Existe..")
            TextBox5.Text = ""
            TextBox5.Focus()
        ElseIf TextBox5.Tag <> 0 Then
            ' The condition text joins the list code with the seller code from TextBox7.Tag. A 0
            ' result calls limpiarDetalle and sends focus back to the product field.
            If funcion.Validar_Tabla_Sin_Empresa("CODLISTA", "VENDEDORLISTAPRECIO", "CODLISTA = " & TextBox5.Tag & " " _
&" AND CODVENDEDOR ", TextBox7.Tag) = 0 Then
                Mensaje("El Vendedor no tiene cargada esta Lista " & TextBox5.Text & " ")
                limpiarDetalle()
                TextBox9.Focus()
                Return
            End If
            If funcion.Validar_Tabla("CODLISTA", "PRECIO", "CODLISTA = " & TextBox5.Tag & " " & _
                      " AND CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox17.Tag & " AND CODEMPRESA = " & EmpCodigo & " ---", "", EmpCodigo) = 0 Then
                Mensaje("Este Producto no tiene cargado Precio para esta Sucursal y la Lista " & TextBox5.Text & " ")
                TextBox5.Focus()
                Return
            End If
            If TxtMoneda3.Text <> "" Then 'Puse esta validacion por un problema 07-04-04

                ' The quantity is normalised before it goes into the SQL text: dots are dropped
                ' and the comma becomes the decimal point, so "1.234,5" becomes "1234.5". Text
                ' that still does not parse is sent as 0.
                Dim cantidadMod As String
                cantidadMod = TxtMoneda3.Text
                cantidadMod = cantidadMod.Replace(".", "")
                cantidadMod = cantidadMod.Replace(",", ".")
                Dim cantidadNum As Decimal
                If Decimal.TryParse(cantidadMod, NumberStyles.Number, CultureInfo.InvariantCulture, cantidadNum) Then
                    cantidadMod = cantidadNum.ToString(CultureInfo.InvariantCulture)
                Else
                    cantidadMod = "0"
                End If

                ' Checks that the quantity falls between a price row's CANTIDADDESDE and
                ' CANTIDADHASTA for this list, product and branch.
                If funcion.Validar_Tabla("CODLISTA", "PRECIO", "CODLISTA = " & TextBox5.Tag & " " & _
                          " AND CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox17.Tag & " " & _
                          " AND (" & cantidadMod & " BETWEEN CANTIDADDESDE AND CANTIDADHASTA) " & " AND CODEMPRESA = " & EmpCodigo & " ---", "", EmpCodigo) = 0 Then
                    Mensaje("La cantidad no se encuentra en el rango asignado a la Lista " & TextBox5.Text & " ")
                    TextBox5.Focus()
                    Return
                End If

            End If
            ' MakeDataSet reads TxtMoneda29 as the line's discount percentage, so it starts at 0
            ' for the new list.
            TxtMoneda29.Text = 0 'margen de rentabilidad , limpio porque al cambiar la lista  
            TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox5.Tag)

            'CONDICION PARA LA VALIDACION DEL PRECIO

            'si esta habilitada la condicion de que se puede modificar el precio
            '0 es que se puede modificar 0 es lo que esta en la base PRECIOFACTURAVENTA
            '2 no se puede modificar el precio menos o sea no puede facturar menos  
            'es decir si en la tabla precio esta cargado que el producto vale 1000 no debe 
            'permitir facturar menos 1000 

            If MODIFICAPRECIO = 0 And TxtMoneda4.Text = 0 _
            Then
                ' When price changes are allowed and no price came back for the branch, the
                ' suggestion is asked for again with 0 in place of the branch code.
                TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, 0, TextBox5.Tag)

                If TxtMoneda4.Text = 0 Then
                    Mensaje("Atención...El Producto no tiene un Precio Cargado...")
                End If

            End If

            Dim IvaEmp As Decimal

            TxtMoneda4.TextoSQL(TxtMoneda4.Text)


            precioventalista = TxtMoneda4.Text
            IvaEmp = TxtMoneda19.Text
            ' For a taxed client the IVA percentage in TxtMoneda19 is added, so 1000 at 10 gives
            ' 1100. For an exempt client the price is divided by the rate factor in TxtMoneda20,
            ' so 1100 / 1.1 gives 1000. A factor of 0 is turned into 1 first so the division
            ' cannot fail.
            If ClienteExento <> 1 Then
                TxtMoneda4.Text = System.Math.Round(precioventalista + ((precioventalista * IvaEmp) / 100), canDecimales)
            Else
                If CDec(TxtMoneda20.Text) = 0 Then TxtMoneda20.Text = 1
                TxtMoneda4.Text = System.Math.Round(precioventalista / (CDec(TxtMoneda20.Text)), canDecimales)
            End If
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            ' This adjusted price is what the MODIFICAPRECIO = 2 check compares a typed price
            ' against, and what MakeDataSet stores as precioventalista.
            precioventalista = TxtMoneda4.Text
            If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                Dim Cantidad As Decimal
                Dim Precio As Decimal
                Cantidad = TxtMoneda3.Text
                Precio = TxtMoneda4.Text
                'Aqui la cantidad al precio
                If MODIFICAPRECIO = 2 Then If Precio < precioventalista Then Mensaje("No puede ingresar precio menor al precio de lista sugerido") : TxtMoneda4.TextoSQL(precioventalista) : TxtMoneda4.Focus()
                ' Exempt clients always put the amount in TxtMoneda5. Other clients use TxtMoneda6
                ' unless the IVA percentage is 0. For example, 3 units at 1100 with IVA 10 give
                ' 3300 in TxtMoneda6 and 0 in TxtMoneda5.
                If ClienteExento <> 1 Then
                    If TxtMoneda19.Text = 0 Then
                        TxtMoneda5.TextoSQL(Cantidad * Precio)
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Cantidad * Precio)
                    End If
                Else
                    TxtMoneda5.TextoSQL(Cantidad * Precio)
                    TxtMoneda6.Text = 0
                End If
            End If
        End If
    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub
    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Enter

    End Sub

    Private Sub Label31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label31.Click

    End Sub

    Private Sub Label21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label21.Click

    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged

    End Sub

    Private Sub TxtMoneda30_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda30.TextChanged

    End Sub

    Private Sub Label72_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label72.Click

    End Sub

    Private Sub Borrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar1.Click

    End Sub
End Class
