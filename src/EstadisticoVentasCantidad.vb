' Runs the filter screen for a report of sales quantities. The user enters optional from/to bounds
' for branch, business line, family, line, rubro, product and date, and picks one document kind.
' Enter, arrow keys and "*" lookups move through and fill the boxes. When Mostrar is pressed,
' Validaciones checks the ranges, then ArmarCondicion turns the boxes into a SQL fragment in the
' condicion field, and infEstadisticoVentas hands that fragment to the report data source and
' opens a viewer. Window state and the two background gradient colours are read from ElriVo.xml
' when the form loads and written back to it when the form closes.
Imports System.ComponentModel
Public Class EstadisticoVentasCantidad
    Inherits System.Windows.Forms.Form
    Dim i As Integer
    ''' <summary>
    ''' Holds a SQL fragment of "AND ..." clauses. ArmarCondicion rebuilds it from an empty string
    ''' on every Mostrar click, and infEstadisticoVentas then reads it, so the two must run in that
    ''' order.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Inside infEstadisticoVentas, the local ORDEN hides this field, because Visual Basic names
    ''' ignore case.
    ''' </summary>
    Dim orden As String
    ''' <summary>
    ''' Holds the colour names that the Closing handler writes into the Color1 and Color2 entries of
    ''' ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


#End Region

    ''' <summary>
    ''' A single handler serves both colour pickers, so changing either one repaints the form and
    ''' refreshes both stored names together.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' The repaint picks up the new gradient colours at once. Color1 and Color2 are assigned
        ' only here, and EstadisticoVentasCantidad_Closing writes them back as they are.
        Refresh()
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient instead of a flat background colour.
    ''' The base method is not called, so the gradient is the only background drawn.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground( _
         ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Starts as Nothing so the Finally block can tell whether a brush was created before it
        ' disposes of it.
        Dim b As Brush = Nothing
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as happens
            ' when the form is minimized. The empty Catch then lets painting go on with no
            ' gradient instead of raising an error.
            b = New System.Drawing.Drawing2D. _
              LinearGradientBrush(Me.ClientRectangle, _
                 Me.TopLeftColor.Color, _
                 Me.BottomRightColor.Color, _
                 Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
            ' ignore errors
        Finally
            ' Releases the GDI brush on every path, whether the fill succeeded, failed, or the
            ' brush was never created.
            If Not b Is Nothing Then b.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' The gradient is stretched across the current client size, so a resize has to repaint
    ''' everything. Otherwise the old gradient would stay in the parts that were already drawn.
    ''' </summary>
    Private Sub EstadisticoVentasCantidad_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' This loads window state and gradient colours from ElriVo.xml beside the executing assembly.
    ''' It reads the add entries under configuration/Usuario. The file must exist, and every add
    ''' element needs key and value attributes, or the lookups fail.
    ''' </summary>
    Private Sub Configuraciones()

        ' The settings file is found in the folder of the running assembly, not the working
        ' directory, so its location does not change with how the program is started.
        Dim asembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim archivo As New IO.FileInfo(IO.Path.GetDirectoryName(asembly.Location) & "\ElriVo.xml")
        Dim lector As New Xml.XmlDocument
        Dim hijo As Xml.XmlNode

        lector.Load(archivo.FullName)
        ' The loop visits every child node of Usuario, including comments and other non-element
        ' nodes. For that reason each node is checked for the name "add" before its attributes are
        ' read.
        For Each hijo In lector("configuration")("Usuario")


            ' Each add entry is compared against three keys: the form's Name alone for window
            ' state, and Name plus "Color1" or "Color2" for the gradient ends. One entry can match
            ' at most one of these keys.
            If hijo.Name = "add" Then
                'Configuracion por cada formulario
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only "1" maximizes the window. Any other value, including "0" or an empty
                    ' string, gives the Normal state.
                    If hijo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If

                ' The colour is stored by name. A colour without a predefined name is stored as
                ' its ARGB value in hex and rebuilt from that value.
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(hijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(hijo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If

        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It loads the same file, overwrites the value of each matching add
    ''' entry, and saves the file. Only entries that already exist are changed, so a key missing
    ''' from the file is never created here.
    ''' </summary>
    Private Sub EstadisticoVentasCantidad_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim archivo As New IO.FileInfo(IO.Path.GetDirectoryName(asembly.Location) & "\ElriVo.xml")
        Dim lector As New Xml.XmlDocument
        Dim hijo As Xml.XmlNode

        lector.Load(archivo.FullName)

        For Each hijo In lector("configuration")("Usuario")


            If hijo.Name = "add" Then
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimized window is stored as "0", the same as a normal one, so the next
                    ' load opens it in the Normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        hijo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        hijo.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If

                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Writes the name saved by ColorChanged, which gets its value only after the
                    ' user picks a colour.
                    hijo.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    hijo.Attributes.GetNamedItem("value").Value = Me.Color2
                End If


            End If


        Next
        ' Save rewrites the whole document, so comments and other entries are kept as they were
        ' loaded.
        lector.Save(archivo.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress by Texto. Keys typed in child controls reach it only when
    ''' the form's KeyPreview is set.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim c As Int16 = Asc(e.KeyChar)
        ' Character 27 is Esc. Closing the form through Close raises the Closing handler, so the
        ' settings are still saved.
        If c = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Puts the screen back in its starting state: every range box and description label is emptied
    ''' and the dates, options and document kind get their defaults. Tags set by "*" lookups are not
    ''' reset. ArmarCondicion reads only Text, so a stale Tag does not change the filter.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label6.Text = ""
        Label8.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label10.Text = ""
        Label12.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label14.Text = ""
        Label16.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Label23.Text = ""
        Label24.Text = ""
        ' ResetText clears whatever the date controls hold before the default text is assigned.
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' The defaults, 1 January to 31 December of the current year, pass the same-year check in
        ' Validaciones.
        Fecha1.Text = CDate("01/01/" & Now.Year).ToShortDateString
        Fecha2.Text = New Date(Now.Year, 12, 31).ToShortDateString
        ' The report title is printed on every page by default, and the sort order is alphabetical
        ' by default.
        FlatCheckBox1.Checked = True
        RadioButton1.Checked = True
        ' The cursor starts in the first branch box, which is also where the Enter and arrow key
        ' chain begins.
        TextBox9.Focus()
        ' Index 2 is the option for which ArmarCondicion adds no document-number filter. Setting
        ' SelectedIndex also raises CheckedListBox2_SelectedIndexChanged, which unchecks every
        ' other item.
        CheckedListBox2.SetItemChecked(2, True)
        CheckedListBox2.SelectedIndex = 2
    End Sub
    ''' <summary>
    ''' Fills in the captions and tooltips at run time. The three middle ranges take their names
    ''' from Principal.PRODUCTO1 to PRODUCTO3, so their labels follow those shared captions.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label5.Text = "Desde " & Principal.PRODUCTO1
        Label7.Text = "Hasta " & Principal.PRODUCTO1
        Label9.Text = "Desde " & Principal.PRODUCTO2
        Label11.Text = "Hasta " & Principal.PRODUCTO2
        Label13.Text = "Desde " & Principal.PRODUCTO3
        Label15.Text = "Hasta " & Principal.PRODUCTO3
        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"
        Label21.Text = "Desde Línea Negocio"
        Label22.Text = "Hasta Línea Negocio"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        ' The ampersand makes the next letter an Alt shortcut, so Alt+M shows the report and Alt+L
        ' clears the screen.
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")

        ' The handler is attached once per call. Texto runs only from EstadisticoVentasCantidad_Load, so Esc is handled
        ' once.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Order matters: captions and the Esc handler first, then the default values, then the shared
    ''' event wiring. Configuraciones comes last, so the stored window state and colours win over
    ''' anything set earlier.
    ''' </summary>
    Private Sub EstadisticoVentasCantidad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Texto()
        Call Limpiar()
        Call Principal.AsignarEventos(Me)
        Call Configuraciones()
    End Sub
    ''' <summary>
    ''' If any check fails, Validaciones has already shown a message and moved focus, and no
    ''' condition or report is built.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            Call ArmarCondicion()
            Call infEstadisticoVentas()
        End If

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub


    ''' <summary>
    ''' Keys in the "from branch" box. A character missing from Principal.StringCadena is set to 0
    ''' and swallowed. Enter (13) moves on to the "to branch" box. "*" (42) opens the branch lookup
    ''' and is itself swallowed. Both keys have an effect only if StringCadena contains them.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim c As Int16
        c = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox10.Focus()
            End If
            If c = 42 Then
                ' After this call the lookup leaves its choice in the shared Campo_clave_tablas,
                ' Campo_numero_tablas and Campo_descripcion_tablas.
                Call MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", _
                                        "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of "0" means nothing was chosen, so the box keeps its content. Otherwise
                ' the key goes to Tag, the visible number to Text and the description to the label
                ' beside the box.
                If Not Campo_clave_tablas = "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                c = 0
            End If
        End If
        ' Setting Handled keeps the character out of the box. This covers rejected characters and
        ' the "*" that opened the lookup.
        If c = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same as TextBox9 for the "to branch" box, except that Enter moves on to the first
    ''' business-line box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim c As Int16
        c = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox11.Focus()
            End If
            If c = 42 Then
                Call MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", _
                                        "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                c = 0
            End If
        End If
        If c = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Family "from" box. The "*" test sits after the If block here, but a character missing from
    ''' StringCadena has already been set to 0, so it behaves the same as the branch boxes. Enter
    ''' goes to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim c As Int16
        c = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox4.Focus()
            End If
        End If

        If c = 42 Then
            Call MdBuscador.Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & Principal.PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            c = 0
        End If

        If c = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Family "to" box. Enter goes to TextBox5, and "*" opens the family lookup titled with
    ''' PRODUCTO1.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim c As Int16
        c = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox5.Focus()
            End If

        End If
        If c = 42 Then
            Call MdBuscador.Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & Principal.PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            c = 0
        End If
        If c = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Line "from" box. Enter goes to TextBox6, and "*" searches the LINEA table titled with
    ''' PRODUCTO2.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim c As Int16
        c = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox6.Focus()
            End If
        End If
        If c = 42 Then
            Call MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & Principal.PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            c = 0
        End If
        If c = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Line "to" box. Enter goes to TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim c As Int16
        c = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox7.Focus()
            End If
        End If
        If c = 42 Then
            Call MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & Principal.PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            c = 0
        End If
        If c = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Rubro "from" box. Enter goes to TextBox8, and "*" searches the RUBRO table titled with
    ''' PRODUCTO3.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim c As Int16
        c = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox8.Focus()
            End If
        End If
        If c = 42 Then
            Call MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & Principal.PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            c = 0
        End If
        If c = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Rubro "to" box. Enter jumps to TextBox1, the first product box, following the order of the
    ''' visible fields rather than the numbering of the boxes.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim c As Int16
        c = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox1.Focus()
            End If

        End If

        If c = 42 Then
            Call MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & Principal.PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            c = 0
        End If
        If c = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Product "from" box. The product lookup matches on CODIGOBARRA and also offers the original
    ''' code and the entry date. That date is formatted in SQL with style 103. Enter goes to
    ''' TextBox2.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim c As Int16
        c = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox2.Focus()
            End If
        End If
        If c = 42 Then
            Call MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            c = 0
        End If
        If c = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Product "to" box. Enter goes to the first date, which ends the chain of text boxes.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim c As Int16
        c = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                Fecha1.Focus()
            End If
        End If
        If c = 42 Then
            Call MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            c = 0
        End If
        If c = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Business-line "from" box. It comes right after the branch boxes in the chain, and Enter goes
    ''' to TextBox12.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim c As Int16
        c = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox12.Focus()
            End If
        End If
        If c = 42 Then
            Call MdBuscador.Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
            End If
            c = 0
        End If
        If c = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Business-line "to" box. Enter goes to TextBox3, the first family box.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim c As Int16
        c = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox3.Focus()
            End If
        End If
        If c = 42 Then
            Call MdBuscador.Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            c = 0
        End If
        If c = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Date keys are not filtered through StringCadena. Enter moves to the second date, and "*"
    ''' shows the date control's own message through Principal.Mensaje instead of opening a lookup.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim c As Int16
        c = Asc(e.KeyChar)
        If c = 13 Then
            Fecha2.Focus()
        End If


        If c = 42 Then Call Principal.Mensaje(Fecha1.Mensaje, Nothing)

    End Sub
    ''' <summary>
    ''' Enter on the last date moves focus to the Mostrar button, so the full keyboard path ends on
    ''' the action.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim c As Int16
        c = Asc(e.KeyChar)
        If c = 13 Then
            cmdMostrar.Focus()
        End If
        If c = 42 Then Call Principal.Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' Key code 38 is Up and 40 is Down. Up from the first box wraps to the last date, so the
    ''' arrows go round the same ring as Enter: branch, business line, family, line, rubro, product,
    ''' dates. Handled stops the control from also using the arrow itself.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode
            Case Is = 38
                Fecha2.Focus()
                e.Handled = True

            Case Is = 40
                TextBox10.Focus()
                e.Handled = True


        End Select
    End Sub
    ''' <summary>
    ''' "To branch": Up returns to TextBox9 and Down goes to TextBox11.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Is = 38
                TextBox9.Focus()
                e.Handled = True

            Case Is = 40
                TextBox11.Focus()
                e.Handled = True

        End Select

    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Is = 38
                TextBox10.Focus()
                e.Handled = True

            Case Is = 40
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down from the last business-line box goes to TextBox3, the same jump that Enter makes.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Is = 38
                TextBox11.Focus()
                e.Handled = True

            Case Is = 40
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Is = 38
                TextBox12.Focus()
                e.Handled = True

            Case Is = 40
                TextBox4.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Is = 38
                TextBox3.Focus()
                e.Handled = True

            Case Is = 40
                TextBox5.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Is = 38
                TextBox4.Focus()
                e.Handled = True

            Case Is = 40
                TextBox6.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Is = 38
                TextBox5.Focus()
                e.Handled = True

            Case Is = 40
                TextBox7.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Is = 38
                TextBox6.Focus()
                e.Handled = True

            Case Is = 40
                TextBox8.Focus()
                e.Handled = True

        End Select
    End Sub
    ''' <summary>
    ''' Down from the last rubro box goes to TextBox1, the first product box.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Is = 38
                TextBox7.Focus()
                e.Handled = True

            Case Is = 40
                TextBox1.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Is = 38
                TextBox8.Focus()
                e.Handled = True

            Case Is = 40
                TextBox2.Focus()
                e.Handled = True

        End Select
    End Sub
    ''' <summary>
    ''' Down from the last product box leaves the text boxes for the first date.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Is = 38
                TextBox1.Focus()
                e.Handled = True

            Case Is = 40
                Fecha1.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Is = 38
                TextBox2.Focus()
                e.Handled = True

            Case Is = 40
                Fecha2.Focus()
                e.Handled = True

        End Select
    End Sub
    ''' <summary>
    ''' Down from the last date wraps to the first branch box, which closes the ring.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Is = 38
                Fecha1.Focus()
                e.Handled = True

            Case Is = 40
                TextBox9.Focus()
                e.Handled = True

        End Select
    End Sub


    ''' <summary>
    ''' After focus leaves a box, funcion.descripcion_rango receives the box, its description label
    ''' and the number column, table and description column of the same catalogue that the "*"
    ''' lookup uses. Principal.Mensaje shows the returned text. The handlers below repeat this for
    ''' each box with its own table.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Call Principal.Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Principal.Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Call Principal.Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Call Principal.Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Call Principal.Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Call Principal.Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Call Principal.Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Call Principal.Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Call Principal.Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Call Principal.Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Call Principal.Mensaje(funcion.descripcion_rango(TextBox11, Label23, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Call Principal.Mensaje(funcion.descripcion_rango(TextBox12, Label24, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' The date controls supply their own message, which is shown the same way when focus leaves
    ''' them.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Call Principal.Mensaje(Fecha1.Mensaje(), Nothing)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Call Principal.Mensaje(Fecha2.Mensaje(), Nothing)
    End Sub


    ''' <summary>
    ''' Checks the ranges in a fixed order: branch, business line, family, line, rubro, product,
    ''' then dates. The first failure shows a message, moves focus and returns False. A range with
    ''' one side empty is never rejected.
    ''' </summary>
    Function Validaciones() As Boolean

        If Not TextBox9.Text.Length = 0 And Not TextBox10.Text.Length = 0 Then

            ' This comparison is between strings, not numbers. For example, from "A10" to "A02" is
            ' rejected because "A02" sorts first. For the branch pair, focus goes back to the
            ' "from" box, while the other pairs send it to the "to" box.
            If TextBox10.Text < TextBox9.Text Then
                Call Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox9.Focus()
                Return False
            End If
        End If
        If Not TextBox11.Text.Length = 0 And Not TextBox12.Text.Length = 0 Then
            If TextBox12.Text < TextBox11.Text Then
                Call Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox12.Focus()
                Return False
            End If
        End If
        If Not TextBox3.Text.Length = 0 And Not TextBox4.Text.Length = 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Call Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If
        If Not TextBox5.Text.Length = 0 And Not TextBox6.Text.Length = 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Call Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If

        If Not TextBox7.Text.Length = 0 And Not TextBox8.Text.Length = 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Call Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
                Return False

            End If
        End If
        If Not TextBox1.Text.Length = 0 And Not TextBox2.Text.Length = 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Call Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            ' FechaDate values are compared only when both date controls have text. An open-ended
            ' date range passes both date checks.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Call Principal.Mensaje("La fecha debe ser mayor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If

        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            ' The two dates must fall in the same calendar year, not just within twelve months.
            ' For example, a range from December of one year to January of the next is refused
            ' even though it spans only weeks.
            If Not Fecha1.FechaDate.Year = Fecha2.FechaDate.Year Then
                Call Principal.Mensaje("El rango máximo entre fechas debe ser de un año", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If



        Return True

    End Function
    ''' <summary>
    ''' Turns each from/to pair into SQL clauses, each starting with "AND", so the query that
    ''' receives them must already have a WHERE clause and the aliases P, LN, F, L, R, S, V and TC.
    ''' Each pair gives one of four results: both bounds, only &gt;=, only &lt;=, or nothing when
    ''' both boxes are empty.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If Not TextBox1.Text.Length = 0 And Not TextBox2.Text.Length = 0 Then
            ' Single quotes are doubled so typed text stays inside the SQL literal. For example,
            ' from 100 to 200 gives "AND P.CODIGOBARRA >= '100' AND P.CODIGOBARRA <= '200' ".
            condicion = condicion + "AND P.CODIGOBARRA >= '" + Replace(TextBox1.Text, "'", "''") + "' AND P.CODIGOBARRA <= '" + Replace(TextBox2.Text, "'", "''") + "' "
        End If
        If Not TextBox1.Text.Length = 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion + "AND P.CODIGOBARRA >= '" + Replace(TextBox1.Text, "'", "''") + "'"
        End If
        If TextBox1.Text.Length = 0 And Not TextBox2.Text.Length = 0 Then
            condicion = condicion + "AND P.CODIGOBARRA <= '" + Replace(TextBox2.Text, "'", "''") + "' "
        End If

        'CODLINEANEGOCIO
        If Not TextBox11.Text.Length = 0 And Not TextBox12.Text.Length = 0 Then
            condicion = condicion + "AND LN.NUMLINEANEGOCIO >= '" + Replace(TextBox11.Text, "'", "''") + "' AND LN.NUMLINEANEGOCIO <= '" + Replace(TextBox12.Text, "'", "''") + "' "
        End If
        If Not TextBox11.Text.Length = 0 And TextBox12.Text.Length = 0 Then
            condicion = condicion + "AND LN.NUMLINEANEGOCIO >= '" + Replace(TextBox11.Text, "'", "''") + "'"
        End If
        If TextBox11.Text.Length = 0 And Not TextBox12.Text.Length = 0 Then
            condicion = condicion + "AND LN.NUMLINEANEGOCIO <= '" + Replace(TextBox12.Text, "'", "''") + "' "
        End If

        'CODFAMILIA
        If Not TextBox3.Text.Length = 0 And Not TextBox4.Text.Length = 0 Then
            condicion = condicion + "AND F.NUMFAMILIA >= '" + Replace(TextBox3.Text, "'", "''") + "' AND F.NUMFAMILIA <= '" + Replace(TextBox4.Text, "'", "''") + "' "
        End If

        If Not TextBox3.Text.Length = 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion + "AND F.NUMFAMILIA >= '" + Replace(TextBox3.Text, "'", "''") + "'"
        End If
        If TextBox3.Text.Length = 0 And Not TextBox4.Text.Length = 0 Then
            condicion = condicion + "AND F.NUMFAMILIA <= '" + Replace(TextBox4.Text, "'", "''") + "' "
        End If

        'CODLINEA
        If Not TextBox5.Text.Length = 0 And Not TextBox6.Text.Length = 0 Then
            condicion = condicion + "AND L.NUMLINEA >= '" + Replace(TextBox5.Text, "'", "''") + "' AND L.NUMLINEA <= '" + Replace(TextBox6.Text, "'", "''") + "' "
        End If

        If Not TextBox5.Text.Length = 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion + "AND L.NUMLINEA >= '" + Replace(TextBox5.Text, "'", "''") + "'"
        End If
        If TextBox5.Text.Length = 0 And Not TextBox6.Text.Length = 0 Then
            condicion = condicion + "AND L.NUMLINEA <= '" + Replace(TextBox6.Text, "'", "''") + "' "
        End If

        'CODRUBRO
        If Not TextBox7.Text.Length = 0 And Not TextBox8.Text.Length = 0 Then
            condicion = condicion + "AND R.NUMRUBRO >= '" + Replace(TextBox7.Text, "'", "''") + "' AND R.NUMRUBRO <= '" + Replace(TextBox8.Text, "'", "''") + "' "
        End If

        If Not TextBox7.Text.Length = 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion + "AND R.NUMRUBRO >= '" + Replace(TextBox7.Text, "'", "''") + "'"
        End If
        If TextBox7.Text.Length = 0 And Not TextBox8.Text.Length = 0 Then
            condicion = condicion + "AND R.NUMRUBRO <= '" + Replace(TextBox8.Text, "'", "''") + "' "
        End If

        'CODSUCURSAL
        If Not TextBox9.Text.Length = 0 And Not TextBox10.Text.Length = 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL >= '" + Replace(TextBox9.Text, "'", "''") + "' AND S.NUMSUCURSAL <= '" + Replace(TextBox10.Text, "'", "''") + "' "
        End If
        If Not TextBox9.Text.Length = 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL >= '" + Replace(TextBox9.Text, "'", "''") + "'"
        End If
        If TextBox9.Text.Length = 0 And Not TextBox10.Text.Length = 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL <= '" + Replace(TextBox10.Text, "'", "''") + "' "
        End If

        'FECHA
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            ' The "from" date is widened to the start of its day and the "to" date to 23:59:59 of
            ' its day, so sales at any time on either end date are included. FechaCadena is
            ' inserted as it is, so its format must be one SQL Server can cast.
            condicion = condicion + "AND V.FECHAVENTA  >= CAST('" + Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) AND V.FECHAVENTA <= CAST('" + Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If
        If Not Fecha1.FechaCadena = "" And Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND V.FECHAVENTA >= CAST('" + Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND V.FECHAVENTA <= CAST('" + Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If


        ' The document kind is taken from SelectedIndex, not from the checked state. Index 0 keeps
        ' sales whose NUMVENTA has "002" in characters 4 to 6. Index 1 keeps "001" there or
        ' receipt type 9. Any other index, including the default 2, adds nothing.
        If CheckedListBox2.SelectedIndex = 0 Then
            condicion += " AND SUBSTRING(V.NUMVENTA,4,3) = '002' "
        End If
        If CheckedListBox2.SelectedIndex = 1 Then
            condicion += " AND (SUBSTRING(V.NUMVENTA,4,3) = '001' OR TC.NUMTIPOCOMPRO = '9') "
        End If


    End Sub
    ''' <summary>
    ''' Builds a new report object and a new viewer window on every call. The window is shown
    ''' without blocking, so pressing Mostrar several times leaves several viewers open.
    ''' </summary>
    Private Sub infEstadisticoVentas()

        Dim TODAS As Byte
        Dim ORDEN As Byte
        ' TODAS tells the report to print the title on every page (1) or not (0). ORDEN is 0 for
        ' alphabetical and 1 for numeric sorting. Both go to the data source as bytes.
        If FlatCheckBox1.Checked = True Then TODAS = 1 Else TODAS = 0
        If Me.RadioButton1.Checked = True Then
            ORDEN = 0
        Else
            ORDEN = 1
        End If

        Ver = New VerInformes
        reporte = New Reportes.infEstadisticoVentasCantidad
        ' The data source gets the description labels rather than the codes, together with the
        ' PRODUCTO1 to PRODUCTO3 captions and the raw dates, presumably for printing the chosen
        ' ranges. The actual filtering comes from condicion, along with the decimal count for
        ' quantities and the document-kind index.
        reporte.SetDataSource(informe.infEstadisticoVentasCantidad(Label18.Text, Label20.Text, _
        PRODUCTO1, Label6.Text, Label8.Text, Label23.Text, Label24.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, _
        Label14.Text, Label16.Text, Label2.Text, Label4.Text, _
        Fecha1.FechaCadena, Fecha2.FechaCadena, CInt(CANDECIMALESCANTIDAD), condicion, TODAS, ORDEN, CheckedListBox2.SelectedIndex))


        ' The group tree is hidden, and the viewer opens maximized with the report already
        ' attached.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Makes the checked list act like a set of option buttons: every item is unchecked, then only
    ''' the selected one is checked again. ArmarCondicion and the report read SelectedIndex, so the
    ''' check mark only mirrors that choice.
    ''' </summary>
    Private Sub CheckedListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox2.SelectedIndexChanged
        Dim pos As Integer
        pos = CheckedListBox2.SelectedIndex
        For r As Integer = 0 To CheckedListBox2.Items.Count - 1
            CheckedListBox2.SetItemChecked(r, False)
        Next
        CheckedListBox2.SetItemChecked(pos, True)
    End Sub
End Class
