' Collects optional from/to ranges for branches, sections, sub-sections, groups and products, plus
' a closing-date range. It checks them, turns them into an SQL condition string, and shows the
' report fed by informe.infRangoDiferenciaInventario in a VerInformes window. Each range box moves
' focus along a fixed cycle on Enter and the arrow keys, and on '*' runs Buscar_Tabla, whose
' results come back through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas values. The Mostrar button runs Validaciones, then ArmarCondicion to
' fill the condiciones field, then DiferenciaInventario, which reads that field together with the
' description labels. Window state and the two background gradient colours are loaded from
' ElriVo.xml at Load and written back to the same file on Closing.
Imports System.Xml
Public Class RangoDiferenciaInventario
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Rebuilt from scratch on every ArmarCondicion call and read only by DiferenciaInventario, so
    ''' it must be built before the report is requested; cmdMostrar_Click keeps that order.
    ''' </summary>
    Dim condiciones As String = ""
    Dim canDecimales As Integer
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region
    ''' <summary>
    ''' Set only in ColorChanged and written to ElriVo.xml by RangoDiferenciaInventario_Closing.
    ''' </summary>
    Private Color1 As String
    ''' <summary>
    ''' Holds BottomRightColor's colour name and is saved under the ControlCargaInventarioColor2
    ''' key.
    ''' </summary>
    Private Color2 As String

    ''' <summary>
    ''' Repaints with the new colours and keeps their names. RangoDiferenciaInventario_Closing saves these names, and
    ''' Configuraciones reads them back with ColorGuardado.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Refresh repaints at once through OnPaintBackground. Both names are then read on every
        ' change, so changing either picker updates both stored values.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient, from TopLeftColor at the top-left
    ''' corner to BottomRightColor at the bottom-right, instead of the base background. The Resize
    ''' handler and ColorChanged both force a Refresh for this reason.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As Brush
        Try
            ' The LinearGradientBrush constructor throws for a rectangle with zero width or
            ' height, which the client area can have when the window is minimized. The empty Catch
            ' then leaves that paint pass without a fill instead of raising out of the paint
            ' event.
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' The Nothing check covers the case where the constructor itself threw and br was
            ' never assigned; otherwise the GDI+ brush is released whether or not FillRectangle
            ' succeeded.
            If br IsNot Nothing Then br.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is scaled to ClientRectangle, so a size change has to repaint the whole area,
    ''' not just the strips newly exposed by the resize.
    ''' </summary>
    Private Sub RangoDiferenciaInventario_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml next to the executing assembly and applies the saved window state and the
    ''' two gradient colours. The file, its configuration/Usuario element, and key and value
    ''' attributes on each add entry must all exist. Otherwise the exception propagates out of Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ArchivoXML As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        ' The path is built from the folder of the running assembly, so the settings live beside
        ' the program rather than in a per-user folder. RangoDiferenciaInventario_Closing rebuilds
        ' the same path.
        Dim FileInfo As System.IO.FileInfo = New System.IO.FileInfo((System.IO.Path.GetDirectoryName(ArchivoXML.Location)) + "\ElriVo.xml")
        Dim XmlDoc As XmlDocument = New XmlDocument
        Dim nodo As XmlNode

        XmlDoc.Load(FileInfo.FullName)
        ' Walks the child nodes of configuration/Usuario and skips any whose name is not add. Each
        ' add entry is tested against all three keys, and other keys are ignored. Example: key
        ' ControlCargaInventario with value "1" maximizes the window, while any other value,
        ' including "0", gives a normal window.
        For Each nodo In XmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventario" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor1" Then
                    ' The stored text is whatever Color.Name produced at save time, either a known
                    ' colour name or an ARGB hex string. It is handed to ColorGuardado, whose
                    ' result becomes the top-left gradient colour.
                    TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor2" Then
                    BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Rewrites only add entries already present under configuration/Usuario; a missing key is not
    ''' created, so its setting is not saved. The window state becomes "1" when maximized and "0"
    ''' otherwise, so a minimized window is stored the same as a normal one. A failure to load or
    ''' save the file propagates out of the Closing handler.
    ''' </summary>
    Private Sub RangoDiferenciaInventario_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ArchivoXML As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim FileInfo As System.IO.FileInfo = New System.IO.FileInfo((System.IO.Path.GetDirectoryName(ArchivoXML.Location)) + "\ElriVo.xml")
        Dim XmlDoc As XmlDocument = New XmlDocument
        Dim nodo As XmlNode


        XmlDoc.Load(FileInfo.FullName)
        For Each nodo In XmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventario" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save writes the whole loaded document back over ElriVo.xml, so entries with other keys
        ' are kept unchanged.
        XmlDoc.Save(FileInfo.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form when the typed character is code 27, the Escape key. It has no Handles
    ''' clause; texto attaches it to the form's KeyPress with AddHandler.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns every criterion to its starting state: range boxes and their description labels
    ''' empty, both dates set to today, title-on-every-page checked, and RadioButton2 and
    ''' RadioButton3 selected. Empty boxes add no condition in ArmarCondicion, so after Limpiar the
    ''' dates are the only criteria holding a value.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""

        Label15.Text = ""
        Label16.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Label22.Text = ""
        Label30.Text = ""
        Label32.Text = ""
        Label34.Text = ""
        Label6.Text = ""
        Label9.Text = ""

        Fecha1.ResetText()
        Fecha2.ResetText()
        ' FlatCheckBox1 drives checkTitulo, RadioButton3 drives the third report flag in
        ' DiferenciaInventario, and RadioButton2 leaves Orden at 1.
        FlatCheckBox1.Checked = True
        RadioButton2.Checked = True
        RadioButton3.Checked = True

        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' Zero is the value the KeyPress handlers treat as no selection after Buscar_Tabla
        ' returns.
        Campo_clave_tablas = 0
        ' On Load, cmdMostrar.Focus runs after this and takes the focus away from TextBox1.
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets the Spanish captions and tooltips at run time and hooks the Escape handler. It must run
    ''' only once per form, because every call adds another Salir handler to KeyPress.
    ''' </summary>
    Sub texto()
        Label1.Text = "Desde Sucursal*"
        Label4.Text = "Hasta Sucursal*"
        Label3.Text = "Desde Sección*"
        Label10.Text = "Hasta Sección*"
        Label17.Text = "Desde Producto*"
        Label14.Text = "Hasta Producto*"
        Label5.Text = "Desde Sub Sección*"
        Label11.Text = "Hasta Sub Sección*"
        Label5.Text = "Desde Sub Sección*"
        Label11.Text = "Hasta Sub Sección*"
        Label2.Text = "Desde Grupo*"
        Label7.Text = "Hasta Grupo*"

        Label8.Text = "Desde Fecha"
        Label13.Text = "Hasta Fecha"

        FlatCheckBox1.Text = "Título en Todas las Páginas"

        Me.GroupBox1.Text = "Orden"
        Me.RadioButton1.Text = "Código"
        Me.RadioButton2.Text = "Descripción"
        Me.cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Me.cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters. AsignarEventos runs first, Limpiar sets the default criteria, and texto sets
    ''' captions. Configuraciones runs last among the setup steps, so the saved window state and
    ''' colours replace the values set in InitializeComponent.
    ''' </summary>
    Private Sub RangoDiferenciaInventario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        ' Placed after Limpiar's TextBox1.Focus so the form opens with the Mostrar button focused.
        cmdMostrar.Focus()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Validaciones must succeed before ArmarCondicion runs, and ArmarCondicion must run before
    ''' DiferenciaInventario, because the report reads the condiciones field it builds. On a failed
    ''' check nothing is rebuilt and no report opens.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            DiferenciaInventario()
        End If
    End Sub

    ''' <summary>
    ''' All ten range boxes follow this pattern. First, any character not found in StringCadena
    ''' becomes 0 and is swallowed. Then Enter (13) moves focus along the cycle, and '*' (42) runs
    ''' Buscar_Tabla for the box's table. Because the filter runs first, Enter and '*' act only if
    ''' StringCadena contains them.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A non-zero Campo_clave_tablas after Buscar_Tabla counts as a chosen row: its key
            ' goes to Tag, its number into the box and its description into Label18. Zero leaves
            ' the box unchanged.
            If Campo_clave_tablas <> 0 Then
                ' Tag keeps the key, but ArmarCondicion filters on the number held in Text.
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            ' The '*' itself is never typed into the box, whether or not a row was chosen.
            KeyAscii = 0
        End If
        ' Setting Handled drops the keystroke, so rejected characters and '*' never reach the
        ' text.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same as TextBox1_KeyPress for the upper branch bound, writing the description to Label30;
    ''' Enter moves on to TextBox5.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox5.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Lower section bound; lookups use the FAMILIA table and fill Label20, and Enter goes to
    ''' TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Sección", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper section bound. Enter skips to TextBox9 because the cycle runs branch, section,
    ''' sub-section, group, product, dates, not by box number.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Sección", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The product lookup gives Buscar_Tabla two extra column and caption pairs beside the barcode
    ''' used as the number: CODIGOORIGINAL, and an entry date formatted with CONVERT style 103
    ''' (dd/mm/yyyy). The description goes to Label16.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox8.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then KeyAscii = 0
        ' Enter from the upper product bound leaves the text boxes for Fecha1.
        If KeyAscii = 13 Then Fecha1.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Lower sub-section bound; lookups use the LINEA table and fill Label22.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox10.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Sub Sección", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper sub-section bound; Enter moves on to TextBox3, the lower group bound.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox3.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Sub Sección", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label34.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Lower group bound; lookups use the RUBRO table and fill Label6.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox4.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Grupo", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper group bound; Enter goes to TextBox7, the first product box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Grupo", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The date boxes skip the StringCadena filter and never set Handled. Enter moves to Fecha2,
    ''' and '*' shows Fecha1.Mensaje through Mensaje instead of opening a lookup.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim W As WinPopup.WinPopup
        If KeyAscii = 13 Then Fecha2.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha1.Mensaje, W)
    End Sub

    ''' <summary>
    ''' Enter on the last date moves to the Mostrar button rather than back to TextBox1.
    ''' </summary>
    Private Sub fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim W As WinPopup.WinPopup
        If KeyAscii = 13 Then cmdMostrar.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha2.Mensaje, W)
    End Sub

    ''' <summary>
    ''' Up and Down walk the same cycle as Enter, in both directions: TextBox1, 2, 5, 6, 9, 10, 3,
    ''' 4, 7, 8, Fecha1, Fecha2 and back to TextBox1. Up from TextBox1 wraps to Fecha2, and Handled
    ''' keeps the arrow from reaching the control.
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
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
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
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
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
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from Fecha2 wraps to TextBox1 and closes the cycle, whereas Enter from Fecha2 goes to
    ''' cmdMostrar.
    ''' </summary>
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

    ''' <summary>
    ''' Runs after focus leaves the box and validation passes. funcion.descripcion_rango receives
    ''' the box, its description label, the column names NUMSUCURSAL and DESSUCURSAL, the table
    ''' SUCURSAL and EmpCodigo, and the text it returns is shown with Mensaje. The other nine range
    ''' boxes make the same call with their own table, columns and label.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim m As WinPopup.WinPopup
        Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), m)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim m As WinPopup.WinPopup
        Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), m)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim m As WinPopup.WinPopup
        Mensaje(funcion.descripcion_rango(TextBox5, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), m)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim m As WinPopup.WinPopup
        Mensaje(funcion.descripcion_rango(TextBox6, Label32, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), m)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim m As WinPopup.WinPopup
        Mensaje(funcion.descripcion_rango(TextBox7, Label16, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), m)
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Dim m As WinPopup.WinPopup
        Mensaje(funcion.descripcion_rango(TextBox8, Label15, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), m)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim m As WinPopup.WinPopup
        Mensaje(funcion.descripcion_rango(TextBox9, Label22, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), m)
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Dim m As WinPopup.WinPopup
        Mensaje(funcion.descripcion_rango(TextBox10, Label34, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), m)
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim m As WinPopup.WinPopup
        Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), m)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim m As WinPopup.WinPopup
        Mensaje(funcion.descripcion_rango(TextBox4, Label9, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), m)
    End Sub

    ''' <summary>
    ''' Fecha1 only reports its message. Unlike Fecha2 it is not refilled when left empty, so an
    ''' empty Fecha1 turns the date filter into an upper bound only.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Dim w As WinPopup.WinPopup
        Mensaje(Fecha1.Mensaje, w)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Dim w As WinPopup.WinPopup
        Mensaje(Fecha2.Mensaje, w)
        ' An empty Fecha2 is refilled with today once the box has been left. For example, with
        ' Fecha1 set and Fecha2 cleared, the filter becomes a BETWEEN from Fecha1 to today rather
        ' than an open >= filter.
        If Fecha2.FechaCadena = "" Then Fecha2.Text = Now.ToShortDateString
    End Sub

    ''' <summary>
    ''' Returns False at the first failing pair, after showing a message and focusing that pair's
    ''' upper box; a pair with either side blank is not checked. Pairs are checked in the order
    ''' branch, section, sub-section, group, product, then dates.
    ''' </summary>
    Function Validaciones() As Boolean
        Dim w As WinPopup.WinPopup
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' The bounds are compared as strings under the file's Option Compare setting, not as
            ' numbers. Example: "003" against "010" compares '0' to '0', then '0' to '1', so "003"
            ' is lower and the pair passes.
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", w)
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", w)
                TextBox6.Focus()
                Return False
            End If
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", w)
                TextBox10.Focus()
                Return False
            End If
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", w)
                TextBox4.Focus()
                Return False
            End If
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", w)
                TextBox8.Focus()
                Return False
            End If
        End If

        ' Dates are compared through FechaDate instead, so their order is chronological, not
        ' textual.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor", w)
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Doubles every single quote so a value can sit inside a quoted SQL literal; AB'C becomes
    ''' AB''C.
    ''' </summary>
    Private Function EscaparComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds condiciones one criterion at a time. Every fragment starts with AND, so the string
    ''' can only be appended after another condition, and an empty string means no extra filtering.
    ''' For each pair, two bounds give a closed range, one bound gives &gt;= or &lt;=, and none adds
    ''' nothing. Example: TextBox1 "01" with TextBox2 empty yields AND S.NUMSUCURSAL &gt;= '01'.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + EscaparComillas(TextBox1.Text) + "' AND S.NUMSUCURSAL <= '" + EscaparComillas(TextBox2.Text) + "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + EscaparComillas(TextBox1.Text) + "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones + "AND S.NUMSUCURSAL <= '" + EscaparComillas(TextBox2.Text) + "' "
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones + "AND P.CODIGOBARRA >= '" + EscaparComillas(TextBox7.Text) + "' AND P.CODIGOBARRA <= '" + EscaparComillas(TextBox8.Text) + "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condiciones = condiciones + "AND P.CODIGOBARRA >= '" + EscaparComillas(TextBox7.Text) + "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones + "AND P.CODIGOBARRA <= '" + EscaparComillas(TextBox8.Text) + "' "
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones + "AND F.NUMFAMILIA >= '" + EscaparComillas(TextBox5.Text) + "' AND F.NUMFAMILIA <= '" + EscaparComillas(TextBox6.Text) + "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condiciones = condiciones + "AND F.NUMFAMILIA >= '" + EscaparComillas(TextBox5.Text) + "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones + "AND F.NUMFAMILIA <= '" + EscaparComillas(TextBox6.Text) + "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones + "AND L.NUMLINEA >= '" + EscaparComillas(TextBox9.Text) + "' AND L.NUMLINEA <= '" + EscaparComillas(TextBox10.Text) + "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condiciones = condiciones + "AND L.NUMLINEA >= '" + EscaparComillas(TextBox9.Text) + "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones + "AND L.NUMLINEA <= '" + EscaparComillas(TextBox10.Text) + "' "
        End If

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condiciones = condiciones + "AND R.NUMRUBRO >= '" + EscaparComillas(TextBox3.Text) + "' AND R.NUMRUBRO <= '" + EscaparComillas(TextBox4.Text) + "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condiciones = condiciones + "AND R.NUMRUBRO >= '" + EscaparComillas(TextBox3.Text) + "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condiciones = condiciones + "AND R.NUMRUBRO <= '" + EscaparComillas(TextBox4.Text) + "' "
        End If

        ' With both dates set the filter uses BETWEEN, which includes both ends. The FechaCadena
        ' text is cast to DATETIME by the server, so its format must be one the server's date
        ' settings read correctly.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones + " AND C.FECHACIERRE BETWEEN CAST('" + Fecha1.FechaCadena + "' AS DATETIME ) AND CAST('" + Fecha2.FechaCadena + "' AS DATETIME ) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones + " AND  C.FECHACIERRE  >= CAST('" + Fecha1.FechaCadena + "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones + " AND C.FECHACIERRE  <= CAST('" + Fecha2.FechaCadena + "' AS DATETIME ) "
        End If

    End Sub

    ''' <summary>
    ''' Passes the description labels, the raw date strings, condiciones and three option flags to
    ''' informe.infRangoDiferenciaInventario. The result is bound to a new
    ''' infRangoDiferenciaInventario report and shown maximized in a new VerInformes window. Ver and
    ''' reporte are replaced on each call, so every Mostrar opens a fresh viewer.
    ''' </summary>
    Sub DiferenciaInventario()
        Dim checkTitulo, Orden, Tipo, Pre As Byte
        ' checkTitulo is 1 when the title-on-every-page box is checked, Orden is 0 for
        ' RadioButton1 (Código) and 1 otherwise, and Pre is always 0 here.
        If FlatCheckBox1.Checked Then checkTitulo = 1 Else checkTitulo = 0
        If RadioButton1.Checked Then Orden = 0 Else Orden = 1
        Pre = 0

        Ver = New VerInformes
        reporte = New Reportes.infRangoDiferenciaInventario
        ' With RadioButton3 selected, the third flag is 0 and Label6 is passed trimmed; otherwise
        ' the flag is 1 and Label6 is passed as is. All other arguments are the same in both
        ' branches.
        If RadioButton3.Checked Then
            reporte.SetDataSource(informe.infRangoDiferenciaInventario(Label18.Text, Label30.Text, Label20.Text, Label32.Text, Label22.Text, Label34.Text, Label16.Text, Label15.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label6.Text.Trim, Label9.Text, condiciones, checkTitulo, Orden, 0, Pre))
        Else
            reporte.SetDataSource(informe.infRangoDiferenciaInventario(Label18.Text, Label30.Text, Label20.Text, Label32.Text, Label22.Text, Label34.Text, Label16.Text, Label15.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label6.Text, Label9.Text, condiciones, checkTitulo, Orden, 1, Pre))
        End If
        ' Hides the group tree panel and assigns the report before the viewer is shown.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

End Class
