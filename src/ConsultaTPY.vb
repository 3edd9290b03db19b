Imports System.Reflection
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient


Public Class ConsultaTPY
    ''' <summary>
    ''' Supplies drconsulta, the query that returns the reader that llenardatos reads for a given
    ''' TPY key.
    ''' </summary>
    Dim sentconsultar As New sentconsultatpy.ConsultaTPY
    ''' <summary>
    ''' This reader is shared by consultardatos, which opens it and closes it in Finally, and
    ''' llenardatos, which reads its first row. It is only valid during that one call chain.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim dtconsultar As New DataTable

    ''' <summary>
    ''' Holds the Name strings of the two gradient colors. They are captured whenever either picker
    ''' changes and are written back to the settings file when the form closes. For a known color,
    ''' Name is the color's name; otherwise it is a hex ARGB string.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    '====================================================================
    '          COLOR DE LOS FORM
    '====================================================================
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints first so the gradient shows the new color at once, then stores the names for
        ' ConsultaTPY_Closing.
        Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left picker color to the
    ''' bottom-right one, instead of the plain back color.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush = Nothing

        ' en el evento Paint del formulario se dibuja un degradado lineal

        Try
            ' ForwardDiagonal runs the blend from the upper-left corner to the lower-right. A
            ' client area with zero width or height, as when the form is minimized, makes the
            ' brush constructor throw; the empty Catch then skips painting for that pass.
            br = New System.Drawing.Drawing2D.LinearGradientBrush( _
               Me.ClientRectangle, _
               TopLeftColor.Color, _
               BottomRightColor.Color, _
               Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)

        Catch
        Finally
            ' Finally also runs when construction failed, so this check covers the Nothing case.
            ' The brush holds a GDI+ resource and is disposed on every paint.
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub
    Private Sub ConsultaTPY_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Refresh invalidates the whole form, so the gradient is recomputed for the new size.
        ' Without it, only newly exposed strips would repaint and the old gradient would stay
        ' stretched in place.
        Refresh()
    End Sub
    Private Sub Configuraciones()
        ' The settings file ElriVo.xml is looked up in the folder that holds the running assembly,
        ' not in the current working directory.
        Dim MiAssembly As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim MiPath As String = MiAssembly.Location
        Dim MiName As String = MiPath
        MiName = Path.GetDirectoryName(MiPath)
        Dim files As New FileInfo(MiName & "\ElriVo.xml")

        Dim dc As New XmlDocument()
        ' With no resolver, loading does not fetch any external DTD or entity the file might
        ' reference.
        dc.XmlResolver = Nothing
        dc.Load(files.FullName)

        ' Walks the children of configuration/Usuario. If either element is missing, the indexer
        ' yields Nothing and the For Each throws.
        For Each oXMLNode As XmlNode In dc("configuration")("Usuario")
            If oXMLNode.Name = "add" Then
                ' Keys are built from the form Name. For a form named ConsultaTPY, the entries are
                ' ConsultaTPY (window state), ConsultaTPYColor1 and ConsultaTPYColor2. A value of
                ' "1" means maximized; any other value means normal.
                If oXMLNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If oXMLNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If oXMLNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    ' ColorGuardado turns the stored string back into a Color. It receives what
                    ' Closing wrote from Color.Name.
                    TopLeftColor.Color = ColorGuardado(oXMLNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oXMLNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(oXMLNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it reopens the same file, overwrites the values of this form's
    ''' three keys and saves.
    ''' </summary>
    Private Sub ConsultaTPY_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim MiAssembly As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim MiPath As String = MiAssembly.Location
        Dim MiName As String = MiPath
        MiName = Path.GetDirectoryName(MiPath)
        Dim files As New FileInfo(MiName & "\ElriVo.xml")

        Dim dc As New XmlDocument()
        dc.XmlResolver = Nothing
        dc.Load(files.FullName)

        ' Only existing add entries are updated. A key that is absent from the file is not
        ' created, so that setting is not kept.
        For Each oXMLNode As XmlNode In dc("configuration")("Usuario")
            If oXMLNode.Name = "add" Then
                If oXMLNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        oXMLNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oXMLNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If oXMLNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    ' color1 and color2 hold whatever ColorChanged last captured.
                    oXMLNode.Attributes.GetNamedItem("value").Value = color1
                End If
                If oXMLNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    oXMLNode.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        ' Writes the whole document back over the same path.
        dc.Save(files.FullName)

    End Sub
    '=======================================================
    '               METODO PARA SALIR
    '=======================================================

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' This handler is attached to the form's KeyPress in texto. Character 27 is Escape, which
        ' closes the form.
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 27 Then Me.Close()
    End Sub

    '=======================================================
    '             ROUTINAS AGREGADASD     (clases)
    '=======================================================

    '----------------------------------------------------------------
    '                      L I M P I A R
    '---------------------------------------------------------------

    Private Sub limpiar()
        TextBox1.Text = ""
        ' Tag holds the TPY key found by the lookup. Resetting it to 0 means that cmdMostrar,
        ' pressed after clearing, requests the report for key 0.
        TextBox1.Tag = 0
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""

        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""

        Label2.Text = ""
        Label13.Text = ""
        Label14.Text = ""

        ' ResetText restores each date control to its default text.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha3.ResetText()
        Fecha4.ResetText()

        ' Both adjustment buttons are unchecked, so no type shows until a loaded record sets one.
        FlatRadioButton1.Checked = False
        FlatRadioButton2.Checked = False

        ' Focus goes back to the TPY number box, where the Enter chain starts.
        TextBox1.Focus()
    End Sub


    Private Sub texto()

        ' Captions and tooltips are set in code at load and replace any designer text.
        Label1.Text = "Nº de TPY´S"
        Label4.Text = "Sucursal"
        Label3.Text = "Proveedor"
        Label15.Text = "Cliente"
        Label5.Text = "Fecha Compra"
        Label6.Text = "Nº Compra"
        Label7.Text = "Fecha Venta"
        Label8.Text = "Nº Venta"
        Label9.Text = "Fecha Transferencia"
        Label10.Text = "Nº Transferencia"
        Label11.Text = "Fecha Ajuste"
        Label12.Text = "Nº Ajuste"

        GroupBox1.Text = "Tipo de Ajuste"
        FlatRadioButton1.Text = "En Más"
        FlatRadioButton2.Text = "En Menos"

        Tool1.SetToolTip(Me.cmdConsultar, "Muestra los datos en pantalla")
        Tool1.SetToolTip(Me.cmdMostrar, "Muestra los datos en formato de impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia los datos de la pantalla")
        ' Salir is wired here rather than with Handles. texto runs once, from Load, so the handler
        ' is attached once.
        AddHandler Me.KeyPress, AddressOf Me.Salir
    End Sub
    '----------------------------------------
    '     M E T O D O    L O A D
    '----------------------------------------

    Private Sub ConsultaTPY_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order is captions, clearing, AsignarEventos on the form, then the saved window state
        ' and colors. This makes the restored settings the last thing applied before the form
        ' shows.
        Call texto()
        Call limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    '-----------------------------------------------
    '                    C O N S U L T A R 
    '------------------------------------------------

    Private Sub cmdConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsultar.Click
        ' A blank or whitespace-only number does nothing.
        If Me.TextBox1.Text.Trim.Length > 0 Then
            Call consultardatos()
        End If
    End Sub
    Private Sub consultardatos()
        ' Asks Validar_Tabla for CODTPY in TPYSTOCK where NUMPTY equals the typed text, scoped by
        ' EmpCodigo, with single quotes doubled first. The result is kept in Tag, so later steps
        ' and the report use the key rather than the typed number.
        Me.TextBox1.Tag = funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY", Me.TextBox1.Text.Replace("'", "''"), CStr(EmpCodigo))

        ' Any value above 0 counts as found. A 0 leaves the displayed fields as they are.
        If Me.TextBox1.Tag > 0 Then
            ' drconsulta receives the key as a Long; for example, a Tag of 57 is passed as 57L.
            dr = Me.sentconsultar.drconsulta(CLng(Me.TextBox1.Tag))
            Try
                If dr.HasRows = True Then
                    Call llenardatos()
                End If
            Finally
                ' llenardatos already closes the reader after reading a row. This check closes it
                ' in every other case, including when there are no rows or llenardatos throws.
                If Not dr.IsClosed Then dr.Close()
            End Try
        End If
    End Sub
    Private Sub llenardatos()
        ' Only the first row is read.
        dr.Read()
        ' Each column is converted implicitly to the String Text of its control. Date columns go
        ' to the Text of the Fecha controls, so their display follows the current culture's date
        ' format.
        TextBox2.Text = dr("NUMCLIENTE")
        Label13.Text = dr("DESCLIENTE")
        TextBox4.Text = dr("NUMPROVEEDOR")
        Label2.Text = dr("DESPROVEEDOR")
        TextBox5.Text = dr("NUMSUCURSAL")
        Label14.Text = dr("DESSUCURSAL")

        Fecha1.Text = dr("FECHACOMPRA")
        TextBox7.Text = dr("NUMCOMPRA")

        Fecha2.Text = dr("FECHAVENTA")
        TextBox8.Text = dr("NUMVENTA")

        Fecha3.Text = dr("FECHATRANSFERECIA")
        TextBox9.Text = dr("NUMTRANSFERENCIA")

        Fecha4.Text = dr("FECHAAJUSTE")
        TextBox10.Text = dr("NUMAJUSTE")

        ' ENMAS checks the first button and ENMENOS the second. Any other value leaves both
        ' buttons as they were.
        If dr("TIPOAJUSTE") = "ENMAS" Then
            FlatRadioButton1.Checked = True
        ElseIf dr("TIPOAJUSTE") = "ENMENOS" Then
            FlatRadioButton2.Checked = True
        End If
        dr.Close()
    End Sub

    '-----------------------------------------------------------
    '                HANDLES DE TEXTBOX  --- AL MOMENTO DE PRESIONAR ENTER 
    '-----------------------------------------------------------

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Characters that are not in StringCadena are swallowed: InStr returns 0, Keyascii becomes
        ' 0 and the key is marked handled. Enter and * only act if StringCadena contains them.
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            ' Enter runs the lookup and then moves focus to cmdLimpiar. Leaving TextBox1 also
            ' raises its Validated event, which validates the number and loads the record again.
            If Keyascii = 13 Then
                Call consultardatos()
                cmdLimpiar.Focus()

            End If
            ' Character 42 is *. It opens a search over TPY stock joined to products that shows
            ' product descriptions. The chosen key and number come back in Campo_clave_tablas and
            ' Campo_numero_tablas, with "0" meaning nothing was chosen.
            If Keyascii = 42 Then
                Buscar_Tabla("TPYSTOCK TPY INNER JOIN PRODUCTOS P ON TPY.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "TPY.CODTPY", "TPY.NUMPTY", "Buscar TPY", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox1.Tag = Val(Campo_clave_tablas)
                    TextBox1.Text = Campo_numero_tablas
                End If
                ' Marked handled so the * itself is not typed into the box.
                e.Handled = True
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Uses the same filter as TextBox1, and Enter moves to the next field. The Enter chain
        ' runs TextBox2, TextBox4, TextBox5, Fecha1, TextBox7, Fecha2, TextBox8, Fecha3, TextBox9,
        ' Fecha4, TextBox10, and ends on cmdMostrar.
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        ' The date controls use the same filter, so any date separator the user types must also be
        ' in StringCadena or it is dropped.
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                Fecha2.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                Fecha3.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox9.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                Fecha4.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox10.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                ' The chain ends on the report button, so the next Enter can press it.
                cmdMostrar.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    '--------------------------------------------------------
    '               MANEJO DEL TECLADO DE LOS TEXTBOX
    '
    '--------------------------------------------------------

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down move through a loop that wraps: Up from TextBox1 goes to Fecha4, and Down
        ' from Fecha4 returns to TextBox1. Setting Handled stops the control's default arrow
        ' behavior.
        Select Case e.KeyCode
            Case Keys.Up
                Fecha4.Focus()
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
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' The arrow order differs from the Enter chain: Down from here skips TextBox5 and goes
    ''' straight to Fecha1.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up from TextBox5 goes back to TextBox1, not to TextBox4.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' The number boxes beside each date step between dates: Up goes to the date above and Down to
    ''' the date below. No arrow handler moves focus to TextBox7, TextBox8, TextBox9 or TextBox10.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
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
                Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up and Down from TextBox10 go to Fecha3 and Fecha4, the same targets used from TextBox9.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha4.Focus()
                e.Handled = True
        End Select
    End Sub

    '----------------------------------------------------
    '           HANDLES PARA LOS TEXTBOX MANUALES
    '----------------------------------------------------
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Runs when focus leaves TextBox1 after validation passes. An unknown number shows a
        ' message and puts focus back in the box.
        If Me.TextBox1.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY", Me.TextBox1.Text.Replace("'", "''"), CStr(EmpCodigo)) = 0 Then
                Mensaje("Número de Tpy no existe...", Nothing)
                Me.TextBox1.Focus()
            Else
                ' consultardatos repeats the Validar_Tabla lookup so that Tag is filled before the
                ' reader is opened.
                Call consultardatos()
            End If
        End If
    End Sub

    '------------------------------------------------------
    '               manejo de los botones del form
    '---------------------------------------------------
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call limpiar()
    End Sub
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        Call infmostrartpy()
    End Sub

    '---------------------------------------------------------------
    '               MOSTRAR EN FORMATO DE IMPRESION
    '---------------------------------------------------------------

    Private Sub infmostrartpy()

        ' The branch argument passed to the report data call is fixed at 0.
        Dim sucursal As Integer = 0

        ' A new viewer and a new report are created on every click, so each press opens a separate
        ' window.
        Ver = New VerInformes
        reporte = New Reportes.infConsultaESN()
        ' Report data is fetched for the key in TextBox1.Tag, not for the typed text. After
        ' limpiar, that key is 0.
        reporte.SetDataSource(informe.infConsultaESN(CLng(TextBox1.Tag), sucursal))
        ' Hides the viewer's group tree pane so the report fills the window.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte

        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
