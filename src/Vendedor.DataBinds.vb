' Fills the seller form from one description record and handles keystrokes in its entry fields.
' AsignarDataBinds and AsignarDataBindsBuscar fetch that record through
' sentVendedor.DsRecorrerDescripcion into the shared dtDescripcion table and bind each control to
' a column. They then call LimpiarDatabinds, so the controls keep the values the bindings pushed
' in but are no longer tied to the table. Lookup fields hold the row key in Tag, the visible
' number in Text and the description in a neighbouring label. The KeyPress handlers drop
' characters outside Principal.StringCadena, move focus on Enter, and on '*' open MdBuscador and
' write the chosen key, number and description into that same Tag/Text/label trio.
Partial Public Class Vendedor
    Inherits System.Windows.Forms.Form

#Region "Procedimientos"
    ''' <summary>
    ''' Removes the bindings both fill methods add, plus the form's own bindings and TextBox13's
    ''' bindings, which neither fill method sets. Removing a WinForms binding does not reset the
    ''' property, so controls keep what they last displayed. It runs before each fill because adding
    ''' a second binding for the same control property throws. It runs again after each fill so
    ''' edits are not written back to the tables.
    ''' </summary>
    Private Sub LimpiarDatabinds()

        ' Form-level bindings are cleared too, although neither fill method in this class adds
        ' any.
        Me.DataBindings.Clear()

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()

        TextBox13.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()

        ' These labels show the circuit descriptions for slots 4, 3 and 2, plus the tipo and
        ' sucursal descriptions. Every control bound below must appear in this list, or the next
        ' fill's Add for that property fails.
        Label29.DataBindings.Clear()
        Label27.DataBindings.Clear()
        Label25.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()

        ' These are the circuit code boxes for slots 8 to 5 and the supervisor, with their
        ' description labels. The control numbers run opposite to the slot numbers, as the
        ' bindings below show.
        TextBox10.DataBindings.Clear()
        TextBox19.DataBindings.Clear()
        TextBox20.DataBindings.Clear()
        TextBox21.DataBindings.Clear()
        TextBox22.DataBindings.Clear()
        Label13.DataBindings.Clear()
        Label24.DataBindings.Clear()  'Descripcion
        Label31.DataBindings.Clear()
        Label33.DataBindings.Clear()
        Label35.DataBindings.Clear()
        Label37.DataBindings.Clear()

        TextBox24.DataBindings.Clear() 'Punto de Venta
        CheckBox1.DataBindings.Clear() 'Estado

        Label18.DataBindings.Clear()
        TextBox11.DataBindings.Clear() 'TextBox Cobrador
        TextBox12.DataBindings.Clear() 'TextBox Zona
        Label19.DataBindings.Clear() 'Descripcion Zona

        TxtMoneda1.DataBindings.Clear() 'Maximo
        TxtMoneda2.DataBindings.Clear() 'Minimo

        ' Escala and centro controls are bound by both fill methods, so they must be cleared here
        ' like the rest.
        TextBox23.DataBindings.Clear() 'Codigo Escala
        Label39.DataBindings.Clear() 'Descripcion Escala
        TextBox26.DataBindings.Clear() 'Codigo Centro
        Label44.DataBindings.Clear() 'Descripcion Centro
    End Sub
    ''' <summary>
    ''' Loads the seller on the current row of dtCodigo, which is read through a temporary binding
    ''' rather than passed in. It shows the fields of the fetched record and then detaches every
    ''' binding, leaving a snapshot on screen.
    ''' </summary>
    Private Sub AsignarDataBinds()
        ' The form starts with no bindings, so none of the Adds below collide with ones left by an
        ' earlier fill.
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtCodigo, "CODVENDEDOR"))
        ' This empties the rows of the table dtDescripcion still points to, before the variable is
        ' pointed at the new table. No control is bound to the old table at this moment, because
        ' the bindings were just cleared.
        dtDescripcion.Rows.Clear()
        ' The returned table replaces dtDescripcion, so every binding below reads from the newly
        ' fetched record.
        dtDescripcion = sentVendedor.DsRecorrerDescripcion(Val(TextBox1.Tag))
        ' TextBox1 ends up with two sources: Tag keeps the key from dtCodigo and Text shows
        ' NUMVENDEDOR from the fetched record.
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESVENDEDOR"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DIRECCION"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TELEFONO"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CELULAR"))
        ' Here the trio pattern starts, for example TextBox6.Tag = CODTIPOVENDEDOR, Text =
        ' NUMTIPOVENDEDOR and Label9 = DESTIPOVENDEDOR. This is exactly what TextBox6_KeyPress
        ' writes after a lookup, so both paths leave the field in the same shape.
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODTIPOVENDEDOR"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOVENDEDOR"))
        Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESTIPOVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSALPERTENECE"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSALPERTENECE"))
        Label10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSALPERTENECE"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSALPRODUCTO"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSALPRODUCTO"))
        Label11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSALPRODUCTO"))
        ' TextBox9 has no number column: Text shows DESUSUARIO, which matches what its lookup
        ' writes.
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "USUARIO"))
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESUSUARIO"))
        TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUPERVISOR"))
        TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUPERVISOR"))
        Label13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUPERVISOR"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOBRADOR"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCOBRADOR"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODZONA"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMZONA"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESZONA"))
        Label18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOBRADOR"))
        ' MAXIMO and MINIMO fill the two TxtMoneda controls, whose text is handed to TextoSQL
        ' further down.
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "MAXIMO"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "MINIMO"))
        TextBox24.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PUNTOEXPEDISION"))
        TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NROCELULAR"))
        ' This starts eight circuit slots. Slots 1 to 4 go to TextBox15 to TextBox18, while slots
        ' 5 to 8 go to TextBox22 down to TextBox19 and Label37 down to Label31.
        TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO"))
        TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO"))
        Label24.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO"))
        TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO2"))
        TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO2"))
        Label25.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO2"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO3"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO3"))
        Label27.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO3"))
        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO4"))
        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO4"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO4"))
        TextBox22.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO5"))
        TextBox22.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO5"))
        Label37.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO5"))
        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO6"))
        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO6"))
        Label35.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO6"))
        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO7"))
        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO7"))
        Label33.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO7"))
        TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO8"))
        TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO8"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO8"))
        ' ESTADO is bound to Checked rather than Text, so the checkbox reflects the record's
        ' state.
        CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "ESTADO"))

        ' Escala and centro follow the same Tag/Text/label pattern as the other lookups.
        TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODESCALA"))
        TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMESCALA"))
        Label39.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESESCALA"))
        TextBox26.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCENTRO"))
        TextBox26.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCENTRO"))
        Label44.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCENTRO"))


        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        ' This detaches everything, including TextBox1.Tag's link to dtCodigo. The screen keeps
        ' the values, but later edits no longer reach dtDescripcion or dtCodigo through bindings.
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Performs the same fill as AsignarDataBinds, but the seller key comes from parametro instead
    ''' of dtCodigo's current row. TextBox1.Tag is not bound here, so it keeps whatever value it
    ''' held before this call.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        ' DataTable.Clear empties the old table's rows, which matches the Rows.Clear in
        ' AsignarDataBinds.
        dtDescripcion.Clear()
        ' The key goes to DsRecorrerDescripcion exactly as received, without going through a Tag
        ' and Val.
        dtDescripcion = sentVendedor.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESVENDEDOR"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DIRECCION"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TELEFONO"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CELULAR"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODTIPOVENDEDOR"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOVENDEDOR"))
        Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESTIPOVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSALPERTENECE"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSALPERTENECE"))
        Label10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSALPERTENECE"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSALPRODUCTO"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSALPRODUCTO"))
        Label11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSALPRODUCTO"))
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "USUARIO"))
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESUSUARIO"))
        TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUPERVISOR"))
        TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUPERVISOR"))
        Label13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUPERVISOR"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOBRADOR"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCOBRADOR"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODZONA"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMZONA"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESZONA"))
        Label18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOBRADOR"))
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "MAXIMO"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "MINIMO"))
        TextBox24.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PUNTOEXPEDISION"))
        TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NROCELULAR"))
        TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO"))
        TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO"))
        Label24.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO"))
        TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO2"))
        TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO2"))
        Label25.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO2"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO3"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO3"))
        Label27.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO3"))
        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO4"))
        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO4"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO4"))
        TextBox22.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO5"))
        TextBox22.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO5"))
        Label37.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO5"))
        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO6"))
        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO6"))
        Label35.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO6"))
        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO7"))
        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO7"))
        Label33.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO7"))
        TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIRCUITO8"))
        TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCIRCUITO8"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIRCUITO8"))
        ' From here to the end, the order differs from AsignarDataBinds: TextoSQL runs before the
        ' escala and centro bindings are added.
        CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "ESTADO"))

        ' TextoSQL runs while the MAXIMO and MINIMO bindings are still attached, before the final
        ' detach.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODESCALA"))
        TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMESCALA"))
        Label39.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESESCALA"))
        TextBox26.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCENTRO"))
        TextBox26.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCENTRO"))
        Label44.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCENTRO"))
        ' As in AsignarDataBinds, this leaves the values on screen with no bindings attached.
        LimpiarDatabinds()
    End Sub
