' A Windows Forms filter screen that collects ranges of branch, voucher type, adjustment number,
' currency and date, plus a report currency and its exchange rate, and then opens an
' inventory-load report in a viewer window. Each range text box keeps only characters found in
' StringCadena and opens a lookup on '*'. On validation it fills its description label, and Enter
' and the arrow keys walk focus through a fixed ring of fields. The Mostrar button runs
' Validaciones, then ArmarCondicion builds the shared condiciones string, and then INFORME passes
' it with the on-screen values to Principal.informe. The default currency, its rate for Fecha2 and
' its decimal count are loaded by Limpiar on load and on the Limpiar button, and again when the
' report currency changes. A diagonal gradient paints the background, and its two colours and the
' window state are read from ElriVo.xml on load and written back on closing.
Imports System.IO
Imports System.Xml
Imports System.Security.Permissions
Imports System.Configuration   'libreria para configuracion
Imports System.ComponentModel  'libreria para configuracion
Imports System.Drawing.Drawing2D
Imports System.Reflection 'libreria para configuracion


Public Class ControlCargaInventario
    Private condiciones As String = ""

    ''' <summary>
    ''' Decimal count sent to the report. DecimalMoneda sets it to 0 when the currency's DECIMALES
    ''' column reads "0" and to CANDECIMALESIMPORTE otherwise. It keeps its last value when
    ''' DecimalMoneda is not reached, for example when MonedaPredeterminada fails before calling it.
    ''' </summary>
    Dim canDecimales As Integer

    ''' <summary>
    ''' Only the designer controls are built here; their contents, captions and saved colours are
    ''' set later, in ControlCargaInventario_Load.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Refresh repaints the whole gradient with the new colour. Color1 and Color2 are only assigned
    ''' here, and they are the values ControlCargaInventario_Closing writes back to the settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
     Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        'Cause the form to update
        Me.Refresh()
        ' Color.Name gives the known-colour name, e.g. Moccasin, which Configuraciones reads back
        ' with ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the client area. Any exception while painting is swallowed, so the
    ''' background is then simply left undrawn. One example is an empty client rectangle on a
    ''' minimized form, for which LinearGradientBrush throws.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradientBrush As Brush
        Try
            'Create a brush that draws a gradient between the two selected colors
            gradientBrush = New Drawing2D.LinearGradientBrush( _
              Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
              LinearGradientMode.ForwardDiagonal)
            'Draw a rectangle that covers the entrire form area
            'with the brush
            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            ' gradientBrush is still Nothing when the brush constructor threw, so this check keeps
            ' Finally from calling Dispose on Nothing.
            If Not (gradientBrush Is Nothing) Then
                gradientBrush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so its geometry changes with the size and
    ''' the whole form is repainted on every resize.
    ''' </summary>
    Private Sub ControlCargaInventario_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
#Region "Configuraciones"
    'codigo insertado para la configuracion del programa
    Dim Color1 As String        'string para color 1 del fondo
    ''' <summary>
    ''' Known-colour names of the two gradient ends. They are assigned only in ColorChanged and
    ''' written to ElriVo.xml by ControlCargaInventario_Closing, so they stay Nothing until a colour
    ''' change event has run.
    ''' </summary>
    Dim Color2 As String        'string para color 2 del fondo
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. The file must exist and hold
    ''' configuration/Usuario with add entries that have key and value attributes, or Load, the loop
    ''' or GetNamedItem(...).Value throws. The keys are the form Name (window state), Name &amp;
    ''' "Color1" and Name &amp; "Color2".
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is looked up in the folder that holds this assembly, not in the
        ' current directory.
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim miStream As String
        miStream = asm.Location
        Dim xmlFilePath As String = miStream
        xmlFilePath = IO.Path.GetDirectoryName(miStream)
        Dim fInfo As New FileInfo(xmlFilePath & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        ' With no resolver, Load does not fetch external DTDs or entities that the file may
        ' reference.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(fInfo.FullName)
        Dim root As XmlNode = xmlDoc("configuration")
        ' Entries are matched by key alone, so several keys can apply in one pass. A key listed
        ' twice is applied twice, and the later entry wins; keys that belong to other forms are
        ' ignored.
        For Each el2 As XmlNode In root("Usuario")
            If el2.Name = "add" Then
                ' Name is the form's own Name property, so each form that uses this pattern reads
                ' only its own keys.
                If el2.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Only "1" maximizes; any other value, including "0", restores the normal
                    ' state. Example: key ControlCargaInventario with value 1 opens this form
                    ' maximized.
                    If el2.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If el2.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    ' Assigning TopLeftColor.Color here, before the first paint, is what gives the
                    ' gradient its saved colour.
                    TopLeftColor.Color = ColorGuardado(el2.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If el2.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(el2.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. It reloads ElriVo.xml, overwrites the value of each matching add
    ''' entry with the current state and saves the file. Only entries that already exist are
    ''' updated: a key missing from the file is never added, so that state is not stored. A missing
    ''' file or an entry without key or value throws here while the form is closing.
    ''' </summary>
    Private Sub ControlCargaInventario_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'necesitamos la referencia a la info del assembly
        'cuando ejecutamos un proyecto windows form desde la consola
        '(por ejemplo cuando NO usamos Visual Studio) la propiedad
        'Assembly.GetEntryAssembly es nula, por lo tanto me conviene
        'utilizar explícitamente GetExecutingAssembly de la clase Assembly
        Dim asm As Assembly = Assembly.GetExecutingAssembly()

        'obtengo el path completo del assembly y el path del archivo
        'de configuración (ElriVo.xml en la carpeta del assembly)
        'creo un objeto FileInfo para el archivo de configuración
        Dim miStream As String
        miStream = asm.Location
        Dim xmlFilePath As String = miStream
        xmlFilePath = IO.Path.GetDirectoryName(miStream)
        Dim fInfo As New FileInfo(xmlFilePath & "\ElriVo.xml")

        'creo un nuevo XmlDocument
        Dim xmlDoc As New XmlDocument
        xmlDoc.XmlResolver = Nothing
        'lo cargo con la info de mi archivo XML de configuración
        xmlDoc.Load(fInfo.FullName)

        'obtengo las claves
        'recorro todos los nodos del grupo add, dentro del nodo <Usuario>
        Dim root As XmlNode = xmlDoc("configuration")
        For Each el2 As XmlNode In root("Usuario")
            'si el child node es "add"
            If el2.Name = "add" Then
                If el2.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Both Minimized and Normal save "0", so a form closed while minimized reopens
                    ' in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        el2.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        el2.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If el2.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    ' The stored value comes from the name kept by ColorChanged, not from
                    ' TopLeftColor at closing time.
                    el2.Attributes.GetNamedItem("value").Value = Color1
                End If
                If el2.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    el2.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file, including the entries of other forms that were loaded at
        ' the start of this method.
        xmlDoc.Save(fInfo.FullName)
    End Sub
#End Region
#Region " Codigo generado "

    ''' <summary>
    ''' Attached to the form's KeyPress by texto. Escape (27) closes the form, which also runs
    ''' ControlCargaInventario_Closing and so saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""

        Label15.Text = ""
        Label16.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Label22.Text = ""
        Label30.Text = ""
        Label32.Text = ""
        Label34.Text = ""

        RadioButton1.Checked = True

        ' ResetText drops any typed value first; the dates are then set to today's short date
        ' string.
        Fecha1.ResetText()
        Fecha2.ResetText()
        FlatCheckBox1.Checked = True

        Fecha1.Text = DateAndTime.Now.ToShortDateString
        Fecha2.Text = DateAndTime.Now.ToShortDateString
        ' Resets the shared lookup key to 0, which is the value the KeyPress handlers treat as no
        ' selection.
        MdBuscador.Campo_clave_tablas = 0
        ' Runs after the dates are set because MonedaCotizacion looks up the rate for Fecha2, here
        ' today's date. It also refills TextBox19, Label12 and TxtMoneda1, which are not cleared
        ' above.
        MonedaPredeterminada()
        TextBox1.Focus()

    End Sub
    ''' <summary>
    ''' Sets the captions and attaches the Escape handler. It is called only from ControlCargaInventario_Load; a second
    ''' call would attach Salir again.
    ''' </summary>
    Sub texto()
        Label1.Text = "Desde Sucursal"
        Label4.Text = "Hasta Sucursal"
        Label3.Text = "Desde Comprobante"
        Label10.Text = "Hasta Comprobante"
        Label17.Text = "Desde Número"
        Label14.Text = "Hasta Número"
        Label5.Text = "Desde Moneda"
        Label11.Text = "Hasta Moneda"
        Label8.Text = "Desde Fecha"
        Label13.Text = "Hasta Fecha"
        Label38.Text = "Moneda Informe"
        Label39.Text = "Cotizacion"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        GroupBox1.Text = "Tipo de Inventario"
        RadioButton3.Text = "Parcial"
        RadioButton4.Text = "General"
        RadioButton1.Text = "Todos"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler KeyPress, AddressOf Salir
    End Sub


    ''' <summary>
    ''' AsignarEventos runs first. Limpiar then fills the fields, texto sets the captions and
    ''' attaches Salir, and Configuraciones applies the saved window state and colours last. A
    ''' missing or malformed ElriVo.xml therefore throws only after the fields are filled.
    ''' </summary>
    Private Sub ControlCargaInventario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        ' Overrides the focus on TextBox1 that Limpiar set, so the form opens on the Mostrar
        ' button.
        cmdMostrar.Focus()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' ArmarCondicion runs only after Validaciones passes, and INFORME reads the condiciones it
    ''' just rebuilt, so these three steps must stay in this order.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            INFORME()
        End If
    End Sub

