' Handles keyboard entry and field checks for the promotions form. Code and date boxes filter
' keystrokes, and boxes move focus on Enter or the arrow keys. Leaving a code box checks the typed
' code against a database table. Typing * in a code box opens MdBuscador.Buscar_Tabla, and the
' chosen key, number and description are read back from the shared Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas values into the box's Tag, Text and a label.
' Lookups here store the matched table key in the box's Tag, with 0 meaning no match. Enter in
' TxtMoneda4 saves through GrabarPROMOCIONES, and * in the date box fills in today's date.
Partial Public Class Promociones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Helper whose Validar_Tabla and Descripcion_Tabla calls turn a typed code into a table key
    ''' and a description for TextBox3, TextBox9, TextBox10 and TextBox8.
    ''' </summary>
    Private sentFuncion As Funcion.Funcion
    ''' <summary>
    ''' Set to True whenever RadioButton1 changes, just before VerificarDatos runs.
    ''' </summary>
    Private CargarDatos As Boolean
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    ''' <summary>
    ''' Holds the RadioButton1 choice as text: 0 while it is checked, 1 when it is not.
    ''' </summary>
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Sits in the arrow-key chain between TextBox3 above and TextBox9 below, and has no key filter
    ''' of its own.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Passed to each validacion_codigo_tabla_dependiente call together with the code box and its
    ''' description label.
    ''' </summary>
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        ' Date entry box. A key outside Permitido is flagged by setting KeyAscii to 0 and is
        ' swallowed further down. e.KeyChar itself is never changed, so a key is either inserted
        ' as typed or dropped.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Permitido As Object
        Permitido = "/0123456789" & Chr(8) & Chr(13) & "*" ' establece en Permitido cuales son los
        ' caracteres que son permitidos en este sentido: numeros, la tecla de retroceso (8) y
        ' la tecla enter(13)
        If InStr(CStr(Permitido), Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves focus to TextBox4 but is not marked handled. Leaving the box fires
            ' TextBox6_Validated.
            If KeyAscii = 13 Then
                'aqui pasa al siguiente campo 
                TextBox4.Focus()
            End If
        End If
        ' * replaces the whole text with today's date in the current culture's short date format
        ' and is swallowed, so the asterisk never appears. Because it is not a digit, it also
        ' skips the slash step below.
        If KeyAscii = 42 Then
            TextBox6.Text = Now.ToShortDateString
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

        ' This runs after the key is accepted but before the character is inserted, so the slash
        ' goes in ahead of the typed digit. With "12" in the box, typing 3 gives "12/3". Lengths 2
        ' and 5 mark the ends of the first two two-digit groups. Only a typed digit adds it, so
        ' backspace, Enter and rejected keys never do. A slash already at the end is not
        ' doubled.
        If (KeyAscii >= 48 And KeyAscii <= 57) And (Not TextBox6.Text.Trim.EndsWith("/")) And ((TextBox6.Text.Trim.Length = 2) Or (TextBox6.Text.Trim.Length = 5)) Then
            TextBox6.AppendText("/")
        End If
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' An empty box is accepted as is. Otherwise, text that IsDate accepts is rewritten through
        ' CDate and CStr. For a value with no time part, that gives the culture's short date form.
        If TextBox6.Text <> ("") Then
            If IsDate(TextBox6.Text) Then
                TextBox6.Text = CStr(CDate(TextBox6.Text))
            Else
                ' Text that is not a date is cleared and focus is pulled back, so the user cannot
                ' leave with a bad date. The cleared box then passes on the next check, since
                ' empty is allowed.
                Mensaje("La fecha no es correcta")
                TextBox6.Text = ""
                TextBox6.Focus()
            End If
        End If
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown

        ' Up goes to TextBox2, and Down goes to TextBox4, the same field Enter moves to.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()

        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        ' TextBox1 is only entered or left by arrow keys here: Up to TextBox3, Down to TextBox9.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub


    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub dGdetalle_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles dGdetalle.Move

    End Sub


    Private Sub dGdetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGdetalle.Navigate

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        ' Enter moves to TxtMoneda4 without marking the key handled. Apart from a NUL character,
        ' no key is swallowed here.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click

    End Sub

    Private Sub TextBox3_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' Blank text resets Tag to 0 and clears Label15, so no earlier product stays linked.
        ' Non-blank text is looked up in PRODUCTOS by CODIGOBARRA within EmpCodigo. A 0 result
        ' keeps the old Label15 text and does not return focus, so the user can move on with Tag
        ' at 0.
        If TextBox3.Text.Trim <> "" Then
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox3.Text, EmpCodigo) 'Usamos esta funcion para validar si el codigo ingresado se encuentra en las tablas. Si se encuentra TextBox3.Tag recibe el codigo de la tabla
            If TextBox3.Tag = 0 Then
                Mensaje("Código no existe")
            Else
                Label15.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox3.Text, EmpCodigo) 'Usamos esta funcion para mostrar la descripcion del codigo relacionado en las diversas tablas
            End If
        Else
            TextBox3.Tag = 0
            Label15.Text = ""
        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        ' Up returns to TextBox5 and Down goes on to TextBox8, matching the Enter order.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Permitido allows letters including ñ and accented vowels, the symbols / & # @, digits,
        ' backspace, Enter and *. The comparison is binary, so both cases are listed. Any other
        ' key, such as a space or a hyphen, is dropped.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Permitido As Object
        Permitido = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & "*" ' establece en Permitido cuales son los
        ' caracteres que son permitidos en este sentido: numeros, la tecla de retroceso (8) y
        ' la tecla enter(13)
        If InStr(CStr(Permitido), Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
            ' * opens the product search over PRODUCTOS, keyed by CODPRODUCTO and showing
            ' DESPRODUCTO and CODIGOBARRA, plus a column built from ISNULL(CODIGOORIGINAL,'')
            ' titled Código Original. A nonzero Campo_clave_tablas after the call counts as a pick
            ' and fills Tag, Text and Label15. The * is swallowed whether or not a row was picked.
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label15.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        ' Enter moves to TxtMoneda5, the same field the Down arrow reaches.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown

        ' Up goes to TextBox10 rather than back to TxtMoneda4, so the arrow path here is not the
        ' reverse of TxtMoneda4's Down, which leads to TxtMoneda2.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        ' Enter moves on to TextBox5 without marking the key handled.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown

        ' Down goes to TxtMoneda2, while Enter in this box saves instead of moving.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub


    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter runs GrabarPROMOCIONES directly, so the promotion is saved with whatever the other
        ' fields hold at that moment, and focus stays in this box.
        If KeyAscii = 13 Then
            GrabarPROMOCIONES()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

        ' Up goes to TxtMoneda2 and Down to TextBox3.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        ' Branch code box. Allowed keys come from the shared StringCadena set rather than a local
        ' list. The rejected-key flag is set before Enter and * are tested, so Enter or * only act
        ' when StringCadena contains them.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        ' The branch search opens only while the box is editable. A nonzero Campo_clave_tablas
        ' fills Tag, Text and Label21, and the * is swallowed whether or not a row was picked.
        If KeyAscii = 42 And TextBox5.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' Leaving the box passes cmdEliminar, the box, Label21 and the SUCURSAL column names to
        ' validacion_codigo_tabla_dependiente, and hands its returned text to Mensaje. Unlike the
        ' other code boxes, no Validar_Tabla lookup follows.
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox5, Label21, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        ' Up goes to TxtMoneda3, and Down goes to TextBox2, the same field Enter reaches.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label24.Click

    End Sub

    Private Sub Label25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label25.Click

    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        ' Down skips TextBox10 and goes straight to TxtMoneda2, though TextBox10's Up returns
        ' here.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        ' Uses the same allowed characters as TextBox3, and Enter moves on to TxtMoneda2, passing
        ' over TextBox10.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Permitido As Object
        Permitido = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & "*" ' establece en Permitido cuales son los
        If InStr(CStr(Permitido), Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda2.Focus()
            End If
            ' * opens the customer type search over TIPOCLIENTE and, on a nonzero key, fills Tag,
            ' Text and Label26. The asterisk is never inserted.
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label26.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Two checks run in order. First, validacion_codigo_tabla_dependiente runs with the
        ' TIPOCLIENTE columns, and its returned text goes to Mensaje. Then a Validar_Tabla lookup
        ' by NUMTIPOCLIENTE overwrites Tag. A blank box skips the second step and leaves Tag as it
        ' was. A failed lookup sets Tag to 0 without returning focus.
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox9, Label26, "CODTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", "NUMTIPOCLIENTE", EmpCodigo))
        If TextBox9.Text.Trim <> "" Then
            TextBox9.Tag = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox9.Text, EmpCodigo) 'Usamos esta funcion para validar si el codigo ingresado se encuentra en las tablas. Si se encuentra TextBox9.Tag recibe el codigo de la tabla
            If TextBox9.Tag = 0 Then
                Mensaje("Código no existe")
            Else
                Label26.Text = sentFuncion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox9.Text, EmpCodigo) 'Usamos esta funcion para mostrar la descripcion del codigo relacionado en las diversas tablas
            End If
        End If
    End Sub

    Private Sub TextBox5_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown

        ' Up goes to TextBox9 and Down to TxtMoneda2.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Uses the same character filter as TextBox3. * searches SUBCATEGORIAPRODUCTO and, on a
        ' nonzero key, fills Tag, Text and Label28.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Permitido As Object
        Permitido = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & "*" ' establece en Permitido cuales son los
        If InStr(CStr(Permitido), Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda2.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub-Categoría", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label28.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        ' Works like TextBox9_Validated, but for SUBCATEGORIAPRODUCTO by NUMSUBCATEGORIA, and a
        ' failed lookup also pulls focus back to the box.
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox10, Label28, "CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "NUMSUBCATEGORIA", EmpCodigo))
        If TextBox10.Text.Trim <> "" Then
            TextBox10.Tag = sentFuncion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", TextBox10.Text, EmpCodigo) 'Usamos esta funcion para validar si el codigo ingresado se encuentra en las tablas. Si se encuentra TextBox10.Tag recibe el codigo de la tabla
            If TextBox10.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox10.Focus()
            Else
                Label28.Text = sentFuncion.Descripcion_Tabla("DESSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", TextBox10.Text, EmpCodigo) 'Usamos esta funcion para mostrar la descripcion del codigo relacionado en las diversas tablas
            End If
        End If
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown

        ' Up returns to TextBox3 and Down goes to TxtMoneda3, matching Enter.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        ' Uses the same filter and the same SUBCATEGORIAPRODUCTO search as TextBox10, but the
        ' description goes into Label23, so the two boxes hold separate subcategory picks.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Permitido As Object
        Permitido = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & "*" ' establece en Permitido cuales son los
        If InStr(CStr(Permitido), Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda3.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub-Categoría", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = Campo_numero_tablas
                    Label23.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        ' The dependent check with the subcategory columns runs first, then the NUMSUBCATEGORIA
        ' lookup sets Tag. A 0 result shows the message and refocuses the box. A blank box leaves
        ' Tag unchanged.
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox8, Label23, "CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "NUMSUBCATEGORIA", EmpCodigo))
        If TextBox8.Text.Trim <> "" Then
            TextBox8.Tag = sentFuncion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", TextBox8.Text, EmpCodigo) 'Usamos esta funcion para validar si el codigo ingresado se encuentra en las tablas. Si se encuentra TextBox8.Tag recibe el codigo de la tabla
            If TextBox8.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox8.Focus()
            Else
                Label23.Text = sentFuncion.Descripcion_Tabla("DESSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", TextBox8.Text, EmpCodigo) 'Usamos esta funcion para mostrar la descripcion del codigo relacionado en las diversas tablas
            End If
        End If

    End Sub

    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        ' A blank amount becomes 0 and is passed to TxtMoneda1.TextoSQL, so later reads of this
        ' box see a number instead of an empty string. Non-blank text is left untouched.
        If TxtMoneda1.Text.Trim = "" Then
            TxtMoneda1.Text = 0
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        End If
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Nuevo()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' CheckedChanged also fires when RadioButton1 is unchecked because another option in its
        ' container was chosen, so TextBox11 follows both directions. For example, checking it
        ' gives 0, and choosing RadioButton2 gives 1.
        If RadioButton1.Checked = True Then
            TextBox11.Text = 0
        Else
            TextBox11.Text = 1
        End If
        ' CargarDatos is raised before VerificarDatos runs, so that call sees it set.
        CargarDatos = True
        VerificarDatos()
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

    End Sub

    Private Sub TextBox1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseClick

    End Sub
End Class
