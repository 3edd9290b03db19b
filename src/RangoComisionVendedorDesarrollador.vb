''' <summary>
''' Lets the user pick branch and seller code ranges, a date range and two amounts, then produces a
''' commission report either in a report viewer or as an Excel workbook. Both buttons run
''' Validaciones and then ArmarCondicion, which fills the shared condicion and condicionDevolucion
''' fields. infRangoComisionSupervisor and InformeExcel pass those fields, together with the raw
''' field values, to informe.infComisionVendedorDesarrollador. Keyboard handlers filter keys, move
''' focus with Enter and the arrow keys, and open a lookup on '*' that fills the code, its Tag and a
''' description label. Window state and the two background gradient colours are read from ElriVo.xml
''' on load and written back on closing.
''' </summary>
Public Class RangoComisionVendedorDesarrollador
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' SQL filter fragment for sales, rebuilt by ArmarCondicion on every Mostrar or Excel click; it
    ''' is empty when no filter is set.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Same seller and branch filter as condicion, but the date range is applied to FECHADEVOLUCION
    ''' instead of FECHAVENTA.
    ''' </summary>
    Dim condicionDevolucion As String
    ''' <summary>
    ''' Colour names last stored by ColorChanged; the closing handler is the only reader.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim tipo As Long

    ''' <summary>
    ''' Holds the dataset fetched by the most recent InformeExcel call; each export replaces it.
    ''' </summary>
    Dim ds As New DataSet

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

