' Gives the product form arrow-key movement between fields and checks typed codes against
' reference tables. Up and Down handlers move focus along fixed chains of fields and mark the key
' as handled. Validated handlers look up each code for the current company (EmpCodigo), fill the
' matching description label and pass any returned text to Principal.Mensaje. Several handlers act
' only while cmdGrabar is enabled, and the shared helper calls also receive cmdGrabar, so the save
' button's Enabled state is the state these checks share. The product code field can instead load
' an existing record, and clicking the picture passes the image and product text to
' Imagenes.MostrarImagen.
Partial Public Class Producto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' First chain, in Down order: TextBox5, TextBox6, TextBox11, TextBox13, TextBox14, TextBox25,
    ''' TextBox7, TextBox8, TextBox9, TextBox10, TextBox4. Each handler sends Up to the field before
    ''' it and Down to the field after it in that list. Setting e.Handled keeps the text box from
    ''' also acting on the arrow key. Every other key is left alone.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' TextBox14 hands Down to TextBox25, so TextBox25 sits between TextBox14 and TextBox7, as its
    ''' own handler confirms.
    ''' </summary>
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox25.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox25_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox25.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox25.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' TextBox10 is the last field in this chain, and Down leaves to TextBox4.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Second chain, in Down order: Fecha1, TextBox17, TxtMoneda3, TxtMoneda6, TextBox22,
    ''' TextBox12, TxtMoneda5, TxtMoneda4, then back to Fecha1. Up from Fecha1 and Down from
    ''' TxtMoneda4 close this chain into a loop. Handling the key here also keeps Fecha1 from acting
    ''' on the arrow itself.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox17.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda6.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down from TxtMoneda6 leaves to TextBox22, which TextBox12 reaches by Up, so TextBox22 sits
    ''' between them in the loop.
    ''' </summary>
    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox22.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox22.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda4.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down from TxtMoneda4 wraps around to Fecha1, closing the loop.
    ''' </summary>
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' For the account fields, Down cycles TxtConta1 → TxtConta4 → TxtConta2 → TxtConta3 →
    ''' TxtConta1. Up targets are set per handler: from here Up goes to TxtConta3.
    ''' </summary>
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta3.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta4.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' From TxtConta2, Up goes to TxtConta1 and Down goes to TxtConta3.
    ''' </summary>
    Private Sub TxtConta2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtConta3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' TxtConta4 is entered by Down from TxtConta1, and Up goes back there.
    ''' </summary>
    Private Sub TxtConta4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta2.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' For the money fields, Down runs TxtMoneda1, 2, 10, 7, 8, 9, 11, 12 and then leaves for
    ''' TextBox16. Up from TxtMoneda1 goes to TxtMoneda9.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda9.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda10.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Field numbers do not follow screen order: TxtMoneda10 sits between TxtMoneda2 and
    ''' TxtMoneda7. When renaming controls, keep the targets in every neighbouring handler in step.
    ''' </summary>
    Private Sub TxtMoneda10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda7.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda10.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda8.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda7.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda9.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda8.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda11.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda9.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda12.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' VB names are not case-sensitive, so the lowercase spelling of the method name makes no
    ''' difference. The Handles clause binds it to TxtMoneda12, and Down leaves this group for
    ''' TextBox16.
    ''' </summary>
    Private Sub Txtmoneda12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' Passes the code field, TextBox2 and the product and barcode column names to
    ''' crear_validated_codigo, then shows the text it returns. The Enabled test comes after that
    ''' call, so any change the call makes to cmdGrabar decides whether the lookup branch runs.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Principal.Mensaje(Principal.funcion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", EmpCodigo))
        If Not (cmdGrabar.Enabled) Then
            ' A new Button and a new Label are passed here, so whatever the helper does to those
            ' arguments affects controls that are not on the form. Only TextBox1 and the returned
            ' message are real.
            Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(New Windows.Forms.Button, Me.TextBox1, New Windows.Forms.Label, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo))
            ' Val reads the leading number of the Tag's text: "42" gives 42, "12abc" gives 12, and
            ' text with no leading digits gives 0. That number is what AsignarDataBindsBuscar
            ' receives.
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' The catalogue fields below share this pattern. Each passes the save button, the field,
        ' its description label, then column and table names, then EmpCodigo, and the helper's
        ' returned text goes to Principal.Mensaje. Here TextBox4 is checked against FAMILIA, with
        ' Label25 as its label.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox4, Me.Label25, "CODFAMILIA", "FAMILIA", "DESFAMILIA", "NUMFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox5, Me.Label19, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox6, Me.Label24, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        ' TextBox11 is checked against CATEGORIAPRODUCTO, and TextBox13 below against
        ' SUBCATEGORIAPRODUCTO. Each has its own label.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox11, Me.Label47, "CODCATEGORIA", "CATEGORIAPRODUCTO", "DESCATEGORIA", "NUMCATEGORIA", EmpCodigo))
    End Sub
    Private Sub TextBox13_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox13, Me.Label48, "CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "NUMSUBCATEGORIA", EmpCodigo))
    End Sub
    Private Sub TextBox14_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox14, Me.Label76, "CODMARCA", "MARCA", "DESMARCA", "NUMMARCA", EmpCodigo))
    End Sub
    Private Sub TextBox25_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox25.Validated
        ' Colour codes are checked directly here instead of through the shared helper. Nothing
        ' happens unless cmdGrabar is enabled, so when saving is off Label75 keeps its previous
        ' text.
        If Me.cmdGrabar.Enabled Then
            ' Empty input is accepted: it clears the label with no query and no message.
            If TextBox25.Text = "" Then
                Label75.Text = ""
            Else
                ' A valid code costs two queries. The first confirms that NUMCOLOR exists for this
                ' company, and the second fetches its DESCOLOR. Both use the typed text unchanged
                ' as the key.
                If Principal.funcion.Validar_Tabla_cod_string("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox25.Text, EmpCodigo) = True Then
                    Label75.Text = Principal.funcion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox25.Text, EmpCodigo)
                Else
                    ' For an unknown code the message is shown first. Then both the field and the
                    ' label are emptied, so no stale description stays next to a blank code.
                    Principal.Mensaje("Código no existe")
                    TextBox25.Text = ""
                    Label75.Text = ""
                End If
            End If
        End If

    End Sub
    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Same flow as the colour field, checked against TALLE, with Label8 as the description.
        If Me.cmdGrabar.Enabled Then
            If TextBox7.Text = "" Then
                Label8.Text = ""
            Else
                If Principal.funcion.Validar_Tabla_cod_string("NUMTALLE", "TALLE", "NUMTALLE", Me.TextBox7.Text, EmpCodigo) = True Then
                    Label8.Text = Principal.funcion.Descripcion_Tabla("DESTALLE", "TALLE", "NUMTALLE", Me.TextBox7.Text, EmpCodigo)
                Else
                    Principal.Mensaje("Código no existe")
                    TextBox7.Text = ""
                    Label8.Text = ""
                End If
            End If
        End If

    End Sub
    Private Sub TextBox8_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox8, Me.Label10, "CODMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", "NUMMEDIDA", EmpCodigo))
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox9, Me.Label12, "CODESTADOPRODUCTO", "ESTADOPRODUCTO", "DESESTADOPRODUCTO", "NUMESTADOPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        ' TextBox10 is the last field of the first chain and is checked against IVA, with Label14
        ' as its label.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox10, Me.Label14, "CODIVA", "IVA", "DESIVA", "NUMIVA", EmpCodigo))
    End Sub

    Private Sub TextBox12_Validated(sender As Object, e As System.EventArgs) Handles TextBox12.Validated
        ' The currency code is checked against MONEDA, with Label21 as its label.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox12, Me.Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        ' DecimalMoneda runs unconditionally after the lookup: it runs whether or not the code was
        ' found and whether or not saving is enabled.
        DecimalMoneda()
    End Sub

    Private Sub Fecha1_Validated(sender As Object, e As EventArgs) Handles Fecha1.Validated
        ' Fecha1 supplies its own message text through its Mensaje property. That text goes to the
        ' same Principal.Mensaje as the other checks.
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub TextBox17_Validated(sender As Object, e As System.EventArgs) Handles TextBox17.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox17, Me.Label34, "CODDESCUENTO", "DESCUENTOPRODUCTO", "''), (PORCENTAJEDESCUENTO", "NUMDESCUENTO", EmpCodigo))
    End Sub
    Private Sub TextBox19_Validated(sender As Object, e As System.EventArgs) Handles TextBox19.Validated
        ' The description argument here is an SQL expression, not a single column. It joins the
        ' trimmed APELLIDO and NOMBRE with a space.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox19, Me.Label74, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo))
    End Sub


    Private Sub TxtConta1_Validated(sender As Object, e As System.EventArgs) Handles TxtConta1.Validated
        ' The account lookup runs before the edit check, so Tag is refreshed on every validation
        ' even when saving is off. The code below treats a Tag of 0 as "not found".
        TxtConta1.Tag = Principal.funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", Me.TxtConta1.Cuenta, Principal.EmpCodigo)

        If cmdGrabar.Enabled Then
            If TxtConta1.Tag = 0 Then
                ' For a missing account the field is cleared through its Reset property rather
                ' than its text. The label is emptied before the message is shown.
                TxtConta1.Reset = True
                Label31.Text = ""
                Principal.Mensaje("Código no existe")
            Else
                ' On a match the account is written back with SetText. The description is then
                ' fetched by CODPLANCUENTA using the key stored in Tag, not the typed account, so
                ' this lookup depends on the first one.
                TxtConta1.SetText(TxtConta1.Cuenta)
                Label31.Text = Principal.funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
            End If
        End If
    End Sub
    Private Sub TxtConta2_Validated(sender As Object, e As System.EventArgs) Handles TxtConta2.Validated
        ' Same flow as TxtConta1, with Label36 as the description.
        TxtConta2.Tag = Principal.funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, Principal.EmpCodigo)
        If cmdGrabar.Enabled Then
            If TxtConta2.Tag = 0 Then
                TxtConta2.Reset = True
                Label36.Text = ""
                Principal.Mensaje("Código no existe")
            Else
                TxtConta2.SetText(TxtConta2.Cuenta)
                Label36.Text = Principal.funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta2.Tag, EmpCodigo)
            End If
        End If
    End Sub
    Private Sub TxtConta3_Validated(sender As Object, e As System.EventArgs) Handles TxtConta3.Validated
        ' Same flow as TxtConta1, with Label40 as the description.
        TxtConta3.Tag = Principal.funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta3.Cuenta, Principal.EmpCodigo)
        If cmdGrabar.Enabled Then
            If TxtConta3.Tag = 0 Then
                TxtConta3.Reset = True
                Label40.Text = ""
                Principal.Mensaje("Código no existe")
            Else
                TxtConta3.SetText(TxtConta3.Cuenta)
                Label40.Text = Principal.funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta3.Tag, EmpCodigo)
            End If
        End If
    End Sub
    Private Sub TxtConta4_Validated(sender As Object, e As System.EventArgs) Handles TxtConta4.Validated
        ' Same flow as TxtConta1, with Label99 as the description.
        TxtConta4.Tag = Principal.funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta4.Cuenta, Principal.EmpCodigo)
        If cmdGrabar.Enabled Then
            If TxtConta4.Tag = 0 Then
                TxtConta4.Reset = True
                Label99.Text = ""
                Principal.Mensaje("Código no existe")
            Else
                TxtConta4.SetText(TxtConta4.Cuenta)
                Label99.Text = Principal.funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta4.Tag, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub Producto_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' Repaints the picture box each time the form becomes the active window.
        PictureBox1.Refresh()
    End Sub
    Private Sub PictureBox1_Click(sender As Object, e As System.EventArgs) Handles PictureBox1.Click

        ' Passes the Color values of TopLeftColor and BottomRightColor, the captions for the code
        ' and the description, and the code. It also passes TextBox2 and TextBox3 joined with one
        ' space, so "Bolt" and "M6" become "Bolt M6", then the current image and direccionImagen.
        Imagenes.MostrarImagen(TopLeftColor.Color, BottomRightColor.Color, "Código", "Descripción", TextBox1.Text, TextBox2.Text & " " & TextBox3.Text, PictureBox1.Image, direccionImagen)

    End Sub

End Class
