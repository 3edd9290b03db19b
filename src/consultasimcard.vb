' A form that shows the stock record of one SIM card, and remembers its window state and
' background colors between runs. A number typed in TextBox1 is checked with
' funcion.Validar_Tabla, which returns a key that is kept in TextBox1.Tag. That key goes to
' sentconsultar.drSimcard, and the first row of the returned reader fills the client, supplier,
' branch, purchase, sale, transfer and adjustment fields. On load the form sets its captions,
' clears its fields, wires events and reads its window state and colors from ElriVo.xml, and
' closing writes them back. The shared reader dr is opened in consultardatos and read in
' llenardatos, so llenardatos may only run inside consultardatos.
Option Strict Off
Option Explicit On
Public Class ConsultaSimcard
    ''' <summary>
    ''' Created once per form and reused by every query; consultardatos asks it for the reader of
    ''' the selected SIM card.
    ''' </summary>
    Private sentconsultar As New sentconsultatpy.ConsultaTPY
    ''' <summary>
    ''' Holds an open reader only during consultardatos. The Finally block there closes it, so
    ''' outside that call it is either Nothing or closed.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader
    Private dtconsultar As DataTable
    Public Sub New()
        MyBase.New()
        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        'Agregue cualquier inicialización después de la llamada a InitializeComponent()
    End Sub
#Region " Variables Privadas "
    ''' <summary>
    ''' Set only in ColorChanged. ConsultaSimcard_Closing writes whatever they hold to the Color1 and Color2 keys.
    ''' </summary>
    Private color1 As String
    Private color2 As String