#Region " Menu "

    ''' <summary>
    ''' Repaints with the new gradient and keeps the colour names so RangoComisionVendedorDesarrollador_Closing can write them back.
    ''' ColorGuardado in Configuraciones reads them again.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        ' Color.Name gives the known colour name, or the hex ARGB text for a custom colour; that
        ' string is what ends up in the XML.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim myBrush As Brush = Nothing
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, for example
            ' while the form is minimized; the empty Catch then skips painting for that pass.
            myBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The Finally block disposes the brush whether or not painting failed, so each paint
            ' leaves no brush behind.
            If myBrush IsNot Nothing Then myBrush.Dispose()
        End Try
    End Sub

    Private Sub RangoComisionVendedorDesarrollador_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is sized to ClientRectangle, so a resize must repaint the whole form rather
        ' than only the newly exposed strip.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly folder. If the file is missing or has no
    ''' configuration/Usuario element, this throws and aborts the load.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings path is the folder of the running assembly plus ElriVo.xml, the same file
        ' the closing handler rewrites.
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Applicacion As String = Ensamblado.Location
        Dim Directorio As String = Applicacion
        Directorio = System.IO.Path.GetDirectoryName(Applicacion)
        Dim ArchivoI As New System.IO.FileInfo(Directorio & "\ElriVo.xml")
        Dim Config As New System.Xml.XmlDocument
        Config.Load(ArchivoI.FullName)
        ' Each add element is matched by its key attribute. The bare form name stores the window
        ' state. The form name plus Color1 or Color2 stores a colour name that ColorGuardado turns
        ' back into a Color. For a form named X, the keys looked for are X, XColor1 and XColor2.
        For Each Nodo As System.Xml.XmlNode In Config("configuration")("Usuario")
            ' Nodes that are not add elements are skipped; an add element lacking a key or value
            ' attribute makes GetNamedItem return Nothing, and reading .Value then throws.
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only "1" maximizes; any other stored value restores the window as Normal.
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. It overwrites the values of keys that already exist and saves the
    ''' file; keys absent from the file are not created, so that setting is simply not stored.
    ''' </summary>
    Private Sub RangoComisionVendedorDesarrollador_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Applicacion As String = Ensamblado.Location
        Dim Directorio As String = Applicacion
        Directorio = System.IO.Path.GetDirectoryName(Applicacion)
        Dim ArchivoI As New System.IO.FileInfo(Directorio & "\ElriVo.xml")
        Dim Config As New System.Xml.XmlDocument
        Config.Load(ArchivoI.FullName)
        For Each Nodo As System.Xml.XmlNode In Config("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any state other than Maximized, Minimized included, is saved as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color1 and Color2 hold whatever ColorChanged last stored during this
                    ' session.
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole document, so entries belonging to other forms are written back
        ' unchanged.
        Config.Save(ArchivoI.FullName)
    End Sub

    ''' <summary>
    ''' Escape (ASCII 27) closes the form; Texto attaches this to the form's KeyPress with
    ''' AddHandler rather than a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every filter and sets Fecha2 to today, so a report run right after clearing covers
    ''' everything up to the current date.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        ' Fecha2 is reset and then given today's short date, so only Fecha1 stays blank.
        Fecha2.Text = Now.ToShortDateString
        ' Campo_clave_tablas is the shared result of Buscar_Tabla; zeroing it keeps a stale lookup
        ' key from being read as a fresh selection.
        Campo_clave_tablas = 0
        ' TextBox9, the branch-from field, is where the Enter focus chain starts.
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips and hooks Escape handling. It is called once from RangoComisionVendedorDesarrollador_Load, so the
    ''' handler is added only once.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Vendedor"
        Label3.Text = "Hasta Vendedor"
        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        ' Only TxtMoneda1 gets its decimal count from CANDECIMALESIMPORTE here.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Configuraciones runs last, so the saved window state and colours override whatever the
    ''' designer or the earlier calls set.
    ''' </summary>
    Private Sub RangoComisionVendedorDesarrollador_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Texto()
        Call Limpiar()
        Call AsignarEventos(Me)
        Call Configuraciones()
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run after Validaciones passes and before the report is built, because
    ''' infRangoComisionSupervisor reads the condicion fields it fills.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infRangoComisionSupervisor()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Enter walks the filters in this order: TextBox9, TextBox10, TextBox1, TextBox2, Fecha1,
    ''' Fecha2, TxtMoneda1, TxtMoneda2, then cmdMostrar.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        'Captura el Valor de la Tecla presionada
        Dim tecla As Short = Asc(e.KeyChar)

        'Verifica Si la Caracterisita Ingresada se Encuentra en la CadenaValida
        If InStr(StringCadena, Chr(tecla)) = False Then
            ' The filter runs first, so Enter (13) and '*' (42) act only if StringCadena contains
            ' them; a rejected key becomes 0 and is swallowed at the end.
            tecla = 0
        End If

        'Condicion que verifica si la tecla es Enter
        If tecla = 13 Then
            TextBox2.Focus()
        End If

        'Caputara si el usuario solicita la Ayuda de los Vendedores
        If tecla = 42 Then

            ' Buscar_Tabla reports the choice through the shared Campo_clave_tablas,
            ' Campo_numero_tablas and Campo_descripcion_tablas values rather than a return value.
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
            'Condicion para Verificar que no se haya Producido un Cancelar en la Ayuda de Vendedores
            If Campo_clave_tablas <> 0 Then
                'Se le Asignan los Valores Obtenidos de la Ayuda
                TextBox1.Tag = Campo_clave_tablas
                ' The key goes to Tag while the visible number goes to Text; Validaciones and
                ' ArmarCondicion read only Text.
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            ' Zeroing tecla keeps the '*' itself from being typed into the box.
            tecla = 0
        End If

        ''Condicion para Detener el Audio si el Valor de Tecla es Igual a Cero
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        'Captura el Valor de la Tecla presionada
        Dim tecla As Short = Asc(e.KeyChar)


        'Verifica Si la Caracterisita Ingresada se Encuentra en la CadenaValida
        If InStr(StringCadena, Chr(tecla)) = False Then
            tecla = 0
        End If


        'Condicion que verifica si la tecla es Enter
        If tecla = 13 Then
            Fecha1.Focus()
        End If

        'Caputara si el usuario solicita la Ayuda de los Vendedores
        If tecla = 42 Then

            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
            'Condicion para Verificar que no se haya Producido un Cancelar en la Ayuda de Vendedores
            If Campo_clave_tablas <> 0 Then
                'Se le Asignan los Valores Obtenidos de la Ayuda
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If

        ''Condicion para Detener el Audio si el Valor de Tecla es Igual a Cero
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same key filter as the other code boxes, with no lookup; Enter jumps straight to cmdMostrar.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        'Captura el Valor de la Tecla presionada
        Dim tecla As Short = Asc(e.KeyChar)


        'Verifica Si la Caracterisita Ingresada se Encuentra en la CadenaValida
        If InStr(StringCadena, Chr(tecla)) = False Then
            tecla = 0
        End If


        'Condicion que verifica si la tecla es Enter
        If tecla = 13 Then
            cmdMostrar.Focus()
        End If

        ''Condicion para Detener el Audio si el Valor de Tecla es Igual a Cero
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        'Captura el Valor de la Tecla presionada
        Dim tecla As Short = Asc(e.KeyChar)


        'Verifica Si la Caracterisita Ingresada se Encuentra en la CadenaValida
        If InStr(StringCadena, Chr(tecla)) = False Then
            tecla = 0
        End If


        'Condicion que verifica si la tecla es Enter
        If tecla = 13 Then
            TextBox10.Focus()
        End If

        'Caputara si el usuario solicita la Ayuda de las Sucursales
        If tecla = 42 Then

            ' Same lookup as for sellers but on the SUCURSAL table; the choice fills TextBox9, its
            ' Tag and Label18.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            'Condicion para Verificar que no se haya Producido un Cancelar en la Ayuda de Sucursales
            If Campo_clave_tablas <> "0" Then
                'Se le Asignan los Valores Obtenidos de la Ayuda
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas

            End If
            tecla = 0
        End If

        ''Condicion para Detener el Audio si el Valor de Tecla es Igual a Cero
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress


        'Captura el Valor de la Tecla presionada
        Dim tecla As Short = Asc(e.KeyChar)


        'Verifica Si la Caracterisita Ingresada se Encuentra en la CadenaValida
        If InStr(StringCadena, Chr(tecla)) = False Then
            ' Here the Enter and '*' checks sit in the Else branch, which behaves the same as the
            ' sibling handlers because a rejected key is already 0.
            tecla = 0
        Else

            'Condicion que verifica si la tecla es Enter
            If tecla = 13 Then
                TextBox1.Focus()
            End If

            'Caputara si el usuario solicita la Ayuda de las Sucursales
            If tecla = 42 Then

                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                'Condicion para Verificar que no se haya Producido un Cancelar en la Ayuda de Sucursales
                If Campo_clave_tablas <> "0" Then
                    'Se le Asignan los Valores Obtenidos de la Ayuda
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                tecla = 0
            End If

        End If

        ''Condicion para Detener el Audio si el Valor de Tecla es Igual a Cero
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' '*' in a date box shows the control's own Mensaje text instead of opening a lookup.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Fecha2.Focus()
        End If
        If tecla = 42 Then
            Call Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda1.Focus()
        End If
        If tecla = 42 Then
            Call Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The amount boxes handle only Enter; no character filtering happens here.
    ''' </summary>
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            TxtMoneda2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up and Down walk the same chain as Enter in both directions; setting Handled stops the text
    ''' box from also acting on the arrow.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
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
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox9 goes to TxtMoneda1, and Down from TxtMoneda2 returns to TextBox9, so the
    ''' arrow keys loop through the form.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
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
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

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

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' On leaving the box, descripcion_rango receives the box, its label, the column and table
        ' names and EmpCodigo; Mensaje then receives whatever text it returns.
        Call Mensaje(funcion.descripcion_rango(TextBox1, Label2, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox2, Label4, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Shows the date control's Mensaje text every time the field is left.
        Call Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Call Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Checks each from/to pair only when both ends are filled, stops at the first bad pair and
    ''' moves focus to its "to" field; equal values pass.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' Codes are compared as text, matching the quoted comparison in ArmarCondicion: "10"
            ' sorts before "9" because '1' < '9', so a range from 9 to 10 is rejected.
            If TextBox10.Text < TextBox9.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox10.Focus()
                Return (False)
            End If
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return (False)
            End If
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Dates are compared through FechaDate rather than FechaCadena, so the order does not
            ' depend on how the date text is formatted.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Call Mensaje("La fecha debe ser mayor", Nothing)
                Fecha2.Focus()
                Return (False)
            End If
        End If

        Return (True)
    End Function

    ''' <summary>
    ''' Builds two fragments of AND-prefixed clauses with no leading WHERE, and both stay empty when
    ''' every filter is blank. Filling only the from or only the to field gives a one-sided bound.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        condicionDevolucion = ""
        ' Single quotes in the codes are doubled so they stay inside the SQL string literal: A'B
        ' becomes 'A''B'.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then condicion = condicion & "AND V.NUMVENDEDOR >= '" & Replace(TextBox1.Text, "'", "''") & "' AND V.NUMVENDEDOR <= '" & Replace(TextBox2.Text, "'", "''") & "' "
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then condicion = condicion & "AND V.NUMVENDEDOR >= '" & Replace(TextBox1.Text, "'", "''") & "'"
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then condicion = condicion & "AND V.NUMVENDEDOR <= '" & Replace(TextBox2.Text, "'", "''") & "' "

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then condicion = condicion & "AND S.NUMSUCURSAL >= '" & Replace(TextBox9.Text, "'", "''") & "' AND S.NUMSUCURSAL <= '" & Replace(TextBox10.Text, "'", "''") & "' "
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then condicion = condicion & "AND S.NUMSUCURSAL >= '" & Replace(TextBox9.Text, "'", "''") & "'"
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then condicion = condicion & "AND S.NUMSUCURSAL <= '" & Replace(TextBox10.Text, "'", "''") & "' "

        ' Copied before any date clause is added, so the return filter shares the seller and
        ' branch bounds but gets its own date column below.
        condicionDevolucion = condicion 'para las devoluciones si se solicito
        ' Appending 00:00:00 and 23:59:59 makes both ends whole inclusive days, so the same date
        ' in both boxes selects all of that day's sales.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then condicion = condicion & "AND VE.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND VE.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then condicion = condicion & "AND VE.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then condicion = condicion & "AND VE.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "

        ' Same three date cases as for sales, but applied to FECHADEVOLUCION in
        ' condicionDevolucion.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then condicionDevolucion = condicionDevolucion & "AND VE.FECHADEVOLUCION  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND VE.FECHADEVOLUCION <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then condicionDevolucion = condicionDevolucion & "AND VE.FECHADEVOLUCION >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then condicionDevolucion = condicionDevolucion & "AND VE.FECHADEVOLUCION <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
    End Sub

    Private Sub infRangoComisionSupervisor()
        ' Ver and reporte are shared objects created anew on each call, so each click opens a
        ' separate viewer window.
        Ver = New VerInformes
        reporte = New Reportes.infComisionSupervisor
        ' The raw range texts and label descriptions are passed along with both condition strings
        ' and the TxtMonedaBase of both amount boxes.
        reporte.SetDataSource(informe.infComisionVendedorDesarrollador(TextBox9.Text, _
                                                                       TextBox10.Text, _
                                                                       Label18.Text, _
                                                                       Label20.Text, _
                                                                       TextBox1.Text, _
                                                                       TextBox2.Text, _
                                                                       Label2.Text, _
                                                                       Label4.Text, _
                                                                       Fecha1.FechaCadena, _
                                                                       Fecha2.FechaCadena, _
                                                                       TxtMoneda1.TxtMonedaBase, _
                                                                       condicion, _
                                                                       condicionDevolucion, _
                                                                       TxtMoneda2.TxtMonedaBase))

        ' Hides the group tree panel and opens the viewer maximized.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged
    End Sub

    ''' <summary>
    ''' Same validation and condition steps as cmdMostrar_Click, but the data is exported to a
    ''' workbook instead of shown.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        If Validaciones() Then
            ArmarCondicion()
            Call InformeExcel()
        End If
    End Sub

    Private Sub InformeExcel()
        Dim fileName As String
        fileName = ""
        ' Cancelling the save dialog leaves fileName empty, which aborts before any query runs.
        If dlExportar.ShowDialog = Windows.Forms.DialogResult.OK Then
            fileName = dlExportar.FileName
        End If

        If fileName = "" Then
            Call Mensaje("No ha Seleccionado directorio para exportar", Nothing)
            Exit Sub
        End If

        'Se llena el data set
        ds = informe.infComisionVendedorDesarrollador(TextBox9.Text, _
                                            TextBox10.Text, _
                                            Label18.Text, _
                                            Label20.Text, _
                                            TextBox1.Text, _
                                            TextBox2.Text, _
                                            Label2.Text, _
                                            Label4.Text, _
                                            Fecha1.FechaCadena, _
                                            Fecha2.FechaCadena, _
                                            TxtMoneda1.TxtMonedaBase, _
                                            condicion, _
                                            condicionDevolucion, _
                                            TxtMoneda2.TxtMonedaBase)

        ' The workbook is fed by the same query call as the report viewer, with the same
        ' arguments, so both outputs draw on the same rows.
        Call CreaObjetoExcel(ds, fileName)
    End Sub

    ''' <summary>
    ''' Starts Excel through late binding with CreateObject, which fails if Excel is not registered
    ''' on the machine. It then writes a header row and one row per Detalle record, shows Excel and
    ''' saves to fileName.
    ''' </summary>
    Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim TablaExcel As DataTable = New DataTable
        Dim FilasExcel As Long

        'Variables para la manipulacion de objetos Excel
        Dim appXL As Excel.Application
        Dim wbXl As Excel.Workbook
        Dim shXl As Excel.Worksheet

        'Crea el objeto de Excel
        appXL = CreateObject("Excel.Application")

        ' A new workbook is added, and its first worksheet receives all output.
        wbXl = appXL.Workbooks.Add

        shXl = wbXl.Worksheets(1)

        'Establece los titulos
        FilasExcel = 1
        ' Row 1 holds the eight headers, so data rows start at row 2.
        shXl.Cells(FilasExcel, 1) = "Codigo Supervisor"
        shXl.Cells(FilasExcel, 2) = "Nombre Supervisor"
        shXl.Cells(FilasExcel, 3) = "Codigo Vendedor"
        shXl.Cells(FilasExcel, 4) = "Nombre Vendedor"
        shXl.Cells(FilasExcel, 5) = "Articulo"
        shXl.Cells(FilasExcel, 6) = "Descripcion"
        shXl.Cells(FilasExcel, 7) = "Cantidad"
        shXl.Cells(FilasExcel, 8) = "Comisión"

        'ordena los datos del informe
        dsEx.Tables("Detalle").DefaultView.Sort = "campo9,campo3,campo7"
        'Llena la hoja con los datos
        For i As Long = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            ' Rows follow the view sorted by campo9, campo3 and campo7, which are the supervisor
            ' code, seller code and article columns; three detail records land in rows 2 to 4.
            FilasExcel = FilasExcel + 1
            ' DataTableCollection finds "detalle" and "Detalle" as the same table because name
            ' lookup ignores case when only one table matches.
            shXl.Cells(FilasExcel, 1) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo9")
            shXl.Cells(FilasExcel, 2) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo10")
            shXl.Cells(FilasExcel, 3) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo3")
            shXl.Cells(FilasExcel, 4) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo4")
            shXl.Cells(FilasExcel, 5) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo7")
            shXl.Cells(FilasExcel, 6) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo8")
            shXl.Cells(FilasExcel, 7) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Numero1")
            shXl.Cells(FilasExcel, 8) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Numero2")

        Next
        ' Excel is made visible before saving, so the user sees the workbook as it is written; the
        ' Excel application is left open afterwards.
        shXl.Application.Visible = True
        shXl.SaveAs(fileName)
    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            ' Enter from the last filter box moves to cmdMostrar, ending the Enter chain.
            cmdMostrar.Focus()
        End If
    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down wraps back to TextBox9, closing the arrow-key loop.
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
End Class
