' Collects filters for a supplier (PROVEEDOR) range report and opens the report in a viewer. The
' filters are a supplier number range, a zone range, a FECGRA date range and a sort order.
' cmdMostrar checks the bounds, builds an SQL condition and an ORDER BY suffix from them, and
' passes both to the report query. Load runs Texto, Limpiar, AsignarEventos and Configuraciones in
' that order, and Texto must create the zone tables before Limpiar fills the combos. The zone
' combos write zona1/zona2 through their SelectedValueChanged handlers, and Validaciones and
' ArmarCondicion read those fields, not the combos. Window state and the two gradient colors are
' read from and written back to an XML file beside the assembly.
#Region "Option's"
Option Explicit On 
#End Region

#Region "Importaciones"
Imports System.Xml
Imports System.Data.SqlClient
#End Region

#Region "Namespaces"
#End Region

#Region "Cierre de la namespace"
#End Region

#Region "Inicio de la clase"
Partial Public Class RangoProveedor
#End Region

#Region "Herencias"
    Inherits System.Windows.Forms.Form
#End Region

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Zone source for FlatComboBox1; CargarZona1 gets its rows from the Zona method of this
    ''' object.
    ''' </summary>
    Private SentSucursal As New SentSucursal.Sucursal
    ''' <summary>
    ''' Zone source for FlatComboBox2; CargarZona2 uses this object's Zona method rather than
    ''' SentSucursal's.
    ''' </summary>
    Private SentCliente As New SentClientes.Clientes
    ''' <summary>
    ''' Data sources of the two zone combos. Texto creates them empty so that the first
    ''' CargarZona1/2 call can read Rows.Count, and each load then replaces them.
    ''' </summary>
    Private dtZona, DtZona2 As DataTable
    ''' <summary>
    ''' Scratch row and index reused by CargarZona1 and CargarZona2 when they append the blank
    ''' choice.
    ''' </summary>
    Private newRow1 As DataRow
    Private i As Integer
    ''' <summary>
    ''' NUMZONA codes of the chosen zones. An empty string means that end of the zone range is open,
    ''' which is the result when the blank row is chosen or the lookup fails.
    ''' </summary>
    Private zona1, zona2 As String
    ''' <summary>
    ''' Zone descriptions passed to the report alongside the codes; they are emptied together with
    ''' zona1/zona2.
    ''' </summary>
    Private desZona1, desZona2 As String
    ''' <summary>
    ''' Sort mode passed to the report: 0 for alphabetic (RadioButton1), 1 for numeric; set by
    ''' ArmarOrden.
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' SQL fragments rebuilt on every Mostrar click, by ArmarCondicion and ArmarOrden, before
    ''' infRangoProveedor reads them.
    ''' </summary>
    Private condicion, orden As String
    Private Color1, Color2 As String

#Region " Procedimientos "

    ''' <summary>
    ''' Refresh forces OnPaintBackground to redraw the gradient with the new color at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Names are stored so that RangoProveedor_Closing can save them and Configuraciones can restore them
        ' with ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' Painting errors are swallowed, and the brush is disposed in Finally whether or not the fill
    ''' succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brBrush As Drawing.Brush
        Try
            brBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brBrush, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            If Not (brBrush Is Nothing) Then
                brBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a resize must repaint or the old gradient would
    ''' be left stretched or clipped.
    ''' </summary>
    Private Sub RangoProveedor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Restores the saved window layout from ElriVo.xml in the assembly's folder, matching add
    ''' entries under configuration/Usuario by key. The key equal to the form's Name holds "1" for
    ''' maximized, and any other value gives Normal. The keys Name &amp; "Color1" and Name &amp;
    ''' "Color2" hold the gradient colors, and setting them raises ColorChanged, which refreshes
    ''' Color1/Color2. It runs last in Load, so these settings override the defaults set earlier.
    ''' </summary>
    Private Sub Configuraciones()
        'OBTIENE EL ARCHIVO CONFIG
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim DirInfo As System.IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(Asm.Location) & "\ElriVo.xml")
        Dim Doc As XmlDocument = New XmlDocument()
        Doc.Load(DirInfo.FullName)
        'LEE EL ARCHIVO DE CONFIGURACION
        For Each Nod As XmlNode In Doc.Item("configuration").Item("Usuario")
            If Nod.Name = "add" Then
                'RECUPERA LA CONFIGURACION GUARDADA DE LA VENTANA
                If Nod.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Nod.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(Nod.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(Nod.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the current window state and color names back into the same entries Configuraciones
    ''' reads, then saves the whole file. Only add entries that already exist are updated; a missing
    ''' key is not created. A load or save failure here is not caught and surfaces while the form is
    ''' closing.
    ''' </summary>
    Private Sub RangoProveedor_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'OBTIENE EL ARCHIVO CONFIG
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim DirInfo As System.IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(Asm.Location) & "\ElriVo.xml")
        Dim Doc As XmlDocument = New XmlDocument()
        Doc.Load(DirInfo.FullName)
        'LEE EL ARCHIVO DE CONFIGURACION
        For Each Nod As XmlNode In Doc.Item("configuration").Item("Usuario")
            If Nod.Name = "add" Then
                'GUARDA LA CONFIGURACION DE LA VENTANA
                If Nod.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nod.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nod.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Nod.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Nod.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        Doc.Save(DirInfo.FullName)
    End Sub
    ''' <summary>
    ''' Esc (ASCII 27) closes the form. Texto attaches this handler to the form's own KeyPress
    ''' event.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets every filter to its open state. Both zone combos select their last item, the blank
    ''' row appended by CargarZona1/2, so no zone bound applies. FlatComboBox3 selects index 0,
    ''' "CÓDIGO", and alphabetic order is chosen. Failures while loading the combos are ignored, so
    ''' the form still opens, with empty zone lists.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label6.Text = ""
        Label10.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        RadioButton1.Checked = True
        Try
            cargarcombobox()
            CargarZona1()
            CargarZona2()
            FlatComboBox1.SelectedIndex = FlatComboBox1.Items.Count - 1
            FlatComboBox2.SelectedIndex = FlatComboBox2.Items.Count - 1
            FlatComboBox3.SelectedIndex = 0
        Catch ex As Exception
        End Try
        FlatCheckBox1.Checked = True
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips, and creates the empty zone tables. It must run before Limpiar:
    ''' without these tables, CargarZona1/2 would fail on Rows.Count, and that failure would be
    ''' swallowed by Limpiar's Try.
    ''' </summary>
    Private Sub Texto()
        dtZona = New DataTable("ZONA")
        DtZona2 = New DataTable("ZONA")
        Me.Label1.Text = "Desde Proveedor"
        Me.Label14.Text = "Hasta Proveedor"
        Me.Label4.Text = "Desde Zona"
        Me.Label22.Text = "Hasta Zona"
        Me.Label5.Text = "Desde Fecha"
        Me.Label23.Text = "Hasta Fecha"
        Me.Label16.Text = "Orden"
        Me.FlatCheckBox1.Text = "Título en Todas las Páginas"
        Me.RadioButton1.Text = "Orden Alfabético"
        Me.RadioButton2.Text = "Orden Numerico"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")
        AddHandler Me.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)
    End Sub
    ''' <summary>
    ''' The order matters: Texto prepares tables and captions, and Limpiar loads the combos.
    ''' Configuraciones comes last so that saved colors and window state win.
    ''' </summary>
    Private Sub RangoProveedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Nothing is built or shown if Validaciones fails. ArmarCondicion and ArmarOrden must run
    ''' before infRangoProveedor, because it reads the condicion, orden and tipo fields they set.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Me.Validaciones = True Then
            ArmarCondicion()
            ArmarOrden()
            infRangoProveedor()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' A character not found in StringCadena is set to 0 and swallowed via e.Handled. Enter moves
    ''' to TextBox2 only if StringCadena contains it; otherwise Enter is swallowed and focus stays.
    ''' The '*' lookup (ASCII 42) is likewise reachable only when StringCadena contains '*'.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            Me.TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            ' Opens the supplier search. A nonzero Campo_clave_tablas means a row was picked, and
            ' its key, number and description then fill Tag, Text and Label6. '*' itself is never
            ' typed into the box.
            Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filtering and '*' lookup as TextBox1_KeyPress, for the upper bound. Enter moves on to
    ''' the first zone combo, and the picked description goes to Label10.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            Me.FlatComboBox1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Filters keys through StringCadena like the text boxes. Enter moves to the second zone combo,
    ''' and there is no lookup.
    ''' </summary>
    Private Sub FlatComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            Me.FlatComboBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub FlatComboBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            Me.Fecha1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' No character filtering here. Enter moves to Fecha2, and '*' shows Fecha1's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.FlatComboBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Enter jumps to the Mostrar button, so a keyboard user can go from the sort combo straight to
    ''' running the report.
    ''' </summary>
    Private Sub FlatComboBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows cycle TextBox1, TextBox2, Fecha1, Fecha2 and wrap at both ends; Up here
    ''' goes to Fecha2. The zone and order combos are not in this cycle. Handled stops the control's
    ''' own arrow handling.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Leaving a supplier box calls funcion.descripcion_rango with the box and its label, and
    ''' whatever string it returns is passed to Mensaje. The label text is later sent to the report
    ''' as the supplier description.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO", CStr(EmpCodigo)))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label10, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO", CStr(EmpCodigo)))
    End Sub
    ''' <summary>
    ''' Shows whatever message the date control holds after validation.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' Checks each range only when both ends are filled, so an open-ended range always passes.
    ''' Supplier numbers and zone codes are compared as strings, the same way ArmarCondicion quotes
    ''' them in SQL; dates are compared as dates. The first failure focuses that range's upper
    ''' control and returns False.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox2.Focus()
                Return False
            End If
        End If
        If zona1 <> "" And zona2 <> "" Then
            If zona2 < zona1 Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.FlatComboBox2.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Me.Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Builds condicion as a run of clauses that each start with "AND " and has no WHERE of its
    ''' own. Every range emits a two-sided clause, a one-sided clause or nothing. For example,
    ''' TextBox1 "100" with an empty TextBox2 gives "AND P.NUMPROVEEDOR &gt;= '100'". Single quotes
    ''' in the supplier text are doubled so the value stays inside its SQL string literal.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion += "AND P.NUMPROVEEDOR >= '" & Replace(TextBox1.Text, "'", "''") & "' AND P.NUMPROVEEDOR <= '" & Replace(TextBox2.Text, "'", "''") & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion += "AND P.NUMPROVEEDOR >= '" & Replace(TextBox1.Text, "'", "''") & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion += "AND P.NUMPROVEEDOR <= '" & Replace(TextBox2.Text, "'", "''") & "' "
        End If
        If zona1 <> "" And zona2 <> "" Then
            condicion += "AND Z.NUMZONA >= '" & zona1 & "' AND Z.NUMZONA <= '" & zona2 & "' "
        End If
        ' These one-sided clauses apply when only one end has a zone. The blank row added by
        ' CargarZona1/2 leaves that end empty.
        If zona1 <> "" And zona2 = "" Then
            condicion += "AND Z.NUMZONA >= '" & zona1 & "' "
        End If
        If zona1 = "" And zona2 <> "" Then
            condicion += "AND Z.NUMZONA <= '" & zona2 & "' "
        End If
        ' Date bounds cover whole days: the lower bound starts at 00:00:00 and the upper ends at
        ' 23:59:59, so records from any time on the last day are included.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion += "AND P.FECGRA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND P.FECGRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion += "AND P.FECGRA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion += "AND P.FECGRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
    End Sub
    ''' <summary>
    ''' The suffix begins with a comma, so it is appended after an existing sort key rather than
    ''' forming an ORDER BY on its own. Only the code choice differs by mode: alphabetic uses
    ''' NUMPROVEEDOR, numeric uses PROVEEDOR. For example, numeric with "CÓDIGO" gives ", PROVEEDOR"
    ''' and tipo 1. An unmatched item leaves orden empty.
    ''' </summary>
    Private Sub ArmarOrden()
        orden = ""
        If RadioButton1.Checked = True Then
            Select Case FlatComboBox3.SelectedItem
                Case "CÓDIGO"
                    orden = ", NUMPROVEEDOR"
                Case "FECHA"
                    orden = ", ORDENFECHA"
                Case "RUC"
                    orden = ", ORDENRUC"
                Case "DNI"
                    orden = ", DNI"
                Case "RAZÓN SOCIAL"
                    orden = ", DESPROVEEDOR"
            End Select
            tipo = 0
        Else
            Select Case FlatComboBox3.SelectedItem
                Case "CÓDIGO"
                    orden = ", PROVEEDOR"
                Case "FECHA"
                    orden = ", ORDENFECHA"
                Case "RUC"
                    orden = ", ORDENRUC"
                Case "DNI"
                    orden = ", DNI"
                Case "RAZÓN SOCIAL"
                    orden = ", DESPROVEEDOR"
            End Select
            tipo = 1
        End If
    End Sub
    ''' <summary>
    ''' Turns the "title on every page" checkbox into 1 or 0. The label descriptions, raw date
    ''' strings, zone descriptions, condicion, orden and tipo are passed to
    ''' informe.infRangoProveedores, and the result becomes the report's data source. The viewer
    ''' opens maximized with Show, so this form stays usable.
    ''' </summary>
    Private Sub infRangoProveedor()
        Dim titulo As Byte
        If FlatCheckBox1.Checked = True Then
            titulo = 1
        Else
            titulo = 0
        End If
        Ver = New VerInformes
        reporte = New Reportes.infRangoProveedor
        reporte.SetDataSource(informe.infRangoProveedores(Label6.Text, Label10.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, desZona1, desZona2, titulo, condicion, orden, CByte(tipo)))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Item texts must match the Case labels in ArmarOrden exactly, accents included, or no sort
    ''' suffix is produced.
    ''' </summary>
    Private Sub cargarcombobox()
        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CÓDIGO")
        FlatComboBox3.Items.Add("RUC")
        FlatComboBox3.Items.Add("DNI")
        FlatComboBox3.Items.Add("RAZÓN SOCIAL")
        FlatComboBox3.Items.Add("FECHA")
    End Sub
    ''' <summary>
    ''' Old rows are cleared before the table is replaced by a fresh query result. A blank row with
    ''' CODIGO 0 is then appended last. With 3 zones returned, i is 4, and row index 3 is the blank
    ''' one, which Limpiar then selects via Items.Count - 1.
    ''' </summary>
    Private Sub CargarZona1()
        If dtZona.Rows.Count > 0 Then dtZona.Rows.Clear()
        dtZona = SentSucursal.Zona(EmpCodigo)
        i = dtZona.Rows.Count + 1
        newRow1 = dtZona.NewRow
        dtZona.Rows.Add(newRow1)
        dtZona.Rows(i - 1)("CODIGO") = 0
        dtZona.Rows(i - 1)("DESCRIPCION") = ""
        FlatComboBox1.DataSource = dtZona
        FlatComboBox1.ValueMember = "CODIGO"
        FlatComboBox1.DisplayMember = "DESCRIPCION"
    End Sub
    ''' <summary>
    ''' Mirrors CargarZona1 for the upper zone bound, taking its rows from SentCliente.Zona and
    ''' binding FlatComboBox2.
    ''' </summary>
    Private Sub CargarZona2()
        If DtZona2.Rows.Count > 0 Then DtZona2.Rows.Clear()
        DtZona2 = SentCliente.Zona(EmpCodigo)
        i = DtZona2.Rows.Count + 1
        newRow1 = DtZona2.NewRow
        DtZona2.Rows.Add(newRow1)
        DtZona2.Rows(i - 1)("CODIGO") = 0
        DtZona2.Rows(i - 1)("DESCRIPCION") = ""
        FlatComboBox2.DataSource = DtZona2
        FlatComboBox2.ValueMember = "CODIGO"
        FlatComboBox2.DisplayMember = "DESCRIPCION"
    End Sub
    ''' <summary>
    ''' Looks up the selected zone's NUMZONA and DESZONA by CODZONA. A result of "0", or any
    ''' exception such as one raised while the list is bound or empty, clears both fields, which
    ''' leaves the lower zone bound open.
    ''' </summary>
    Private Sub FlatComboBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox1.SelectedValueChanged
        Try
            zona1 = funcion.Descripcion_Tabla("NUMZONA", "ZONA", "CODZONA", CStr(Me.FlatComboBox1.SelectedValue), CStr(EmpCodigo))
            desZona1 = funcion.Descripcion_Tabla("DESZONA", "ZONA", "CODZONA", CStr(Me.FlatComboBox1.SelectedValue), CStr(EmpCodigo))
            If zona1 = "0" Then
                zona1 = ""
                desZona1 = ""
            End If
        Catch ex As Exception
            zona1 = ""
            desZona1 = ""
        End Try
    End Sub
    ''' <summary>
    ''' Same lookup for the upper bound, so zona2 is empty whenever the blank row is chosen or the
    ''' lookup fails.
    ''' </summary>
    Private Sub FlatComboBox2_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox2.SelectedValueChanged
        Try
            zona2 = funcion.Descripcion_Tabla("NUMZONA", "ZONA", "CODZONA", CStr(Me.FlatComboBox2.SelectedValue), CStr(EmpCodigo))
            desZona2 = funcion.Descripcion_Tabla("DESZONA", "ZONA", "CODZONA", CStr(Me.FlatComboBox2.SelectedValue), CStr(EmpCodigo))
            If zona2 = "0" Then
                zona2 = ""
                desZona2 = ""
            End If
        Catch ex As Exception
            zona2 = ""
            desZona2 = ""
        End Try
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
    End Sub
    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged
    End Sub
#End Region
#Region "Cierre de la namespace"
End Class
#End Region
