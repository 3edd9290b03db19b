' Builds a commission-by-supervisor report over ranges of branch, seller and sale date, and either
' shows it in a report viewer or exports it to an Excel workbook. The user fills the range boxes,
' where '*' opens a code lookup. Validaciones checks that no upper bound is below its lower bound.
' ArmarCondicion turns the filled bounds into SQL fragments kept in condicion and
' condicionDevolucion, and informe.infComisionSupervisor turns those fragments into the DataSet
' behind both outputs. The window's maximised state and its two gradient colours are read from
' ElriVo.xml on load and written back on closing, so that file must exist with the matching
' entries.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Xml
Imports System.IO
Imports System.Reflection

Public Class RangoComisionSupervisor
    Inherits System.Windows.Forms.Form
    'declaraciones

    Private condicion As String
    ''' <summary>
    ''' Holds the same seller and branch filter as condicion, but its date bounds apply to
    ''' VE.FECHADEVOLUCION instead of VE.FECHAVENTA. ArmarCondicion rebuilds both fields on every
    ''' run, and the report and the export read them.
    ''' </summary>
    Private condicionDevolucion As String
    ''' <summary>
    ''' These names are what the Closing handler writes back into ElriVo.xml under the form name
    ''' plus Color1 or Color2.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private tipo As Long
    ''' <summary>
    ''' Holds the DataSet from the most recent export and is replaced on each export.
    ''' </summary>
    Dim ds As New DataSet

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Colours are kept as names so Configuraciones can rebuild them with ColorGuardado. Color1
    ''' and Color2 are only set here, when a picker changes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh forces OnPaintBackground to run again, so the gradient picks up the new colour
        ' at once.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient between the two picker colours instead
    ''' of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim bsh As Brush = Nothing
        Try
            ' ForwardDiagonal runs from the top-left corner to the bottom-right corner, matching
            ' the names of the two pickers. The brush is sized to ClientRectangle, which is why a
            ' resize must repaint.
            bsh = New LinearGradientBrush(Me.ClientRectangle, _
             Me.TopLeftColor.Color, Me.BottomRightColor.Color, _
             LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bsh, Me.ClientRectangle)
        Catch ex As Exception

        Finally
            ' bsh starts as Nothing, so if the brush constructor fails nothing is disposed.
            ' Otherwise the brush is released even when the fill throws.
            If bsh IsNot Nothing Then bsh.Dispose()
        End Try


    End Sub
    Private Sub RangoComisionSupervisor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is computed from the current client size, so it is redrawn in full to
        ' stretch across the new size.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Entries are add elements under
    ''' configuration/Usuario. The key equal to the form name holds "1" for maximised and anything
    ''' else for normal, and the form name plus Color1 or Color2 holds a colour name. A missing file
    ''' or node throws.
    ''' </summary>
    Private Sub Configuraciones()

        Dim doc As XmlDocument
        Dim curNode As XmlNode
        Dim Miarchi As FileInfo
        Dim Ruta As String
        Dim oAssembly As Assembly

        ' The settings file is located next to the executing assembly rather than in the current
        ' directory, so the form finds the same file no matter where it is launched from.
        oAssembly = Assembly.GetExecutingAssembly
        Ruta = oAssembly.Location
        Ruta = System.IO.Path.GetDirectoryName(Ruta)
        Miarchi = New FileInfo(Ruta & "\ElriVo.xml")
        doc = New XmlDocument
        doc.Load(Miarchi.FullName)

        ' Item returns the first child element with the given name. If configuration or Usuario is
        ' absent, the loop runs on Nothing and throws.
        For Each curNode In doc.Item("configuration").Item("Usuario")
            If curNode.Name = "add" Then
                ' Each add node is checked against all three keys. A node whose key matches none
                ' of them is left alone.
                If curNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If curNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized

                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If curNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(curNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If curNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(curNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Reloads ElriVo.xml, overwrites the values of this form's three entries and saves. Any error
    ''' while loading or saving propagates out of Closing.
    ''' </summary>
    Private Sub RangoComisionSupervisor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim doc As XmlDocument
        Dim curNode As XmlNode
        Dim Miarchi As FileInfo
        Dim Ruta As String
        Dim oAssembly As Assembly

        oAssembly = Assembly.GetExecutingAssembly
        Ruta = oAssembly.Location
        Ruta = System.IO.Path.GetDirectoryName(Ruta)
        Miarchi = New FileInfo(Ruta & "\ElriVo.xml")
        doc = New XmlDocument
        doc.Load(Miarchi.FullName)

        For Each curNode In doc.Item("configuration").Item("Usuario")
            If curNode.Name = "add" Then
                If curNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Writes "1" or "0", the same values Configuraciones reads back. The Minimized
                    ' state is stored as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        curNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        curNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                ' Only existing entries are rewritten. A key missing from the file is not created,
                ' so its setting is not kept.
                If curNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    curNode.Attributes.GetNamedItem("value").Value = Color1
                End If

                If curNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    curNode.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' Save writes the whole document back. Entries for other forms go back exactly as they
        ' were loaded.
        doc.Save(Miarchi.FullName)
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Character 27 is Esc, which closes the form and so triggers the Closing handler that
        ' saves settings.
        If Tecla = 27 Then
            Me.Close()
        End If
    End Sub
    Private Sub Limpiar()

        ' Clears every range box and its description label.
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.Label2.Text = ""
        Me.Label4.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.Label18.Text = ""
        Me.Label20.Text = ""
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Me.TxtMoneda1.Text = ""
        ' Fecha2 is reset and then set to today, so by default the upper date is today and the
        ' lower date is empty.
        Me.Fecha2.Text = Now.ToShortDateString
        ' Resets the shared lookup key so that a key left over from an earlier lookup is not taken
        ' as a new selection.
        MdBuscador.Campo_clave_tablas = 0
        ' TextBox9, the lower branch bound, is the first field in the Enter and arrow-key order.
        Me.TextBox9.Focus()

    End Sub
    Private Sub Texto()
        Me.Label17.Text = "Desde Sucursal"
        Me.Label19.Text = "Hasta Sucursal"
        Me.Label1.Text = "Desde Vendedor"
        Me.Label3.Text = "Hasta Vendedor"

        Me.Label41.Text = "Desde Fecha"
        Me.Label43.Text = "Hasta Fecha"
        Me.Label5.Text = "Importe por unidad"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "Li&mpiar"
        ' TxtMoneda1 shows the program-wide number of decimals used for amounts.
        Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")
        ' Salir is attached here rather than with Handles. Texto runs once from Load, so it is
        ' attached once, and a second call to Texto would make Esc close the form through two
        ' handlers.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' Order matters: captions first, then a cleared form, then the shared event wiring from
    ''' AsignarEventos, and finally the saved window state and colours.
    ''' </summary>
    Private Sub RangoComisionSupervisor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Texto()
        Me.Limpiar()
        AsignarEventos(Me)
        ' A missing ElriVo.xml or missing Usuario node throws here, during Load.
        Configuraciones()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion must run before infRangoComisionSupervisor, because the report reads
        ' condicion and condicionDevolucion. Validation stops both on the first bad range.
        If Validaciones() Then
            ArmarCondicion()
            infRangoComisionSupervisor()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Any character not found in StringCadena becomes 0 and is swallowed at the end. Enter and
        ' '*' therefore act only if StringCadena contains them, because the filter runs before
        ' those checks.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = Windows.Forms.Keys.Return Then
            Me.TextBox2.Focus()
        End If
        ' Character 42 is '*', which opens the seller lookup. A selection fills Tag with the
        ' record key, Text with the seller number and Label2 with the description.
        If Tecla = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")

            ' A key of 0 means the lookup closed without a selection, and the box keeps its
            ' contents.
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox1.Tag = Campo_clave_tablas
                Me.TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            ' Zeroing Tecla marks the key as handled, so the '*' itself is not typed into the box.
            Tecla = 0
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Same filtering and lookup as TextBox1, here for the upper seller bound and Label4. Enter
        ' continues to Fecha1.
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = Windows.Forms.Keys.Return Then
            Me.Fecha1.Focus()
        End If
        If Tecla = 42 Then

            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox2.Tag = Campo_clave_tablas
                Me.TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = Windows.Forms.Keys.Return Then
            Me.cmdMostrar.Focus()
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        ' Same filtering as the seller boxes, but '*' searches SUCURSAL and fills the lower branch
        ' bound and Label18.
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = Windows.Forms.Keys.Return Then
            Me.TextBox10.Focus()
        End If
        If Tecla = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                Me.TextBox9.Tag = Campo_clave_tablas
                Me.TextBox9.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' The Enter and '*' checks are nested under Else, which behaves the same as the other
        ' boxes because a filtered character already has Tecla set to 0.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = Windows.Forms.Keys.Return Then
                Me.TextBox1.Focus()
            End If
            If Tecla = 42 Then
                ' Looks up the upper branch bound and puts its description in Label20. Enter then
                ' moves on to the seller range.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = "0" Then
                    Me.TextBox10.Tag = Campo_clave_tablas
                    Me.TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        ' Date boxes are not filtered through StringCadena, so every character reaches the
        ' control.
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Windows.Forms.Keys.Return Then
            Me.Fecha2.Focus()
        End If
        If Tecla = 42 Then
            ' '*' here shows the date control's own Mensaje text instead of opening a lookup.
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Windows.Forms.Keys.Return Then
            Me.TxtMoneda1.Focus()
        End If
        If Tecla = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Enter in the amount box ends the chain at the Mostrar button, so a second Enter runs the
        ' report.
        If Tecla = Windows.Forms.Keys.Return Then
            Me.cmdMostrar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down handlers move through the same order as Enter: TextBox9, TextBox10,
    ''' TextBox1, TextBox2, Fecha1, Fecha2, TxtMoneda1. Setting Handled keeps the arrow key from
    ''' also acting inside the control.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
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
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from the last field wraps to TextBox9, and Up from TextBox9 wraps to
                ' TxtMoneda1, so the arrows cycle endlessly.
                Me.TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' When the box loses focus after editing, descripcion_rango looks up the typed seller
        ' number for the current company and fills Label2. Whatever message it returns is shown
        ' through Mensaje.
        Mensaje(funcion.descripcion_rango(Me.TextBox1, Me.Label2, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox2, Me.Label4, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Same lookup for branch numbers, filling Label18 for the lower bound and Label20 for the
        ' upper.
        Mensaje(funcion.descripcion_rango(Me.TextBox9, Me.Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox10, Me.Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Shows the date control's own message after validation.
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
    ''' <summary>
    ''' Checks branches first, then sellers, then dates. It stops at the first inverted range,
    ''' focuses its upper box and returns False. A range with either side empty is not checked.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If Not Me.TextBox9.Text.Length = 0 And Not Me.TextBox10.Text.Length = 0 Then
            ' The bounds are compared as strings, which is the same way the SQL fragments compare
            ' them as quoted literals.
            If Me.TextBox10.Text < Me.TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TextBox10.Focus()
                Return False
            End If
        End If
        If Not Me.TextBox1.Text.Length = 0 And Not Me.TextBox2.Text.Length = 0 Then
            If Me.TextBox2.Text < Me.TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TextBox2.Focus()
                Return False
            End If
        End If

        ' An empty FechaCadena means no date was entered, and the date check is skipped.
        If Not Me.Fecha1.FechaCadena = "" And Not Me.Fecha2.FechaCadena = "" Then
            If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Me.Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    Private Function EscaparComillas(ByVal valor As String) As String
        If valor Is Nothing Then
            Return valor
        End If
        ' Doubling each single quote keeps a value inside its SQL literal, so O'Neil becomes
        ' O''Neil. Nothing is returned unchanged.
        Return valor.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Every fragment starts with "AND ", so the query that receives it must already have a WHERE
    ''' clause. For each range, both bounds give a between pair, one bound gives a single
    ''' comparison, and no bounds add nothing. For example, TextBox1 "5" with TextBox2 empty adds
    ''' AND V.NUMVENDEDOR &gt;= '5'.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        condicionDevolucion = ""

        If Not Me.TextBox1.Text.Length = 0 And Not Me.TextBox2.Text.Length = 0 Then
            Me.condicion = condicion & "AND V.NUMVENDEDOR >= '" & EscaparComillas(Me.TextBox1.Text) & "' AND V.NUMVENDEDOR <= '" & EscaparComillas(Me.TextBox2.Text) & "' "
        End If
        If Not Me.TextBox1.Text.Length = 0 And Me.TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR >= '" & EscaparComillas(Me.TextBox1.Text) & "'"
        End If
        If Me.TextBox1.Text.Length = 0 And Not Me.TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR <= '" & EscaparComillas(Me.TextBox2.Text) & "' "
        End If
        If Not Me.TextBox9.Text.Length = 0 And Not Me.TextBox10.Text.Length = 0 Then
            Me.condicion = condicion & "AND S.NUMSUCURSAL >= '" & EscaparComillas(Me.TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & EscaparComillas(Me.TextBox10.Text) & "' "
        End If
        If Not Me.TextBox9.Text.Length = 0 And Me.TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & EscaparComillas(Me.TextBox9.Text) & "'"
        End If
        If Me.TextBox9.Text.Length = 0 And Not Me.TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & EscaparComillas(Me.TextBox10.Text) & "' "
        End If
        ' The copy is taken after the seller and branch filters but before any date filter, so
        ' returns share those filters but get their own date column below.
        condicionDevolucion = condicion
        If Not Me.Fecha1.FechaCadena = "" And Not Me.Fecha2.FechaCadena = "" Then
            ' The lower date gets 00:00:00 and the upper date gets 23:59:59, so both end days are
            ' covered in full.
            Me.condicion = condicion & "AND VE.FECHAVENTA  >= CAST('" & EscaparComillas(Me.Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) AND VE.FECHAVENTA <= CAST('" & EscaparComillas(Me.Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "
        End If
        If Not Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND VE.FECHAVENTA >= CAST('" & EscaparComillas(Me.Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena = "" And Not Me.Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND VE.FECHAVENTA <= CAST('" & EscaparComillas(Me.Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "
        End If


        ' These are the same three date cases as for sales, applied to the return date.
        If Not Me.Fecha1.FechaCadena = "" And Not Me.Fecha2.FechaCadena = "" Then
            Me.condicionDevolucion = condicionDevolucion & "AND VE.FECHADEVOLUCION  >= CAST('" & EscaparComillas(Me.Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) AND VE.FECHADEVOLUCION <= CAST('" & EscaparComillas(Me.Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "
        End If
        If Not Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena = "" Then
            condicionDevolucion = condicionDevolucion & "AND VE.FECHADEVOLUCION >= CAST('" & EscaparComillas(Me.Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena = "" And Not Me.Fecha2.FechaCadena = "" Then
            condicionDevolucion = condicionDevolucion & "AND VE.FECHADEVOLUCION <= CAST('" & EscaparComillas(Me.Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "
        End If


    End Sub
    Private Sub infRangoComisionSupervisor()
        ' Ver and reporte are shared variables, so each run replaces the viewer and report that
        ' they referenced before.
        Ver = New VerInformes
        reporte = New Reportes.infComisionSupervisor
        ' Besides the two SQL fragments, the raw bounds, their description labels, the dates and
        ' the base value of the unit amount are passed along.
        reporte.SetDataSource(informe.infComisionSupervisor(Me.TextBox9.Text, Me.TextBox10.Text, Me.Label18.Text, Me.Label20.Text, Me.TextBox1.Text, Me.TextBox2.Text, Me.Label2.Text, Me.Label4.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TxtMoneda1.TxtMonedaBase, condicion, condicionDevolucion))

        ' Hides the viewer's group tree so the report fills the maximised window.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub cmdExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExcel.Click

        ' Follows the same validation and filter building as Mostrar, so the sheet and the report
        ' use identical filters.
        If Validaciones() Then
            ArmarCondicion()
            InformeExcel()
        End If
    End Sub
    Private Sub InformeExcel()
        Dim fileName As String = ""
        ' A cancelled dialog leaves fileName empty, and the check below then stops the export.
        If (dlExportar.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            fileName = dlExportar.FileName
        End If

        If fileName = "" Then
            Mensaje("No ha Seleccionado directorio para exportar", Nothing)
            Exit Sub
        End If
        ' Runs the same data call as the report, storing the result in the ds field before writing
        ' it out.
        ds = informe.infComisionSupervisor(Me.TextBox9.Text, Me.TextBox10.Text, Me.Label18.Text, Me.Label20.Text, Me.TextBox1.Text, Me.TextBox2.Text, Me.Label2.Text, Me.Label4.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TxtMoneda1.TxtMonedaBase, condicion, condicionDevolucion)
        CreaObjetoExcel(ds, fileName)
    End Sub
    Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)

        Dim dt As New DataTable
        Dim i As Long
        ' Excel is started through CreateObject, so Excel must be installed on the machine.
        Dim objExcel As Excel.Application = CreateObject("Excel.Application")
        Dim book As Excel.Workbook = objExcel.Workbooks.Add
        Dim w As Excel.Worksheet 'Hoja de Excel
        w = book.Worksheets.Item(1)

        Dim j As Long

        'tenemos libro y hoja a usar, ahora los datos

        j = 1
        ' Row 1 holds the headers and the data starts at row 2, with j tracking the next sheet
        ' row.
        w.Cells(j, 1) = "Codigo Supervisor"
        w.Cells(j, 2) = "Nombre Supervisor"
        w.Cells(j, 3) = "Codigo Vendedor"
        w.Cells(j, 4) = "Nombre Vendedor"
        w.Cells(j, 5) = "Articulo"
        w.Cells(j, 6) = "Descripcion"
        w.Cells(j, 7) = "Cantidad"
        w.Cells(j, 8) = "Comisión"

        ' Rows are ordered by Campo9, Campo3 and Campo7, which the headers name as supervisor
        ' code, seller code and item. Sorting the DefaultView leaves the table's own row order
        ' unchanged.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo9,campo3,campo7"
        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            j = j + 1
            ' The table is looked up as "Detalle" for sorting and as "detalle" here.
            ' DataTableCollection matches names without regard to case when only one table fits,
            ' so both refer to the same table.
            w.Cells(j, 1) = dsEx.Tables("detalle").DefaultView(i).Item("Campo9")
            w.Cells(j, 2) = dsEx.Tables("detalle").DefaultView(i).Item("Campo10")
            w.Cells(j, 3) = dsEx.Tables("detalle").DefaultView(i).Item("Campo3")
            w.Cells(j, 4) = dsEx.Tables("detalle").DefaultView(i).Item("Campo4")
            w.Cells(j, 5) = dsEx.Tables("detalle").DefaultView(i).Item("Campo7")
            w.Cells(j, 6) = dsEx.Tables("detalle").DefaultView(i).Item("Campo8")
            ' Numero1 goes under Cantidad and Numero2 under Comisión.
            w.Cells(j, 7) = dsEx.Tables("detalle").DefaultView(i).Item("Numero1")
            w.Cells(j, 8) = dsEx.Tables("detalle").DefaultView(i).Item("Numero2")
        Next
        ' The workbook is made visible before it is saved, so the user sees the Excel window while
        ' the save happens.
        w.Application.Visible = True

        w.SaveAs(fileName)

    End Sub

End Class
