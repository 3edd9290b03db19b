' Filters keystrokes and drives keyboard navigation for the product form's entry fields. Each
' KeyPress handler discards any character not found in Principal.StringCadena and moves focus to a
' fixed next field on Enter. On an asterisk, most handlers open Buscar_Tabla on one table and copy
' the shared results Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas into the
' field's Tag, its text and a description label. Those shared fields must be read right after
' Buscar_Tabla returns, because every lookup here writes to the same ones. Enter on the last field
' of some groups changes which of Panel0 to Panel4 is visible, and the KeyDown handlers let the Up
' and Down arrows move between a few text boxes.
Partial Public Class Producto
    Inherits System.Windows.Forms.Form

#Region "KeyPress y KeyDown"
    Private Sub TextBox11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        ' Asc gives the code of the typed character, so Enter arrives as 13 and an asterisk as 42.
        ' KeyAscii also works as a flag: setting it to 0 marks the key to be swallowed at the end
        ' of the handler.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the character is not in Principal.StringCadena, so only listed
        ' characters reach the Enter and asterisk branches. Both 13 and 42 must be in that list
        ' for those branches to run at all.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter keeps its code of 13, so it is never marked handled and still reaches the text
            ' box after focus moves. The Enter chain here runs TextBox11, TextBox13, TextBox14,
            ' TextBox25, TextBox7, TextBox8, TextBox9, TextBox10.
            If KeyAscii = 13 Then
                TextBox13.Focus()
            End If
            If KeyAscii = 42 Then
                ' Passes the table name, then the columns DESCATEGORIA, CODCATEGORIA and
                ' NUMCATEGORIA, a window title and a run of empty strings. The asterisk lookups in
                ' this file use this same argument layout.
                Buscar_Tabla("CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoría Producto", "", "", "", "", "", "", "", "", "", "", "", "")
                ' When Campo_clave_tablas is 0, the field's Tag, its text and Label47 all keep
                ' their previous values.
                If Campo_clave_tablas <> 0 Then
                    ' The key and the displayed number are kept apart: Campo_clave_tablas goes
                    ' into Tag and Campo_numero_tablas into the text. Code that reads this field
                    ' must pick the one it needs.
                    TextBox11.Tag = Campo_clave_tablas
                    TextBox11.Text = Campo_numero_tablas
                    Label47.Text = Campo_descripcion_tablas
                End If
                ' Zeroing the code swallows the asterisk, so it never lands in the field. This
                ' happens whether or not a row was picked.
                KeyAscii = 0
            End If
        End If
        ' Handled = True stops the text box from inserting the character. It covers both a
        ' rejected character and a consumed asterisk.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter passes focus on to TextBox14.
            If KeyAscii = 13 Then
                TextBox14.Focus()
            End If
            If KeyAscii = 42 Then
                ' Same lookup pattern on SUBCATEGORIAPRODUCTO. Results fill TextBox13 and Label48
                ' only when the returned key is not 0.
                Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub Categoría Producto", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox13.Tag = Campo_clave_tablas
                    TextBox13.Text = Campo_numero_tablas
                    Label48.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to TextBox25.
            If KeyAscii = 13 Then
                TextBox25.Focus()
            End If
            If KeyAscii = 42 Then
                ' MARCA lookup. On a non-zero key it fills TextBox14's Tag and text, and Label76.
                Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca ", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox14.Tag = Campo_clave_tablas
                    TextBox14.Text = Campo_numero_tablas
                    Label76.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox25_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to TextBox7.
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
            If KeyAscii = 42 Then
                ' The COLOR lookup passes NUMCOLOR as both the third and the fourth column
                ' argument, unlike the category lookups, which pass two different columns.
                Buscar_Tabla("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR", "Buscar Procedencia", "", "", "", "", "", "", "", "", "", "", "", "")
                ' Same check on the returned key, but compared with the string "0" instead of the
                ' number 0.
                If Campo_clave_tablas <> "0" Then
                    TextBox25.Tag = Campo_clave_tablas
                    TextBox25.Text = Campo_numero_tablas
                    Label75.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to TextBox8.
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
            If KeyAscii = 42 Then
                ' TALLE lookup, also passing NUMTALLE for both column arguments. A non-zero key
                ' fills TextBox7 and Label8.
                Buscar_Tabla("TALLE", "DESTALLE", "NUMTALLE", "NUMTALLE", "Buscar Medida", "", "", "", "", "", "", "", "", "", "", "", "")
                ' Compared with the string "0", as in the TextBox25 handler.
                If Campo_clave_tablas <> "0" Then
                    TextBox7.Tag = Campo_clave_tablas
                    TextBox7.Text = Campo_numero_tablas
                    Label8.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to TextBox9.
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
            If KeyAscii = 42 Then
                ' UNIDADMEDIDA lookup for TextBox8. Its description goes to Label10.
                Buscar_Tabla("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad de Medida", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = Campo_numero_tablas
                    Label10.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to TextBox10, the last field before the panel switch.
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
            If KeyAscii = 42 Then
                ' ESTADOPRODUCTO lookup. A non-zero key fills TextBox9 and Label12.
                Buscar_Tabla("ESTADOPRODUCTO", "DESESTADOPRODUCTO", "CODESTADOPRODUCTO", "NUMESTADOPRODUCTO", "Buscar Estado del Producto", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label12.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter on TextBox10 ends this group. Only Panel2 is left visible, so the panels act
            ' as pages with one shown at a time.
            If KeyAscii = 13 Then
                Panel0.Visible = False
                Panel1.Visible = False
                Panel2.Visible = True
                Panel3.Visible = False
                Panel4.Visible = False
                ' Focus is set after Panel2 is made visible, because a control on a hidden panel
                ' cannot take focus.
                Fecha1.Focus()
            End If
            If KeyAscii = 42 Then
                ' IVA lookup. A non-zero key fills TextBox10 and Label14.
                Buscar_Tabla("IVA", "DESIVA", "CODIVA", "NUMIVA", "Buscar IVA", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label14.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves from the date control to TextBox17.
            If KeyAscii = 13 Then
                TextBox17.Focus()
            End If
            ' Instead of a table lookup, an asterisk here shows Fecha1.Mensaje through
            ' Principal.Mensaje. KeyAscii stays 42, so Handled is not set for this key.
            If KeyAscii = 42 Then
                Principal.Mensaje(Fecha1.Mensaje)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves to TxtMoneda3. From there the chain continues to TxtMoneda6 and then
            ' TextBox22.
            If KeyAscii = 13 Then
                TxtMoneda3.Focus()
            End If
            If KeyAscii = 42 Then
                ' The description column passed here is PORCENTAJEDESCUENTO, so Label34 receives
                ' that column's value as the description.
                Buscar_Tabla("DESCUENTOPRODUCTO", "PORCENTAJEDESCUENTO", "CODDESCUENTO", "NUMDESCUENTO", "Buscar Descuento", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label34.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        ' Amount fields have no lookup. They only filter characters and pass focus on Enter.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to TxtMoneda6.
            If KeyAscii = 13 Then
                TxtMoneda6.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter leaves this short chain for TextBox22.
            If KeyAscii = 13 Then
                TextBox22.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves to TxtMoneda5, then on to TxtMoneda4, which closes the group.
            If KeyAscii = 13 Then
                TxtMoneda5.Focus()
            End If
            If KeyAscii = 42 Then
                ' MONEDA lookup. A non-zero key fills TextBox12 and Label21.
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox12.Tag = Campo_clave_tablas
                    TextBox12.Text = Campo_numero_tablas
                    Label21.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to TxtMoneda4.
            If KeyAscii = 13 Then
                TxtMoneda4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter here shows only Panel3 and then focuses TxtMoneda1. This starts the chain
            ' TxtMoneda1, TxtMoneda2, TxtMoneda10, TxtMoneda7, TxtMoneda8, TxtMoneda9,
            ' TxtMoneda11, TxtMoneda12, and then TextBox16.
            If KeyAscii = 13 Then
                Panel0.Visible = False
                Panel1.Visible = False
                Panel2.Visible = False
                Panel3.Visible = True
                Panel4.Visible = False
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConta1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Among the account fields, Enter follows TxtConta1, TxtConta4, TxtConta2, TxtConta3
            ' and then TextBox23, not their numeric order.
            If KeyAscii = 13 Then
                TxtConta4.Focus()
            End If
            If KeyAscii = 42 Then
                ' Looks up PLANCUENTAS. The number column is given as a SQL expression that
                ' converts NUMPLANCUENTA to VARCHAR. The sixth argument is a filter fragment on
                ' ASENTABLE that ends in "CODEMPRESA =", passed to Buscar_Tabla as written. All
                ' four account handlers use this same call.
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "CONVERT(VARCHAR,NUMPLANCUENTA)", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TxtConta1.Tag = Campo_clave_tablas
                    ' Account fields are filled through SetText rather than by assigning Text as
                    ' the plain text boxes are. The key still goes into Tag.
                    TxtConta1.SetText(Campo_numero_tablas)
                    Label31.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConta2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves from TxtConta2 to TxtConta3.
            If KeyAscii = 13 Then
                TxtConta3.Focus()
            End If
            If KeyAscii = 42 Then
                ' Same account lookup as TxtConta1. A non-zero key fills TxtConta2 and Label36.
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "CONVERT(VARCHAR,NUMPLANCUENTA)", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TxtConta2.Tag = Campo_clave_tablas
                    TxtConta2.SetText(Campo_numero_tablas)
                    Label36.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConta3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter leaves the account fields for TextBox23.
            If KeyAscii = 13 Then
                TextBox23.Focus()
            End If
            If KeyAscii = 42 Then
                ' Same account lookup. Results go to TxtConta3 and Label40.
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "CONVERT(VARCHAR,NUMPLANCUENTA)", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TxtConta3.Tag = Campo_clave_tablas
                    TxtConta3.SetText(Campo_numero_tablas)
                    Label40.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConta4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter jumps back to TxtConta2, which is why the order runs 1, 4, 2, 3.
            If KeyAscii = 13 Then
                TxtConta2.Focus()
            End If
            If KeyAscii = 42 Then
                ' Same account lookup. Results go to TxtConta4 and Label99.
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "CONVERT(VARCHAR,NUMPLANCUENTA)", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TxtConta4.Tag = Campo_clave_tablas
                    TxtConta4.SetText(Campo_numero_tablas)
                    Label99.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' First amount field on Panel3. Enter moves on to TxtMoneda2.
            If KeyAscii = 13 Then
                TxtMoneda2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter skips ahead to TxtMoneda10 rather than TxtMoneda3.
            If KeyAscii = 13 Then
                TxtMoneda10.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter returns to TxtMoneda7 after TxtMoneda10.
            If KeyAscii = 13 Then
                TxtMoneda7.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to TxtMoneda8.
            If KeyAscii = 13 Then
                TxtMoneda8.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to TxtMoneda9.
            If KeyAscii = 13 Then
                TxtMoneda9.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to TxtMoneda11.
            If KeyAscii = 13 Then
                TxtMoneda11.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to TxtMoneda12.
            If KeyAscii = 13 Then
                TxtMoneda12.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The method name spells Txtmoneda12, but the Handles clause binds it to TxtMoneda12. Visual
    ''' Basic names ignore case, so both refer to the same control.
    ''' </summary>
    Private Sub Txtmoneda12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter at the end of the Panel3 chain moves to TextBox16 without changing panels.
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down cycle focus around the ring TextBox1, TextBox2, TextBox3, TextBox15,
        ' TextBox19. For example, Down in TextBox19 wraps to TextBox1, and Up in TextBox1 wraps to
        ' TextBox19.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                ' Handled = True keeps the text box from also acting on the arrow key after focus
                ' has moved. Any key other than Up or Down passes through untouched.
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from TextBox2 goes to TextBox3. Up goes back to TextBox1.
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from TextBox3 goes to TextBox15, the fourth member of the ring.
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from TextBox15 goes to TextBox19. Up goes back to TextBox3.
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from TextBox19 closes the ring at TextBox1.
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        ' TextBox4 and TextBox5 form a separate chain from the ring. Up from TextBox4 goes to
        ' TextBox10, the last field of the first Enter chain, and Down goes to TextBox5.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from TextBox5 moves to TextBox6. Up returns to TextBox4.
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

#End Region

End Class