#End Region
#Region " Funciones de Control "
    ''' <summary>
    ''' Both pickers share this handler, so a change to either one records both color names. That
    ''' keeps color1 and color2 in step with what is on screen.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, _
        BottomRightColor.ColorChanged
        'refresh form
        Refresh()
        ' Color.Name is stored so ColorGuardado in Configuraciones can rebuild it, e.g. Moccasin
        ' is saved as "Moccasin".
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the plain background with a diagonal gradient. It runs from TopLeftColor in the
    ''' top-left corner to BottomRightColor in the bottom-right corner and covers the whole client
    ''' area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' br is declared outside the Try so that Finally can reach it. If building the brush
        ' fails, br stays Nothing and the disposal is skipped.
        Dim br As Brush
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as it does
            ' when the form is minimized. The Catch swallows that, and the background is simply
            ' not painted on that pass.
            br = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, _
                BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
            'do nothing
        Finally
            'release brush
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is laid out over ClientRectangle, so any size change changes every pixel. A
    ''' full repaint here redraws the whole gradient and not just the newly exposed strip.
    ''' </summary>
    Private Sub ConsultaSimcard_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder, under configuration/Usuario. Only "add"
    ''' elements count, and each needs a key attribute. A missing file or element throws here with
    ''' nothing to catch it.
    ''' </summary>
    Private Sub Configuraciones()
        'Para guardar los valores por maquina
        Dim myAssembly As System.Reflection.Assembly
        Dim myFileInfo As System.IO.FileInfo
        Dim myFileString As String
        Dim myDocument As System.Xml.XmlDocument
        Dim myXmlNode As System.Xml.XmlNode
        'Obtenemos la localización del ejecutable
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        'Establecemos el fichero de configuración
        'basándonos en la localización del ejecutable
        myFileString = myAssembly.Location
        ' The file sits next to the executing assembly. If the assembly is in folder D, the file
        ' read is D\ElriVo.xml.
        myFileString = System.IO.Path.GetDirectoryName(myFileString)
        myFileInfo = New System.IO.FileInfo(myFileString & "\ElriVo.xml")
        'Creamos un nuevo documento XML
        myDocument = New System.Xml.XmlDocument()
        'Cargamos el documento XML
        myDocument.Load(myFileInfo.FullName)
        ' The chained default indexers take the first child element named configuration and, under
        ' it, the first one named Usuario. The loop walks all child nodes of Usuario, including
        ' comments and text, which is why it checks the node name next.
        For Each myXmlNode In myDocument("configuration")("Usuario")
            If myXmlNode.Name = "add" Then
                ' The key equal to the form's Name holds the window state. "1" maximizes the form
                ' and any other value gives a normal window. This runs last in Load, so it
                ' overrides whatever state the form started with.
                If myXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If myXmlNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Color keys are the form name plus a suffix, so a form named ConsultaSimcard
                ' reads ConsultaSimcardColor1 and ConsultaSimcardColor2. ColorGuardado turns the
                ' stored text into the Color given to each picker.
                If myXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(myXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If myXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(myXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rewrites only keys that already exist in ElriVo.xml and never adds one, so a key missing
    ''' from the file is never saved. The whole document is written back afterwards.
    ''' </summary>
    Private Sub ConsultaSimcard_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Para guardar los valores por maquina
        Dim myAssembly As System.Reflection.Assembly
        Dim myFileInfo As System.IO.FileInfo
        Dim myFileString As String
        Dim myDocument As System.Xml.XmlDocument
        Dim myXmlNode As System.Xml.XmlNode
        'Obtenemos la localización del ejecutable
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        'Establecemos el fichero de configuración
        'basándonos en la localización del ejecutable
        myFileString = myAssembly.Location
        myFileString = System.IO.Path.GetDirectoryName(myFileString)
        ' The path is built exactly as in Configuraciones, so reading and saving always use the
        ' same ElriVo.xml.
        myFileInfo = New System.IO.FileInfo(myFileString & "\ElriVo.xml")
        'Creamos un nuevo documento XML
        myDocument = New System.Xml.XmlDocument()
        'Cargamos el documento XML
        myDocument.Load(myFileInfo.FullName)
        ' Changes are made to the document in memory and reach the disk only through the Save
        ' after the loop. If the loop throws, for example on an add element without a key
        ' attribute (GetNamedItem then returns Nothing), the file on disk is left unchanged.
        For Each myXmlNode In myDocument("configuration")("Usuario")
            If myXmlNode.Name = "add" Then
                If myXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only a maximized window stores "1". Both Minimized and Normal store "0",
                    ' which Configuraciones restores as a normal window.
                    If Me.WindowState = FormWindowState.Maximized Then
                        myXmlNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        myXmlNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' The names captured by ColorChanged are written back unchanged, so the next load
                ' passes them to ColorGuardado.
                If myXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    myXmlNode.Attributes.GetNamedItem("value").Value = color1
                End If
                If myXmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    myXmlNode.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        'Guardamos los cambios realizados
        myDocument.Save(myFileInfo.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress by texto through AddHandler rather than Handles. Escape (27)
    ''' closes the form, which raises Closing and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
#End Region
#Region " Metodos del sistema "
    ''' <summary>
    ''' Clears every field shown by llenardatos and unchecks both adjustment buttons. Setting
    ''' TextBox1.Tag to 0 means no SIM card is selected, which consultardatos tests with &gt; 0.
    ''' Load and cmdLimpiar both call it, and it leaves focus on the number box.
    ''' </summary>
    Private Sub limpiar()
        TextBox1.Text = ""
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
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha3.ResetText()
        Fecha4.ResetText()
        FlatRadioButton1.Checked = False
        FlatRadioButton2.Checked = False
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the Spanish captions and tooltips. Each call adds another Salir handler, so it must run
    ''' once per form instance, as Load does.
    ''' </summary>
    Private Sub texto()
        Label1.Text = "Nº de Simcard"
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
        Tool1.SetToolTip(cmdConsultar, "Muestra los datos en pantalla")
        Tool1.SetToolTip(cmdMostrar, "Muestra los datos en formato de impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los datos de la pantalla")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
#End Region
#Region " Controles "
    ''' <summary>
    ''' The order matters: captions and the Salir handler come first, then cleared fields, then
    ''' AsignarEventos(Me). The saved window state and colors are applied last, after the other
    ''' setup.
    ''' </summary>
    Private Sub ConsultaSimcard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
        limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub
    ''' <summary>
    ''' A blank or all-space number does nothing, so consultardatos only runs with text to look up.
    ''' </summary>
    Private Sub cmdConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsultar.Click
        If TextBox1.Text.Trim.Length > 0 Then
            consultardatos()
        End If
    End Sub
    ''' <summary>
    ''' Single quotes in the number are doubled, the usual escaping for a SQL literal, so 12'3 is
    ''' sent as 12''3. EmpCodigo also goes to Validar_Tabla, and its result becomes the new Tag.
    ''' Because Option Strict is Off, the Tag comparison below is late-bound on an Object.
    ''' </summary>
    Private Sub consultardatos()
        TextBox1.Tag = _
        funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD", _
            TextBox1.Text.Replace("'", "''"), EmpCodigo)
        ' A Tag of 0 or less is treated as not found, and the form is left as it was.
        If TextBox1.Tag > 0 Then
            dr = Me.sentconsultar.drSimcard(TextBox1.Tag)
            ' Finally closes the reader even when there are no rows or llenardatos throws, so no
            ' open reader is left on dr.
            Try
                If dr.HasRows Then
                    llenardatos()
                End If
            Finally
                If Not dr Is Nothing Then dr.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Reads only the first row, and every column is assigned through late binding. A TIPOAJUSTE of
    ''' "ENMAS" checks FlatRadioButton1 and "ENMENOS" checks FlatRadioButton2. Any other value
    ''' leaves both buttons as they already were.
    ''' </summary>
    Private Sub llenardatos()
        dr.Read()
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
        If dr("TIPOAJUSTE") = "ENMAS" Then
            FlatRadioButton1.Checked = True
        ElseIf dr("TIPOAJUSTE") = "ENMENOS" Then
            FlatRadioButton2.Checked = True
        End If
        dr.Close()
    End Sub
    ''' <summary>
    ''' The StringCadena filter runs first, so Enter (13) and asterisk (42) only take effect if
    ''' StringCadena contains them. A character not found there is zeroed and then swallowed at the
    ''' end.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter runs the query directly and moves focus to cmdLimpiar. Leaving TextBox1 also
            ' raises Validated, which can query again.
            If KeyAscii = 13 Then
                consultardatos()
                cmdLimpiar.Focus()
            End If
            ' Asterisk opens a search over SIMCCARDSTOCK joined to PRODUCTOS. A result other than
            ' "0" sets the key with Val (the text "57" gives 57) and puts the matching number in
            ' the box. The asterisk itself is marked handled so it never appears in the text.
            If KeyAscii = 42 Then
                'PRODUCTO
                Call Buscar_Tabla("SIMCCARDSTOCK SIM INNER JOIN PRODUCTOS P ON SIM.CODPRODUCTO = P.CODPRODUCTO", _
                                   "P.DESPRODUCTO", "SIM.CODSIMCARD", "SIM.NUMSINCARD", "Buscar Simcard", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox1.Tag = Val(Campo_clave_tablas)
                    TextBox1.Text = Campo_numero_tablas
                End If
                e.Handled = True
            End If
        End If
        ' Marking the key handled stops the TextBox from inserting a character that failed the
        ' filter.
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Every field from here on uses the same filter, and Enter moves along a fixed chain:
    ''' TextBox2, TextBox4, TextBox5, Fecha1, TextBox7, Fecha2, TextBox8, Fecha3, TextBox9, Fecha4,
    ''' TextBox10 and then cmdMostrar.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha2.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha3.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha4.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Last link of the Enter chain: it hands focus to the print-format button rather than back to
    ''' the number box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The arrow handlers follow their own order, which differs from the Enter chain. Up from
    ''' TextBox1 wraps to Fecha4, and Down from Fecha4 wraps back to TextBox1. Setting Handled stops
    ''' the control from also acting on the arrow key itself.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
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
    ''' Down here goes to Fecha1 and skips TextBox5. TextBox5 is reached by Enter from TextBox4, or
    ''' by Up from Fecha1.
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
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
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
    ''' <summary>
    ''' Runs after focus leaves a non-blank TextBox1. Validar_Tabla is called here and again inside
    ''' consultardatos, so a valid number is checked twice. An unknown number shows a message and
    ''' puts focus back on the box.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD", TextBox1.Text.Replace("'", "''"), EmpCodigo) = 0 Then
                Mensaje("Número de Simcard no existe...", Nothing)
                TextBox1.Focus()
            Else
                consultardatos()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the displayed record and the selected key so a new number can be entered.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        limpiar()
    End Sub
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        infmostrartpy()
    End Sub
    Private Sub infmostrartpy()
    End Sub
#End Region
End Class
