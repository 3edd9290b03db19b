' Handles field-level behaviour of the Vendedor form. After each code textbox loses focus, its
' value is checked against its lookup table through funcion.validacion_codigo_tabla_dependiente,
' and the result is handed to Mensaje. A right-click on cmdReporte stores a sort choice in tipo,
' which infVendedor later reads when it builds the report and opens it in a maximized VerInformes
' window. TextBox24 and TextBox26 redirect arrow and Enter keys to other fields. Typing an
' asterisk in TextBox26 opens a Buscar_Tabla lookup, whose result is read back from the
' Campo_*_tablas values.
Partial Public Class Vendedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls are declared WithEvents so the Handles clauses below can attach to them. In
    ''' each validation call, a code textbox is paired with a label, for example TextBox12 with
    ''' Label19.
    ''' </summary>
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label

    ''' <summary>
    ''' Runs once TextBox12 has passed validation and lost focus. The call receives the save button,
    ''' the textbox, its label, the code, table, description and number column names, and EmpCodigo,
    ''' and whatever it returns is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox12, Label19, "CODZONA", "ZONA", "DESZONA", "NUMZONA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' TextBox15 through TextBox22 all check against the same CIRCUITO columns and differ only in
    ''' the textbox and label passed, so any change to those column names must be repeated in each
    ''' handler.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox15, Label24, "CODCIRCUITO", "CIRCUITO", "DESCIRCUITO", "NUMCIRCUITO", EmpCodigo))
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox16, Label25, "CODCIRCUITO", "CIRCUITO", "DESCIRCUITO", "NUMCIRCUITO", EmpCodigo))
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label27, "CODCIRCUITO", "CIRCUITO", "DESCIRCUITO", "NUMCIRCUITO", EmpCodigo))
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox18, Label29, "CODCIRCUITO", "CIRCUITO", "DESCIRCUITO", "NUMCIRCUITO", EmpCodigo))
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox19, Label31, "CODCIRCUITO", "CIRCUITO", "DESCIRCUITO", "NUMCIRCUITO", EmpCodigo))
    End Sub

    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox20, Label33, "CODCIRCUITO", "CIRCUITO", "DESCIRCUITO", "NUMCIRCUITO", EmpCodigo))
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox21, Label35, "CODCIRCUITO", "CIRCUITO", "DESCIRCUITO", "NUMCIRCUITO", EmpCodigo))
    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox22, Label37, "CODCIRCUITO", "CIRCUITO", "DESCIRCUITO", "NUMCIRCUITO", EmpCodigo))
    End Sub

    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        ' TextBox23 is checked against ESCALATARJETAS instead, with its own code, description and
        ' number columns.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox23, Label39, "CODESCALA", "ESCALATARJETAS", "DESESCALA", "NUMESCALA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Builds the vendor list: the sort choice in tipo and the title go to informe.infVendedor,
    ''' whose result becomes the data source of a new Reportes.infVendedor. A new VerInformes is
    ''' created on every call, its group tree is hidden, and it is shown maximized and modeless.
    ''' </summary>
    Private Sub infVendedor()
        Dim txt2 As String = "Listado de Vendedores"
        Ver = New VerInformes()
        reporte = New Reportes.infVendedor()
        reporte.SetDataSource(informe.infVendedor(tipo, txt2))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Sort choice for infVendedor: 0 means alphabetical and 1 means numeric order. As an Integer
    ''' field it starts at 0, so a report run before any right-click uses alphabetical order.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Only a right mouse button press asks for the order; any other button leaves tipo unchanged.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim respuesta = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")

            ' Val reads the leading number of the reply. "2" gives 2 and sets tipo to 1, while
            ' "1", the empty reply from Cancel, or text such as "abc" all set tipo to 0.
            If Val(respuesta) = 2 Then
                tipo = 1
            Else
                tipo = 0
            End If

        End If

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.Click

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox23_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox23.TextChanged

    End Sub

    Private Sub Label41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label41.Click

    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox22_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox22.TextChanged

    End Sub

    ''' <summary>
    ''' Up moves focus to TextBox23 and Down to TextBox15, and setting Handled keeps the arrow key
    ''' from also acting inside TextBox24.
    ''' </summary>
    Private Sub TextBox24_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox24_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        ' Asc gives the code of the typed character, so 13 is Enter, which jumps to TextBox15 just
        ' as Down does.
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox15.Focus()
        End If
        ' A character code of 0 is marked handled so it does not reach the textbox.
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox24_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox24.TextChanged

    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub

    ''' <summary>
    ''' Same arrow navigation as TextBox24, here between TextBox18 and TextBox22.
    ''' </summary>
    Private Sub TextBox26_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox22.Focus()
        End Select
    End Sub

    Private Sub TextBox26_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox22.Focus()
        End If
        ' 42 is the asterisk, which opens the CENTROCOSTO lookup instead of being typed. e.Handled
        ' keeps the asterisk out of the text whether or not a row was picked.
        If keyascii = 42 Then
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 counts as no selection and leaves the field as it was. Otherwise the key
            ' goes into Tag, the number into Text and the description into Label44.
            If Campo_clave_tablas <> 0 Then
                TextBox26.Tag = Campo_clave_tablas
                TextBox26.Text = Campo_numero_tablas
                Label44.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox26_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox26.TextChanged

    End Sub

    Private Sub TextBox26_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.Validated
        ' Same check as the other code fields, this time against CENTROCOSTO, but Mensaje also
        ' receives a second argument of Nothing.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox26, Label44, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

End Class
