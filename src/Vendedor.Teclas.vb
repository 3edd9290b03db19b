' Handles keyboard input for the Vendedor form. KeyPress handlers check each typed character
' against the shared StringCadena set, turn Enter into a move to the next field, and turn '*' into
' a lookup through Buscar_Tabla. KeyDown handlers move focus with the Up and Down arrows along a
' fixed path. A lookup returns its pick through the shared Campo_clave_tablas, Campo_numero_tablas
' and Campo_descripcion_tablas values, so each handler reads them right after Buscar_Tabla
' returns. Validated handlers check typed codes through funcion helpers, passing cmdGrabar, the
' company code EmpCodigo and the table and column names, and show the helper's result with
' Mensaje.
Imports BD.Win
Imports System.Data.SqlClient

Partial Public Class Vendedor
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Filters keys for the cobrador field and offers a lookup over COBRADOR. The filter, Enter and
    ''' '*' pattern repeats in most handlers below, which differ only in target field, table and
    ''' label.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        ' Holds the character code. Setting it to 0 flags the keystroke to be swallowed at the end
        ' of the handler.
        Dim key As Short

        key = Asc(e.KeyChar)
        ' InStr returns 0 when the character is not in StringCadena, so any character outside that
        ' set is dropped. Enter and '*' are tested only in the Else branch, so they work only if
        ' StringCadena contains them.
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            ' Enter (13) moves focus to TxtMoneda1. key stays 13, so this handler does not mark
            ' the Enter as handled.
            If key = 13 Then
                TxtMoneda1.Focus()
            End If

            ' '*' (42) opens the lookup. The arguments are the table, description column, key
            ' column, number column and dialog title, followed by empty strings.
            If key = 42 Then
                Call Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of 0 means nothing was picked, so the box and label keep their old values.
                If Campo_clave_tablas <> 0 Then
                    ' Tag keeps the table key and Text shows the visible number, so later code can
                    ' read the key without parsing the text. For example, picking a row whose key
                    ' is 7 leaves Tag = 7 whatever number is displayed.
                    TextBox11.Tag = Campo_clave_tablas
                    TextBox11.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                ' Clearing key swallows the '*' itself, so it never lands in the box.
                key = 0
            End If
        End If
        ' Handled = True stops the text box from inserting the character. For example, a letter
        ' missing from StringCadena gives key 0 and is dropped here.
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for this field, with ZONA as the lookup table and Label19 for the description.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim key As Short

        key = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                ' Enter continues the field chain 14 -> 12 -> 9, which matches the Down arrow
                ' path.
                TextBox9.Focus()
            End If

            If key = 42 Then
                Call Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    ' Tag, Text and Label19 are filled from the shared lookup results, just as in
                    ' the cobrador field.
                    TextBox12.Tag = Campo_clave_tablas
                    TextBox12.Text = Campo_numero_tablas
                    Label19.Text = Campo_descripcion_tablas
                End If
                key = 0
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only filters and handles Enter; TextBox13 has no '*' lookup. A '*' that passes the filter is
    ''' therefore typed as a normal character.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                ' Enter jumps to TextBox2, the same field the Down arrow reaches from here.
                TextBox2.Focus()
            End If
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only filters and handles Enter; this field has no lookup.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim key As Short

        key = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                ' Enter goes to TextBox12, following the Down arrow path 6 -> 14 -> 12.
                TextBox12.Focus()
            End If

        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern over the CIRCUITO table, writing the description into Label24. TextBox16 to
    ''' TextBox22 repeat it with the same table and their own labels.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim key As Short

        key = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                ' Enter walks the chain 15 -> 16 -> 17 -> 18 -> 26.
                TextBox16.Focus()
            End If
            If key = 42 Then
                Call Buscar_Tabla("CIRCUITO", "DESCIRCUITO", "CODCIRCUITO", "NUMCIRCUITO", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox15.Tag = Campo_clave_tablas
                    TextBox15.Text = Campo_numero_tablas
                    Label24.Text = Campo_descripcion_tablas
                End If

                key = 0
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Circuit field paired with Label25. Enter goes on to TextBox17.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim key As Short

        key = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                TextBox17.Focus()
            End If
            If key = 42 Then
                Call Buscar_Tabla("CIRCUITO", "DESCIRCUITO", "CODCIRCUITO", "NUMCIRCUITO", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox16.Tag = Campo_clave_tablas
                    TextBox16.Text = Campo_numero_tablas
                    Label25.Text = Campo_descripcion_tablas
                End If


                key = 0
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Circuit field paired with Label27. Enter moves to TextBox18.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim key As Short

        key = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                TextBox18.Focus()
            End If

            If key = 42 Then
                Call Buscar_Tabla("CIRCUITO", "DESCIRCUITO", "CODCIRCUITO", "NUMCIRCUITO", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label27.Text = Campo_descripcion_tablas
                End If

                key = 0
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Circuit field paired with Label29. Enter leaves this group for TextBox26, matching its Down
    ''' arrow.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim key As Short

        key = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                TextBox26.Focus()
            End If
            If key = 42 Then
                Call Buscar_Tabla("CIRCUITO", "DESCIRCUITO", "CODCIRCUITO", "NUMCIRCUITO", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox18.Tag = Campo_clave_tablas
                    TextBox18.Text = Campo_numero_tablas
                    Label29.Text = Campo_descripcion_tablas
                End If

                key = 0
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Circuit field paired with Label31. It is the last box of the Enter chain 22 -&gt; 21 -&gt;
    ''' 20 -&gt; 19.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim key As Short

        key = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                ' Enter moves to the save button instead of another field, so the next Enter acts
                ' on cmdGrabar.
                cmdGrabar.Focus()
            End If
            If key = 42 Then
                Call Buscar_Tabla("CIRCUITO", "DESCIRCUITO", "CODCIRCUITO", "NUMCIRCUITO", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox19.Tag = Campo_clave_tablas
                    TextBox19.Text = Campo_numero_tablas
                    Label31.Text = Campo_descripcion_tablas
                End If
                key = 0
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Circuit field paired with Label33. Enter goes to TextBox19.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim key As Short

        key = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                TextBox19.Focus()
            End If
            If key = 42 Then
                Call Buscar_Tabla("CIRCUITO", "DESCIRCUITO", "CODCIRCUITO", "NUMCIRCUITO", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox20.Tag = Campo_clave_tablas
                    TextBox20.Text = Campo_numero_tablas
                    Label33.Text = Campo_descripcion_tablas
                End If
                key = 0
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Circuit field paired with Label35. Enter goes to TextBox20.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim key As Short

        key = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                TextBox20.Focus()
            End If
            If key = 42 Then
                Call Buscar_Tabla("CIRCUITO", "DESCIRCUITO", "CODCIRCUITO", "NUMCIRCUITO", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox21.Tag = Campo_clave_tablas
                    TextBox21.Text = Campo_numero_tablas
                    Label35.Text = Campo_descripcion_tablas
                End If

                key = 0
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Circuit field paired with Label37. It starts the Enter chain that runs down in number: 22
    ''' -&gt; 21 -&gt; 20 -&gt; 19 -&gt; cmdGrabar.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim key As Short

        key = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                TextBox21.Focus()
            End If
            If key = 42 Then
                Call Buscar_Tabla("CIRCUITO", "DESCIRCUITO", "CODCIRCUITO", "NUMCIRCUITO", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox22.Tag = Campo_clave_tablas
                    TextBox22.Text = Campo_numero_tablas
                    Label37.Text = Campo_descripcion_tablas
                End If

                key = 0
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' No StringCadena filter here, so every character reaches the box. Only Enter changes
    ''' behaviour.
    ''' </summary>
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim key As Short

        key = Asc(e.KeyChar)
        If key = 13 Then
            TxtMoneda2.Focus()
        End If

        ' key is 0 only for a NUL character, so this check swallows almost nothing.
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Works like TxtMoneda1: there is no filter, and Enter moves to TextBox23.
    ''' </summary>
    Private Sub Txtmoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim key As Short

        key = Asc(e.KeyChar)
        If key = 13 Then
            TextBox23.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Escala field with no filter. Enter goes to TextBox24, and '*' opens a lookup over
    ''' ESCALATARJETAS.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim key As Short

        key = Asc(e.KeyChar)
        If key = 13 Then
            TextBox24.Focus()
        End If
        If key = 42 Then
            ' The number column is given as the SQL expression RTRIM(NUMESCALA) rather than a bare
            ' column name, which trims trailing spaces from the number.
            Call Buscar_Tabla("ESCALATARJETAS", "DESESCALA", "CODESCALA", "RTRIM(NUMESCALA)", "Buscar Escala de Tarjetas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox23.Tag = Campo_clave_tablas
                TextBox23.Text = Campo_numero_tablas
                ' The label text comes from a separate Descripcion_Tabla call on the picked key,
                ' not from Campo_descripcion_tablas.
                Label39.Text = funcion.Descripcion_Tabla("DESESCALA", "ESCALATARJETAS", "CODESCALA", Campo_clave_tablas, EmpCodigo)
            End If
            ' Only the '*' is zeroed here; Enter keeps its code and is not marked handled.
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    '------------------------------------------- EVENTO KEYDOWN

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        ' Arrow keys move focus along a fixed path, and Handled keeps the box from acting on the
        ' arrow itself; other keys pass through. Following Down from TextBox1 gives 2, 3, 4, 5, 6,
        ' 14, 12, 9, 7, 8, 10, 11, TxtMoneda1, TxtMoneda2, 23, 24. Up from TextBox1 goes to
        ' TextBox15.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        ' Up goes to TextBox13, which sits between TextBox1 and TextBox2 on the Up path.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        ' Plain step in the chain: Up to TextBox2, Down to TextBox4.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        ' Plain step in the chain: Up to TextBox3, Down to TextBox5.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

        ' Plain step in the chain: Up to TextBox4, Down to TextBox6.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown

        ' Down jumps to TextBox14 rather than TextBox7, taking the path through 14, 12 and 9.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        ' Up goes to TextBox9, the field before this one in the arrow path.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown

        ' Down skips TextBox9 and goes to TextBox10.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        ' Sits between TextBox12 and TextBox7 in the path, matching its Enter jump from TextBox12.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown

        ' Down leads to TextBox11, the last of the numbered boxes before the currency fields.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        ' Down enters the currency fields at TxtMoneda1, the same target as Enter.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True

            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        ' Links TextBox14 above to TextBox9 below.
        Select Case e.KeyCode

            Case Keys.Up
                TextBox14.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        ' Down from TextBox1 skips this box, but Up from TextBox2 lands on it, and Up from here
        ' returns to TextBox1.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        ' Links TextBox6 above to TextBox12 below.
        Select Case e.KeyCode

            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        ' Starts the circuit group. Up goes to TextBox24, and Down walks 16, 17, 18 and then
        ' TextBox26.
        Select Case e.KeyCode

            Case Keys.Up
                TextBox24.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        ' Plain step in the circuit group: Up to TextBox15, Down to TextBox17.
        Select Case e.KeyCode

            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox17.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        ' Plain step in the circuit group: Up to TextBox16, Down to TextBox18.
        Select Case e.KeyCode

            Case Keys.Up
                TextBox16.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox18.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        ' Down leaves the group for TextBox26, the same target as Enter.
        Select Case e.KeyCode

            Case Keys.Up
                TextBox17.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox26.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        ' Down wraps to TextBox1, so the descending boxes 22 to 19 lead back to the top of the
        ' form.
        Select Case e.KeyCode

            Case Keys.Up
                TextBox20.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        ' Descending group: Up to TextBox21, Down to TextBox19.
        Select Case e.KeyCode

            Case Keys.Up
                TextBox21.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        ' Descending group: Up to TextBox22, Down to TextBox20.
        Select Case e.KeyCode

            Case Keys.Up
                TextBox22.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox20.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        ' Up goes to TextBox24, the same field that TextBox15 points up to.
        Select Case e.KeyCode

            Case Keys.Up
                TextBox24.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox21.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        ' Sits between TextBox11 and TxtMoneda2 in the arrow path.
        Select Case e.KeyCode

            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True

            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        ' Down goes to TextBox24, the end of the main chain.
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox24.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        ' Sits between the two currency boxes and TextBox23.
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox23.Focus()
                e.Handled = True
        End Select
    End Sub


    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Passes the save button, the code box and the following box to a helper, along with the
        ' CODVENDEDOR and NUMVENDEDOR columns of VENDEDOR, and shows the returned value through
        ' Mensaje.
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' Checks the typed number against TIPOVENDEDOR, with Label9 given to the helper as the
        ' description label. The result goes to Mensaje.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label9, "CODTIPOVENDEDOR", "TIPOVENDEDOR", "DESTIPOVENDEDOR", "NUMTIPOVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' TextBox7 and TextBox8 both check against SUCURSAL, each with its own label.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label10, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label11, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Unlike the other Validated handlers, this check is written inline and runs only while
        ' cmdGrabar is enabled.
        If cmdGrabar.Enabled = True Then

            ' An empty box means no user and is stored as Tag 0.
            If TextBox9.Text = "" Then
                TextBox9.Tag = 0

            Else
                ' A nonzero result from Validar_Tabla counts as found, and Tag is then loaded from
                ' Descripcion_Tabla.
                If funcion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", TextBox9.Text, EmpCodigo) <> 0 Then
                    TextBox9.Tag = funcion.Descripcion_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", TextBox9.Text, EmpCodigo)
                Else
                    ' When the code is not found, the message is shown, the box and Tag are reset,
                    ' and focus returns to the box for a new entry.
                    Call Mensaje("Código no existe", Nothing)
                    TextBox9.Text = ""
                    TextBox9.Tag = 0
                    TextBox9.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        ' The supervisor check uses the DESCRIPCION column of SUPERVISORVENTA as its description
        ' column.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox10, Label13, "CODSUPERVISOR", "SUPERVISORVENTA", "DESCRIPCION", "NUMSUPERVISOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        ' The KeyPress lookup fills Tag and Label18 only when '*' is used, so a number typed
        ' directly is checked here instead.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox11, Label18, "CODCOBRADOR", "COBRADOR", "DESCOBRADOR", "NUMCOBRADOR", EmpCodigo), Nothing)
    End Sub


End Class
