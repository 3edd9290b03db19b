' Collects filter ranges (branch, date, cost centre, account), a report currency with its rate,
' and print options, then either shows one of the infControlRentabilidad reports in a VerInformes
' viewer or stores the data through SentInformes. Mostrar runs Validaciones first, then
' ArmarCondicion, which turns the range boxes into SQL fragments held in fields, then
' ControlCargaCompras, which passes those fragments and the raw control values to SentInformes.
' Summary data is cached in dsPrincipal and refetched only when its Detalle table has no rows;
' Limpiar and Button1 empty it. Button2 reruns the Mostrar path with GuardaDw set, so the same
' code saves instead of showing. Window state and gradient colours are read from ElriVo.xml at
' load and written back on close.
Imports MdBuscador
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Imports System.Globalization

''' <summary>
''' The fields hold the state shared between handlers: the SQL fragments built by ArmarCondicion,
''' the decimal count set by DecimalMoneda, the colour names written on close, the cached summary
''' data and the save flag. Every other input is read straight from the controls when
''' ControlCargaCompras runs.
''' </summary>
Public Class ControlRentabilidad
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data source for both report variants and for the two save calls; one instance serves the
    ''' form for its whole life.
    ''' </summary>
    Private SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Clauses for the NUMSUCURSAL, NUMPLAN and NUMCENTRO ranges, rebuilt by ArmarCondicion on each
    ''' Mostrar; an empty string means no filter.
    ''' </summary>
    Private condiciones As String = ""
    ''' <summary>
    ''' Holds the same branch, account and cost-centre clauses as condiciones, passed as a separate
    ''' argument to the report queries.
    ''' </summary>
    Private condicionesVentas As String = ""
    ''' <summary>
    ''' Decimal places passed to the reports: 0 when the chosen currency's DECIMALES is "0",
    ''' otherwise CANDECIMALESIMPORTE; set by DecimalMoneda.
    ''' </summary>
    Private canDecimales As Integer
    ''' <summary>
    ''' Receives only the cost-centre range clauses, never the branch or account ones.
    ''' </summary>
    Private condicionesDebitos As String = ""
    ''' <summary>
    ''' Colour names last recorded by ColorChanged; ControlRentabilidad_Closing writes them to the
    ''' entries keyed by the form's Name plus Color1 and Color2.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Cached summary data. ControlCargaCompras queries only when its Detalle table has no rows, so
    ''' the cache is reused across Mostrar clicks whatever filters or format are chosen, until
    ''' Limpiar or Button1 empties it.
    ''' </summary>
    Private dsPrincipal As New DataSet
    ''' <summary>
    ''' Non-zero only while Button2 runs Mostrar; it switches ControlCargaCompras from showing the
    ''' report to saving the data.
    ''' </summary>
    Private GuardaDw As Integer
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once so the gradient shows the new colour. The names stored below are what
        ' ControlRentabilidad_Closing writes back.
        Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a gradient from the top-left picker's colour to the
    ''' bottom-right picker's colour instead of the plain background. The LinearGradientBrush
    ''' constructor throws for a rectangle of zero width or height, as when the form is minimised;
    ''' the empty Catch then skips painting, and Finally still disposes any brush that was made.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As Brush = Nothing
        Try
            ' ForwardDiagonal runs the blend from the top-left corner to the bottom-right corner.
            br = New System.Drawing.Drawing2D.LinearGradientBrush _
                   (Me.ClientRectangle, _
                    TopLeftColor.Color, _
                    BottomRightColor.Color, _
                    System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch

        Finally
            If br IsNot Nothing Then br.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Repaints on every resize, since the gradient is stretched over the current client rectangle.
    ''' </summary>
    Private Sub ControlRentabilidad_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Restores window state and colours from ElriVo.xml in the assembly folder. Only "add"
    ''' entries under configuration/Usuario whose key starts with the form's Name are read.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assem As System.Reflection.Assembly
        Dim archivoNombre As String
        Dim archivo As System.IO.FileInfo
        Dim NODO As System.Xml.XmlNode
        assem = System.Reflection.Assembly.GetExecutingAssembly()
        archivoNombre = assem.Location
        archivoNombre = System.IO.Path.GetDirectoryName(archivoNombre)
        ' The file is looked for beside the running assembly, not in the working directory.
        archivo = New System.IO.FileInfo(archivoNombre & "\ElriVo.xml")
        Dim XMLDocument As New System.Xml.XmlDocument
        ' With no resolver, Load does not fetch any external DTD or entity the file refers to.
        XMLDocument.XmlResolver = Nothing
        XMLDocument.Load(archivo.FullName)
        ' The file must contain configuration/Usuario; its direct children are scanned and nodes
        ' other than add are skipped.
        For Each NODO In XMLDocument.Item("configuration").Item("Usuario")
            If NODO.Name = "add" Then
                ' The entry keyed by the bare form name holds the window state: "1" maximises, any
                ' other value gives normal size.
                If NODO.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If NODO.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If NODO.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    ' ColorGuardado maps known colour names back. A custom colour's Name is its
                    ' hex value, which ColorGuardado turns back into that colour.
                    TopLeftColor.Color = ColorGuardado(NODO.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If NODO.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(NODO.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the current window state and colour names back into ElriVo.xml as the form closes.
    ''' Only entries that already exist are updated; no add nodes are created, so a form with no
    ''' entries in the file keeps nothing.
    ''' </summary>
    Private Sub ControlRentabilidad_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assem As System.Reflection.Assembly
        Dim archivoNombre As String
        Dim archivo As System.IO.FileInfo
        Dim NODO As System.Xml.XmlNode
        assem = System.Reflection.Assembly.GetExecutingAssembly()
        archivoNombre = assem.Location
        archivoNombre = System.IO.Path.GetDirectoryName(archivoNombre)
        archivo = New System.IO.FileInfo(archivoNombre & "\ElriVo.xml")
        Dim XMLDocument As New System.Xml.XmlDocument
        XMLDocument.XmlResolver = Nothing
        XMLDocument.Load(archivo.FullName)
        For Each NODO In XMLDocument.Item("configuration").Item("Usuario")
            If NODO.Name = "add" Then
                If NODO.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Mirrors Configuraciones: "1" for maximised, "0" for normal or minimised.
                    If Me.WindowState = FormWindowState.Maximized Then
                        NODO.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        NODO.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If NODO.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    NODO.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If NODO.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    NODO.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        ' Saves even when no key matched, rewriting the file with the same content.
        XMLDocument.Save(archivo.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form on Escape (character 27). texto attaches it to the form's KeyPress event
    ''' with AddHandler rather than Handles.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Returns every filter to its default: branch and cost-centre boxes and their labels emptied,
    ''' account boxes reset, all four dates set to today, both check boxes ticked, and RadioButton2,
    ''' 5, 6 and 16 selected. Fecha2 is set before MonedaPredeterminada runs, so the default rate is
    ''' looked up for today. It also empties the cached summary and clears GuardaDw, so the next
    ''' Mostrar queries again.
    ''' </summary>
    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.Label18.Text = ""
        Me.Label30.Text = ""
        Me.Label10.Text = ""
        Me.Label14.Text = ""
        Me.Label5.Text = ""
        Me.Label28.Text = ""
        TxtConta1.Reset = True
        TxtConta2.Reset = True
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Me.Fecha3.ResetText()
        Me.Fecha4.ResetText()
        Me.FlatCheckBox1.Checked = True
        Me.FlatCheckBox2.Checked = True
        ' Dates are set after ResetText, so all four start at today.
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' Clears the shared lookup key that the '*' handlers test after Buscar_Tabla returns.
        Campo_clave_tablas = 0
        Fecha3.Text = Now.ToShortDateString
        Fecha4.Text = Now.ToShortDateString
        Me.RadioButton2.Checked = True
        Me.RadioButton5.Checked = True
        Me.RadioButton6.Checked = True
        Me.RadioButton16.Checked = True
        MonedaPredeterminada()
        ' Clear removes the rows but keeps the tables, so Detalle becomes empty and
        ' ControlCargaCompras will query again.
        dsPrincipal.Clear()
        dsPrincipal.Dispose()
        GuardaDw = 0
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the Spanish captions and tooltips. It also adds Salir as a KeyPress handler, so each
    ''' call adds one more handler; Load calls it once.
    ''' </summary>
    Public Sub texto()
        Me.Label1.Text = "Desde Sucursal"
        Me.Label4.Text = "Hasta Sucursal"
        Me.Label8.Text = "Desde Fecha"
        Me.Label13.Text = "Hasta Fecha"
        Me.Label38.Text = "Moneda Informe"
        Me.Label39.Text = "Cotizacion"
        Me.Label9.Text = "Desde Centro Costo"
        Me.Label11.Text = "Hasta Centro Costo"
        Me.Label2.Text = "Desde Fecha Factura Comisionistas"
        Me.Label3.Text = "Hasta Fecha Factura Comisionistas"
        Me.Label27.Text = "Desde Cuenta Contable"
        Me.Label29.Text = "Hasta Cuenta Contable"
        Me.GroupBox2.Text = "Agrupar por Sucursal"
        Me.RadioButton1.Text = "Si"
        Me.RadioButton2.Text = "No"
        Me.GroupBox1.Text = "Sistema"
        Me.RadioButton3.Text = "Stock"
        Me.RadioButton4.Text = "Proveedores"
        Me.RadioButton5.Text = "Todos"
        Me.GroupBox3.Text = "Formato de Impresion"
        Me.RadioButton6.Text = "Simple"
        Me.RadioButton7.Text = "Acumulativo"
        Me.RadioButton8.Text = "Comparativo"
        Me.RadioButton9.Text = "Resumido por Cuenta"
        Me.RadioButton10.Text = "Resumido General"
        Me.FlatCheckBox1.Text = "Título en Todas las Páginas"
        Me.FlatCheckBox2.Text = "Sin Detalle de Gasto"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler MyBase.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Startup order: events first, then defaults through Limpiar (which already looks up the
    ''' currency and rate), then captions, and last the saved window state and colours, which
    ''' override the defaults.
    ''' </summary>
    Private Sub ControlRentabilidad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Principal.AsignarEventos(Me)
        Call Limpiar()
        Call texto()
        Call Configuraciones()
        cmdMostrar.Focus()

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Validaciones must pass before anything runs; ArmarCondicion then rebuilds the condition
    ''' fields from the current boxes, so ControlCargaCompras never sees clauses left from an
    ''' earlier click.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Me.Validaciones = True Then
            Call ArmarCondicion()
            Call ControlCargaCompras()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Filters branch input: characters not in the shared StringCadena are discarded, Enter moves
    ''' to TextBox2, and '*' opens the branch lookup. The Enter and '*' checks look at KeyAscii
    ''' after filtering, so they only act if those characters are in StringCadena; otherwise
    ''' KeyAscii is already 0. A lookup with a non-zero key puts the code in Tag, the number in Text
    ''' and the description in Label18.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            ' Buscar_Tabla reports its choice through the shared Campo_clave_tablas,
            ' Campo_numero_tablas and Campo_descripcion_tablas.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", _
                                               "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Me.Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        ' Any character zeroed above, including '*' after a lookup, is marked handled so it never
        ' reaches the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox1_KeyPress for the upper branch bound; Enter moves to Fecha1 and a lookup
    ''' fills Label30.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", _
                                              "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Me.Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to Fecha2; '*' shows whatever message the date control holds. Keys are not
    ''' marked handled, so the control still receives them.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Call Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from the upper date to the currency box TextBox19.
    ''' </summary>
    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Call Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Up and Down walk between fields and are marked handled, so the date control does not also
    ''' act on them; Fecha3 sits between TextBox4 and Fecha4.
    ''' </summary>
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha4.Focus()
                e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' Up returns to Fecha3; Down leads to the first account box TxtConta1.
    ''' </summary>
    Private Sub Fecha4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta1.Focus()
                e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' Enter moves to Fecha4; '*' shows the control's message.
    ''' </summary>
    Private Sub fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha4.Focus()
        End If
        If KeyAscii = 42 Then
            Call Mensaje(Fecha3.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the first account box.
    ''' </summary>
    Private Sub fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtConta1.Focus()
        End If
        If KeyAscii = 42 Then
            Call Mensaje(Fecha4.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Currency code box: filtered like the branch boxes, Enter moves to the rate box TxtMoneda1,
    ''' and '*' looks up MONEDA. The key stored in Tag is what DecimalMoneda, MonedaCotizacion and
    ''' every report call read as the currency.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", _
                                              "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Me.Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rate box: only StringCadena characters pass and Enter moves to TextBox3; there is no lookup
    ''' here.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up from the first field goes to the rate box TxtMoneda1, Down to TextBox2.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Up returns to TextBox1; Down goes to Fecha1.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up returns to TextBox2; Down goes to Fecha2.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Up returns to Fecha1; Down goes to the currency box.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox19.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Up returns to Fecha2; Down goes to the rate box.
    ''' </summary>
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up returns to TextBox19; Down goes to the first cost-centre box.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' On leaving the box, funcion.descripcion_rango gets the box, its label and the SUCURSAL
    ''' columns; whatever message it returns is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Call Mensaje(funcion.descripcion_rango(Me.TextBox1, Me.Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", _
           EmpCodigo))


    End Sub

    ''' <summary>
    ''' Same check for the upper branch bound, with Label30.
    ''' </summary>
    Private Sub TextBoX2_Validated(ByVal Sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(funcion.descripcion_rango(Me.TextBox2, Me.Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", _
           EmpCodigo))
    End Sub

    ''' <summary>
    ''' Shows any message the date control holds about its text.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Call Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' An empty upper date falls back to today, so the date range always has an end; Fecha1 gets no
    ''' such default.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Call Mensaje(Fecha2.Mensaje, Nothing)
        If Fecha2.FechaCadena = "" Then
            Fecha2.Text = Now.ToShortDateString
        End If
    End Sub
    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Call Mensaje(Fecha3.Mensaje, Nothing)

    End Sub

    ''' <summary>
    ''' Same fallback for the upper commission invoice date Fecha4.
    ''' </summary>
    Private Sub Fecha4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha4.Validated
        Call Mensaje(Fecha4.Mensaje, Nothing)
        If Fecha4.FechaCadena = "" Then
            Fecha4.Text = Now.ToShortDateString
        End If
    End Sub
    ''' <summary>
    ''' Checks the currency code against MONEDA and shows any message. An emptied box brings back
    ''' the default currency and rate; otherwise DecimalMoneda runs before MonedaCotizacion, so
    ''' TxtMoneda1's decimal setting is in place when the rate is written.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.TextBox19, Me.Label12, "CODMONEDA", _
            "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))

        If Me.TextBox19.Text = "" Then
            Call MonedaPredeterminada()
        Else
            Call DecimalMoneda()
            Call MonedaCotizacion()
        End If
    End Sub

    ''' <summary>
    ''' Turns the option controls into numeric codes, then either shows a report or, when GuardaDw
    ''' is non-zero, saves the data. With FlatCheckBox2 ticked, one of six summary reports is fed
    ''' from dsPrincipal; unticked, the detailed report is fed from a fresh query each time. Every
    ''' SentInformes query receives the same argument list, so a change to it must be made in every
    ''' call.
    ''' </summary>
    Public Sub ControlCargaCompras()
        Dim sistema As New Funcion.Sistema
        Dim AppPath As String
        AppPath = sistema.AppPath(False)

        Try
            ' Strips a trailing bin folder: for "C:\App\bin" the last three characters are "bin",
            ' so the last four are cut, giving "C:\App", and the schema path becomes
            ' "C:\App\DsInforme.xsd".
            Dim fin As String = AppPath.Substring(AppPath.Length - 3, 3)
            If fin = "bin" Then
                AppPath = AppPath.Substring(0, AppPath.Length - 4)
            End If
        Finally
        End Try
        AppPath = AppPath + "\DsInforme.xsd"

        Dim ckFechaTitulo As Byte
        Dim Total As Byte
        Dim TipoFormato As Byte
        ' Title flag: 1 when the title is repeated on every page.
        If FlatCheckBox1.Checked = True Then
            ckFechaTitulo = 1
        Else
            ckFechaTitulo = 0
        End If
        ' Always 0 here; passed through to every query.
        Dim IVentas As Byte = 0
        ' Total is 0 when the No option of the branch grouping is selected, otherwise 1.
        If RadioButton2.Checked = True Then
            Total = 0
        Else
            Total = 1
        End If

        ' Format code from the print-format options: RadioButton6 to RadioButton10 give 0 to 4;
        ' none of them checked gives 5, which picks the report in the final Else below.
        If RadioButton6.Checked = True Then
            TipoFormato = 0
        Else
            If RadioButton7.Checked = True Then
                TipoFormato = 1
            ElseIf RadioButton8.Checked = True Then
                TipoFormato = 2
            ElseIf RadioButton9.Checked = True Then
                TipoFormato = 3
            ElseIf RadioButton10.Checked = True Then
                TipoFormato = 4
            Else
                TipoFormato = 5

            End If
        End If
        Dim TipoDiv As Byte
        ' Division code: RadioButton16 to RadioButton20 give 1 to 5; none of them checked gives 0.
        If RadioButton16.Checked = True Then
            TipoDiv = 1
        Else
            If RadioButton17.Checked = True Then
                TipoDiv = 2
            ElseIf RadioButton18.Checked = True Then
                TipoDiv = 3
            ElseIf RadioButton19.Checked = True Then
                TipoDiv = 4
            ElseIf RadioButton20.Checked = True Then
                TipoDiv = 5
            Else
                TipoDiv = 0
            End If
        End If
        ' Viewer form, shown only when GuardaDw is 0.
        Dim Informe As New VerInformes

        Dim TipoDetalleGasto As Byte
        If FlatCheckBox2.Checked = True Then
            TipoDetalleGasto = 1
        Else
            TipoDetalleGasto = 0
        End If
        ' Late-bound report object; every branch below assigns it and calls SetDataSource on it.
        Dim valor As Object
        ' Creates an empty Detalle table on first use so the row checks below have a table to
        ' read; from then on the dataset has tables, which is what Button2 tests.
        If dsPrincipal.Tables.Count = 0 Then
            dsPrincipal.Tables.Add("Detalle")
        End If
        ' Ticked Sin Detalle de Gasto takes the summary reports. Each branch queries only when the
        ' cached Detalle has no rows; showing Simple and then switching to Resumido General
        ' without clearing reuses the data fetched for Simple, with its TipoFormato and filters.
        If TipoDetalleGasto = 1 Then
            If TipoFormato = 0 Then
                valor = New Reportes.infControlRentabilidadOtroFormato
                If dsPrincipal.Tables("Detalle").Rows.Count = 0 Then
                    dsPrincipal = SentInformes.infControlRentabilidadUltimoComparativo_unico(AppPath, EmpCodigo, EmpDescripcion, _
                                     TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, _
                                     TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, _
                                     Label10.Text, Label14.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, condicionesVentas, _
                                     ckFechaTitulo, IVentas, TipoFormato, TipoDetalleGasto, condicionesDebitos, Fecha3.FechaCadena, Fecha4.FechaCadena, TipoDiv, Total)
                End If
                valor.SetDataSource(dsPrincipal)

            ElseIf TipoFormato = 1 Then
                valor = New Reportes.infControlRentabilidadOtroComparativo
                If dsPrincipal.Tables("Detalle").Rows.Count = 0 Then
                    dsPrincipal = SentInformes.infControlRentabilidadUltimoComparativo_unico(AppPath, EmpCodigo, EmpDescripcion, _
                                    TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, _
                                    TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, _
                                    Label10.Text, Label14.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, condicionesVentas, ckFechaTitulo, IVentas, TipoFormato, TipoDetalleGasto, condicionesDebitos, Fecha3.FechaCadena, Fecha4.FechaCadena, TipoDiv, Total)
                End If
                valor.SetDataSource(dsPrincipal)

            ElseIf TipoFormato = 2 Then
                valor = New Reportes.infControlRentabilidadOtroComparativoDiferencia
                If dsPrincipal.Tables("Detalle").Rows.Count = 0 Then
                    dsPrincipal = SentInformes.infControlRentabilidadUltimoComparativo_unico(AppPath, EmpCodigo, EmpDescripcion, _
                                   TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, _
                                   TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, _
                                   Label10.Text, Label14.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, condicionesVentas, ckFechaTitulo, IVentas, TipoFormato, TipoDetalleGasto, condicionesDebitos, Fecha3.FechaCadena, Fecha4.FechaCadena, TipoDiv, Total)
                End If
                valor.SetDataSource(dsPrincipal)
            ElseIf TipoFormato = 3 Then
                valor = New Reportes.infControlRentabilidadOtroResumido
                If dsPrincipal.Tables("Detalle").Rows.Count = 0 Then
                    dsPrincipal = SentInformes.infControlRentabilidadUltimoComparativo_unico(AppPath, EmpCodigo, EmpDescripcion, _
                                     TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, _
                                     TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, _
                                     Label10.Text, Label14.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, condicionesVentas, ckFechaTitulo, IVentas, TipoFormato, TipoDetalleGasto, condicionesDebitos, Fecha3.FechaCadena, Fecha4.FechaCadena, TipoDiv, Total)
                End If
                valor.SetDataSource(dsPrincipal)
            ElseIf TipoFormato = 4 Then
                valor = New Reportes.infControlRentabilidadOtroResumidoGeneral
                If dsPrincipal.Tables("Detalle").Rows.Count = 0 Then
                    dsPrincipal = SentInformes.infControlRentabilidadUltimoComparativo_unico(AppPath, EmpCodigo, EmpDescripcion, _
                                     TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, _
                                     TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, _
                                     Label10.Text, Label14.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, condicionesVentas, ckFechaTitulo, IVentas, TipoFormato, TipoDetalleGasto, condicionesDebitos, Fecha3.FechaCadena, Fecha4.FechaCadena, TipoDiv, Total)
                End If
                valor.SetDataSource(dsPrincipal)
            Else
                valor = New Reportes.infControlRentabilidadOtroComparativoAcumulativoSinCC
                If dsPrincipal.Tables("Detalle").Rows.Count = 0 Then
                    dsPrincipal = SentInformes.infControlRentabilidadUltimoComparativo_unico(AppPath, EmpCodigo, EmpDescripcion, _
                                     TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, _
                                     TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, _
                                     Label10.Text, Label14.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, condicionesVentas, ckFechaTitulo, IVentas, TipoFormato, TipoDetalleGasto, condicionesDebitos, Fecha3.FechaCadena, Fecha4.FechaCadena, TipoDiv, Total)
                End If
                valor.SetDataSource(dsPrincipal)
            End If
        Else

            ' Unticked: the detailed report queries every time and its result is not kept.
            valor = New Reportes.infControlRentabilidadDetalladisimo
            valor.SetDataSource(SentInformes.infControlRentabilidadDetalladisimo(AppPath, EmpCodigo, EmpDescripcion, TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, Label10.Text, Label14.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, condicionesVentas, ckFechaTitulo, IVentas, TipoFormato, _
                                  TipoDetalleGasto, condicionesDebitos, Fecha3.FechaCadena, Fecha4.FechaCadena, TipoDiv, Total))
            ' Guardar Datos saves the summary too, so it is fetched here for these filters.
            If GuardaDw <> 0 Then
                dsPrincipal = SentInformes.infControlRentabilidadUltimoComparativo_unico(AppPath, EmpCodigo, EmpDescripcion, _
                                     TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, _
                                     TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, _
                                     Label10.Text, Label14.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, condicionesVentas, ckFechaTitulo, IVentas, TipoFormato, TipoDetalleGasto, condicionesDebitos, Fecha3.FechaCadena, Fecha4.FechaCadena, TipoDiv, Total)
            End If
        End If

        ' Display path: the group tree is hidden and the viewer opens maximised; Show is not
        ' modal, so this method returns at once.
        If GuardaDw = 0 Then
            Informe.MyCrystalReportViewer1.DisplayGroupTree = False
            Informe.MyCrystalReportViewer1.ReportSource = valor
            Informe.WindowState = FormWindowState.Maximized
            Informe.Show()
        Else
            ' Saves the summary in dsPrincipal. With FlatCheckBox2 unchecked, the branch above
            ' fetched it for this save.
            If SentInformes.InsertaDwRenta(dsPrincipal, UsuCodigo, EmpCodigo) = True Then
                dsPrincipal.Clear()
                dsPrincipal.Dispose()
                ' After the summary insert succeeds, the detailed data is fetched and saved as
                ' the detail rows. The cache keeps only its emptied summary tables.
                Dim dsDetalle As DataSet = SentInformes.infControlRentabilidadDetalladisimo(AppPath, EmpCodigo, EmpDescripcion, TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, Label10.Text, Label14.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, condicionesVentas, ckFechaTitulo, IVentas, TipoFormato, _
                                      TipoDetalleGasto, condicionesDebitos, Fecha3.FechaCadena, Fecha4.FechaCadena, TipoDiv, Total)
                ' The success message needs both inserts to succeed; a failed detail insert shows
                ' no message.
                If SentInformes.InsertaDwRentaDetalles(dsDetalle, UsuCodigo, EmpCodigo) = True Then
                    MsgBox("Datos guardados...")
                End If
            Else
                ' Shown only when the summary insert fails; the detail is then neither fetched nor
                ' saved.
                MsgBox("ATENCION !!! Los datos no fueron guardados, verifique por favor...")
            End If
            ' Back to display mode; Button2 also resets the flag after the call.
            GuardaDw = 0
        End If
    End Sub
    ''' <summary>
    ''' Doubles single quotes so a value stays inside its quoted SQL literal: a'b becomes a''b.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function
    ''' <summary>
    ''' Rebuilds all three fragments from scratch. Each range pair gives both bounds when both are
    ''' set, a &gt;= clause when only the lower one is, and a &lt;= clause when only the upper one
    ''' is; an empty pair adds nothing. Every clause starts with AND, so the strings are fragments
    ''' for the report queries, not whole conditions. For branches 001 to 005, condiciones becomes
    ''' "AND NUMSUCURSAL &gt;= '001' AND NUMSUCURSAL &lt;= '005' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        condicionesVentas = ""
        condicionesDebitos = ""
        ' Branch bounds go into condiciones and condicionesVentas only.
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND NUMSUCURSAL >= '" & SinComillas(Me.TextBox1.Text) & "' AND NUMSUCURSAL <= '" & SinComillas(Me.TextBox2.Text) & "' "
            condicionesVentas = condicionesVentas & "AND NUMSUCURSAL >= '" & SinComillas(Me.TextBox1.Text) & "' AND NUMSUCURSAL <= '" & SinComillas(Me.TextBox2.Text) & "' "
        End If
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND NUMSUCURSAL >= '" & SinComillas(Me.TextBox1.Text) & "'"
            condicionesVentas = condicionesVentas & "AND NUMSUCURSAL >= '" & SinComillas(Me.TextBox1.Text) & "'"
        End If
        If Me.TextBox1.Text.Length = 0 And Me.TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND NUMSUCURSAL <= '" & SinComillas(Me.TextBox2.Text) & "' "
            condicionesVentas = condicionesVentas & "AND NUMSUCURSAL <= '" & SinComillas(Me.TextBox2.Text) & "' "
        End If
        ' An account box whose Cuenta is "0" counts as empty; the account range goes to the same
        ' two fragments as the branch range.
        If TxtConta1.Cuenta <> "0" And Me.TxtConta2.Cuenta <> "0" Then
            condiciones = condiciones & "AND NUMPLAN >= '" & SinComillas(TxtConta1.Cuenta) & "' AND NUMPLAN <= '" & SinComillas(TxtConta2.Cuenta) & "' "
            condicionesVentas = condicionesVentas & "AND NUMPLAN >= '" & SinComillas(TxtConta1.Cuenta) & "' AND NUMPLAN <= '" & SinComillas(TxtConta2.Cuenta) & "' "
        End If
        If Me.TxtConta1.Cuenta <> "0" And Me.TxtConta2.Cuenta = "0" Then
            condiciones = condiciones & "AND NUMPLAN >= '" & SinComillas(TxtConta1.Cuenta) & "'"
            condicionesVentas = condicionesVentas & "AND NUMPLAN >= '" & SinComillas(TxtConta1.Cuenta) & "'"
        End If
        If Me.TxtConta1.Cuenta = "0" And Me.TxtConta2.Cuenta <> "0" Then
            condiciones = condiciones & "AND NUMPLAN <= '" & SinComillas(TxtConta2.Cuenta) & "' "
            condicionesVentas = condicionesVentas & "AND NUMPLAN <= '" & SinComillas(TxtConta2.Cuenta) & "' "
        End If
        ' Cost-centre bounds are the only ones added to all three fragments, including
        ' condicionesDebitos.
        If Me.TextBox3.Text.Length <> 0 And Me.TextBox4.Text.Length <> 0 Then
            condiciones = condiciones & "AND NUMCENTRO >= '" & SinComillas(Me.TextBox3.Text) & "' AND NUMCENTRO <= '" & SinComillas(Me.TextBox4.Text) & "' "
            condicionesDebitos = condicionesDebitos & "AND NUMCENTRO >= '" & SinComillas(Me.TextBox3.Text) & "' AND NUMCENTRO <= '" & SinComillas(Me.TextBox4.Text) & "' "
            condicionesVentas = condicionesVentas & "AND NUMCENTRO >= '" & SinComillas(Me.TextBox3.Text) & "' AND NUMCENTRO <= '" & SinComillas(Me.TextBox4.Text) & "' "
        End If
        If Me.TextBox3.Text.Length <> 0 And Me.TextBox4.Text.Length = 0 Then
            condiciones = condiciones & "AND NUMCENTRO >= '" & SinComillas(Me.TextBox3.Text) & "'"
            condicionesDebitos = condicionesDebitos & "AND NUMCENTRO >= '" & SinComillas(Me.TextBox3.Text) & "'"
            condicionesVentas = condicionesVentas & "AND NUMCENTRO >= '" & SinComillas(Me.TextBox3.Text) & "'"
        End If
        If Me.TextBox3.Text.Length = 0 And Me.TextBox4.Text.Length <> 0 Then
            condiciones = condiciones & "AND NUMCENTRO <= '" & SinComillas(Me.TextBox4.Text) & "' "
            condicionesDebitos = condicionesDebitos & "AND NUMCENTRO <= '" & SinComillas(Me.TextBox4.Text) & "' "
            condicionesVentas = condicionesVentas & "AND NUMCENTRO <= '" & SinComillas(Me.TextBox4.Text) & "' "
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows a message, focuses the field
    ''' to correct and returns False. Branch and account ranges are compared only when both ends are
    ''' filled, and date ranges only when both dates are set; a currency and a rate are always
    ''' required.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            If Me.TextBox1.Text > Me.TextBox2.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TextBox2.Focus()
                Return False
            End If
        End If
        If Me.TextBox19.Text.Trim = "" Then
            Call Mensaje("Debe ingresar una moneda para el informe", Nothing)
            TextBox19.Focus()
            Return False
        ElseIf TxtMoneda1.Text.Trim = "" Then
            Call Mensaje("Debe ingresar una cotizacion", Nothing)
            TxtMoneda1.Focus()
            Return False
        End If
        ' Fecha1 and Fecha2 are the report's date range; equal dates pass.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Call Mensaje("La fecha desde debe ser Menor", Nothing)
                Me.Fecha2.Focus()
                Return False
            End If
        End If
        ' Same rule for the commission invoice dates Fecha3 and Fecha4.
        If Fecha3.FechaCadena <> "" And Fecha4.FechaCadena <> "" Then
            If Fecha4.FechaDate < Fecha3.FechaDate Then
                Call Mensaje("La fecha desde debe ser Menor", Nothing)
                Me.Fecha4.Focus()
                Return False
            End If
        End If
        ' Presence is tested on Text, but the bounds compared are the Cuenta values.
        If TxtConta1.Text.Length <> 0 And TxtConta2.Text.Length <> 0 Then
            If TxtConta2.Cuenta < TxtConta1.Cuenta Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TxtConta2.Focus()
                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Fills the currency box from the first row funcion.Predeterminado returns, then sets decimals
    ''' and rate for it. With no row, Rows(0) throws and the remaining steps are skipped; Finally
    ''' warns only if the box is still empty, so a currency left from before gives no message.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim table As New DataTable
            table = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = table.Rows(0).Item("CODMONEDA")
            TextBox19.Text = table.Rows(0).Item("NUMMONEDA")
            Me.Label12.Text = table.Rows(0).Item("DESMONEDA")
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Catch
        Finally
            If TextBox19.Text = "" Then
                Call Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Writes COTIZACION1VENTA from the first returned row into TxtMoneda1, for the currency in
    ''' TextBox19.Tag on the date in Fecha2, the upper report date. A failed lookup leaves the box
    ''' as it was.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim table As New DataTable
            table = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(table.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception
        Finally
            ' OrElse stops at empty text, so the comparison with 0 only sees non-empty text; an
            ' empty or zero rate gives the warning.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Call Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una", Nothing)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two separate decimal counts: the rate box follows the company-wide
    ''' funcion.DecimalPrincipal flag, while canDecimales, which goes to the reports, follows the
    ''' chosen currency's DECIMALES column. Both use CANDECIMALESIMPORTE when decimals are on.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            Me.TxtMoneda1.TxtMonedaDecimales = 0

        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' DECIMALES comes back as text; any value other than "0" turns decimals on.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged

    End Sub

    ''' <summary>
    ''' Looks up the lower cost centre in CENTROCOSTO and shows any message returned; Label10 is
    ''' later passed to the report queries.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Call Mensaje(funcion.descripcion_rango(Me.TextBox3, Me.Label10, "NUMCENTRO", "CENTROCOSTO", "DESCENTRO", _
           EmpCodigo))
    End Sub

    ''' <summary>
    ''' Same check for the upper cost centre, with Label14.
    ''' </summary>
    Private Sub TextBoX4_Validated(ByVal Sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Call Mensaje(funcion.descripcion_rango(Me.TextBox4, Me.Label14, "NUMCENTRO", "CENTROCOSTO", "DESCENTRO", _
           EmpCodigo))
    End Sub

    ''' <summary>
    ''' Cost-centre box: same filtering and '*' lookup as the branch boxes, against CENTROCOSTO;
    ''' Enter moves to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo", _
                                              "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Me.Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to Fecha3, the first commission date.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            Fecha3.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo", _
                                              "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Me.Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up goes to the rate box TxtMoneda1, Down to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Down wraps to TextBox1, while Enter from here goes to Fecha3, so arrows and Enter follow
    ''' different orders.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub Label14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label14.Click

    End Sub

    Private Sub Label30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label30.Click

    End Sub

    Private Sub Fecha3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub RadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton10.CheckedChanged

    End Sub

    ''' <summary>
    ''' Discards the cached summary and leaves display mode, so the next Mostrar queries again with
    ''' the current filters.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        dsPrincipal.Clear()
        dsPrincipal.Dispose()
        GuardaDw = 0

    End Sub

    Private Sub TxtConta2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta2.TextChanged

    End Sub

    ''' <summary>
    ''' A Cuenta other than "0" must match an asentable PLANCUENTAS row for the company; the extra
    ''' condition is appended to EmpCodigo in the filter argument. A match stores the CODPLANCUENTA
    ''' in Tag and its description in Label5. No match warns, empties the box and returns focus to
    ''' it. Cuenta "0" means empty and clears Tag and Label5.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        If TxtConta1.Cuenta <> "0" Then
            Dim ccosto As Int64
            ccosto = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo & "  and asentable = 1")
            If ccosto <> 0 Then
                TxtConta1.Tag = ccosto
                Me.Label5.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", ccosto.ToString, EmpCodigo)
            Else
                Call Mensaje("La cuenta contable no existe, ingrese otra", Nothing)
                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()
            End If
        Else
            TxtConta1.Tag = 0
            Me.Label5.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Same check for the upper account, filling Label28.
    ''' </summary>
    Private Sub TxtConta2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta2.Validated
        If TxtConta2.Cuenta <> "0" Then
            Dim ccosto As Int64
            ccosto = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, EmpCodigo & "  and asentable = 1")
            If ccosto <> 0 Then
                TxtConta2.Tag = ccosto
                Me.Label28.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", ccosto.ToString, EmpCodigo)
            Else
                Call Mensaje("La cuenta contable no existe, ingrese otra", Nothing)
                TxtConta2.Cuenta = "0"
                TxtConta2.Text = ""
                TxtConta2.Mask = TxtConta2.Mask
                TxtConta2.Focus()
            End If
        Else
            TxtConta2.Tag = 0
            Me.Label28.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Account box: filtered like the others, Enter moves to TxtConta2, and '*' looks up only
    ''' asentable accounts, matching the check in TxtConta1_Validated. The number is placed with
    ''' SetText rather than Text.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TxtConta2.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", _
                                               "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TxtConta1.Tag = Campo_clave_tablas
                TxtConta1.SetText(Campo_numero_tablas)
                Me.Label5.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter from the upper account goes straight to the Mostrar button.
    ''' </summary>
    Private Sub TxtConta2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", _
                                               "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TxtConta2.Tag = Campo_clave_tablas
                TxtConta2.SetText(Campo_numero_tablas)
                Me.Label28.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other arrow handlers, this one leaves e.Handled unset, so the account box also
    ''' receives the key.
    ''' </summary>
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha4.Focus()

            Case Keys.Down
                TxtConta2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up returns to TxtConta1; Down wraps to TextBox1. e.Handled is left unset here too.
    ''' </summary>
    Private Sub TxtConta2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta1.Focus()

            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub Fecha4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha4.TextChanged

    End Sub

    Private Sub TxtConta1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta1.TextChanged

    End Sub

    ''' <summary>
    ''' Save entry point. Tables.Count is 0 only before the first Mostrar, since Limpiar and Button1
    ''' clear rows but keep tables; after that the save proceeds, and ControlCargaCompras queries
    ''' again for any data it needs.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If dsPrincipal.Tables.Count = 0 Then
            MsgBox("No existe proceso anterior de recaudo de datos!!... Click en Mostrar para procesar, Luego Click en Guardar Datos...", MsgBoxStyle.Critical)
        Else
            ' If Validaciones then fails, GuardaDw is reset below, so the next Mostrar shows the
            ' report.
            GuardaDw = 1
            ' Runs the full Mostrar path, including Validaciones and ArmarCondicion, with GuardaDw
            ' set.
            cmdMostrar_Click(Nothing, Nothing)
            GuardaDw = 0
        End If
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click

    End Sub
End Class
