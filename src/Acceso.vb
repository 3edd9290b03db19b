' The login form for the Stock application. On load it clears the fields, fills the company list
' from sentFuncion, and reads the window state and gradient colours from ElriVo.xml beside the
' executable. It then hooks keyboard handlers onto every nested control. Choosing a company loads
' its branches, while Enter and the arrow keys move focus through company, branch, user and
' password. Ctrl+Alt+S and Ctrl+Alt+B edit an in-memory connection string, and Ctrl+Alt+G writes
' it to Total.xml and reloads the companies; AccesoGuardar writes the user, company, branch and
' colours back to ElriVo.xml.
Imports Stock.Funcion
Imports Microsoft.Win32
Imports WinPopup
Imports System.xml
Imports System.reflection
Imports System.io.Path
Imports SentAuditoria
Imports System.Data.SqlClient

Partial Public Class Acceso

    ''' <summary>
    ''' sentFuncion supplies the company and branch tables that CargarEmpresa and CargarSucursal
    ''' bind to the two combos.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim auditoria As New Auditoria
    Dim veces As Integer = 1
    Dim codusu As New Funcion.Funcion
    Dim b As Integer
    ''' <summary>
    ''' The title-bar and border controls are declared As Object, so every property set on them in
    ''' Skin is late-bound and resolved at run time.
    ''' </summary>
    Private ImagenEncabezado As Object = New PictureBox
    Private btnMaximizar1 As Object = New PictureBox
    Private btnCerrar As Object = New PictureBox
    Private btnMinimizar As Object = New PictureBox
    Private btnMaximizar2 As Object = New PictureBox
    Private PanBtn As Object = New Panel
    Private lblNombre As Object = New Label
    Private PictureBox6 As Object = New PictureBox
    Private Linea1 As Object = New Label
    Private Linea2 As Object = New Label
    Private Linea3 As Object = New Label
    ''' <summary>
    ''' The two pickers hold the gradient end colours: OnPaintBackground reads them, Configuraciones
    ''' loads them and AccesoGuardar stores their names.
    ''' </summary>
    Private TopLeftColor As New LaMarvin.Windows.Forms.ColorPicker
    Private BottomRightColor As New LaMarvin.Windows.Forms.ColorPicker
    Dim dr As SqlDataReader
    ''' <summary>
    ''' cadenaConexion holds the connection string edited by the hidden shortcuts. It stays Nothing until the
    ''' first Ctrl+Alt+S or Ctrl+Alt+B, and VB treats Nothing = "" as True.
    ''' </summary>
    Dim color1, color2, cadenaConexion, servidor, base, aux As String
    ''' <summary>
    ''' Scratch indices shared by CambiaServidor and CambiaBase; each call overwrites them.
    ''' </summary>
    Dim longitud, i As Integer

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        Skin()
        ' Skin has to run after InitializeComponent because it places the border lines, buttons
        ' and corner picker from Me.Size.
        AddHandler btnAceptar.Click, AddressOf btnAceptar_Click
    End Sub

    ''' <summary>
    ''' Builds the borderless window's title bar, edge lines and colour pickers in code. Positions
    ''' come from the form size at this moment: for a width of 400 the button panel goes to x=345
    ''' and the lower picker to x=387. The anchors then keep these controls on their edges when the
    ''' form is resized.
    ''' </summary>
    Sub Skin()
        Dim resMgr As System.Resources.ResourceManager
        ' The images are looked up in the resources of the Madre type, so each resource name used
        ' below must exist there and not in Acceso's own resources.
        resMgr = New System.Resources.ResourceManager(GetType(Madre))

        PanBtn.SuspendLayout()
        ' Layout is suspended so the many property changes below trigger a single layout;
        ' ResumeLayout(False) at the end resumes without forcing an immediate layout pass.
        Me.SuspendLayout()

        ImagenEncabezado.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        ImagenEncabezado.Cursor = System.Windows.Forms.Cursors.Default
        ImagenEncabezado.Image = CType(resMgr.GetObject("ImagenEncabezado.Image"), System.Drawing.Image)
        ImagenEncabezado.Location = New System.Drawing.Point(0, 0)
        ImagenEncabezado.Name = "ImagenEncabezado"
        ' The header is stretched across the full form width at 19 px, the same height as the
        ' title buttons.
        ImagenEncabezado.Size = New System.Drawing.Size(Me.Size.Width, 19)
        ImagenEncabezado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        ImagenEncabezado.TabIndex = 5
        ImagenEncabezado.TabStop = False

        btnMaximizar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar1.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar1.Image = CType(resMgr.GetObject("btnMaximizar1.Image"), System.Drawing.Image)
        btnMaximizar1.Location = New System.Drawing.Point(18, 0)
        btnMaximizar1.Name = "btnMaximizar1"
        btnMaximizar1.Size = New System.Drawing.Size(19, 19)
        btnMaximizar1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMaximizar1.TabIndex = 13
        btnMaximizar1.TabStop = False

        btnCerrar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnCerrar.Cursor = System.Windows.Forms.Cursors.Default
        btnCerrar.Image = CType(resMgr.GetObject("btnCerrar.Image"), System.Drawing.Image)
        btnCerrar.Location = New System.Drawing.Point(35, 0)
        btnCerrar.Name = "btnCerrar"
        btnCerrar.Size = New System.Drawing.Size(20, 19)
        btnCerrar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnCerrar.TabIndex = 12
        btnCerrar.TabStop = False

        btnMinimizar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMinimizar.Cursor = System.Windows.Forms.Cursors.Arrow
        btnMinimizar.Image = CType(resMgr.GetObject("btnMinimizar.Image"), System.Drawing.Image)
        btnMinimizar.Location = New System.Drawing.Point(0, 0)
        btnMinimizar.Name = "btnMinimizar"
        btnMinimizar.Size = New System.Drawing.Size(19, 19)
        btnMinimizar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMinimizar.TabIndex = 10
        btnMinimizar.TabStop = False

        btnMaximizar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar2.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar2.Image = CType(resMgr.GetObject("btnMaximizar2.Image"), System.Drawing.Image)
        btnMaximizar2.Location = New System.Drawing.Point(18, 0)
        btnMaximizar2.Name = "btnMaximizar2"
        btnMaximizar2.Size = New System.Drawing.Size(19, 19)
        btnMaximizar2.TabIndex = 9
        btnMaximizar2.TabStop = False
        ' This button shares position (18,0) with btnMaximizar1 and starts hidden.
        btnMaximizar2.Visible = False

        PanBtn.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Right), AnchorStyles)
        PanBtn.Controls.Add(btnMaximizar1)
        PanBtn.Controls.Add(btnCerrar)
        PanBtn.Controls.Add(btnMinimizar)
        PanBtn.Controls.Add(btnMaximizar2)
        PanBtn.Cursor = System.Windows.Forms.Cursors.Default
        ' The 55-px panel sits against the right edge. Inside it, minimise is at x=0, the maximise
        ' buttons at 18 and close at 35.
        PanBtn.Location = New System.Drawing.Point((Me.Size.Width - 55), 0)
        PanBtn.Name = "PanBtn"
        PanBtn.Size = New System.Drawing.Size(55, 20)
        PanBtn.TabIndex = 14

        lblNombre.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblNombre.ForeColor = System.Drawing.Color.White
        lblNombre.Image = CType(resMgr.GetObject("lblNombre.Image"), System.Drawing.Image)
        lblNombre.Location = New System.Drawing.Point(20, 0)
        lblNombre.Name = "lblNombre"
        lblNombre.Size = New System.Drawing.Size(200, 16)
        lblNombre.TabIndex = 16
        lblNombre.Text = "Acceso a Stock"

        PictureBox6.BackColor = System.Drawing.Color.Transparent
        PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PictureBox6.Cursor = System.Windows.Forms.Cursors.Default
        PictureBox6.Image = CType(resMgr.GetObject("PictureBox6.Image"), System.Drawing.Image)
        PictureBox6.Location = New System.Drawing.Point(0, 0)
        PictureBox6.Name = "PictureBox6"
        PictureBox6.Size = New System.Drawing.Size(19, 19)
        PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        PictureBox6.TabIndex = 15
        PictureBox6.TabStop = False

        Linea1.Anchor = CType(((AnchorStyles.Top Or AnchorStyles.Bottom) _
                    Or AnchorStyles.Left), AnchorStyles)
        Linea1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Linea1.Location = New System.Drawing.Point(0, 0)
        Linea1.Name = "Linea1"
        ' Linea1, Linea2 and Linea3 are 2-px dark grey strips on the left, right and bottom edges.
        ' The right and bottom strips show resize cursors.
        Linea1.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea1.TabIndex = 272

        Linea2.Anchor = CType(((AnchorStyles.Top Or AnchorStyles.Bottom) _
                    Or AnchorStyles.Right), AnchorStyles)
        Linea2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea2.Cursor = System.Windows.Forms.Cursors.SizeWE
        Linea2.Location = New System.Drawing.Point((Me.Size.Width - 2), 0)
        Linea2.Name = "Linea2"
        Linea2.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea2.TabIndex = 273

        Linea3.Anchor = CType(((AnchorStyles.Bottom Or AnchorStyles.Left) _
                    Or AnchorStyles.Right), AnchorStyles)
        Linea3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea3.Cursor = System.Windows.Forms.Cursors.SizeNS
        Linea3.Location = New System.Drawing.Point(0, (Me.Size.Height - 2))
        Linea3.Name = "Linea3"
        Linea3.Size = New System.Drawing.Size(Me.Size.Width, 2)
        Linea3.TabIndex = 274

        TopLeftColor.Color = System.Drawing.Color.Ivory
        TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        TopLeftColor.Location = New System.Drawing.Point(0, 19)
        TopLeftColor.Name = "TopLeftColor"
        TopLeftColor.Size = New System.Drawing.Size(12, 12)
        TopLeftColor.TabIndex = 277
        TopLeftColor.Text = "ColorPicker1"
        TopLeftColor.TextDisplayed = False

        BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        BottomRightColor.Color = System.Drawing.Color.DarkSeaGreen
        BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        ' Inset by 13 px so the 12-px picker sits 1 px inside the bottom-right corner.
        BottomRightColor.Location = New System.Drawing.Point((Me.Size.Width - 13), (Me.Size.Height - 13))
        BottomRightColor.Name = "BottomRightColor"
        BottomRightColor.Size = New System.Drawing.Size(12, 12)
        BottomRightColor.TabIndex = 278
        BottomRightColor.Text = "ColorPicker1"
        BottomRightColor.TextDisplayed = False

        '----------------------------------------------------------------
        ' CONFIGURACION DE LA VENTANA QUE CONTIENE EL OBJETO

        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        ' ClientSize is taken from the outer Size measured before the border was removed.
        Me.ClientSize = New System.Drawing.Size(Me.Size.Width, Me.Size.Height)
        Me.Controls.Add(Linea3)
        Me.Controls.Add(Linea2)
        Me.Controls.Add(Linea1)
        Me.Controls.Add(TopLeftColor)
        Me.Controls.Add(BottomRightColor)
        Me.Controls.Add(lblNombre)
        Me.Controls.Add(ImagenEncabezado)

        '----------------------------------------------------------------

        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Text = "Acceso"

        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' TextBox1 gets this handler through Handles, and every control gets it again through
    ''' AsignarEventos. An asterisk (ASCII 42) jumps to the password box, and a NUL character is
    ''' swallowed.
    ''' </summary>
    Private Sub Evento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 42 Then
            TextBox2.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Walks the control tree depth-first and attaches the Escape, asterisk and shortcut handlers
    ''' to every descendant, so they work whichever control has focus. Each call adds handlers
    ''' again, so a second call would make every handler fire twice.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim ctl As Control
        For Each ctl In elControl.Controls
            AddHandler ctl.KeyPress, AddressOf Salir
            AddHandler ctl.KeyPress, AddressOf Evento_KeyPress
            AddHandler ctl.KeyDown, AddressOf Acceso_KeyDown
            AsignarEventos(ctl)
        Next
    End Sub

    ''' <summary>
    ''' Escape (ASCII 27) ends the process at once through End, so form Closing handlers such as
    ''' Acceso_Closing do not run.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 27 Then
            End
        End If
    End Sub

    ''' <summary>
    ''' Fields are cleared before the company list is bound. AsignarEventos runs last, once every
    ''' designer control exists. If ElriVo.xml cannot be loaded, the exception from Configuraciones
    ''' leaves this handler and the remaining steps are skipped.
    ''' </summary>
    Private Sub Acceso_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        b = 0
        limpiar()
        CargarEmpresa()
        Configuraciones()
        TextBox1.Text = ""
        TextBox2.Text = ""
        btnAceptar.Focus()
        AsignarEventos(Me)
    End Sub

    Sub CargarEmpresa()
        ComboBox1.DataBindings.Clear()

        Try
            ' The source must expose a table named "Table" with NOMBRE and CODIGO columns. Any
            ' exception while querying or binding unbinds the combo and shows the connection error
            ' instead.
            ComboBox1.DataSource = sentFuncion.Empresa
            ComboBox1.DisplayMember = "Table.NOMBRE"
            ComboBox1.ValueMember = "Table.CODIGO"
        Catch ex As Exception
            ComboBox1.DataSource = Nothing
            limpiar()
            MsgBox("No se pudo realizar la Conexión." & vbCrLf & "Verifique el Servidor.", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, "Acceso")
            btnAceptar.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' SelectedValue arrives as Object and is converted to Long, so Nothing becomes 0. When exactly
    ''' one branch comes back, focus skips straight to the user box.
    ''' </summary>
    Sub CargarSucursal(ByVal empresa As Long)

        ComboBox2.DataBindings.Clear()
        ComboBox2.DataSource = sentFuncion.Sucursal(empresa)
        ComboBox2.DisplayMember = "Table.Nombre"
        ComboBox2.ValueMember = "Table.Codigo"
        If ComboBox2.Items.Count = 1 Then
            TextBox1.Focus()
        Else
            ComboBox2.Focus()
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        ' Any character missing from StringCadena is swallowed. Because the Enter test is an
        ' ElseIf, Enter (13) moves focus on only when StringCadena contains Chr(13).
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        ElseIf tecla = 13 Then
            TextBox2.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        ' Same filtering as the user box. Enter moves to the accept button instead.
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        ElseIf tecla = 13 Then
            btnAceptar.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Cancel ends the process outright, just like Escape.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        End
    End Sub

    Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        ComboBox1.Text = ""
        ComboBox2.Text = ""
    End Sub

    Private Sub Acceso_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        btnAceptar.Focus()
    End Sub

    Private Sub Acceso_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Stopping the timer keeps Timer1_Tick from calling Refresh while the form is closing.
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Replaces the base background painting, so the BackColor set in Skin is never drawn. A
    ''' diagonal gradient runs from TopLeftColor to BottomRightColor. If the brush cannot be built,
    ''' for example for an empty client rectangle while minimised, the exception is swallowed, brush
    ''' stays Nothing and nothing is disposed.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As System.Drawing.Brush
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
            Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    Private Sub Acceso_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged
        Refresh()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Periodic repaints make a colour changed in either picker show in the gradient without
        ' any other trigger.
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads only the add nodes under configuration/Usuario in ElriVo.xml. AccesoEstado "1"
    ''' maximises the form and any other value restores it, while the colour keys set the pickers.
    ''' Keys are tested independently, so their order does not matter and a later duplicate
    ''' overrides an earlier one. An add node without a key attribute makes GetNamedItem return
    ''' Nothing and the lookup throws.
    ''' </summary>
    Sub Configuraciones()
        Dim ExcAsm As Assembly = Assembly.GetExecutingAssembly
        Dim configFileName As String = ExcAsm.Location
        Dim info As IO.FileInfo = New IO.FileInfo(GetDirectoryName(configFileName) + "\ElriVo.xml")

        Dim xmlConfig As XmlDocument = New XmlDocument
        ' With no resolver, external entities or DTDs referenced by the file are not fetched.
        xmlConfig.XmlResolver = Nothing
        xmlConfig.Load(info.FullName)
        Dim xmlNode As XmlNode
        For Each xmlNode In xmlConfig("configuration")("Usuario")
            If xmlNode.Name = "add" Then
                If xmlNode.Attributes.GetNamedItem("key").Value = "AccesoEstado" Then
                    If xmlNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "AccesoColor1" Then
                    ' ColorGuardado gives all-zero ARGB for a name that is neither known nor hex.
                    Me.TopLeftColor.Color = ColorGuardado(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "AccesoColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Overwrites the value of each matching key in ElriVo.xml and then saves the whole document.
    ''' Keys missing from the file are not added. UsuCodigo and the other session values are
    ''' converted implicitly to the attribute string.
    ''' </summary>
    Sub AccesoGuardar()
        ' For a named colour, Name is its name, which ColorGuardado reads back. A custom colour
        ' yields a hex string, which ColorGuardado reads back as an ARGB value.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString

        Dim ExcAsm As Assembly = Assembly.GetExecutingAssembly
        Dim configFileName As String = ExcAsm.Location
        Dim info As IO.FileInfo = New IO.FileInfo(GetDirectoryName(configFileName) + "\ElriVo.xml")

        Dim xmlConfig As XmlDocument = New XmlDocument
        xmlConfig.XmlResolver = Nothing
        xmlConfig.Load(info.FullName)

        Dim xmlNode As XmlNode
        For Each xmlNode In xmlConfig("configuration")("Usuario")
            If xmlNode.Name = "add" Then
                If xmlNode.Attributes.GetNamedItem("key").Value = "UsuCodigo" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = UsuCodigo
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "UsuDescripcion" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = UsuDescripcion
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "UsuNivel" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = UsuNivel
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "EmpCodigo" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = EmpCodigo
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "EmpDescripcion" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = EmpDescripcion
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "SucCodigo" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = SucCodigo
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "SucDescripcion" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = SucDescripcion
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "AccesoColor1" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = color1
                End If

                If xmlNode.Attributes.GetNamedItem("key").Value = "AccesoColor2" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        xmlConfig.Save(info.FullName)
    End Sub

    Private Sub ComboBox1_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectionChangeCommitted
        CargarSucursal(ComboBox1.SelectedValue)
    End Sub

    ''' <summary>
    ''' Rewrites both the first segment and the data source. Example with server NEW: "workstation
    ''' id=OLD;data source=OLD;initial catalog=Db" loses everything before the first ";", gets
    ''' "workstation id=NEW" prefixed, and then "data source=OLD" is replaced, giving "workstation
    ''' id=NEW;data source=NEW;initial catalog=Db". The match is case-sensitive, and data source
    ''' must be followed by ";". Replace changes every occurrence of the old segment.
    ''' </summary>
    Private Sub CambiaServidor()
        servidor = InputBox("Ingrese el Nombre del Servidor", "Acceso")
        ' Cancelling the InputBox returns "", which leaves cadenaConexion unchanged.
        If servidor <> "" Then
            i = cadenaConexion.IndexOf(";")
            cadenaConexion = cadenaConexion.Remove(0, i)
            cadenaConexion = "workstation id=" + servidor + cadenaConexion
            i = cadenaConexion.IndexOf("data source=")
            longitud = cadenaConexion.IndexOf(";", i)
            aux = cadenaConexion.Substring(i, longitud - i)
            cadenaConexion = cadenaConexion.Replace(aux, "data source=" + servidor)
        End If
    End Sub

    ''' <summary>
    ''' Everything from "catalog=" to the end of the string is replaced. For example, "...;initial
    ''' catalog=Old;user id=x" with base New becomes "...;initial catalog=New", dropping anything
    ''' that followed the catalog. The match is case-sensitive.
    ''' </summary>
    Private Sub CambiaBase()
        base = InputBox("Ingrese el Nombre de la Base de Datos", "Acceso")
        If base <> "" Then
            i = cadenaConexion.IndexOf("catalog=")
            longitud = cadenaConexion.Length
            aux = cadenaConexion.Substring(i, longitud - i)
            cadenaConexion = cadenaConexion.Replace(aux, "catalog=" + base)
        End If
    End Sub

    ''' <summary>
    ''' Fires for the form and, through AsignarEventos, for every child control. Ctrl+Alt+S also
    ''' meets the later Alt+S test, so after changing the server it moves focus to the branch combo.
    ''' </summary>
    Private Sub Acceso_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If (e.Control And e.Alt And e.KeyCode = Keys.S) Or (e.Control And e.Alt And e.KeyCode = Keys.B) Then
            ' The current connection is read once, on the first server or database shortcut. Later
            ' edits build on the value already in cadenaConexion.
            If cadenaConexion = "" Then
                ' The starting string is whatever abd.Conect holds after Leer.
                Dim abd As New BD.ABD
                abd.Leer()
                cadenaConexion = abd.Conect
            End If
        End If
        If e.Control And e.Alt And e.KeyCode = Keys.S Then
            CambiaServidor()
            e.Handled = True
        End If
        If e.Control And e.Alt And e.KeyCode = Keys.B Then
            CambiaBase()
            e.Handled = True
        End If
        ' Ctrl+Alt+G saves only if cadenaConexion was loaded by Ctrl+Alt+S or Ctrl+Alt+B; otherwise Grabar
        ' does nothing.
        If e.Control And e.Alt And e.KeyCode = Keys.G Then
            Grabar()
            e.Handled = True
        End If
        If e.Alt Then
            If e.KeyCode = Keys.E Then
                ComboBox1.Focus()
                e.Handled = True
            End If
        End If
        If e.Alt Then
            If e.KeyCode = Keys.S Then
                ComboBox2.Focus()
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the edited string into the Conect key of Total.xml beside the executable and saves
    ''' the file. It then clears the fields and calls CargarEmpresa, so the company list is queried
    ''' again.
    ''' </summary>
    Sub Grabar()
        If cadenaConexion <> "" Then
            Dim ExcAsm As Assembly = Assembly.GetExecutingAssembly
            Dim configFileName As String = ExcAsm.Location
            Dim info As IO.FileInfo = New IO.FileInfo(GetDirectoryName(configFileName) + "\Total.xml")

            Dim xmlConfig As XmlDocument = New XmlDocument
            xmlConfig.XmlResolver = Nothing
            xmlConfig.Load(info.FullName)

            Dim xmlNode As XmlNode
            For Each xmlNode In xmlConfig("configuration")("Usuario")
                If xmlNode.Name = "add" Then
                    If xmlNode.Attributes.GetNamedItem("key").Value = "Conect" Then
                        xmlNode.Attributes.GetNamedItem("value").Value = cadenaConexion
                    End If
                End If
            Next
            xmlConfig.Save(info.FullName)
            limpiar()
            CargarEmpresa()
        End If
    End Sub

    ''' <summary>
    ''' Up and Down cycle focus as branch, user, password, company. The company combo itself has no
    ''' arrow handling here.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Up Then
            ComboBox2.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox1.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            ComboBox1.Focus()
        End If
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            ' CargarSucursal may focus the user box when there is a single branch, but the next
            ' line always moves focus back to the branch combo.
            CargarSucursal(ComboBox1.SelectedValue)
            ComboBox2.Focus()
        End If
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs a WMI query for IP-enabled adapters and returns the first non-null MacAddress in the
    ''' order WMI yields them, or "" when none has one.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Const qry As String = "SELECT * FROM Win32_NetworkAdapterConfiguration " & "where IPEnabled = true"
        Dim searcher As New Management.ManagementObjectSearcher(qry)
        Dim adapter As System.Management.ManagementObject
        Dim macAddress As String
        For Each adapter In searcher.Get
            macAddress = CStr(adapter("MacAddress"))
            If Not (macAddress Is Nothing) Then
                Return macAddress
            End If
        Next
        Return ""
    End Function 'GetMacAddress

End Class
