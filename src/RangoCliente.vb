' Builds a customer-range report. The user gives optional lower (desde) and upper (hasta) bounds
' for customer number, zone, client type, seller, collector and entry date, and picks a sort
' order. Mostrar turns these into a SQL condition and an order fragment and passes them, with the
' captions of the chosen items, to Principal.informe.infRangoClientes and a report viewer. Load
' runs Texto, Limpiar, Principal.AsignarEventos and Configuraciones in that order, and Texto must
' come first because it creates the zone tables that Limpiar refills. Key handlers move through
' the fields with Enter and the arrow keys and open a lookup with '*'. Window state and gradient
' colours are read from, and written back to, ElriVo.xml in the assembly's folder.
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Xml
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing.Imaging

''' <summary>
''' State is kept in form fields: the zone selections, the built condition and order, and the sort
''' type. The click handler fills them in order and infRangoCliente reads them.
''' </summary>
Public Class RangoCliente
    ''' <summary>
    ''' Source of the zone list for the Desde Zona combo; CargarZona1 calls its Zona method with the
    ''' company code.
    ''' </summary>
    Dim SentSucursal As New SentSucursal.Sucursal
    ''' <summary>
    ''' Source of the zone list for the Hasta Zona combo, through a Zona call shaped like the one
    ''' CargarZona1 makes on SentSucursal.
    ''' </summary>
    Dim SentCliente As New SentClientes.Clientes
    ''' <summary>
    ''' Data sources of FlatComboBox1 and FlatComboBox2. Texto creates them empty so that the first
    ''' CargarZona call can read Rows.Count. Each CargarZona call then replaces them with the
    ''' fetched table.
    ''' </summary>
    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    ''' <summary>
    ''' Scratch row and row count shared by both CargarZona methods; they carry no meaning between
    ''' calls.
    ''' </summary>
    Dim newRow1 As DataRow
    Dim i As Integer
    ''' <summary>
    ''' Zone numbers (NUMZONA) of the selected desde and hasta zones, or empty for an open bound.
    ''' The SelectedValueChanged handlers set them, and Validaciones and ArmarCondicion read them.
    ''' </summary>
    Dim zona1 As String
    Dim zona2 As String
    ''' <summary>
    ''' Zone descriptions passed to the report as captions; they are cleared together with zona1 and
    ''' zona2.
    ''' </summary>
    Dim desZona1 As String
    Dim desZona2 As String
    ''' <summary>
    ''' Sort mode passed to the report: 0 for Orden Alfabético and 1 for Orden Numerico, set by
    ''' ArmarOrden.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Filter text built by ArmarCondicion: either empty or a run of fragments that each start with
    ''' AND.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Sort fragment built by ArmarOrden: a leading comma and a column name, or empty when no item
    ''' matched.
    ''' </summary>
    Dim orden As String

#Region "Procedimiento de llenado de Color del Formulario"
    ''' <summary>
    ''' Colour names that RangoCliente_Closing writes out; only ColorChanged assigns them.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Stores the colour names that RangoCliente_Closing writes back to the settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once so OnPaintBackground redraws the gradient with the new colour.
        Me.Refresh()
        ' Color.Name returns the name only for named colours. Other colours give hex ARGB text,
        ' which ColorGuardado in Configuraciones turns back into the same colour.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. LinearGradientBrush throws when the rectangle has zero
    ''' width or height, as when the form is minimized. The empty Catch then leaves the background
    ''' unpainted for that pass.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brocha As Brush = Nothing
        Try
            brocha = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brocha, Me.ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ handle, so Finally releases it whether or not painting
            ' succeeded.
            If Not brocha Is Nothing Then
                brocha.Dispose()
            End If
        End Try
    End Sub
#End Region

#Region "Redimensionar el Formulario"
    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so after a resize the whole form is
    ''' repainted. Otherwise only the newly exposed strips would be redrawn, next to pieces of the
    ''' old gradient.
    ''' </summary>
    Private Sub RangoCliente_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
