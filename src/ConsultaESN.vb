Option Strict Off
Option Explicit On

Imports sentconsultatpy
Imports System.Data.SqlClient

Public Class ConsultaESN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Query object from the sentconsultatpy library; consultardatos uses its drequipos method to
    ''' get the equipment record reader.
    ''' </summary>
    Dim sentconsultar As New sentconsultatpy.ConsultaTPY
    ''' <summary>
    ''' Reader shared by consultardatos, which opens it, and llenardatos, which reads its first row
    ''' and closes it. On the path with no rows, consultardatos closes it itself.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim dtconsultar As DataTable
    ''' <summary>
    ''' Color names that ConsultaESN_Closing writes back to the settings file. Only ColorChanged
    ''' fills them, so what gets saved is whatever the last color change recorded.
    ''' </summary>
    Dim color1, color2 As String

    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Repaints so the gradient shows the new colors, then keeps the colors' Name strings. For
    ''' known colors the name looks like "Red"; for others it is an ARGB hex string such as
    ''' "ff1e90ff". On the next load, Configuraciones passes these strings to ColorGuardado.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor over the whole client area. The base method is not called, so nothing else
    ''' is painted underneath.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim b As Brush
        ' Errors while building or using the brush are swallowed, so painting never throws.
        ' LinearGradientBrush rejects an empty rectangle, which the client area can be when the
        ' form is minimized. The Finally block disposes the brush whenever it was created.
        Try

            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(b, Me.ClientRectangle)

        Catch
        Finally
            If Not b Is Nothing Then b.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' A gradient is laid out for one rectangle size, so the whole form is repainted whenever its
    ''' size changes.
    ''' </summary>
    Private Sub ConsultaESN_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Restores per-form settings from ElriVo.xml, which sits in the folder of the running
    ''' assembly. Entries are matched by the form's Name: the key equal to the name sets the window
    ''' state, and the keys Name &amp; "Color1" and Name &amp; "Color2" set the two gradient colors.
    ''' ConsultaESN_Closing writes the same keys back.
    ''' </summary>
    Private Sub Configuraciones()

        Dim A As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Arch As String = A.Location
        Dim CurrentPath As String = Arch
        Dim arch1 As System.IO.FileInfo

        CurrentPath = System.IO.Path.GetDirectoryName(Arch)

        arch1 = New System.IO.FileInfo(CurrentPath & "\ElriVo.xml")

        Dim xmlDoc As New System.Xml.XmlDocument
        ' With no resolver, loading the document does not fetch external DTDs or entities.
        xmlDoc.XmlResolver = Nothing

        xmlDoc.Load(arch1.FullName)


        ' Walks the children of <configuration><Usuario>. Only <add> elements are looked at, and
        ' each of them needs both key and value attributes.
        For Each node As System.Xml.XmlNode In xmlDoc("configuration")("Usuario")

            If node.Name = "add" Then

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    ' A value of "1" means maximized; any other value, such as "0", gives a normal
                    ' window.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If

                ' For a form named ConsultaESN, this matches key "ConsultaESNColor1".
                ' ColorGuardado turns the stored name back into a color.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones: it reopens the same file, overwrites the values of the matching
    ''' &lt;add&gt; keys, and saves the file. Only keys already in the file are updated; no new
    ''' &lt;add&gt; elements are created.
    ''' </summary>
    Private Sub ConsultaESN_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim A As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Arch As String = A.Location
        Dim CurrentPath As String = Arch
        Dim arch1 As System.IO.FileInfo

        CurrentPath = System.IO.Path.GetDirectoryName(Arch)

        arch1 = New System.IO.FileInfo(CurrentPath & "\ElriVo.xml")

        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.XmlResolver = Nothing

        xmlDoc.Load(arch1.FullName)

        For Each node As System.Xml.XmlNode In xmlDoc("configuration")("Usuario")

            If node.Name = "add" Then

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    ' Stores "1" for maximized and "0" otherwise, the same encoding that
                    ' Configuraciones reads.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = color1
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = color2
                End If

            End If

        Next

        xmlDoc.Save(arch1.FullName)

    End Sub

    ''' <summary>
    ''' Closes the form on Escape, character code 27. This handler is attached to the form's
    ''' KeyPress event in texto rather than through a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Blanks every displayed field, resets the five date controls, clears both adjustment-type
    ''' radio buttons and puts the cursor back in the ESN box. TextBox6 and Label3 are cleared as
    ''' well; the '*' lookup in TextBox1_KeyPress fills them.
    ''' </summary>
    Private Sub limpiar()
        TextBox1.Text = ""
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
        Fecha5.ResetText()
        TextBox11.Text = ""
        Label3.Text = ""
        TextBox6.Text = ""
    End Sub

    ''' <summary>
    ''' Sets the Spanish captions and tooltips at run time and attaches the Escape handler. It is
    ''' called once, from ConsultaESN_Load, so the handler is attached only once.
    ''' </summary>
    Private Sub texto()
        Label1.Text = "Nº de ENS"
        Label4.Text = "Sucursal"
        Label5.Text = "Fecha de Compra"
        Label6.Text = "Nº de Compra"
        Label7.Text = "Fecha de Venta"
        Label8.Text = "Nº de Venta"
        Label9.Text = "Fecha de Transferencia"
        Label10.Text = "Nº de Transferencia"
        Label11.Text = "Fecha de Ajuste"
        Label12.Text = "Nº de Ajuste"
        GroupBox1.Text = "Tipo de Ajuste"
        FlatRadioButton1.Text = "En Más"
        FlatRadioButton2.Text = "En Menos"
        Tool1.SetToolTip(cmdConsultar, "Muestra los datos en pantalla")
        Tool1.SetToolTip(cmdMostrar, "Muestra los datos en formato de impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los datos de la pantalla")
        Label16.Text = "Fecha de Conformidad"
        Label17.Text = "Nº de Conformidad"
        Label15.Text = "Código de serie"
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters here: captions and handlers are set first, then the fields are cleared. After
    ''' Principal.AsignarEventos, the saved window state and colors are applied last.
    ''' </summary>
    Private Sub ConsultaESN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
        limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Blank or whitespace-only input does nothing, so an empty ESN never reaches the database.
    ''' </summary>
    Private Sub cmdConsultar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConsultar.Click
        If TextBox1.Text.Trim.Length > 0 Then
            consultardatos()
        End If
    End Sub

    ''' <summary>
    ''' Turns the typed ESN into an equipment code and fills the form from it. Single quotes are
    ''' doubled before the lookup, so "AB'1" is searched as "AB''1". The code is stored in
    ''' TextBox1.Tag, where mostrarinfconsultaesn later reads it. A result of 0 means no match, and
    ''' then nothing is loaded.
    ''' </summary>
    Private Sub consultardatos()
        TextBox1.Tag = funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN", TextBox1.Text.Replace("'", "''"), EmpCodigo)
        ' Tag is an Object; with Option Strict Off this comparison is resolved at run time.
        If TextBox1.Tag > 0 Then
            dr = sentconsultar.drequipos(TextBox1.Tag)
            If dr.HasRows = True Then
                llenardatos()
            Else
                dr.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the first row of the open reader into the controls and closes the reader. Only one
    ''' row is used even if the query returns more.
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
        Fecha5.Text = dr("FECHACONFORMIDAD")
        TextBox11.Text = dr("NUMSERVICIO")
        ' "ENMAS" checks the first radio button and "ENMENOS" the second. Any other value leaves
        ' both radio buttons as they were.
        If dr("TIPOAJUSTE") = "ENMAS" Then
            FlatRadioButton1.Checked = True
        ElseIf dr("TIPOAJUSTE") = "ENMENOS" Then
            FlatRadioButton2.Checked = True
        End If
        dr.Close()
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are swallowed. Enter (13) and '*' (42) therefore only
    ''' work if they appear in that string. Enter runs the query and moves focus to the clear
    ''' button.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                consultardatos()
                cmdLimpiar.Focus()
            End If
            If KeyAscii = 42 Then
                ' '*' opens a lookup over equipment joined to products, showing product
                ' descriptions. The search results come back in the shared Campo_* variables.
                Buscar_Tabla("EQUIPOSSTOCK E INNER JOIN PRODUCTOS P ON E.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "E.CODEQUIPO", "E.ESN", "Buscar Equipos", "P.CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                ' "0" means the lookup returned no selection. Otherwise the code, ESN and
                ' description are copied into the form without running consultardatos.
                If Campo_clave_tablas <> "0" Then
                    TextBox1.Tag = Val(Campo_clave_tablas)
                    TextBox1.Text = Campo_numero_tablas
                    TextBox6.Text = Val(Campo_clave_tablas)
                    Label3.Text = Campo_descripcion_tablas
                End If
                ' Marking the key as handled keeps the '*' itself out of the ESN box.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as TextBox1. Here Enter just moves to the next field in the chain TextBox2,
    ''' TextBox4, TextBox5, Fecha1, TextBox7, Fecha2, TextBox8, Fecha3, TextBox9, Fecha4, TextBox10,
    ''' Fecha5, TextBox11, and finally cmdMostrar. The handlers below follow that chain.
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha5.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow-key navigation. Up from the ESN box goes to Fecha4 and Down goes to TextBox2. Handling
    ''' the key stops the control's own arrow behaviour.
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
    ''' The arrow order here differs from the Enter chain: Up goes back to TextBox1 and Down to
    ''' TextBox4.
    ''' </summary>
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

    ''' <summary>
    ''' From here on, Up and Down step through the date controls. Each number box moves to the date
    ''' above or below it.
    ''' </summary>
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
                Fecha5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha4.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha5.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the ESN box. An unknown ESN shows a message and returns focus. A
    ''' known one is loaded; consultardatos repeats the same Validar_Tabla lookup before reading.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN", TextBox1.Text.Replace("'", "''"), EmpCodigo) = 0 Then
                Mensaje("Número de ESN no existe...", Nothing)
                TextBox1.Focus()
            Else
                consultardatos()
            End If
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call limpiar()
    End Sub

    ''' <summary>
    ''' The report uses the equipment code kept in TextBox1.Tag by the last lookup or selection, not
    ''' the text currently in the box.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        mostrarinfconsultaesn()
    End Sub

    ''' <summary>
    ''' Builds a new infConsultaESN report from informe.infConsultaESN with query type 1. It shows
    ''' the report in a new maximized viewer with the group tree hidden. Show is not modal, so every
    ''' click opens another viewer window.
    ''' </summary>
    Private Sub mostrarinfconsultaesn()
        Dim tconsulta As Integer = 1
        Ver = New VerInformes
        reporte = New Reportes.infConsultaESN
        reporte.SetDataSource(informe.infConsultaESN(TextBox1.Tag, tconsulta))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Down from the last date control wraps around to the ESN box.
    ''' </summary>
    Private Sub Fecha5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox11.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' In the service-number box, Up and Down both go back to Fecha5.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha5.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter on the last field moves focus to the print-view button, which ends the Enter chain.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