#End Region

#Region "Vendedor_Botones"
    ''' <summary>
    ''' Asc gives the key's character code, and Chr turns it back into a one-character string for
    ''' InStr, which returns 0 when the character is absent. For example, if StringCadena lacks "x",
    ''' pressing x gives InStr 0, KeyAscii becomes 0 and the key is discarded. Enter (13) moves to
    ''' TextBox2 only if StringCadena contains it, because the filter runs first.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
        End If
        ' KeyAscii 0 is the discard marker. Enter itself is not suppressed; it only moves focus as
        ' a side effect.
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The same filter applies here; Enter moves to TextBox3.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox3.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The same filter applies here; Enter moves to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox4.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The same filter applies here; Enter moves to TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox5.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The same filter applies here; Enter moves to TextBox6, the first lookup field.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox6.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter jumps to TextBox14, skipping the lookup fields TextBox7 to TextBox13. '*' (code 42)
    ''' opens a search, but only if StringCadena includes '*'.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox14.Focus()
            If KeyAscii = 42 Then
                ' The arguments are the table, description column, key column, number expression
                ' and dialog title, with the remaining parameters left empty. The result is read
                ' back from MdBuscador's shared fields Campo_clave_tablas and Campo_numero_tablas.
                MdBuscador.Buscar_Tabla("TIPOVENDEDOR", "DESTIPOVENDEDOR", "CODTIPOVENDEDOR", "RTRIM(NUMTIPOVENDEDOR)", "Buscar Tipo Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A zero key leaves Tag, Text and the label exactly as they were.
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox6.Tag = MdBuscador.Campo_clave_tablas
                    TextBox6.Text = MdBuscador.Campo_numero_tablas
                    ' The description is read again from the table by key and by
                    ' Principal.EmpCodigo, rather than taken from the search result.
                    Label9.Text = Principal.funcion.Descripcion_Tabla("DESTIPOVENDEDOR", "TIPOVENDEDOR", "CODTIPOVENDEDOR", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                End If
                ' The '*' is swallowed so it never lands in the text box.
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves to TextBox8. '*' searches the SUCURSAL table and fills the trio bound to
    ''' CODSUCURSALPERTENECE.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox8.Focus()
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "RTRIM(NUMSUCURSAL)", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox7.Tag = MdBuscador.Campo_clave_tablas
                    TextBox7.Text = MdBuscador.Campo_numero_tablas
                    Label10.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves to TextBox10. '*' searches the same SUCURSAL table as TextBox7 under a different
    ''' title, and the result lands in TextBox8 and Label11, which are bound to CODSUCURSALPRODUCTO.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox10.Focus()
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "RTRIM(NUMSUCURSAL)", "Buscar Deposito", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox8.Tag = MdBuscador.Campo_clave_tablas
                    TextBox8.Text = MdBuscador.Campo_numero_tablas
                    Label11.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves back to TextBox7, so focus runs 9, 7, 8, 10, 11 through the lookup fields.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox7.Focus()
            If KeyAscii = 42 Then
                ' CODUSUARIO serves as both the key column and the number expression.
                ' TextBox9.Text receives the description rather than Campo_numero_tablas, which
                ' matches its binding to DESUSUARIO.
                MdBuscador.Buscar_Tabla("USUARIO", "DESUSUARIO", "CODUSUARIO", "CODUSUARIO", "Buscar Usuario", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = MdBuscador.Campo_clave_tablas
                    TextBox9.Text = Principal.funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves to TextBox11. '*' searches SUPERVISORVENTA, whose description column is
    ''' DESCRIPCION, and NUMSUPERVISOR is passed without the RTRIM the other lookups use.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox11.Focus()
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("SUPERVISORVENTA", "DESCRIPCION", "CODSUPERVISOR", "NUMSUPERVISOR", "Buscar Supervisor", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox10.Tag = MdBuscador.Campo_clave_tablas
                    TextBox10.Text = MdBuscador.Campo_numero_tablas
                    ' The description is read from SUPERVISORVENTA by key and company, then
                    ' written to Label13, which the fill methods bind to DESSUPERVISOR.
                    Label13.Text = Principal.funcion.Descripcion_Tabla("DESCRIPCION", "SUPERVISORVENTA", "CODSUPERVISOR", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
#End Region

End Class
