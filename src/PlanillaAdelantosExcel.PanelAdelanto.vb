' Handles the advance-payroll form's inline panel and its keyboard flow, keeping shared state in
' dtDetalle and the period boxes TextBox1 (month), TextBox2 (year) and TextBox3 (operation
' number). Button1 finds an agent in dtDetalle by the code in TextBox16. After confirmation it
' adds that agent to a later operation of the same period, or to a new sub-payroll when there is
' none. Button2 must run first to open and clear Panel4, and then cmdgrabarRegistro validates the
' fields and saves one advance through ImportarExtractoCuenta.InsertarUnoAdelanto. DetalleSistema
' is a nested record type that keeps every instance in a shared list.
Partial Public Class PlanillaAdelantosExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter writes the marker "linea" into TxtFocus and moves focus there; only a null character
    ''' is swallowed, so every other key reaches the box unchanged.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtFocus.Text = "linea"
            TxtFocus.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down cycle focus among TxtMoneda1, TextBox4 and TextBox5, mirrored by
    ''' TextBox5_KeyDown.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves from TextBox4 to TextBox5; as in TextBox5, only a null character is suppressed.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.TextBox5.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TxtMoneda1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' The casts are implicit, so a source control other than a DataGrid, or a Tag that is not a
    ''' DetalleSistema, throws InvalidCastException when the menu opens.
    ''' </summary>
    Private Sub ContextMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup

        Dim c As System.Windows.Forms.ContextMenu = sender
        Dim dg As DataGrid = c.SourceControl
        Dim ds As DetalleSistema = dg.Tag

    End Sub
    ''' <summary>
    ''' Reaches the grid through the menu item's owning context menu and reads the DetalleSistema
    ''' from its Tag, with the same implicit casts as the popup handler.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click

        Dim mi As MenuItem = sender
        Dim dg As DataGrid = mi.GetContextMenu().SourceControl
        Dim ds As DetalleSistema = dg.Tag

    End Sub
    ''' <summary>
    ''' Only the first row whose trimmed agecod equals TextBox16 is processed, because the loop
    ''' leaves with Exit For once it is handled.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim Fila As Integer
        Dim Codigo As String
        Dim numero As Integer = 0
        Dim a As String
        Dim oldCell As DataGridCell

        If dtDetalle.Rows.Count > 0 Then

            ' Fila is 1-based, so each row access subtracts 1; after Exit For it still holds the
            ' matched position, which is used below to select the cell.
            For Fila = 1 To dtDetalle.Rows.Count

                Codigo = Funcion.Cadenas.AllTrim(dtDetalle.Rows(Fila - 1).Item("agecod"))
                If Codigo = TextBox16.Text Then
                    numero = 1
                    ' A zero NOPAG only shows a warning; the confirmation prompt still follows and
                    ' the agent can still be copied.
                    If dtDetalle.Rows(Fila - 1).Item("NOPAG") = 0 Then
                        Mensajes("Este agente no tiene saldo")
                    End If

                    If MsgBox("Esta seguro de generar en otra Operación del mismo período a este Agente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Generar Operación") = MsgBoxResult.Yes Then

                        ' Looks up an operation code in ADELANTOS for the month in TextBox1, the
                        ' current company, the year in TextBox2 and codes greater than TextBox3.
                        ' Val turns empty or non-numeric text into 0, so TextBox3 "12" limits the
                        ' search to codes above 12, and an empty box to codes above 0.
                        Dim pc As Long = Principal.funcion.Validar_Tabla("CODOPERACION", "ADELANTOS", "MES", Me.TextBox1.Text.Trim, Principal.EmpCodigo & " AND ANHO = " & CLng(Val(Me.TextBox2.Text.Trim)) & " AND CODOPERACION > " & CLng(Val(Me.TextBox3.Text.Trim)) & " ")

                        'si existe una planilla para el periodo ingresado
                        If pc > 0 Then

                            a = dtDetalle.Rows(Fila - 1).Item("AGECOD")

                            Dim existe As Long
                            ' Single quotes in the agent code are doubled before going into the
                            ' quoted literal, so "AB'1" is sent as "AB''1"; a result above 0 means
                            ' the agent already has a detail row under operation pc.
                            existe = Principal.funcion.Validar_Tabla_Sin_Empresa("CODOPERACION", "ADELANTOSDETALLE", " AGECOD = '" & Replace(a, "'", "''") & "' AND CODOPERACION", pc)

                            'si el codigo de cliente existe en alguna planilla del periodo no la inserta en esta planilla de adelantos,
                            'independientemente de que exista mes y año (AGECOD_CODOPERACION==UNIQUE) caso contrario violación de llaves primarias
                            If existe > 0 Then

                                Mensajes("El Agente ya esta en la siguiente Operación")
                                Exit Sub
                            End If

                            ' Adds the agent's detail to the existing operation pc; a failure
                            ' leaves the method before the grid selection changes.
                            If ImportarExtractoCuenta.InsertarSubDetalle(Principal.EmpCodigo, Principal.UsuCodigo, Me.TextBox3.Text, Me.TextBox1.Text, Me.TextBox2.Text, dtDetalle, Fecha1.Text, Fecha2.Text, a, pc) Then
                                Mensajes("Registro guardado correctamente")
                            Else
                                Mensajes("El registro no se ha guardado")
                                Exit Sub
                            End If

                        Else

                            ' With no later operation in the period, a new sub-payroll is created
                            ' for the agent instead, using the same period and date range.
                            Dim nuop As String
                            nuop = dtDetalle.Rows(Fila - 1).Item("AGECOD")
                            If ImportarExtractoCuenta.InsertarSubPlanilla(Principal.EmpCodigo, Principal.UsuCodigo, Me.TextBox3.Text, Me.TextBox1.Text, Me.TextBox2.Text, dtDetalle, Fecha1.Text, Fecha2.Text, nuop) Then
                                Mensajes("Registro guardado correctamente")
                            Else
                                Mensajes("El registro no se ha guardado")
                                Exit Sub
                            End If

                        End If

                    End If
                    ' Reached whether the user answers Yes or No, so a No still counts as a match
                    ' and moves the grid selection.
                    Exit For
                End If

            Next Fila

        End If

        ' numero stays 0 only when no row matched, which includes an empty dtDetalle.
        If numero = 0 Then
            MsgBox("Numero de PDA Inexistente")
        Else
            Dim i As Integer = Fila

            ' Fila is 1-based, so i - 1 is the row index and column 4 of that row becomes current;
            ' a match on the third row gives Fila 3 and DataGridCell(2, 4).
            oldCell = New DataGridCell(i - 1, 4)
            Me.dgdetalle.CurrentCell = oldCell

        End If
    End Sub
    ''' <summary>
    ''' Panel4 opens only when an operation number is present, and it is cleared on every opening,
    ''' so values from a cancelled entry do not carry over.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If TextBox3.Text = "" Then
            Mensajes("Ingrese un nro de operacion")
            TextBox3.Focus()
            Exit Sub
        End If
        Panel4.Visible = True
        limpiarPanel()
    End Sub
    ''' <summary>
    ''' Resets the amount to zero and empties the five text fields of Panel4.
    ''' </summary>
    Private Sub limpiarPanel()
        Me.TxtMoneda9.Text = 0
        Me.TextBox8.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox11.Text = ""
        Me.TextBox12.Text = ""
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdgrabarRegistro.Click

        ' Checks month, year, start date, end date, advance date and operation number in that
        ' order; the first empty one gets focus and nothing is saved.
        If TextBox1.Text = "" Then
            Mensajes("Ingrese el Mes")
            TextBox1.Focus()
            Exit Sub
        End If

        If TextBox2.Text = "" Then
            Mensajes("Ingrese el Año")
            TextBox2.Focus()
            Exit Sub
        End If

        If Fecha1.Text = "" Then
            Mensajes("Ingrese la fecha inicial")
            Fecha1.Focus()
            Exit Sub
        End If

        If Fecha2.Text = "" Then
            Mensajes("Ingrese la fecha final")
            Fecha2.Focus()
            Exit Sub
        End If

        If Fecha3.Text = "" Then
            Mensajes("Ingrese la fecha adelanto")
            Fecha3.Focus()
            Exit Sub
        End If

        If TextBox3.Text = "" Then
            Mensajes("Ingrese un nro de operacion")
            TextBox3.Focus()
            Exit Sub
        End If


        ' Val returns a Double, so "15abc" is passed as 15; the amount comes from
        ' TxtMoneda9.TxtMonedaBase rather than its Text.
        If ImportarExtractoCuenta.InsertarUnoAdelanto(Val(Me.TextBox3.Text), Principal.EmpCodigo, Principal.UsuCodigo, Me.TextBox1.Text, Me.TextBox2.Text, Me.Fecha1.Text, Me.Fecha2.Text, Me.Fecha3.Text, dtDetalle, Me.TextBox8.Text, Me.TextBox9.Text, Me.TextBox10.Text, Me.TextBox11.Text, Me.Label4.Text.Trim, Me.TextBox12.Text, TxtMoneda9.TxtMonedaBase) Then
            Mensajes("Registro guardado correctamente")
        Else
            Mensajes("El registro no se ha guardado")
            Exit Sub
        End If

        ' Panel4 closes only after a successful save; on failure it stays open with the entered
        ' data.
        Panel4.Visible = False
    End Sub
    ''' <summary>
    ''' Closes Panel4 without saving; the entered values remain until Button2 clears them.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Panel4.Visible = False
    End Sub

    ''' <summary>
    ''' The panel fields form a ring: Fecha3, TextBox8 to TextBox12, TxtMoneda9 and back to Fecha3.
    ''' Each handler sets e.Handled so the box does not also process the arrow.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha3.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TxtMoneda9.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Any character missing from Principal.StringCadena is discarded, so Enter and Backspace work
    ''' only if StringCadena contains them; an accepted Enter moves on in the same order as the Down
    ''' arrow.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox11.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda9.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter here moves focus to cmdgrabarRegistro, so a second Enter presses the save button.
    ''' </summary>
    Private Sub TxtMoneda9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdgrabarRegistro.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dgdetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgdetalle.Navigate

    End Sub

    ''' <summary>
    ''' Holds a system's code, name and location, and each new instance registers itself in the
    ''' shared list dm.
    ''' </summary>
    Public Class DetalleSistema
        ''' <summary>
        ''' Shared by all instances and created on the first construction; nothing shown removes
        ''' entries, so every instance stays referenced by the list.
        ''' </summary>
        Private Shared dm As ArrayList
        Private vCodigo As String
        Private vNombre As String
        Private vUbicacion As String

        Public Property CodigoSistema() As String
            Get
                Return Me.vCodigo
            End Get
            Set(ByVal Value As String)
                Me.vCodigo = Value
            End Set
        End Property

        Public Property NombreSistema() As String
            Get
                Return Me.vNombre
            End Get
            Set(ByVal Value As String)
                Me.vNombre = Value
            End Set
        End Property

        Public Property Ubicacion() As String
            Get
                Return Me.vUbicacion
            End Get
            Set(ByVal Value As String)
                Me.vUbicacion = Value
            End Set
        End Property

        Public Sub New()
            If dm Is Nothing Then
                dm = New ArrayList
            End If
            dm.Add(Me)
        End Sub

    End Class

End Class