#End Region

#Region "Recuperar las Configuraciones del Formulario"
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder and applies the "add" entries under
    ''' configuration/Usuario that are keyed by this form's Name. A missing file or section raises
    ''' an exception out of the Load handler.
    ''' </summary>
    Private Sub Configuraciones()
        ' The path is the running assembly's folder plus ElriVo.xml, the same file
        ' RangoCliente_Closing writes.
        Dim thisAssembly As Assembly
        thisAssembly = Assembly.GetExecutingAssembly()
        Dim xmlFile As FileInfo
        Dim xmlfilename As String
        xmlfilename = thisAssembly.Location
        Dim Prueba As String = xmlfilename
        Prueba = Path.GetDirectoryName(xmlfilename)
        xmlFile = New FileInfo(Prueba + "\ElriVo.xml")
        Dim DocXml As New XmlDocument
        Dim Details As XmlNode
        DocXml.Load(xmlFile.FullName)
        ' Walks every child node of configuration/Usuario; the Name check skips comments and any
        ' elements other than add.
        For Each Details In DocXml("configuration")("Usuario")
            If Details.Name = "add" Then
                ' An entry keyed by the bare form Name holds the window state: "1" maximizes, and
                ' any other value restores Normal.
                If Details.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Details.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If


                ' Keys made of Name plus Color1 or Color2 hold the gradient colours as text that
                ' ColorGuardado turns into a Color. For a form named RangoCliente the keys are
                ' RangoClienteColor1 and RangoClienteColor2.
                If Details.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(Details.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If Details.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(Details.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

#End Region

#Region "Guardar las Configuraciones del Formulario"
    ''' <summary>
    ''' Writes the window state and colours back to ElriVo.xml. Only entries that already exist are
    ''' updated, and none are added. The whole document is saved again.
    ''' </summary>
    Private Sub RangoCliente_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Builds the same path as Configuraciones, so both methods read and write the same file.
        Dim thisAssembly As Assembly
        thisAssembly = Assembly.GetExecutingAssembly()
        Dim xmlFile As FileInfo
        Dim xmlfilename As String
        xmlfilename = thisAssembly.Location
        Dim Prueba As String = xmlfilename
        Prueba = Path.GetDirectoryName(xmlfilename)
        xmlFile = New FileInfo(Prueba + "\ElriVo.xml")
        Dim DocXml As New XmlDocument
        Dim Details As XmlNode
        DocXml.Load(xmlFile.FullName)
        ' Same walk as Configuraciones, but each matching entry's value is overwritten instead of
        ' read.
        For Each Details In DocXml("configuration")("Usuario")
            If Details.Name = "add" Then
                If Details.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any state other than Maximized, Minimized included, is saved as "0", which
                    ' Configuraciones restores as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Details.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Details.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                ' Writes the name captured in ColorChanged, in the text form that ColorGuardado
                ' reads back.
                If Details.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Details.Attributes.GetNamedItem("value").Value = Color1
                End If

                If Details.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Details.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The file was reloaded just above, so entries for other forms are written back as they
        ' currently stand on disk.
        DocXml.Save(xmlFile.FullName)
    End Sub

#End Region

#Region "Salida del Formulario"
    ''' <summary>
    ''' Closes the form on Esc (27). Texto attaches it to the form's KeyPress event; it has no
    ''' Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "Procedimiento de Limpiar la Pantalla"
    ''' <summary>
    ''' Resets every filter to empty and every choice to its default. It runs on Load and from
    ''' cmdLimpiar, and its zone reload needs the tables that Texto creates.
    ''' </summary>
    Private Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        Label6.Text = ""
        Label10.Text = ""
        TextBox4.Text = ""
        TextBox3.Text = ""
        Label8.Text = ""
        Label7.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        Label13.Text = ""
        Label12.Text = ""
        TextBox8.Text = ""
        TextBox7.Text = ""
        Label19.Text = ""
        Label18.Text = ""

        ' Empties the date controls; Validaciones and ArmarCondicion treat an empty FechaCadena as
        ' an open bound.
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' An exception in any reload step silently skips the rest of this block. For example, if
        ' CargarZona1 fails, no zone or sort default is selected.
        Try
            cargarcombobox()
            CargarZona1()
            CargarZona2()
            ' The last item of each zone combo is the blank row that CargarZona appends, so both
            ' zone bounds start open. Index 1 of the sort list is RUC, in the order cargarcombobox
            ' adds the items.
            FlatComboBox1.SelectedIndex = FlatComboBox1.Items.Count - 1
            FlatComboBox2.SelectedIndex = FlatComboBox2.Items.Count - 1
            FlatComboBox3.SelectedIndex = 1
        Catch ex As Exception

        End Try
        FlatCheckBox1.Checked = True
        CheckBox1.Checked = True
        RadioButton1.Checked = True
        TextBox1.Focus()
    End Sub
