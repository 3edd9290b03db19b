' Collects a range of branches, providers, advance dates, sale dates, a recording date-time
' window, state and group radio choices and operation/sequence numbers, then turns them into SQL
' filter text for a report. Load runs Texto, Limpiar, AsignarEventos and Configuraciones in that
' order. cmdMostrar_Click calls Validaciones, then ArmarCondicion, which fills the fields
' condicion and condicionVenta, then infRangoComisionSubAgente, which passes both fields to
' informe.infRangoAdelantoSubAgente and shows the result in a Crystal viewer. Enter and arrow keys
' move focus along a fixed chain of fields, and '*' opens a lookup whose choice comes back through
' the shared Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas. The window
' state and gradient colors are read from an XML settings file on load and written back on
' closing, and InformeExcel can export the same data to a workbook.
Imports System.Reflection
Imports System.ComponentModel
Imports System.IO
Imports System.Xml

Imports Excel = Microsoft.Office.Interop.Excel

Public Class RangoAdelantoSubAgente

    ''' <summary>
    ''' Both filter strings are rebuilt from empty on every ArmarCondicion call, and each piece
    ''' starts with AND so it can be appended to a WHERE clause; an empty string adds no filter.
    ''' condicion holds filters on the AD and P aliases, condicionVenta those on S and V.
    ''' </summary>
    Private condicion As String
    Private condicionVenta As String
    ''' <summary>
    ''' Hold the Color.Name of the two gradient pickers; only ColorChanged sets them.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private tipo As Long

    Private candecimales As Integer

    ''' <summary>
    ''' Receives the dataset of the last Excel export; the on-screen report does not store its data
    ''' here.
    ''' </summary>
    Private ds As New DataSet

    ''' <summary>
    ''' Refresh forces a full repaint, so OnPaintBackground redraws the gradient with the newly
    ''' picked colors.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' RangoAdelantoSubAgente_Closing writes these names back, and Configuraciones reads them with ColorGuardado.
        Me.Refresh()
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor at the top-left
    ''' corner to BottomRightColor at the bottom-right, over the whole client area.
    ''' LinearGradientBrush throws on an empty rectangle, for example a zero-height client area, so
    ''' the Catch leaves the background unpainted instead of failing the paint. The Finally block
    ''' disposes the brush in both cases.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Brush As System.Drawing.Brush = Nothing

        Try
            Brush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brush, Me.ClientRectangle)
        Catch
            'Ignored
        Finally
            If Brush IsNot Nothing Then Brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so the whole form must be repainted after a
    ''' resize; repainting only the newly exposed strip would leave the old gradient visible beside
    ''' a stretched one.
    ''' </summary>
    Private Sub RangoAdelantoSubAgente_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Matches each add element by its key attribute against the form's Name. The bare name sets
    ''' the window state: value "1" maximizes, and any other value gives Normal. The name plus
    ''' "Color1" or "Color2", for example "RangoAdelantoSubAgenteColor1", is turned into a color by
    ''' ColorGuardado. Keys absent from the file leave the designer values untouched. Because Load
    ''' calls this last, these saved values win over anything set earlier in Load.
    ''' </summary>
    Private Sub Configuraciones()
        ' Settings live in ElriVo.xml next to the executing assembly. A missing file, or a
        ' missing configuration/Usuario element, throws here.
        Dim Ensamblado As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim Lugar As String
        Lugar = Ensamblado.Location()
        Dim Directorio As String
        Directorio = System.IO.Path.GetDirectoryName(Lugar)
        Dim ArchivoXml As New FileInfo(Directorio + "\ElriVo.xml")
        Dim Xmmidoc As New System.Xml.XmlDocument()
        Xmmidoc.Load(ArchivoXml.FullName)

        ' Each child must be an element with key and value attributes; an add element lacking
        ' either makes GetNamedItem return Nothing, and reading .Value then throws.
        For Each nodo As XmlNode In Xmmidoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it re-reads the same file, overwrites the value of each matching
    ''' add element and saves. Only keys already present are updated, so a setting with no add
    ''' element in the file is never persisted. The window state is written as "1" when maximized
    ''' and "0" otherwise, the same encoding Configuraciones reads.
    ''' </summary>
    Private Sub RangoAdelantoSubAgente_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim Lugar As String
        Lugar = Ensamblado.Location()
        Dim Directorio As String
        Directorio = System.IO.Path.GetDirectoryName(Lugar)
        Dim ArchivoXml As New FileInfo(Directorio + "\ElriVo.xml")
        Dim Xmmidoc As New System.Xml.XmlDocument()
        Xmmidoc.Load(ArchivoXml.FullName)

        For Each nodo As XmlNode In Xmmidoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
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
        ' Save rewrites the whole file; an exception here escapes the Closing handler.
        Xmmidoc.Save(ArchivoXml.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; ASCII 27 is Escape, which closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Returns every filter to its starting state. Range fields and their description labels are
    ''' emptied, RadioButton5 is the only state option left checked, and RadioButton6 is cleared.
    ''' Fecha1 and Fecha2 default to the first day of the current month through today, Fecha4 to
    ''' today, while Fecha3 stays empty so the recording window has no lower bound.
    ''' Campo_clave_tablas is set to 0, the value the lookup handlers treat as no selection.
    ''' </summary>
    Private Sub Limpiar()
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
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

        ' Builds dd/MM/yyyy text by hand. For month 3, Str gives " 3", LTrim gives "3", and the
        ' month is under 10 so it is padded to "03", making "01/03/" followed by the year.
        Fecha1.Text = "01/" + IIf(Now.Month < 10, "0" + Microsoft.VisualBasic.LTrim(Str(Now.Month)), Microsoft.VisualBasic.LTrim(Str(Now.Month))) + "/" + Microsoft.VisualBasic.LTrim(Str(Now.Year))
        Fecha2.Text = Now.ToShortDateString

        Fecha3.ResetText()
        Fecha4.ResetText()
        Fecha4.Text = Now.ToShortDateString

        Campo_clave_tablas = 0
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips, then attaches Salir. Each call adds another KeyPress handler, so
    ''' this belongs in Load only.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' Texto runs before Limpiar so the captions exist when fields are reset. Configuraciones runs
    ''' last and throws if the settings file cannot be read, after the fields are already reset.
    ''' </summary>
    Private Sub RangoAdelantoSubAgente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' The order matters: infRangoComisionSubAgente reads condicion and condicionVenta, which only
    ''' ArmarCondicion fills, and both steps run only after Validaciones returns True.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            infRangoComisionSubAgente()
        End If

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()

    End Sub
    ''' <summary>
    ''' A key is kept only if its character occurs in StringCadena; otherwise KeyAscii becomes 0 and
    ''' e.Handled swallows it. Enter then moves on to TextBox5.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Microsoft.VisualBasic.Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Characters not in StringCadena are zeroed before the Enter (13) and '*' (42) checks, so
    ''' those keys act only if StringCadena contains them. '*' opens the SUCURSAL lookup; a choice
    ''' other than "0" puts its key in Tag, its number in the box and its description in Label18.
    ''' KeyAscii is then zeroed so the '*' itself is never typed.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Microsoft.VisualBasic.Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox10.Focus()
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same scheme as TextBox9 for the upper branch bound: Enter moves to Fecha1, and a lookup
    ''' choice fills TextBox10 and Label20.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Microsoft.VisualBasic.Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves to Fecha2; '*' shows whatever the date control reports in its Mensaje property.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Enter leaves the sale date range for the lower provider bound, TextBox5.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' The KeyDown handlers form one arrow-key chain: TextBox9, TextBox10, Fecha1, Fecha2,
    ''' TextBox5, TextBox4, Fecha3, then from TextBox1 to TextBox2 and back to TextBox9. Up on
    ''' TextBox9 wraps to TextBox2. Each handled arrow sets e.Handled.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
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
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' When focus leaves a branch box, descripcion_rango is given that box, its description label
    ''' and the SUCURSAL column names, the same pairing the '*' lookup uses, and any text it returns
    ''' goes to Mensaje.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Runs every time focus leaves the date control, passing its Mensaje text on.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Stops at the first inverted range, shows a message and focuses the offending upper field. A
    ''' range is checked only when both bounds are filled; one-sided ranges pass. Branch and
    ''' provider numbers are compared as strings, matching the quoted string comparison
    ''' ArmarCondicion sends to SQL, so "10" sorts before "9" and that pair is rejected. Fecha3,
    ''' Fecha4 and the two time pickers are not checked here.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If

        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' For every from/to pair there are three cases: both bounds, only the lower, or only the
    ''' upper; with neither, nothing is added. Branch and sale-date filters go into condicionVenta.
    ''' Provider, advance date, state, group, operation and sequence filters go into condicion.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        condicionVenta = ""
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' Single quotes are doubled so the text stays one SQL literal: input O'B becomes
            ' 'O''B'. Bounds 001 and 005 give "AND S.NUMSUCURSAL >= '001' AND S.NUMSUCURSAL <=
            ' '005' ".
            Me.condicionVenta = Me.condicionVenta + "AND S.NUMSUCURSAL >= '" + Replace(TextBox9.Text, "'", "''") + "' AND S.NUMSUCURSAL <= '" + Replace(TextBox10.Text, "'", "''") + "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            Me.condicionVenta = Me.condicionVenta + "AND S.NUMSUCURSAL >= '" + Replace(TextBox9.Text, "'", "''") + "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            Me.condicionVenta = Me.condicionVenta + "AND S.NUMSUCURSAL <= '" + Replace(TextBox10.Text, "'", "''") + "' "
        End If

        ' TextBox5 is the lower provider bound and TextBox4 the upper, the reverse of their
        ' numbering.
        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            Me.condicion = Me.condicion + "AND P.NUMPROVEEDOR >= '" + Replace(TextBox5.Text, "'", "''") + "' AND P.NUMPROVEEDOR <= '" + Replace(TextBox4.Text, "'", "''") + "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            Me.condicion = Me.condicion + "AND P.NUMPROVEEDOR >= '" + Replace(TextBox5.Text, "'", "''") + "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            Me.condicion = Me.condicion + "AND P.NUMPROVEEDOR <= '" + Replace(TextBox4.Text, "'", "''") + "' "
        End If

        ' The Fecha1–Fecha2 range widens to whole days with 00:00:00 and 23:59:59 and filters
        ' AD.FECHAADELANTO here; the block below applies the same range to V.FECHAVENTA in
        ' condicionVenta. Dates go in as FechaCadena text, so the server parses them in whatever
        ' format that text has.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            Me.condicion = Me.condicion + "AND AD.FECHAADELANTO  >= CAST('" + Me.Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) AND AD.FECHAADELANTO <= CAST('" + Me.Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            Me.condicion = Me.condicion + "AND AD.FECHAADELANTO >= CAST('" + Me.Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            Me.condicion = Me.condicion + "AND AD.FECHAADELANTO <= CAST('" + Me.Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If


        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            Me.condicionVenta = Me.condicionVenta + "AND V.FECHAVENTA >= CAST('" + Me.Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) AND V.FECHAVENTA <= CAST('" + Me.Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            Me.condicionVenta = Me.condicionVenta + "AND V.FECHAVENTA >= CAST('" + Me.Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            Me.condicionVenta = Me.condicionVenta + "AND V.FECHAVENTA <= CAST('" + Me.Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If


        Dim fecDesde As String
        Dim fecHasta As String
        ' Each recording bound joins a date with the time text shown in its picker. For example,
        ' Fecha4's date plus textbox21's time gives the upper bound. An unchecked picker's time
        ' is left out, so that bound takes in the whole day.
        fecDesde = Me.Fecha3.FechaCadena + " " + If(Me.textbox20.Checked, Me.textbox20.Text, "00:00:00")
        fecHasta = Me.Fecha4.FechaCadena + " " + If(Me.textbox21.Checked, Me.textbox21.Text, "23:59:59")

        ' BETWEEN includes both ends. fecDesde and fecHasta are built even when their date is
        ' empty, but each one is used only when its date is set. With only Fecha4 set, just the
        ' upper bound V.FECGRA <= fecHasta is added.
        If Me.Fecha3.FechaCadena <> "" And Me.Fecha4.FechaCadena <> "" Then
            Me.condicionVenta = Me.condicionVenta + " AND V.FECGRA BETWEEN CAST('" + fecDesde + "' AS DATETIME ) AND CAST('" + fecHasta + "' AS DATETIME ) "
        End If
        If Me.Fecha3.FechaCadena <> "" And Me.Fecha4.FechaCadena = "" Then
            Me.condicionVenta = Me.condicionVenta + " AND  V.FECGRA  >= CAST('" + fecDesde + "' AS DATETIME ) "
        End If
        If Me.Fecha3.FechaCadena = "" And Me.Fecha4.FechaCadena <> "" Then
            Me.condicionVenta = Me.condicionVenta + " AND V.FECGRA   <= CAST('" + fecHasta + "' AS DATETIME ) "
        End If

        ' RadioButton1 selects CODSECUENCIA = 0 and RadioButton3 selects CODSECUENCIA > 0. The
        ' group radio then chooses which state column must be 1: RadioButton6 ESTADO, RadioButton9
        ' ESTADOGIROS, RadioButton2 ESTADOMINI. For example RadioButton3 with RadioButton9 adds
        ' "AD.ESTADOGIROS = 1 AND AD.CODSECUENCIA > 0". RadioButton5, the default Limpiar sets, is
        ' not read here.
        If RadioButton1.Checked And RadioButton6.Checked Then
            Me.condicion += " AND AD.ESTADO = 1 AND AD.CODSECUENCIA = 0 "
        ElseIf RadioButton1.Checked And RadioButton9.Checked Then
            Me.condicion += " AND AD.ESTADOGIROS = 1 AND AD.CODSECUENCIA = 0 "
        ElseIf RadioButton1.Checked And RadioButton2.Checked Then
            Me.condicion += " AND AD.ESTADOMINI = 1 AND AD.CODSECUENCIA = 0 "
        End If

        If RadioButton3.Checked And RadioButton6.Checked Then
            Me.condicion += " AND AD.ESTADO = 1 AND AD.CODSECUENCIA > 0 "
        ElseIf RadioButton3.Checked And RadioButton9.Checked Then
            Me.condicion += " AND AD.ESTADOGIROS = 1 AND AD.CODSECUENCIA > 0 "
        ElseIf RadioButton3.Checked And RadioButton2.Checked Then
            Me.condicion += " AND AD.ESTADOMINI = 1 AND AD.CODSECUENCIA > 0 "
        End If

        ' RadioButton4 requires all three state columns to be 0.
        If RadioButton4.Checked Then
            Me.condicion += " AND AD.ESTADO = 0 AND AD.ESTADOGIROS = 0 AND AD.ESTADOMINI = 0 "
        End If
        ' RadioButton8 with RadioButton1 or RadioButton3 keeps the sequence test but accepts any
        ' one of the three state columns being 1.
        If RadioButton8.Checked And RadioButton1.Checked Then
            Me.condicion += " AND AD.CODSECUENCIA = 0  AND (AD.ESTADO = 1 OR AD.ESTADOGIROS = 1 OR AD.ESTADOMINI = 1)"
        End If
        If RadioButton8.Checked And RadioButton3.Checked Then
            Me.condicion += "  AND AD.CODSECUENCIA > 0 AND (AD.ESTADO = 1 OR AD.ESTADOGIROS = 1 OR AD.ESTADOMINI = 1)"
        End If

        ' ISNULL turns a NULL into 0, so providers whose CELGIRO or CELMINI is NULL or '0' are
        ' excluded. RadioButton6 adds no provider filter.
        If RadioButton9.Checked Then
            Me.condicion += " AND ISNULL(P.CELGIRO,0) <> '0' "
        End If
        If RadioButton2.Checked Then
            Me.condicion += " AND ISNULL(P.CELMINI,0) <> '0' "
        End If


        ' Val reads only the leading number: "12ab" gives 12 and "abc" gives 0, so non-numeric
        ' text still filters on '0'. The number is then written as a quoted literal.
        If TextBox1.Text <> "" Then
            Me.condicion = Me.condicion + " AND AD.CODOPERACION = '" & Microsoft.VisualBasic.Val(TextBox1.Text) & "' "
        End If

        ' This combines with the state filters above: RadioButton1 forces CODSECUENCIA = 0, so
        ' TextBox2 set to 5 adds a contradictory "CODSECUENCIA = '5'" and no row can match.
        If TextBox2.Text <> "" Then
            Me.condicion = Me.condicion + " AND AD.CODSECUENCIA = '" & Microsoft.VisualBasic.Val(TextBox2.Text) & "' "
        End If


    End Sub
    ''' <summary>
    ''' Turns the group radios into a code, checking RadioButton6 ("1"), then RadioButton9 ("2"),
    ''' then RadioButton2 ("3"), with "0" if none is checked. Each call creates a new VerInformes
    ''' and a new report, so every click opens another viewer window. The viewer is shown
    ''' non-modally and maximized, with the group tree hidden.
    ''' </summary>
    Private Sub infRangoComisionSubAgente()

        Ver = New VerInformes
        Dim Grupo As String
        If RadioButton6.Checked = True Then
            Grupo = "1"
        Else
            If RadioButton9.Checked = True Then
                Grupo = "2"
            Else
                If RadioButton2.Checked = True Then
                    Grupo = "3"
                Else
                    Grupo = "0"
                End If
            End If
        End If

        reporte = New Reportes.infRangoAdelantosSubAgentes
        ' Passes the raw range texts, their description labels, the Fecha1/Fecha2 text, both
        ' filter fields and the group code; the returned data becomes the report's data source.
        reporte.SetDataSource(informe.infRangoAdelantoSubAgente(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Me.condicion, Me.condicionVenta, Grupo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Provider descriptions come from the SQL expression that joins trimmed APELLIDO and NOMBRE
    ''' with ", ", the same expression the provider lookup uses.
    ''' </summary>
    Private Sub TextBoX5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBoX4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label31, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Arrow keys move TextBox5 back to Fecha2 or on to TextBox4.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down leaves the provider range for the recording date Fecha3.
    ''' </summary>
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
    ''' Same filtering and lookup scheme as the branch boxes, but over PROVEEDOR. Buscar_Tabla also
    ''' receives the RUC and NUMEROTOL column names with their captions. The lookup key is compared
    ''' with 0 as a number here.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Microsoft.VisualBasic.Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If

        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "NUMEROTOL", "Agente", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Mirrors TextBox5 for the upper provider bound: Enter moves to Fecha3, and a lookup choice
    ''' fills TextBox4 and Label31.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Microsoft.VisualBasic.Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha3.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "NUMEROTOL", "Agente", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub
    ''' <summary>
    ''' Exports only after a file name is chosen in dlExportar; Cancel leaves direc empty and shows
    ''' a message instead. It uses condicion and condicionVenta as they were last built and passes
    ''' "" as the group code rather than the radio-derived one.
    ''' </summary>
    Private Sub InformeExcel()
        Dim direc As String = ""
        Dim opendialog = dlExportar.ShowDialog
        If opendialog = DialogResult.OK Then
            direc = dlExportar.FileName
        End If
        If direc = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
        Else
            ds = informe.infRangoAdelantoSubAgente(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Me.condicion, Me.condicionVenta, "")
            CreaObjetoExcel(ds, direc)
        End If
    End Sub
    ''' <summary>
    ''' Starts Excel through CreateObject and fills the first sheet of a new workbook. Row 1 holds
    ''' headers, and data starts at row 2, so a table of 3 rows fills rows 2 to 4. Columns map
    ''' campo3, campo4, Numero6, Numero4, campo5, campo6, campo11 and campo12 to the eight headers
    ''' in that order. The dataset must contain a table named Detalle, otherwise Tables returns
    ''' Nothing and this throws.
    ''' </summary>
    Public Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim myDatosTabla As New DataTable
        Dim i, w As Long

        Dim objExcel As Excel.Application = CreateObject("Excel.Application")
        Dim objlibro As Excel.Workbook = objExcel.Workbooks.Add
        Dim objHoja As Excel.Worksheet = objlibro.Worksheets(1)
        'comenzaremos a cargar nuestra informacion hacia Excel
        i = 0
        w = 1
        objHoja.Cells(w, 1) = "Codigo"
        objHoja.Cells(w, 2) = "Nombre"
        objHoja.Cells(w, 3) = "Monto pagado"
        objHoja.Cells(w, 4) = "Monto retenido"
        objHoja.Cells(w, 5) = "Cedula"
        objHoja.Cells(w, 6) = "Numero de Cuenta"
        objHoja.Cells(w, 7) = "Modo de pago"
        objHoja.Cells(w, 8) = "Banco"

        ' Sorting the DefaultView orders the exported rows by campo3 without reordering the table.
        ' Lookups by "detalle" find the same table because DataTableCollection matches names
        ' case-insensitively when only one name fits.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo3"
        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            w = w + 1
            objHoja.Cells(w, 1) = dsEx.Tables("detalle").DefaultView(i)("campo3")
            objHoja.Cells(w, 2) = dsEx.Tables("detalle").DefaultView(i)("campo4")
            objHoja.Cells(w, 3) = dsEx.Tables("detalle").DefaultView(i)("Numero6")
            objHoja.Cells(w, 4) = dsEx.Tables("detalle").DefaultView(i)("Numero4")
            objHoja.Cells(w, 5) = dsEx.Tables("detalle").DefaultView(i)("campo5")
            objHoja.Cells(w, 6) = dsEx.Tables("detalle").DefaultView(i)("campo6")
            objHoja.Cells(w, 7) = dsEx.Tables("detalle").DefaultView(i)("campo11")
            objHoja.Cells(w, 8) = dsEx.Tables("detalle").DefaultView(i)("campo12")
        Next

        ' Excel is made visible before saving, so the user sees the workbook, and it stays open in
        ' that Excel instance after SaveAs writes it to fileName.
        objHoja.Application.Visible = True
        objHoja.SaveAs(fileName)

    End Sub
    ''' <summary>
    ''' Enter moves to Fecha4; '*' shows the control's Mensaje text.
    ''' </summary>
    Private Sub fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha4.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha3.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Enter moves on to the lower recording time, textbox20.
    ''' </summary>
    Private Sub fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.textbox20.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha4.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Enter moves from the lower to the upper recording time.
    ''' </summary>
    Private Sub textbox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox20.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.textbox21.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter leaves the time window for the operation number, TextBox1.
    ''' </summary>
    Private Sub textbox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox21.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Refreshes fonts when focus leaves a time picker, so its strikeout matches whether
    ''' ArmarCondicion will use its time.
    ''' </summary>
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox20.Validated
        Fuente()
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox21.Validated
        Fuente()
    End Sub
    ''' <summary>
    ''' An unchecked time picker is drawn struck out, a checked one in regular style. ArmarCondicion
    ''' replaces an unchecked time with 00:00:00 or 23:59:59, so strikeout marks a time that is
    ''' ignored. The size is TAMANO1 plus 0.25 points, and each call creates new Font objects.
    ''' </summary>
    Private Sub Fuente()
        If Not textbox20.Checked Then
            textbox20.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 +
            0.25), FontStyle.Strikeout)
        Else
            textbox20.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 +
            0.25), FontStyle.Regular)
        End If
        If Not textbox21.Checked Then
            textbox21.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 +
            0.25), FontStyle.Strikeout)
        Else
            textbox21.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 +
            0.25), FontStyle.Regular)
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
    ''' Up returns to the upper time picker and Down goes to TextBox2.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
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

    ''' <summary>
    ''' Enter moves from the operation number to the sequence number.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Down on TextBox2 wraps to TextBox9, closing the arrow-key chain.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter on the last filter moves focus to cmdMostrar.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Builds the filters and exports without calling Validaciones, so inverted ranges are not
    ''' rejected on this path.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ArmarCondicion()
        InformeExcel()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
