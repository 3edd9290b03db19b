' Handles arrow-key navigation, the currency lookup and SQL filter building for a form whose range
' boxes filter by bar code, family, line, rubro, branch, business line, supplier and IVA. Up and
' Down move focus along fixed chains of boxes, and '*' in the currency box opens a lookup over
' MONEDA. Leaving a range box runs a shared lookup routine whose message goes to Mensaje; leaving
' the currency box also loads either the default currency or the chosen one. Validaciones rejects
' any pair whose upper bound sorts below its lower bound. ArmarCondicion turns every filled bound
' into SQL text held in condicion and condicionSucursal.
Partial Public Class StockValorizado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SQL filter text for the bar code, business line, family, line, rubro, supplier and IVA
    ''' ranges, rebuilt from scratch by ArmarCondicion. It is empty when no bound is filled;
    ''' otherwise it is a run of clauses, each beginning with AND, so it can follow an existing
    ''' condition.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Branch filter text, kept apart from condicion. It holds the NUMSUCURSAL range, with or
    ''' without parent branches depending on FlatCheckBox4, plus the FlatCheckBox5 exclusion, and is
    ''' empty when neither applies.
    ''' </summary>
    Dim condicionSucursal As String

    ''' <summary>
    ''' Range boxes come in desde/hasta pairs: 1-2 bar code, 3-4 family, 5-6 line, 7-8 rubro, 9-10
    ''' branch, 15-16 business line, 13-12 supplier and 11-14 IVA. TextBox19 and Label21 hold the
    ''' currency.
    ''' </summary>
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' FlatCheckBox4 widens the branch filter to branches whose parent branch is in range.
    ''' FlatCheckBox5 drops branches by description. Both are read in ArmarCondicion.
    ''' </summary>
    Friend WithEvents FlatCheckBox4 As vbWindowsUI.FlatCheckBox
    Friend WithEvents FlatCheckBox5 As vbWindowsUI.FlatCheckBox

    ''' <summary>
    ''' Filters keystrokes in the currency box. Any character absent from StringCadena is zeroed
    ''' first, so Enter and '*' take effect only if StringCadena contains them.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then  '   Enter
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            ' '*' opens the lookup over MONEDA, and the picked row comes back through
            ' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas.
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            ' A key of 0 means nothing was picked, so the box keeps its previous contents. On a
            ' pick, Tag holds the key value while Text shows the number.
            If Campo_clave_tablas <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            ' Zeroing keeps the '*' itself from being typed into the box.
            KeyAscii = 0
        End If
        ' Every zeroed keystroke, whether rejected by the filter or consumed by '*', is swallowed
        ' here.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter jumps to cmdMostrar; every other key passes through untouched.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then cmdMostrar.Focus()
    End Sub

    ''' <summary>
    ''' Arrow handlers build a vertical order: TextBox1, TextBox2, Fecha1, TextBox19, TxtMoneda1,
    ''' TextBox9, TextBox10, TextBox3, TextBox4, then Down into TextBox13. Setting Handled keeps the
    ''' arrow from also acting inside the box it was pressed in.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus() : e.Handled = True
            Case Keys.Down
                TextBox10.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus() : e.Handled = True
            Case Keys.Down
                TextBox3.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus() : e.Handled = True
            Case Keys.Down
                TextBox4.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus() : e.Handled = True
            Case Keys.Down
                ' Down from the family upper bound leaves this chain for the supplier lower bound,
                ' TextBox13.
                TextBox13.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' TextBox5 to TextBox8 form a loop. Up from TextBox5 leaves it for TextBox12, and Down from
    ''' TextBox8 wraps back to TextBox5.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus() : e.Handled = True
            Case Keys.Down
                TextBox6.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus() : e.Handled = True
            Case Keys.Down
                TextBox7.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus() : e.Handled = True
            Case Keys.Down
                TextBox8.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus() : e.Handled = True
            Case Keys.Down
                TextBox5.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from the first bar code box goes to TextBox14, the IVA upper bound.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus() : e.Handled = True
            Case Keys.Down
                TextBox2.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus() : e.Handled = True
            Case Keys.Down
                Fecha1.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus() : e.Handled = True
            Case Keys.Down
                TextBox19.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down here lands on TxtMoneda1, the same place Enter reaches through the KeyPress handler.
    ''' </summary>
    Private Sub Textbox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus() : e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus() : e.Handled = True
            Case Keys.Down
                TextBox9.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from the business line lower bound reaches TextBox8, but Down from TextBox8 goes to
    ''' TextBox5 instead of coming back here. Down from TextBox16 continues to the IVA lower bound,
    ''' TextBox11.
    ''' </summary>
    Private Sub Textbox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus() : e.Handled = True
            Case Keys.Down
                TextBox16.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub Textbox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus() : e.Handled = True
            Case Keys.Down
                TextBox11.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Each Validated handler passes funcion.descripcion_rango its box, its paired label, and the
    ''' column, table and description column to look up for company EmpCodigo. The returned text is
    ''' shown through Mensaje. Both boxes of a pair use the same lookup.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub


    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' The date control does its own checking; this handler only surfaces its Mensaje text.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    ''' <summary>
    ''' Currency uses the dependent-table validator, which also receives cmdMostrar. The box's
    ''' content then decides which currency setup runs.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        ' An empty box falls back to MonedaPredeterminada. Any other value runs DecimalMoneda and
        ' then MonedaCotizacion, after the validator has run.
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If

    End Sub

    ''' <summary>
    ''' Returns False at the first pair whose upper bound sorts below its lower bound, after showing
    ''' a message and moving focus. Pairs with either side empty are skipped. The comparison is on
    ''' text, not numbers: desde "9" with hasta "10" fails because "1" sorts before "9", while "09"
    ''' with "10" passes.
    ''' </summary>
    Function Validaciones() As Boolean
        ' The branch pair is checked first. Unlike the other pairs, a failure here sends focus to
        ' the lower bound, TextBox9.
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            If TextBox16.Text < TextBox15.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox16.Focus()
                Return False
            End If
        End If

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If

        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        ' Here TextBox12 is the upper bound, so it is the box tested for being smaller and the one
        ' that gets focus.
        If TextBox13.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            If TextBox12.Text < TextBox13.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If
        ' Reached when every pair passed, or when no pair had both sides filled.
        Return True
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example, a'b
    ''' becomes a''b.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds both filter fields from scratch on each call, so earlier runs leave nothing behind.
    ''' Every range follows the same cases: both bounds give &gt;= and &lt;=, only desde gives
    ''' &gt;=, only hasta gives &lt;=, and neither adds nothing. For example, TextBox3 "05" with
    ''' TextBox4 empty yields AND F.NUMFAMILIA &gt;= '05'.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        condicionSucursal = ""
        ' With TextBox1 A1 and TextBox2 B9, this adds AND P.CODIGOBARRA >= 'A1' AND P.CODIGOBARRA
        ' <= 'B9'.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & SinComillas(TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & SinComillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & SinComillas(TextBox1.Text) & "'"
        End If

        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & SinComillas(TextBox2.Text) & "' "
        End If

        ' The business line range runs from TextBox15 to TextBox16 on LN.NUMLINEANEGOCIO.
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & SinComillas(TextBox15.Text) & "' AND LN.NUMLINEANEGOCIO <= '" & SinComillas(TextBox16.Text) & "' "
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & SinComillas(TextBox15.Text) & "'"
        End If

        If TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO <= '" & SinComillas(TextBox16.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & SinComillas(TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & SinComillas(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & SinComillas(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & SinComillas(TextBox4.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & SinComillas(TextBox5.Text) & "' AND L.NUMLINEA <= '" & SinComillas(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & SinComillas(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & SinComillas(TextBox6.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & SinComillas(TextBox7.Text) & "' AND R.NUMRUBRO <= '" & SinComillas(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & SinComillas(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & SinComillas(TextBox8.Text) & "' "
        End If

        ' With FlatCheckBox4 checked, a branch passes if its own number is in range, or if the
        ' branch named by its CODSUCURSALPERTENECE is. The subquery returns that parent's
        ' CODSUCURSAL only when the parent's number is in range, and ISNULL turns no row into 0,
        ' so the > 0 test acts as an existence check that relies on codes being positive. The
        ' outer parentheses keep the OR from absorbing other clauses.
        If FlatCheckBox4.Checked = True Then
            If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
                condicionSucursal = condicionSucursal & " AND ((S.NUMSUCURSAL >= '" & SinComillas(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & SinComillas(TextBox10.Text) & "')" & _
                                     " OR (ISNULL((SELECT SP.CODSUCURSAL FROM SUCURSAL SP WHERE SP.CODSUCURSAL = S.CODSUCURSALPERTENECE AND SP.NUMSUCURSAL >= '" & SinComillas(TextBox9.Text) & "' AND SP.NUMSUCURSAL <= '" & SinComillas(TextBox10.Text) & "'),0) > 0)) "
            End If
            ' The one-sided forms apply the single given bound to both the branch and its parent.
            If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
                condicionSucursal = condicionSucursal & " AND ((S.NUMSUCURSAL >= '" & SinComillas(TextBox9.Text) & "')" & _
                                     " OR (ISNULL((SELECT SP.CODSUCURSAL FROM SUCURSAL SP WHERE SP.CODSUCURSAL = S.CODSUCURSALPERTENECE AND SP.NUMSUCURSAL >= '" & SinComillas(TextBox9.Text) & "'),0) > 0)) "
            End If
            If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
                condicionSucursal = condicionSucursal & " AND ((S.NUMSUCURSAL <= '" & SinComillas(TextBox10.Text) & "')" & _
                                     " OR (ISNULL((SELECT SP.CODSUCURSAL FROM SUCURSAL SP WHERE SP.CODSUCURSAL = S.CODSUCURSALPERTENECE AND SP.NUMSUCURSAL <= '" & SinComillas(TextBox10.Text) & "'),0) > 0)) "
            End If
        Else
            ' When unchecked, only the branch's own number is compared and parent branches are
            ' ignored.
            If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
                condicionSucursal = condicionSucursal & "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & SinComillas(TextBox10.Text) & "' "
            End If
            If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
                condicionSucursal = condicionSucursal & "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox9.Text) & "'"
            End If
            If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
                condicionSucursal = condicionSucursal & "AND S.NUMSUCURSAL <= '" & SinComillas(TextBox10.Text) & "' "
            End If
        End If

        ' Independent of the range, this drops branches whose description contains Bienes de uso
        ' anywhere. It goes into condicionSucursal even when no branch bound is filled.
        If FlatCheckBox5.Checked = True Then
            condicionSucursal = condicionSucursal & "AND S.DESSUCURSAL NOT LIKE '%Bienes de uso%'"
        End If

        ' Supplier and tax rate boxes are trimmed before testing and quoting, so whitespace-only
        ' input counts as empty here, unlike the other ranges. TextBox13 is the lower supplier
        ' bound and TextBox12 the upper.
        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND PR.NUMPROVEEDOR >= '" & SinComillas(TextBox13.Text.Trim) & "' AND PR.NUMPROVEEDOR <= '" & SinComillas(TextBox12.Text.Trim) & "' "
        End If
        ' With only the supplier upper bound given, TextBox12 becomes a <= limit.
        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length = 0 Then
            condicion = condicion & "AND PR.NUMPROVEEDOR <= '" & SinComillas(TextBox12.Text.Trim) & "' "
        End If
        If TextBox12.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND PR.NUMPROVEEDOR >= '" & SinComillas(TextBox13.Text.Trim) & "' "
        End If

        ' The IVA range uses TextBox11 as the lower bound and TextBox14 as the upper, both
        ' trimmed.
        If TextBox11.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND I.NUMIVA >= '" & SinComillas(TextBox11.Text.Trim) & "' AND I.NUMIVA <= '" & SinComillas(TextBox14.Text.Trim) & "' "
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length = 0 Then
            condicion = condicion & "AND I.NUMIVA >= '" & SinComillas(TextBox11.Text.Trim) & "' "
        End If
        If TextBox11.Text.Trim.Length = 0 And TextBox14.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND I.NUMIVA <= '" & SinComillas(TextBox14.Text.Trim) & "' "
        End If
    End Sub

End Class