#End Region

#Region "Cargar Texto del Formulario"
    ''' <summary>
    ''' Sets the captions and creates the zone tables. It runs once per form, from RangoCliente_Load.
    ''' </summary>
    Private Sub Texto()
        ' Created empty here so that CargarZona1 and CargarZona2 can read Rows.Count on the first
        ' Limpiar. Without them that check would throw, and inside Limpiar's Try the zone combos
        ' would stay unloaded.
        dtZona = New DataTable("ZONA")
        DtZona2 = New DataTable("ZONA")
        Label1.Text = "Desde Cliente"
        Label14.Text = "Hasta Cliente"
        Label4.Text = "Desde Zona"
        Label22.Text = "Hasta Zona"
        Label3.Text = "Desde Tipo de Cliente"
        Label2.Text = "Hasta Tipo de Cliente"
        Label11.Text = "Desde Vendedor"
        Label9.Text = "Hasta Vendedor"
        Label17.Text = "Desde Cobrador"
        Label15.Text = "Hasta Cobrador"
        Label5.Text = "Desde Fecha"
        Label23.Text = "Hasta Fecha"
        Label16.Text = "Orden"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        CheckBox1.Text = "Todos los datos"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' Salir is attached here, once per Load; the other key handlers use Handles clauses.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
#End Region

#Region "Cargar Formulario"
    ''' <summary>
    ''' Order matters. Texto creates the zone tables before Limpiar fills them, and Configuraciones
    ''' runs last so the saved window state and colours replace the defaults.
    ''' </summary>
    Private Sub RangoCliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub
#End Region

#Region "Botones de Accion"

#Region "Boton mostrar"

    ''' <summary>
    ''' Runs the three steps only when every range passes. ArmarCondicion and ArmarOrden store their
    ''' results in condicion, orden and tipo, which infRangoCliente then reads, so both must run
    ''' before it.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            infRangoCliente()
        End If
    End Sub
#End Region

#Region "Boton Limpiar"
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
#End Region

#End Region

#Region "KeyPress de los TextBox"

    ''' <summary>
    ''' Any character not found in Principal.StringCadena is dropped. Enter moves to the next field
    ''' only if Chr(13) passes that filter. The '*' check runs after the filter, so '*' opens the
    ''' lookup only if StringCadena contains it.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            ' Opens the customer search. The result comes back in Campo_clave_tablas (the key, 0
            ' when nothing was chosen), which is kept in Tag, and in Campo_numero_tablas, the
            ' number shown in the box.
            MdBuscador.Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                ' The caption is fetched as trimmed surname plus name for the chosen CODCLIENTE
                ' within the current company.
                Label6.Text = Principal.funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, CStr(Principal.EmpCodigo))
            End If
            ' Zeroing KeyAscii marks the '*' as handled, so it is not typed into the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same as TextBox1_KeyPress for the hasta customer, with Enter moving to the desde zone combo.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            FlatComboBox1.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label10.Text = Principal.funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, CStr(Principal.EmpCodigo))
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The zone combos only filter keys and move on with Enter; they have no '*' lookup.
    ''' </summary>
    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            FlatComboBox2.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub FlatComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde client type. The lookup returns the description in Campo_descripcion_tablas, so no
    ''' second query is needed, unlike the customer fields.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Hasta client type, using the same lookup as TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde seller, shown in Label13, using the same pattern against VENDEDOR.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Hasta seller, shown in Label12.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde collector, shown in Label19, using the same pattern against COBRADOR.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Hasta collector, shown in Label18; Enter goes on to the desde date.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The date fields skip the StringCadena filter. '*' passes Fecha1.Mensaje to
    ''' Principal.Mensaje, as Fecha1_Validated does.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Principal.Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            FlatComboBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Principal.Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to Mostrar, and '*' selects item 0, CÓDIGO.
    ''' </summary>
    Private Sub FlatComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            FlatComboBox3.SelectedIndex = 0
        End If
    End Sub
#End Region

#Region "KeyDown de los TextBox"

    ''' <summary>
    ''' The arrow keys walk the same field order as Enter and wrap around: Up from here goes to the
    ''' hasta date, and Down from Fecha2 returns here. FlatComboBox3 is outside this cycle.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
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
                FlatComboBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                FlatComboBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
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
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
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
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub FlatComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlatComboBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                FlatComboBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub FlatComboBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlatComboBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                FlatComboBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