#Region "Buscar"

    ''' <summary>
    ''' Typing filter shared by the range boxes: a character not found in StringCadena is zeroed and
    ''' swallowed. Enter moves to the next box and '*' (42) opens the branch lookup. Both work only
    ''' if StringCadena contains them, because the filter runs first.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = Keys.Enter Then
            TextBox2.Focus()
        End If
        ' After Buscar_Tabla, a non-zero Campo_clave_tablas means a row was chosen. Its key goes
        ' to Tag, its number to Text and its description to the label, and the '*' itself is then
        ' swallowed.
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Label18.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        ' Setting Handled keeps every zeroed character out of the text box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox1_KeyPress for the upper branch bound, with Label30 holding the
    ''' description.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = Keys.Enter Then
            TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label30.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower voucher-type bound. The lookup reads TIPOCOMPROBANTE, and the description goes to
    ''' Label20.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = Keys.Enter Then
            TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas
                TextBox5.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper voucher-type bound, described in Label32.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = Keys.Enter Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label32.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The adjustment lookup shows FECHAAJUSTE, converted with style 103, as its description.
    ''' Label16 therefore gets the date of the chosen adjustment as dd/mm/yyyy.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = Keys.Enter Then
            TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("AJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "CODAJUSTE", "NUMAJUSTE", "Buscar Ajustes", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label16.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper adjustment bound; the date of the chosen adjustment goes to Label15.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = Keys.Enter Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("AJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "CODAJUSTE", "NUMAJUSTE", "Buscar Ajustes", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox8.Tag = MdBuscador.Campo_clave_tablas
                TextBox8.Text = MdBuscador.Campo_numero_tablas
                Label15.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower currency bound of the filter, separate from the report currency in TextBox19.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = Keys.Enter Then
            TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox9.Tag = MdBuscador.Campo_clave_tablas
                TextBox9.Text = MdBuscador.Campo_numero_tablas
                Label22.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper currency bound; Enter moves on to the first date box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = Keys.Enter Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox10.Tag = MdBuscador.Campo_clave_tablas
                TextBox10.Text = MdBuscador.Campo_numero_tablas
                Label34.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The date boxes have no StringCadena filter and never set Handled. Here '*' shows whatever
    ''' Fecha1.Mensaje holds, and Enter moves to Fecha2.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Keys.Enter Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Enter leaves the date range for the report currency box, TextBox19.
    ''' </summary>
    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Keys.Enter Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Report currency. A chosen row fills TextBox19's Tag, which MonedaCotizacion and INFORME
    ''' read, and Label12.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = Keys.Enter Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox19.Tag = MdBuscador.Campo_clave_tablas
                TextBox19.Text = MdBuscador.Campo_numero_tablas
                Label12.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Only filters characters and handles Enter, which goes to cmdMostrar; '*' opens no lookup
    ''' here.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = Keys.Enter Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' The Up and Down arrows walk the same ring as Enter: TextBox1, 2, 5, 6, 7, 8, 9, 10, Fecha1,
    ''' Fecha2, TextBox19, TxtMoneda1, then back to TextBox1. Handled keeps the arrow from also
    ''' reaching the control.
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

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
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
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub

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
    ''' Down wraps from the last field back to TextBox1, which closes the ring; Up from TextBox1
    ''' goes to TxtMoneda1.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True

        End Select
    End Sub
#End Region

    ''' <summary>
    ''' descripcion_rango looks up the typed branch number, fills Label18 and returns a message
    ''' text, which Mensaje then shows.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label20, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label32, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' The description column is the adjustment date formatted with style 103, matching the
        ' lookup in TextBox7_KeyPress.
        Mensaje(funcion.descripcion_rango(TextBox7, Label16, "NUMAJUSTE", "AJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label15, "NUMAJUSTE", "AJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label22, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label34, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo), Nothing)
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' An empty end date is replaced by today, so once Fecha2 loses focus the date range always has
    ''' an upper bound.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)

        If Fecha2.FechaCadena = "" Then
            Fecha2.Text = DateAndTime.Now.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' This currency check also receives cmdMostrar. An empty box falls back to the default
    ''' currency. Otherwise the decimal count and then the rate for Fecha2 are reloaded, in the same
    ''' order MonedaPredeterminada uses.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows a message, focuses the
    ''' offending box and returns False. A range is compared, as Text strings, only when both its
    ''' bounds are filled. The report currency and the rate are required, and the date order is
    ''' checked only after both are present.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox10.Focus()
                Return False
            End If
        End If
        If TextBox19.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe", Nothing)
            TextBox19.Focus()
            Return False
        ElseIf TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion", Nothing)
            TxtMoneda1.Focus()
            Return False
        Else
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
                ' Example: Fecha1 10/05 with Fecha2 01/05 fails, while equal dates pass.
                If (Fecha2.FechaDate < Fecha1.FechaDate) Then
                    Mensaje("La fecha desde debe ser Menor", Nothing)
                    Fecha2.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Doubles each single quote so a typed value stays inside the quoted SQL literal it is placed
    ''' in; for example 1'2 becomes 1''2.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Starts from empty on each call. For each pair of bounds, two filled boxes add a &gt;= and
    ''' &lt;= pair, one filled box adds a single bound and none adds nothing, and every fragment
    ''' begins with AND. Example, leaving dates aside: TextBox1 "2", TextBox2 empty and Parcial
    ''' selected give AND S.NUMSUCURSAL &gt;= '2' AND I.TIPOINVENTARIO = 0.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & SinComillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox1.Text) & "'"

        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & SinComillas(TextBox2.Text) & "' "

        End If

        ' The TextBox7 and TextBox8 bounds filter I.NUMINVENTARIO.
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND I.NUMINVENTARIO >= '" & SinComillas(TextBox7.Text) & "' AND I.NUMINVENTARIO <= '" & SinComillas(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condiciones = condiciones & "AND I.NUMINVENTARIO >= '" & SinComillas(TextBox7.Text) & "'"

        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND I.NUMINVENTARIO <= '" & SinComillas(TextBox8.Text) & "' "
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & SinComillas(TextBox5.Text) & "' AND T.NUMTIPOCOMPRO <= '" & SinComillas(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & SinComillas(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO <= '" & SinComillas(TextBox6.Text) & "' "

        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA >= '" & SinComillas(TextBox9.Text) & "' AND M.NUMMONEDA <= '" & SinComillas(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA >= '" & SinComillas(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA <= '" & SinComillas(TextBox10.Text) & "' "
        End If
        ' With both dates filled, BETWEEN includes both end dates. Each date string is cast to
        ' DATETIME inside the query text.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND I.FECHAINVENTARIO BETWEEN CAST('" & SinComillas(Fecha1.FechaCadena) & "' AS DATETIME ) AND CAST('" & SinComillas(Fecha2.FechaCadena) & "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND  I.FECHAINVENTARIO  >= CAST('" & SinComillas(Fecha1.FechaCadena) & "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND I.FECHAINVENTARIO   <= CAST('" & SinComillas(Fecha2.FechaCadena) & "' AS DATETIME ) "
        End If

        If RadioButton3.Checked Then
            condiciones &= " AND I.TIPOINVENTARIO = 0 "
        ElseIf RadioButton4.Checked Then
            condiciones &= " AND I.TIPOINVENTARIO = 1 "
        End If


    End Sub

    ''' <summary>
    ''' Sends Principal.informe.infControlCargaInventario the currency key, its name, the typed
    ''' rate, canDecimales, each bound with its description, the dates and condiciones. The result
    ''' is bound to a new report and shown maximized in a new VerInformes window, so each click
    ''' opens another window.
    ''' </summary>
    Sub INFORME()
        Dim total As Byte
        Dim mostrar As Byte
        Dim saltopagina As Byte


        ' mostrar is 1 when Título en Todas las Páginas is checked and 0 otherwise.
        If FlatCheckBox1.Checked Then
            mostrar = 1
        Else
            mostrar = 0
        End If

        Ver = New VerInformes
        reporte = New Reportes.infControlCargaInventario
        reporte.SetDataSource(Principal.informe.infControlCargaInventario((TextBox19.Tag), Label12.Text, TxtMoneda1.Text, canDecimales, TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, TextBox5.Text, Label20.Text, TextBox6.Text, Label32.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, Label22.Text, TextBox10.Text, Label34.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, TARJETAS, ESN, SIMCARD, total, mostrar, saltopagina))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Fills TextBox19, its Tag and Label12 from the company's default currency, then its decimals
    ''' and rate. Any exception is swallowed, and DecimalMoneda and MonedaCotizacion are then
    ''' skipped. Finally warns only if TextBox19 is still empty; Limpiar does not clear that box, so
    ''' a failed reload keeps the earlier currency and shows no warning.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dt As New DataTable
            dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            ' Row 0 is read with no row count check, so an empty result throws into the empty
            ' Catch.
            TextBox19.Tag = dt.Rows(0).Item("CODMONEDA")
            TextBox19.Text = dt.Rows(0).Item("NUMMONEDA")
            Label12.Text = dt.Rows(0).Item("DESMONEDA")
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox19.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reads COTIZACION1VENTA from the first row returned for the currency in TextBox19.Tag and the
    ''' date in Fecha2, and writes it into TxtMoneda1 through TextoSQL. Failures are swallowed,
    ''' leaving the previous rate in the box.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dt As New DataTable
            dt = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag(), Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dt.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception
        Finally
            ' OrElse matters here: the numeric comparison with 0 runs only on non-empty text,
            ' because converting an empty string to a number would throw. An empty box and a zero
            ' rate both show the warning.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una", Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets two separate things. TxtMoneda1's decimals follow funcion.DecimalPrincipal for the
    ''' company, while canDecimales, sent to the report, follows the DECIMALES column of the chosen
    ''' currency. Example: DECIMALES "0" gives canDecimales 0, and any other value gives
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales() = 0
        Else
            TxtMoneda1.TxtMonedaDecimales() = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag(), EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

#End Region
End Class
