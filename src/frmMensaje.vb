''' <summary>
''' Shows a borderless yes/no message dialog whose title bar, border lines and gradient background
''' are built in code, and whose window state and gradient colors persist in ElriVo.xml beside the
''' executing assembly. The constructor runs InitializeComponent and then Skin, which positions the
''' header images and border labels from the form's current size. On Load the form restyles its
''' direct child controls from the shared TAMANO and CONCOLOR values, ties cmdSi and cmdNo to dialog
''' results, and calls Configuraciones to apply the saved settings. Closing writes the window state
''' and the color names captured by ColorChanged back to the same file. OnPaintBackground fills the
''' client area with a diagonal gradient between the two color pickers, and resize, back color and
''' color changes force a full repaint.
''' </summary>
Public Class frmMensaje

    ''' <summary>
    ''' These fields are declared As Object, so every property set in Skin is resolved late at run
    ''' time; a misspelled member compiles and fails only when Skin executes.
    ''' </summary>
    Private ImagenEncabezado As Object = New System.Windows.Forms.PictureBox
    Private btnMaximizar1 As Object = New System.Windows.Forms.PictureBox
    Private btnCerrar As Object = New System.Windows.Forms.PictureBox
    Private btnMinimizar As Object = New System.Windows.Forms.PictureBox
    Private btnMaximizar2 As Object = New System.Windows.Forms.PictureBox
    Private PanBtn As Object = New System.Windows.Forms.Panel
    Private lblNombre As Object = New System.Windows.Forms.Label
    Private PictureBox6 As Object = New System.Windows.Forms.PictureBox
    Private Linea1 As Object = New System.Windows.Forms.Label
    Private Linea2 As Object = New System.Windows.Forms.Label
    Private Linea3 As Object = New System.Windows.Forms.Label

    ''' <summary>
    ''' These hold the Color.Name text of the two gradient colors: a known name such as SteelBlue,
    ''' or a hex ARGB string for other colors. Only ColorChanged assigns them, and
    ''' frmMensaje_Closing writes them to the XML file.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Skin needs what InitializeComponent sets up. It reads Me.Size to place the close button,
        ' the right and bottom borders and the bottom-right picker, and it configures TopLeftColor
        ' and BottomRightColor.
        Skin()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    Sub Skin()
        Dim resources As System.Resources.ResourceManager

        ' The images below are read from the resources compiled for Madre, not for this form, so
        ' each key such as ImagenEncabezado.Image must exist there.
        resources = New System.Resources.ResourceManager(GetType(Madre))

        Me.PanBtn.SuspendLayout()
        ' Layout stays suspended while many properties change and is resumed once at the end of
        ' Skin, so the form lays out once instead of after each assignment.
        Me.SuspendLayout()
        '
        'ImagenEncabezado
        '
        Me.ImagenEncabezado.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImagenEncabezado.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImagenEncabezado.Image = CType(resources.GetObject("ImagenEncabezado.Image"), System.Drawing.Image)
        Me.ImagenEncabezado.Location = New System.Drawing.Point(0, 0)
        Me.ImagenEncabezado.Name = "ImagenEncabezado"
        ' The width follows the form at construction time, and the Top/Left/Right anchor keeps the
        ' 19-pixel header strip stretched across later resizes.
        Me.ImagenEncabezado.Size = New System.Drawing.Size(Me.Size.Width, 19)
        Me.ImagenEncabezado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImagenEncabezado.TabIndex = 5
        Me.ImagenEncabezado.TabStop = False

        'btnMaximizar1
        '
        Me.btnMaximizar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnMaximizar1.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMaximizar1.Image = CType(resources.GetObject("btnMaximizar1.Image"), System.Drawing.Image)
        Me.btnMaximizar1.Location = New System.Drawing.Point(18, 0)
        Me.btnMaximizar1.Name = "btnMaximizar1"
        Me.btnMaximizar1.Size = New System.Drawing.Size(19, 19)
        Me.btnMaximizar1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnMaximizar1.TabIndex = 13
        Me.btnMaximizar1.TabStop = False
        '
        'btnCerrar
        '
        Me.btnCerrar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnCerrar.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCerrar.Image = CType(resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
        ' The button is positioned from the right edge: on a form 300 pixels wide, the 20-pixel
        ' button starts at X = 280 and ends flush with the border.
        Me.btnCerrar.Location = New System.Drawing.Point(Me.Size.Width - 20, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(20, 19)
        Me.btnCerrar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnCerrar.TabIndex = 12
        Me.btnCerrar.TabStop = False
        '
        'btnMinimizar
        '
        Me.btnMinimizar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnMinimizar.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.btnMinimizar.Image = CType(resources.GetObject("btnMinimizar.Image"), System.Drawing.Image)
        Me.btnMinimizar.Location = New System.Drawing.Point(0, 0)
        Me.btnMinimizar.Name = "btnMinimizar"
        Me.btnMinimizar.Size = New System.Drawing.Size(19, 19)
        Me.btnMinimizar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnMinimizar.TabIndex = 10
        Me.btnMinimizar.TabStop = False
        '
        'btnMaximizar2
        '
        Me.btnMaximizar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnMaximizar2.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMaximizar2.Image = CType(resources.GetObject("btnMaximizar2.Image"), System.Drawing.Image)
        Me.btnMaximizar2.Location = New System.Drawing.Point(18, 0)
        Me.btnMaximizar2.Name = "btnMaximizar2"
        Me.btnMaximizar2.Size = New System.Drawing.Size(19, 19)
        Me.btnMaximizar2.TabIndex = 9
        Me.btnMaximizar2.TabStop = False
        ' This button starts hidden at the same spot as btnMaximizar1.
        Me.btnMaximizar2.Visible = False
        '
        'PanBtn
        '
        Me.PanBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanBtn.Cursor = System.Windows.Forms.Cursors.Default
        ' The Top/Right anchor keeps the panel in the top-right corner when the form widens; with
        ' width 300 it sits at X = 281.
        Me.PanBtn.Location = New System.Drawing.Point(Me.Size.Width - 19, 0)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(19, 19)
        Me.PanBtn.TabIndex = 14
        '
        'lblNombre
        '
        Me.lblNombre.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombre.ForeColor = System.Drawing.Color.White
        Me.lblNombre.Image = CType(resources.GetObject("lblNombre.Image"), System.Drawing.Image)
        Me.lblNombre.Location = New System.Drawing.Point(20, 1)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(180, 16)
        Me.lblNombre.TabIndex = 16
        Me.lblNombre.Text = "ElriVo"
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox6.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(19, 19)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 15
        Me.PictureBox6.TabStop = False
        '
        'Linea1
        '
        Me.Linea1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        ' The three Linea labels draw a 2-pixel dark gray (64,64,64) frame on the left, right and
        ' bottom edges, and their anchors keep each line on its edge during resizes.
        Me.Linea1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea1.Location = New System.Drawing.Point(0, 0)
        Me.Linea1.Name = "Linea1"
        Me.Linea1.Size = New System.Drawing.Size(2, Me.Size.Height)
        Me.Linea1.TabIndex = 272
        '
        'Linea2
        '
        Me.Linea2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Linea2.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.Linea2.Location = New System.Drawing.Point(Me.Size.Width - 2, 0)
        Me.Linea2.Name = "Linea2"
        Me.Linea2.Size = New System.Drawing.Size(2, Me.Size.Height)
        Me.Linea2.TabIndex = 273
        '
        'Linea3
        '
        Me.Linea3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Linea3.Cursor = System.Windows.Forms.Cursors.SizeNS
        ' With a form height of 200, the bottom line sits at Y = 198 and fills the last two pixel
        ' rows.
        Me.Linea3.Location = New System.Drawing.Point(0, Me.Size.Height - 2)
        Me.Linea3.Name = "Linea3"
        Me.Linea3.Size = New System.Drawing.Size(Me.Size.Width, 2)
        Me.Linea3.TabIndex = 274
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 19)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 277
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        ' The picker is anchored Bottom/Right and placed 13 pixels in from both edges, so the
        ' 12-pixel picker stays in the bottom-right corner with a one-pixel margin.
        Me.BottomRightColor.Location = New System.Drawing.Point(Me.Size.Width - 13, Me.Size.Height - 13)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 278
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False

        '
        'frmMensaje
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(Me.Size.Width, Me.Size.Height)
        ' In Windows Forms, controls added first sit highest in the z-order, so the border lines
        ' and pickers draw above everything else and lblNombre draws over the header image.
        Me.Controls.Add(Me.Linea3)
        Me.Controls.Add(Me.Linea2)
        Me.Controls.Add(Me.Linea1)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.lblNombre)
        Me.Controls.Add(Me.ImagenEncabezado)
        Me.Controls.Add(Me.btnCerrar)
        ' The form has no system border or caption; the header images and Linea labels take their
        ' place.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Text = "Buscar Cuentas"
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Paints the whole client area with a ForwardDiagonal gradient from TopLeftColor at the
    ''' top-left to BottomRightColor at the bottom-right, instead of the solid BackColor. A
    ''' zero-width or zero-height client rectangle, as when the form is minimized, makes the brush
    ''' constructor throw; the empty Catch then leaves the background unpainted. Finally disposes
    ''' the brush whenever it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Fondo As Brush = Nothing
        Try
            Fondo = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Fondo, Me.ClientRectangle)
        Catch
        Finally
            If Not Fondo Is Nothing Then Fondo.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' BackColor is not used by the gradient, but a change to it still triggers a full repaint.
    ''' </summary>
    Private Sub BuscarCuenta_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so a full Refresh redraws it across the new
    ''' size rather than only in the newly exposed area.
    ''' </summary>
    Private Sub BuscarCuenta_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Both pickers share this handler. It repaints with the new gradient and records both color
    ''' names, so frmMensaje_Closing saves whatever colors are current when the form closes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = Me.TopLeftColor.Color.Name.ToString
        color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' This method restyles controls rather than wiring events. For each direct child of elControl
    ''' it matches the exact runtime type name and applies a font size and color from the shared
    ''' TAMANO and CONCOLOR values; nested children are not visited. Each size gets 0.25 added, so
    ''' TAMANO1 = 8 gives 8.25 points. A control whose type name is not listed, such as a subclass
    ''' under another name, keeps its designer font.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)
        Dim ctl As Windows.Forms.Control
        Dim ElFunciones As Funcion.Funcion = New Funcion.Funcion
        Dim Fuente1 As Single = TAMANO1 + 0.25
        Dim Fuente2 As Single = TAMANO2 + 0.25
        Dim Fuente3 As Single = TAMANO3 + 0.25
        Dim Fuente4 As Single = TAMANO4 + 0.25

        For Each ctl In elControl.Controls

            ' Text entry and choice controls take size 1 and color 1. Label and GroupBox take set
            ' 2, Button takes set 3 and CheckBox takes set 4.
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Fuente1, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' CONCOLOR1 is split into red, green and blue by Funcion.Funcion and rebuilt as an
                ' opaque Color.
                ctl.ForeColor = System.Drawing.Color.FromArgb(ElFunciones.ColorRed(CONCOLOR1), ElFunciones.ColorGreen(CONCOLOR1), ElFunciones.ColorBlue(CONCOLOR1))
            End If

            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Fuente2, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(ElFunciones.ColorRed(CONCOLOR2), ElFunciones.ColorGreen(CONCOLOR2), ElFunciones.ColorBlue(CONCOLOR2))
            End If

            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Fuente4, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(ElFunciones.ColorRed(CONCOLOR4), ElFunciones.ColorGreen(CONCOLOR4), ElFunciones.ColorBlue(CONCOLOR4))
            End If

            If ctl.GetType.Name = "Button" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Fuente3, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(ElFunciones.ColorRed(CONCOLOR3), ElFunciones.ColorGreen(CONCOLOR3), ElFunciones.ColorBlue(CONCOLOR3))
            End If

        Next

    End Sub

    ''' <summary>
    ''' The order matters here. Refresh paints the gradient first, AsignarEventos restyles the
    ''' children, the DialogResult values are assigned, and Configuraciones runs last so the saved
    ''' window state and colors override the designer defaults.
    ''' </summary>
    Private Sub frmMensaje_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Refresh()

        Me.AsignarEventos(Me)

        ' With these values, a click on cmdSi closes a modal dialog with Yes, and cmdNo also
        ' closes it.
        Me.cmdSi.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.cmdNo.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Configuraciones()

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly and applies each child of
    ''' configuration/Usuario named add. A frmMensajeEstado value of 1 maximizes the form and any
    ''' other value restores Normal; frmMensajeColor1 and frmMensajeColor2 are turned into the
    ''' gradient colors by ColorGuardado. A missing file makes Load throw. A missing configuration
    ''' or Usuario element, or an add element without key or value, raises a NullReferenceException.
    ''' </summary>
    Public Sub Configuraciones()
        Dim AssemblyObj As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strRutaArchivo As String = AssemblyObj.Location
        Dim strRuta As String = strRutaArchivo
        strRuta = System.IO.Path.GetDirectoryName(strRutaArchivo)
        Dim fFile3 As New System.IO.FileInfo(strRuta & "\ElriVo.xml")
        Dim doc As System.Xml.XmlDocument
        Dim elem As System.Xml.XmlNode

        doc = New System.Xml.XmlDocument
        ' With no resolver, external DTDs or entities referenced by the file are not fetched
        ' during loading.
        doc.XmlResolver = Nothing
        doc.Load(fFile3.FullName)

        For Each elem In doc("configuration")("Usuario")

            ' This name check skips comments and any other nodes inside Usuario.
            If elem.Name = "add" Then
                If elem.Attributes.GetNamedItem("key").Value = "frmMensajeEstado" Then
                    If elem.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If elem.Attributes.GetNamedItem("key").Value = "frmMensajeColor1" Then
                    Me.TopLeftColor.Color = ColorGuardado(elem.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If elem.Attributes.GetNamedItem("key").Value = "frmMensajeColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(elem.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it reloads the same ElriVo.xml, overwrites only the existing
    ''' frmMensajeEstado, frmMensajeColor1 and frmMensajeColor2 entries, and saves the whole
    ''' document back. Other keys are kept, and absent keys are never added. The window state is
    ''' stored as 1 for Maximized and 0 for anything else, including Minimized.
    ''' </summary>
    Private Sub frmMensaje_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim AssemblyObj As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' Se obtiene la ruta de acceso del archivo
        ' Se obtiene de la Propiedad de Location del Assembly
        Dim strRutaArchivo As String = AssemblyObj.Location
        Dim strRuta As String = strRutaArchivo
        ' Se quita el nombre del archivo y nos queda solo la ruta
        strRuta = System.IO.Path.GetDirectoryName(strRutaArchivo)
        Dim fFile3 As New System.IO.FileInfo(strRuta & "\ElriVo.xml")
        Dim doc As System.Xml.XmlDocument
        Dim elem As System.Xml.XmlNode

        doc = New System.Xml.XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(fFile3.FullName)

        For Each elem In doc("configuration")("Usuario")

            If elem.Name = "add" Then
                If elem.Attributes.GetNamedItem("key").Value = "frmMensajeEstado" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        elem.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elem.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If elem.Attributes.GetNamedItem("key").Value = "frmMensajeColor1" Then
                    ' The Color.Name text is stored as it is, and it is what Configuraciones
                    ' passes to ColorGuardado on the next load.
                    elem.Attributes.GetNamedItem("value").Value = color1
                End If

                If elem.Attributes.GetNamedItem("key").Value = "frmMensajeColor2" Then
                    elem.Attributes.GetNamedItem("value").Value = color2
                End If

            End If
        Next

        ' This rewrites the file in place; if the file cannot be written, the exception propagates
        ' out of the Closing handler.
        doc.Save(fFile3.FullName)
    End Sub

    Private Sub cmdNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNo.LostFocus

    End Sub

    Private Sub cmdSi_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSi.LostFocus

    End Sub

    ''' <summary>
    ''' Click runs after the button applies its own DialogResult, so a click on cmdNo ends with No
    ''' rather than the Cancel set in frmMensaje_Load.
    ''' </summary>
    Private Sub cmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNo.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    ''' <summary>
    ''' The Yes result comes from the cmdSi.DialogResult set in frmMensaje_Load, not from this
    ''' handler.
    ''' </summary>
    Private Sub cmdSi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSi.Click

    End Sub
End Class