#End Region

#Region "Validated de los textbox"

    ''' <summary>
    ''' On leaving a field, descripcion_rango receives the box, its caption label, the number
    ''' column, the table, the description expression and the company code. The text it returns is
    ''' passed to Principal.Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox1, Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", CStr(Principal.EmpCodigo)))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox2, Label10, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", CStr(Principal.EmpCodigo)))
    End Sub

    ''' <summary>
    ''' The boxes are not numbered in screen order: TextBox4 with Label8 is the desde client type
    ''' and TextBox3 with Label7 the hasta, as in ArmarCondicion.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox4, Label8, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", CStr(Principal.EmpCodigo)))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox3, Label7, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", CStr(Principal.EmpCodigo)))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox6, Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", CStr(Principal.EmpCodigo)))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox5, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", CStr(Principal.EmpCodigo)))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox8, Label19, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", CStr(Principal.EmpCodigo)))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox7, Label18, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", CStr(Principal.EmpCodigo)))
    End Sub

    ''' <summary>
    ''' Passes the date control's Mensaje text on after validation.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Principal.Mensaje(Fecha2.Mensaje)
    End Sub

#End Region

#Region "Validaciones"
    ''' <summary>
    ''' Each pair is checked only when both bounds are set. At the first inverted pair the method
    ''' passes a message to Principal.Mensaje, focuses the hasta control and returns False. Codes
    ''' are compared as strings, character by character: desde "9" with hasta "10" gives "10" &lt;
    ''' "9" and is refused, while desde "09" with hasta "10" passes.
    ''' </summary>
    Function Validaciones() As Boolean
        Dim CADENA1 As String
        Dim CADENA2 As String
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            CADENA1 = TextBox2.Text
            CADENA2 = TextBox1.Text
            If CADENA1 < CADENA2 Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        ' Zones are compared by the NUMZONA text that the SelectedValueChanged handlers store, not
        ' by combo position.
        If zona1 <> "" And zona2 <> "" Then
            CADENA1 = zona2
            CADENA2 = zona1
            If CADENA1 < CADENA2 Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                FlatComboBox2.Focus()
                Return False
            End If
        End If
        If TextBox4.Text.Length <> 0 And TextBox3.Text.Length <> 0 Then
            CADENA1 = TextBox3.Text
            CADENA2 = TextBox4.Text
            If CADENA1 < CADENA2 Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox3.Focus()
                Return False
            End If
        End If
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length <> 0 Then
            CADENA1 = TextBox5.Text
            CADENA2 = TextBox6.Text
            If CADENA1 < CADENA2 Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox5.Focus()
                Return False
            End If
        End If

        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length <> 0 Then
            CADENA1 = TextBox7.Text
            CADENA2 = TextBox8.Text
            If CADENA1 < CADENA2 Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox7.Focus()
                Return False
            End If
        End If
        ' Dates are compared as DateTime values through FechaDate, so the text format of
        ' FechaCadena does not affect the result.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Principal.Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True

    End Function
#End Region

#Region "Procedimiento que Arma la Condicion"
    ''' <summary>
    ''' Doubles each single quote so the value stays inside its SQL string literal: AB'C becomes
    ''' AB''C.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds condicion from scratch on each call. For each pair, two bounds add &gt;= and &lt;=,
    ''' one bound adds only that side, and none adds nothing. The aliases C, Z, TC, V and CO must
    ''' exist in the query that uses this text. Example: a desde customer of 100 alone gives AND
    ''' C.NUMCLIENTE &gt;= '100'.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND C.NUMCLIENTE >= '" & Comillas(TextBox1.Text) & "' AND C.NUMCLIENTE <= '" & Comillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND C.NUMCLIENTE >= '" & Comillas(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND C.NUMCLIENTE <= '" & Comillas(TextBox2.Text) & "' "
        End If

        ' Zone bounds use the zona1 and zona2 numbers, not the descriptions shown in the combos.
        If zona1 <> "" And zona2 <> "" Then
            condicion = condicion & "AND Z.NUMZONA >= '" & Comillas(zona1) & "' AND Z.NUMZONA <= '" & Comillas(zona2) & "' "
        End If
        If zona1 <> "" And zona2 = "" Then
            condicion = condicion & "AND Z.NUMZONA >= '" & Comillas(zona1) & "' "
        End If
        If zona1 = "" And zona2 <> "" Then
            condicion = condicion & "AND Z.NUMZONA <= '" & Comillas(zona2) & "' "
        End If

        ' TextBox4 is the lower client-type bound and TextBox3 the upper one.
        If TextBox4.Text.Length <> 0 And TextBox3.Text.Length <> 0 Then
            condicion = condicion & "AND TC.NUMTIPOCLIENTE >= '" & Comillas(TextBox4.Text) & "' AND TC.NUMTIPOCLIENTE <= '" & Comillas(TextBox3.Text) & "' "
        End If
        If TextBox4.Text.Length <> 0 And TextBox3.Text.Length = 0 Then
            condicion = condicion & "AND TC.NUMTIPOCLIENTE >= '" & Comillas(TextBox4.Text) & "'"
        End If
        If TextBox4.Text.Length = 0 And TextBox3.Text.Length <> 0 Then
            condicion = condicion & "AND TC.NUMTIPOCLIENTE <= '" & Comillas(TextBox3.Text) & "' "
        End If

        ' TextBox6 is the lower seller bound and TextBox5 the upper one.
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length <> 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR >= '" & Comillas(TextBox6.Text) & "' AND V.NUMVENDEDOR <= '" & Comillas(TextBox5.Text) & "' "
        End If
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length = 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR >= '" & Comillas(TextBox6.Text) & "'"
        End If
        If TextBox6.Text.Length = 0 And TextBox5.Text.Length <> 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR <= '" & Comillas(TextBox5.Text) & "' "
        End If

        ' TextBox8 is the lower collector bound and TextBox7 the upper one.
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length <> 0 Then
            condicion = condicion & "AND CO.NUMCOBRADOR >= '" & Comillas(TextBox8.Text) & "' AND CO.NUMCOBRADOR <= '" & Comillas(TextBox7.Text) & "' "
        End If
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length = 0 Then
            condicion = condicion & "AND CO.NUMCOBRADOR >= '" & Comillas(TextBox8.Text) & "'"
        End If
        If TextBox8.Text.Length = 0 And TextBox7.Text.Length <> 0 Then
            condicion = condicion & "AND CO.NUMCOBRADOR <= '" & Comillas(TextBox7.Text) & "' "
        End If

        ' The desde time is 00:00:00 and the hasta time 23:59:59, so both end days are included
        ' whole. The same date in both fields selects every customer whose FECHAINGRESO falls on
        ' that day.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND C.FECHAINGRESO  >= CAST('" & Comillas(Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) AND CAST(C.FECHAINGRESO AS DATETIME) <= CAST('" & Comillas(Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND C.FECHAINGRESO >= CAST('" & Comillas(Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND C.FECHAINGRESO <= CAST('" & Comillas(Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "
        End If

    End Sub
#End Region

#Region "Procedimiento que Arma la Orden"

    ''' <summary>
    ''' Maps the sort item's text to a column fragment. Both radio modes give the same column except
    ''' for CÓDIGO, which uses NUMCLIENTE for alphabetical and ORDENCLIENTE for numeric order. The
    ''' Case strings must match the items from cargarcombobox exactly, accents included, and an item
    ''' with no match leaves orden empty.
    ''' </summary>
    Private Sub ArmarOrden()
        orden = ""
        If RadioButton1.Checked = True Then
            Select Case FlatComboBox3.SelectedItem
                Case "CÓDIGO"
                    orden = ", NUMCLIENTE"
                Case "RUC"
                    orden = ", RUC"
                Case "DNI"
                    orden = ", ORDENDNI"
                Case "RAZÓN SOCIAL"
                    orden = ", DESCLIENTE"
                Case "VENDEDOR"
                    orden = ", DESVENDEDOR"
                Case "COBRADOR"
                    orden = ", DESCOBRADOR"
                Case "TIPO DE CLIENTE"
                    orden = ", DESTIPOCLIENTE"
                Case "NRO DE TOL"
                    orden = ", ORDENTOL"
                Case "FECHA DE INGRESO"
                    orden = ", ORDENFECHAINGRESO"
            End Select
            ' tipo is set after the Select in both branches, so it follows the radio buttons even
            ' when orden stays empty.
            tipo = 0
        Else
            Select Case FlatComboBox3.SelectedItem
                Case "CÓDIGO"
                    orden = ", ORDENCLIENTE"
                Case "RUC"
                    orden = ", RUC"
                Case "DNI"
                    orden = ", ORDENDNI"
                Case "RAZÓN SOCIAL"
                    orden = ", DESCLIENTE"
                Case "VENDEDOR"
                    orden = ", DESVENDEDOR"
                Case "COBRADOR"
                    orden = ", DESCOBRADOR"
                Case "TIPO DE CLIENTE"
                    orden = ", DESTIPOCLIENTE"
                Case "NRO DE TOL"
                    orden = ", ORDENTOL"
                Case "FECHA DE INGRESO"
                    orden = ", ORDENFECHAINGRESO"
            End Select
            tipo = 1
        End If


    End Sub
#End Region

#Region "Procedimiento que muestra el dataSet con el crystal"

    Private Sub infRangoCliente()
        Dim Stock As Byte
        Dim RangoDsc As Byte
        If CheckBox1.Checked = True Then
            Stock = 0
        Else
            Stock = 1
        End If
        If FlatCheckBox1.Checked = True Then
            RangoDsc = 1
        Else
            RangoDsc = 0
        End If

        Principal.Ver = New VerInformes
        Principal.reporte = New Reportes.infRangoCliente
        ' The arguments follow the callee's order, not the screen's. First the customer captions,
        ' then seller (Label13, Label12), collector (Label19, Label18) and client type (Label8,
        ' Label7). After them come the dates, the zone descriptions, RangoDsc, condicion, orden,
        ' Stock and tipo.
        Principal.reporte.SetDataSource(Principal.informe.infRangoClientes(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, Label18.Text, Label8.Text, Label7.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, desZona1, desZona2, RangoDsc, condicion, orden, Stock, tipo))
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()



    End Sub
#End Region

#Region "Cargar ComboBox"
    ''' <summary>
    ''' Item order matters: Limpiar selects index 1 (RUC) as the default, and '*' in FlatComboBox3
    ''' selects index 0 (CÓDIGO). Clearing first keeps repeated Limpiar calls from duplicating the
    ''' items.
    ''' </summary>
    Private Sub cargarcombobox()
        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CÓDIGO")
        FlatComboBox3.Items.Add("RUC")
        FlatComboBox3.Items.Add("DNI")
        FlatComboBox3.Items.Add("RAZÓN SOCIAL")
        FlatComboBox3.Items.Add("NRO DE TOL")
        FlatComboBox3.Items.Add("VENDEDOR")
        FlatComboBox3.Items.Add("COBRADOR")
        FlatComboBox3.Items.Add("TIPO DE CLIENTE")
        FlatComboBox3.Items.Add("FECHA DE INGRESO")
    End Sub

    ''' <summary>
    ''' Loads the zones and appends a blank row with CODIGO 0 at the end, which Limpiar selects as
    ''' the open bound. Example: five zones give i = 6, so the new row sits at index 5, the last
    ''' item.
    ''' </summary>
    Private Sub CargarZona1()
        If dtZona.Rows.Count > 0 Then dtZona.Rows.Clear()
        dtZona = SentSucursal.Zona(Principal.EmpCodigo)
        i = dtZona.Rows.Count + 1
        newRow1 = dtZona.NewRow
        dtZona.Rows.Add(newRow1)
        ' Index i - 1 equals the previous row count, the position of the row just added.
        dtZona.Rows(i - 1)("CODIGO") = 0
        dtZona.Rows(i - 1)("DESCRIPCION") = ""
        FlatComboBox1.DataSource = dtZona
        FlatComboBox1.ValueMember = "CODIGO"
        FlatComboBox1.DisplayMember = "DESCRIPCION"
    End Sub

    ''' <summary>
    ''' Same as CargarZona1, but the hasta combo's rows come from SentCliente.Zona.
    ''' </summary>
    Private Sub CargarZona2()
        If DtZona2.Rows.Count > 0 Then DtZona2.Rows.Clear()
        DtZona2 = SentCliente.Zona(Principal.EmpCodigo)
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
    ''' Turns the selected CODZONA into its NUMZONA and DESZONA for the current company. A result of
    ''' "0", or any failure in the lookups, clears both values and leaves the lower zone bound open.
    ''' </summary>
    Private Sub FlatComboBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox1.SelectedValueChanged
        Try
            zona1 = Principal.funcion.Descripcion_Tabla("NUMZONA", "ZONA", "CODZONA", CStr(FlatComboBox1.SelectedValue), CStr(Principal.EmpCodigo))
            desZona1 = Principal.funcion.Descripcion_Tabla("DESZONA", "ZONA", "CODZONA", CStr(FlatComboBox1.SelectedValue), CStr(Principal.EmpCodigo))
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
    ''' Same as the desde handler, applied to the upper zone bound.
    ''' </summary>
    Private Sub FlatComboBox2_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox2.SelectedValueChanged
        Try
            zona2 = Principal.funcion.Descripcion_Tabla("NUMZONA", "ZONA", "CODZONA", CStr(FlatComboBox2.SelectedValue), CStr(Principal.EmpCodigo))
            desZona2 = Principal.funcion.Descripcion_Tabla("DESZONA", "ZONA", "CODZONA", CStr(FlatComboBox2.SelectedValue), CStr(Principal.EmpCodigo))
            If zona2 = "0" Then
                zona2 = ""
                desZona2 = ""
            End If
        Catch ex As Exception
            zona2 = ""
            desZona2 = ""
        End Try

    End Sub

#End Region

End Class
