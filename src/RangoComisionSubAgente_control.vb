' Runs a report filter form. It collects branch, provider, purchase-date, recording date-time,
' state and operation filters and turns them into SQL condition fragments. It passes these, with
' the raw field values, to informe.infRangoComisionSubAgente_Control, whose DataSet either feeds a
' Crystal report in a maximized VerInformes window or is written row by row into an Excel sheet.
' On load the form sets captions, clears the fields to the current month, wires shared events, and
' restores its window state and gradient colours from ElriVo.xml beside the assembly; on closing
' it writes those values back. Keyboard handlers chain focus with Enter and the arrow keys, and
' '*' opens lookups. The condition fields are shared state, so ArmarCondicion must run before
' infRangoComisionSubAgente or InformeExcel reads them.
Imports LaMarvin.Windows.Forms
Imports System.Reflection
Imports System.Xml
Imports System.IO
Public Class RangoComisionSubAgente_control
    'INGRESA LOS VALORES PARA LA BUSQUEDA
    Dim condicion As String
    ''' <summary>
    ''' This field holds the clauses on the branch and provider ranges, purchase date and recording
    ''' date-time, using aliases S, P and CO. It is also pasted inside the RadioButton6 and
    ''' RadioButton7 subqueries that go into condicion, which holds the state, payment-type and
    ''' operation clauses; both are rebuilt from empty by each ArmarCondicion.
    ''' </summary>
    Dim condicioncompra As String
    ''' <summary>
    ''' Holds only FECHACOBRO clauses, built from the same Fecha1/Fecha2 pair as the purchase-date
    ''' clauses.
    ''' </summary>
    Dim condicioncobro As String
    ''' <summary>
    ''' Only ColorChanged assigns these, and RangoComisionSubAgente_control_Closing writes them to the settings file as they
    ''' stand.
    ''' </summary>
    Dim Color1, Color2 As String
    Dim tipo As Long
    Dim candecimales As Int32
    ''' <summary>
    ''' Holds the DataSet last fetched for the Excel export; each InformeExcel call replaces it.
    ''' </summary>
    Dim ds As New DataSet

    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Repaint first so the gradient shows the new colour. The names kept are Color.Name values,
    ''' which Configuraciones reads back with ColorGuardado.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area,
    ''' in place of the base background paint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Drawing.Brush = Nothing
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as when the
            ' window is minimized; the empty Catch lets painting go on without a background in
            ' that case.
            b = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, ClientRectangle)
            ' Return inside Try still runs Finally, so the brush is disposed on both the normal
            ' and the failing path.
            Return
        Catch
        Finally
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub

    Private Sub RangoComisionSubAgente_control_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The gradient stretches with the client rectangle, so the whole surface is repainted on
        ' each size change rather than only the newly exposed strip.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. Entries are &lt;add key value&gt; nodes under
    ''' configuration/Usuario. Every add node needs both attributes, and the file and the Usuario
    ''' node must exist, or loading throws.
    ''' </summary>
    Private Sub Configuraciones()
        'LEE LAS CONFIGURACIONES DE COLORES Y TAMAÑO
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly
        ' The settings file is found from the running assembly's folder, not from the working
        ' directory.
        Dim path As String = ensamblado.Location
        Dim dir As String = path
        dir = IO.Path.GetDirectoryName(path)

        Dim cfg As New System.IO.FileInfo(dir & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(cfg.FullName)

        For Each nodo As XmlNode In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                ' Keys are matched against the form's Name. The bare name stores the window state,
                ' and Name plus Color1 or Color2 stores the gradient colours. For example, value
                ' '1' under the bare key maximizes the form, and any other value gives Normal.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Writes the window state and the colour names back into the same add nodes that
    ''' Configuraciones reads, then saves the whole document. Only keys that already exist are
    ''' updated; none are added.
    ''' </summary>
    Private Sub RangoComisionSubAgente_control_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        'Guarda las dimensiones y tamaño de la ventana al salir
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly
        Dim path As String = ensamblado.Location
        Dim dir As String = path
        dir = IO.Path.GetDirectoryName(path)

        Dim cfg As New System.IO.FileInfo(dir & "\ElriVo.xml")
        Dim doc As New XmlDocument
        ' The file is read again at closing, so the save starts from its current content and only
        ' the matching entries change.
        doc.Load(cfg.FullName)

        For Each nodo As XmlNode In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    ' Minimized counts as not maximized and is stored as '0', so the form reopens
                    ' Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1

                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next
        ' Save overwrites the file in place; an exception from it, such as a locked or read-only
        ' file, is raised from this Closing handler.
        doc.Save(cfg.FullName)

    End Sub
    ''' <summary>
    ''' Texto attaches this to the form's KeyPress. Esc (ASCII 27) closes the form, which in turn
    ''' runs the Closing handler that saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Resets every filter to its default: empty ranges and labels, purchase dates from the first
    ''' of the current month to today, and RadioButton5 and RadioButton8 checked. Those two buttons
    ''' add no clause in ArmarCondicion.
    ''' </summary>
    Private Sub Limpiar()

        'Limpia los text box
        TextBox3.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""

        TextBox4.Text = ""
        TextBox5.Text = ""
        Label10.Text = ""
        Label31.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        RadioButton1.Checked = False
        RadioButton3.Checked = False
        RadioButton4.Checked = False
        RadioButton5.Checked = True
        RadioButton6.Checked = False
        RadioButton7.Checked = False
        RadioButton8.Checked = True

        'MUESTRA LAS FECHAS DEL MES ACTUAL
        Fecha1.Text = "01/" + IIf(Now.Month < 10, "0" & LTrim(Str(Now.Month)), LTrim(Str(Now.Month))) + "/" + LTrim(Str(Now.Year))
        ' Fecha1 above is built as day 01 of this month: for month 3, Str gives ' 3', LTrim makes
        ' '3' and the IIf pads it to '03'. Fecha2 takes today in the current culture's short date
        ' format.
        Fecha2.Text = Now.ToShortDateString

        ' Fecha3 is only reset, while Fecha4 gets today as the default upper bound for the
        ' recording date.
        Fecha3.ResetText()
        Fecha4.ResetText()
        Fecha4.Text = Now.ToShortDateString

        ' Resets the shared lookup key that the '*' handlers test after Buscar_Tabla returns; 0 is
        ' the value they treat as no selection.
        Campo_clave_tablas = 0
        ' Focus starts on the first branch field, the head of the Enter and arrow chain.
        TextBox9.Focus()

    End Sub
    ''' <summary>
    ''' Sets captions, shortcut letters, amount decimals and tooltips, and attaches Salir. It runs
    ''' once from Load; calling it again would attach Salir a second time, so Esc would run Close
    ''' twice.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"
        Label5.Text = "Importe Millón"
        Label6.Text = "Importe Plus"
        Label7.Text = "Descripción Importe"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        ' Both amount boxes take their decimal count from CANDECIMALESIMPORTE as it stands at load
        ' time.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters here. Captions and Salir come first, then the defaults, then AsignarEventos,
    ''' and the settings last, so the saved window state and colours override the designer values.
    ''' </summary>
    Private Sub RangoComisionSubAgente_control_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Texto()
        Limpiar()
        Call AsignarEventos(Me)
        Configuraciones()

    End Sub
 
    'GENERA EL INFORME
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The condition strings are rebuilt only after validation passes, so a rejected range
        ' never reaches the report.
        If Validaciones() Then
            Call ArmarCondicion()
            ' Uses the condition fields that ArmarCondicion has just built.
            infRangoComisionSubAgente()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Characters absent from StringCadena are swallowed. Enter moves on to TextBox5, the provider
    ''' start, but only when StringCadena contains the Enter character, because the filter zeroes
    ''' KeyAscii first.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Branch start field. '*' works only if StringCadena lets it through; it then opens the branch
    ''' lookup. A non-zero result key goes into Tag, the number into Text and the description into
    ''' Label18, and KeyAscii is zeroed so the '*' itself is not typed.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 42 Then ' * para busqueda
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Works like TextBox9, but for the branch end. Enter and '*' are tested only inside the Else,
    ''' after the character has passed the StringCadena filter, and Enter moves to Fecha1.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            If KeyAscii = 42 Then ' * para busqueda
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to Fecha2. '*' shows the control's own Mensaje text, and since Handled is not
    ''' set here, the key still reaches the control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' The amount boxes only move focus on Enter: TxtMoneda1 goes to TxtMoneda2, and TxtMoneda2
    ''' goes to TextBox3.
    ''' </summary>
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If
    End Sub
    Private Sub Txtmoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Up and Down walk the same chain as Enter in both directions, with TextBox3 above and
    ''' TextBox10 below. Setting Handled keeps the arrow key from acting inside the box.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Txtmoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' TextBox3 closes the first loop: Down returns to TextBox9 instead of going on to the provider
    ''' fields, which only Enter reaches.
    ''' </summary>
    Private Sub Textbox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the branch field. funcion.descripcion_rango gets the box, the label,
    ''' the SUCURSAL table and columns, and EmpCodigo, and whatever text it returns is passed to
    ''' Mensaje.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' Returns False at the first failing check, after showing a message and focusing the field to
    ''' correct. A range is checked only when both ends are filled, so an open end always passes.
    ''' </summary>
    Public Function Validaciones() As Boolean
        'VERIFICA SI LAS FECHAS SON VALIDAS
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' The texts are compared as strings under the project's Option Compare setting, not as
            ' numbers. For example, '120' against '13' is decided by '2' against '3' at the second
            ' character.
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            ' TextBox5 is the provider start and TextBox4 the end, the reverse of their numbering.
            If TextBox4.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        'LA FECHA2 DEBE SER MAYOR A LA FECHA1
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The dates are compared as FechaDate values, not as text, and equal dates pass.
            Dim B As Boolean = Fecha2.FechaDate < Fecha1.FechaDate
            If B Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True

    End Function
    ''' <summary>
    ''' Builds three SQL fragments from the controls, and each clause starts with AND so it can
    ''' follow an existing condition. Texts go in as quoted literals with single quotes doubled, so
    ''' O'Brien becomes 'O''Brien'.
    ''' </summary>
    Private Sub ArmarCondicion()

        condicion = ""
        condicioncompra = ""
        condicioncobro = ""

        'ARMA LAS CONDICIONES PARA LOS INFORMES

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' Both ends give an inclusive range and one end alone gives a one-sided bound. For
            ' example, only TextBox10 = 5 yields AND S.NUMSUCURSAL <= '5'.
            condicioncompra = condicioncompra + "AND S.NUMSUCURSAL >= '" + TextBox9.Text.Replace("'", "''") + "' AND S.NUMSUCURSAL <= '" + TextBox10.Text.Replace("'", "''") + "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicioncompra = condicioncompra + "AND S.NUMSUCURSAL >= '" + TextBox9.Text.Replace("'", "''") + "'"
        End If

        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicioncompra = condicioncompra + "AND S.NUMSUCURSAL <= '" + TextBox10.Text.Replace("'", "''") + "' "
        End If

        ' The provider range on P.NUMPROVEEDOR follows the same three cases, with TextBox5 as the
        ' lower and TextBox4 as the upper bound.
        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicioncompra = condicioncompra + "AND P.NUMPROVEEDOR >= '" + TextBox5.Text.Replace("'", "''") + "' AND P.NUMPROVEEDOR <= '" + TextBox4.Text.Replace("'", "''") + "' "
        End If

        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicioncompra = condicioncompra + "AND P.NUMPROVEEDOR >= '" + TextBox5.Text.Replace("'", "''") + "'"
        End If

        If TextBox5.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicioncompra = condicioncompra + "AND P.NUMPROVEEDOR <= '" + TextBox4.Text.Replace("'", "''") + "' "
        End If

        ' Purchase dates cover whole days: the start is cast at 00:00:00 and the end at 23:59:59,
        ' so Fecha1 = Fecha2 selects one full day. The CAST reads FechaCadena according to the
        ' server's date format settings.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicioncompra = condicioncompra + "AND CO.FECHACOMPRA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CO.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicioncompra = condicioncompra + "AND CO.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicioncompra = condicioncompra + "AND CO.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        ' The same date pair is applied to FECHACOBRO in a fragment of its own, kept apart from
        ' condicioncompra.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicioncobro = condicioncobro + "AND CO.FECHACOBRO  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicioncobro = condicioncobro + "AND CO.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicioncobro = condicioncobro + "AND CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        Dim Fecha_desde, Fecha_hasta As String
        ' The time text is appended only when the picker's checkbox is ticked; an unticked picker
        ' gives the whole day. With Format = Time, Text is the time in the culture's long time
        ' format.
        Fecha_desde = Fecha3.FechaCadena & " " & If(textbox20.Checked, textbox20.Text, "00:00:00")
        ' Fecha_desde and Fecha_hasta are built even when their date is empty, but they are used
        ' below only when it is filled. For example, a date text D with textbox20 unticked gives
        ' 'D 00:00:00'.
        Fecha_hasta = Fecha4.FechaCadena & " " & If(textbox21.Checked, textbox21.Text, "23:59:59")
        If Fecha3.FechaCadena <> "" And Fecha4.FechaCadena <> "" Then
            ' Unlike the whole-day purchase dates, this FECGRA range can start and end at a chosen
            ' time of day.
            condicioncompra = condicioncompra & " AND CO.FECGRA BETWEEN CAST('" & Fecha_desde & "' AS DATETIME ) AND CAST('" & Fecha_hasta & "' AS DATETIME ) "
        End If

        If Fecha3.FechaCadena <> "" And Fecha4.FechaCadena = "" Then
            condicioncompra = condicioncompra + " AND  CO.FECGRA  >= CAST('" & Fecha_desde & "' AS DATETIME ) "
        End If

        If Fecha3.FechaCadena = "" And Fecha4.FechaCadena <> "" Then
            condicioncompra = condicioncompra + " AND CO.FECGRA   <= CAST('" & Fecha_hasta & "' AS DATETIME ) "
        End If
        ' ENTRE SI TIENEN VALOR D1,D2->BETWEEN D1 Y D2
        ' SI NO.. VERIFICO SI D1 <>NULL -> >=D1 O D2<> NULL -> <=D2

        'Estado
        If RadioButton1.Checked = True Then
            ' Each checked button adds its own clause. RadioButton1 asks for state 1 with sequence
            ' 0, RadioButton3 for state 1 with a positive sequence, and RadioButton4 for state 0;
            ' RadioButton5, checked by Limpiar, adds none.
            condicion += " AND CD.ESTADO = 1 AND CD.CODSECUENCIA = 0 "
        End If
        If RadioButton3.Checked = True Then
            condicion += " AND CD.ESTADO = 1 AND CD.CODSECUENCIA > 0 "
        End If
        If RadioButton4.Checked = True Then
            condicion += " AND CD.ESTADO = 0 "
        End If

        If RadioButton6.Checked = True Then
            ' This correlated subquery keeps providers whose NUMEROTOL has a positive purchase
            ' total for product 1083 paid with payment type 10. SUM over no rows is NULL, and NULL
            ' > 0 is not true, so providers without matching purchases drop out. condicioncompra
            ' is pasted inside, so it must already be complete; its CO and S bind to the
            ' subquery's tables, while P still means the outer query.
            condicion = condicion + " and " +
                                " (SELECT SUM(TOTALCOMPRA) " +
                                    "FROM COMPRAS CO " +
                                    "INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL " +
                                    "INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = CO.CODCOMPRA " +
                                    "INNER JOIN COMPRASFORMAPAGO CF ON CF.CODCOMPRA = CO.CODCOMPRA " +
                                "WHERE CO.NUMEROTOL = P.NUMEROTOL " +
                                    "AND CD.CODPRODUCTO = 1083 " +
                                    "AND CO.NUMEROTOL <> '' " +
                                    "AND CF.CODTIPOPAGO = 10  " +
                                    condicioncompra +
                                " ) > 0  "
        End If
        If RadioButton7.Checked = True Then
            ' Same subquery with payment types 2 or 16. RadioButton8, checked by Limpiar, adds
            ' neither subquery.
            condicion = condicion + " and " +
                                " (SELECT SUM(TOTALCOMPRA) " +
                                    "FROM COMPRAS CO " +
                                    "INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL " +
                                    "INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = CO.CODCOMPRA " +
                                    "INNER JOIN COMPRASFORMAPAGO CF ON CF.CODCOMPRA = CO.CODCOMPRA " +
                                "WHERE CO.NUMEROTOL = P.NUMEROTOL " +
                                    "AND CD.CODPRODUCTO = 1083 " +
                                    "AND CO.NUMEROTOL <> '' " +
                                    "AND CF.CODTIPOPAGO IN (2,16)  " +
                                    condicioncompra +
                                "  ) > 0  "

        End If

        ' Val reads the leading number of the text, so '12abc' gives 12 and 'abc' gives 0, and the
        ' result is quoted as a literal.
        If Not TextBox1.Text = "" Then condicion = condicion + " AND CD.CODOPERACION = '" & Val(TextBox1.Text) & "' "
        If Not TextBox2.Text = "" Then condicion = condicion + " AND CD.CODSECUENCIA = '" & Val(TextBox2.Text) & "' "


    End Sub
    ''' <summary>
    ''' Creates a fresh viewer and report on each call, fills the report from informe, and shows it
    ''' maximized without the group tree.
    ''' </summary>
    Private Sub infRangoComisionSubAgente()
        Ver = New VerInformes
        reporte = New Reportes.infRangoComisionSubAgente1
        ' Argument order matters: the range texts, labels and dates come first, condicion sits
        ' between the two amounts, and condicioncompra and condicioncobro come last.
        reporte.SetDataSource(informe.infRangoComisionSubAgente_Control(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, condicion, TxtMoneda2.TxtMonedaBase, TextBox3.Text, condicioncompra, condicioncobro))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Same as the branch Validated handlers, but against PROVEEDOR, describing the provider as
    ''' trimmed surname, comma, name.
    ''' </summary>
    Private Sub TextBoX5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        'FUNCION PARA MOSTRAR EL VALOR DENTRO DEL RANGO
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))

    End Sub
    Private Sub TextBoX4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        'FUNCION PARA MOSTRAR EL VALOR DENTRO DEL RANGO
        Mensaje(funcion.descripcion_rango(TextBox4, Label31, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))

    End Sub

    ''' <summary>
    ''' The provider fields form the second chain: TextBox5 goes up to TextBox3, and TextBox4 goes
    ''' down to Fecha3.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown


        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True

            Case Keys.Down
                Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Here '*' is tested after the If/Else. A filtered character already has KeyAscii 0, so the
    ''' provider lookup still opens only when StringCadena contains '*'.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If

        End If
        If KeyAscii = 42 Then ' * para busqueda
            Call Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "NUMEROTOL", "Agente", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha3.Focus()
            End If

        End If
        If KeyAscii = 42 Then ' * para busqueda
            Call Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "NUMEROTOL", "Agente", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True

        End If

    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
    End Sub
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    ''' <summary>
    ''' Exports with the conditions as ArmarCondicion last left them; cmdExcel_Click_1 rebuilds them
    ''' first.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call InformeExcel()
    End Sub
    ''' <summary>
    ''' Asks for a target file. A cancelled dialog leaves fileName empty and only shows a message;
    ''' otherwise the same informe call as the report fills ds, which goes to CreaObjetoExcel.
    ''' </summary>
    Private Sub InformeExcel()

        Dim fileName As String = ""
        If dlExportar.ShowDialog = DialogResult.OK Then
            fileName = dlExportar.FileName
        End If
        If fileName = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
        Else
            ds = informe.infRangoComisionSubAgente_Control(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, condicion, TxtMoneda2.TxtMonedaBase, TextBox3.Text, condicioncompra, condicioncobro)
            CreaObjetoExcel(ds, fileName)
        End If
    End Sub
    ''' <summary>
    ''' Writes a header row and then one row per Detalle row, ordered by campo3, into a new Excel
    ''' workbook, and saves it to fileName.
    ''' </summary>
    Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        'LLENA UN OBJETO EXCEL CON UN DATASET
        Dim tabla As New DataTable

        Dim var, i As Long
        Dim aplicacion As Excel.Application
        Dim libros_trabajo As Excel.Workbook
        Dim hoja_trabajo As Excel.Worksheet

        ' CreateObject binds late through COM, so Excel must be installed and registered; each
        ' call starts a new Excel instance.
        aplicacion = CreateObject("Excel.Application")
        libros_trabajo = aplicacion.Workbooks.Add
        hoja_trabajo = libros_trabajo.Worksheets(1)

        var = 0
        i = 1
        ' Row 1 holds the eight headers. The data columns below map campo3, campo4, Numero6,
        ' Numero4, campo5, campo6, campo11 and campo12 to them, in that order.
        hoja_trabajo.Cells(i, 1) = "Codigo"
        hoja_trabajo.Cells(i, 2) = "Nombre"
        hoja_trabajo.Cells(i, 3) = "Monto pagado"
        hoja_trabajo.Cells(i, 4) = "Monto retenido"
        hoja_trabajo.Cells(i, 5) = "Cedula"
        hoja_trabajo.Cells(i, 6) = "Numero de Cuenta"
        hoja_trabajo.Cells(i, 7) = "Modo de pago"
        hoja_trabajo.Cells(i, 8) = "Banco"


        'DETALLES
        dsEx.Tables("Detalle").DefaultView.Sort = "campo3"
        ' The loop reads the DefaultView sorted on the line above, so rows come out ordered by
        ' campo3 while the table itself stays unchanged.
        For var = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            ' i starts at header row 1, so the first data row lands in row 2; three detail rows
            ' fill rows 2 to 4.
            i = i + 1
            hoja_trabajo.Cells(i, 1) = dsEx.Tables("detalle").DefaultView.Item(var).Item("campo3")
            hoja_trabajo.Cells(i, 2) = dsEx.Tables("detalle").DefaultView.Item(var).Item("campo4")
            hoja_trabajo.Cells(i, 3) = dsEx.Tables("detalle").DefaultView.Item(var).Item("Numero6")
            hoja_trabajo.Cells(i, 4) = dsEx.Tables("detalle").DefaultView.Item(var).Item("Numero4")
            hoja_trabajo.Cells(i, 5) = dsEx.Tables("detalle").DefaultView.Item(var).Item("campo5")
            hoja_trabajo.Cells(i, 6) = dsEx.Tables("detalle").DefaultView.Item(var).Item("campo6")
            hoja_trabajo.Cells(i, 7) = dsEx.Tables("detalle").DefaultView.Item(var).Item("campo11")
            hoja_trabajo.Cells(i, 8) = dsEx.Tables("detalle").DefaultView.Item(var).Item("campo12")

        Next


        ' Excel is shown before saving, so the sheet stays open and visible after SaveAs.
        hoja_trabajo.Application.Visible = True

        hoja_trabajo.SaveAs(fileName)
    End Sub

    Private Sub fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha4.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha3.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Enter from Fecha4 goes to the start time picker textbox20, then to textbox21, then to
    ''' TextBox1.
    ''' </summary>
    Private Sub fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            textbox20.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha4.Mensaje)
        End If
    End Sub

    Private Sub textbox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox20.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            textbox21.Focus()
        End If
    End Sub
    Private Sub textbox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox21.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Leaving either time picker refreshes both fonts through Fuente.
    ''' </summary>
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox20.Validated
        Call Fuente()
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox21.Validated
        Call Fuente()
    End Sub
    ''' <summary>
    ''' An unticked time is struck out; the query leaves it out.
    ''' </summary>
    Private Sub Fuente()

        ' Both styles use TAMANO1 plus 0.25 points, so only the strike-out changes; for example,
        ' TAMANO1 = 8 gives 8.25.
        If Not textbox20.Checked Then
            textbox20.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), FontStyle.Strikeout)
        Else
            textbox20.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), FontStyle.Regular)
        End If

        If Not textbox21.Checked Then
            textbox21.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), FontStyle.Strikeout)
        Else
            textbox21.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), FontStyle.Regular)
        End If
    End Sub
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub



    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub textbox21_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textbox21.ValueChanged

    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Operation number field: Up returns to textbox21 and Down goes to TextBox2.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode()
            Case Keys.Up
                textbox21.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha4.TextChanged

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' TextBox2 wraps Down back to TextBox9, the first field.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode()
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter on the last field focuses cmdMostrar, and a further Enter on the focused button clicks
    ''' it.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the conditions before exporting, without calling Validaciones first.
    ''' </summary>
    Private Sub cmdExcel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call ArmarCondicion()
        Call InformeExcel()
    End Sub
End Class
