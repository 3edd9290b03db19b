''' <summary>
''' A form that shows one picture in PictureBox1 over a diagonal gradient background and lets the
''' user load, scale, rotate or flip, brighten, outline, save and export it. The picture held at
''' Load is kept in recibida and is never disposed here; pictures read from disk are disposed when
''' they are replaced or cleared. direccionImagen carries the path picked in the open or export
''' dialog to the save button, and is emptied when a dialog is cancelled or the picture cleared.
''' Rotations act on the displayed image in place, so successive choices add up rather than starting
''' again from the file.
''' </summary>
Public Class Imagen
    ''' <summary>
    ''' Last path chosen in the open or export dialog; an empty string means none, and then
    ''' cmdGuardar saves nothing.
    ''' </summary>
    Public direccionImagen As String
    ' The picture MostrarImagen hands in stays the caller's: it is never disposed here.
    Private recibida As Image

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The gradient is rebuilt from the current client area on every background paint, which is why
    ''' resizing and colour changes call Refresh.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As System.Drawing.Brush
        Try
            ' An empty client area, as when the form is minimised, makes LinearGradientBrush
            ' throw; the empty Catch lets painting go on without a background.
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' b is still Nothing if the constructor threw, so only a brush that was actually
            ' created is disposed.
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub

    Private Sub Imagen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Without a full Refresh only newly exposed strips repaint, leaving the old gradient
        ' stretched across the rest.
        Me.Refresh()
    End Sub

    Private Sub Imagen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler Me.KeyPress, AddressOf Salir
        ' Whatever image the box holds when the form loads is remembered so the open and clear
        ' buttons never dispose it.
        recibida = PictureBox1.Image
        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
        ' Filling the list selects index 0, which raises SelectedIndexChanged before the progress
        ' bar is hidden.
        TiposRotacion()
        AxProgressBar1.Visible = False
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar())
        ' 27 is the Escape character, so Escape closes the form.
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub cmdAjustar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAjustar.Click
        Me.PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
    End Sub

    Private Sub cmdCentrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCentrar.Click
        Me.PictureBox1.SizeMode = PictureBoxSizeMode.CenterImage
    End Sub

    Private Sub cmdReal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReal.Click
        Me.PictureBox1.SizeMode = PictureBoxSizeMode.Normal
    End Sub


    Private Sub cmdVoltear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.PictureBox1.Image.RotateFlip(FlatComboBox1.SelectedItem)
        Me.PictureBox1.Refresh()
    End Sub

    Private Sub TiposRotacion()
        FlatComboBox1.Text = ""
        FlatComboBox1.Items.Clear()
        ' The enum values themselves are the items, so SelectedItem can be passed straight to
        ' RotateFlip.
        FlatComboBox1.Items.Add(RotateFlipType.RotateNoneFlipNone)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate270FlipNone)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate180FlipNone)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate90FlipNone)
        FlatComboBox1.Items.Add(RotateFlipType.RotateNoneFlipX)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate270FlipX)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate180FlipX)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate90FlipX)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate180FlipX)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate90FlipX)
        FlatComboBox1.Items.Add(RotateFlipType.RotateNoneFlipX)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate270FlipX)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate180FlipNone)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate90FlipNone)
        FlatComboBox1.Items.Add(RotateFlipType.RotateNoneFlipNone)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate270FlipNone)
        ' Unsorted keeps the items in the order they were added, so index 0 stays
        ' RotateNoneFlipNone.
        FlatComboBox1.Sorted = False
        FlatComboBox1.SelectedIndex = 0

    End Sub

    Private Sub cmdExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportar.Click
        SaveFileDialog1.CheckPathExists = True
        SaveFileDialog1.Title = "Exportar como..."
        SaveFileDialog1.Filter = "Imagenes(*.jpg)|*.jpg|Mapas de Bits(*.bmp)|*.bmp"
        ' The default name comes from TextBox1 with .jpg, matching the first filter.
        SaveFileDialog1.FileName = Me.TextBox1.Text & ".jpg"

        If SaveFileDialog1.ShowDialog() = DialogResult.OK AndAlso SaveFileDialog1.FileName <> "" Then

            direccionImagen = SaveFileDialog1.FileName
            ' FilterIndex counts from 1, so 2 is the bitmap filter and every other choice saves as
            ' JPEG.
            If SaveFileDialog1.FilterIndex = 2 Then
                Me.PictureBox1.Image.Save(direccionImagen, System.Drawing.Imaging.ImageFormat.Bmp)
            Else
                Me.PictureBox1.Image.Save(direccionImagen, System.Drawing.Imaging.ImageFormat.Jpeg)
            End If
        Else
            ' A cancelled export also forgets the path, so Guardar is a no-op until a new one is
            ' chosen.
            direccionImagen = ""
        End If
    End Sub

    Private Sub FlatComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatComboBox1.SelectedIndexChanged
        Try
            ' RotateFlip changes the bitmap itself: picking Rotate90FlipNone and then
            ' Rotate180FlipNone leaves the picture turned 270 degrees in total. With no picture
            ' loaded the call throws and is ignored.
            Me.PictureBox1.Image.RotateFlip(FlatComboBox1.SelectedItem)
            Me.PictureBox1.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdElegir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdElegir.Click
        OpenFileDialog1.CheckPathExists = True
        OpenFileDialog1.Title = "Seleccione una imagen..."
        OpenFileDialog1.Filter = "Imagenes(*.jpg)|*.jpg|Mapas de Bits(*.bmp)|*.bmp"
        ' Clearing the name first makes an empty FileName after the dialog mean it was cancelled.
        OpenFileDialog1.FileName = ""

        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName <> "" Then

            direccionImagen = OpenFileDialog1.FileName
            ' The file is read into memory, so it is not kept open while the image lives.
            Dim anterior As Image = Me.PictureBox1.Image
            Me.PictureBox1.Image = Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(direccionImagen)))
            ' iAnterior remembers the last loaded image so a later cancelled open can put it back.
            iAnterior = Me.PictureBox1.Image
            ' The old image is disposed only after the box holds the new one, and never when it is
            ' the image received at Load.
            If Not anterior Is Nothing AndAlso Not anterior Is recibida Then
                anterior.Dispose()
            End If
        Else
            direccionImagen = ""
            Me.PictureBox1.Image = iAnterior
        End If

    End Sub

    Private Sub cmdGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGuardar.Click
        Try
            If direccionImagen <> "" Then
                ' No format is passed, so the file is written in the image's own format whatever
                ' the extension.
                Me.PictureBox1.Image.Save(direccionImagen)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Guardar", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        If PictureBox1.Image Is Nothing Then
            cmdGuardar.Enabled = False
            cmdExportar.Enabled = False
        Else
            cmdGuardar.Enabled = True
            cmdExportar.Enabled = True
        End If

        If Not (PictureBox1.Image Is Nothing) Then
            ' For a bitmap PhysicalDimension is its pixel size, e.g. "640 x 480".
            Label5.Text = PictureBox1.Image.PhysicalDimension.Width.ToString & " x " & PictureBox1.Image.PhysicalDimension.Height.ToString
        Else
            Label5.Text = ""
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Dim anterior As Image = Me.PictureBox1.Image
        ' The box drops its reference before disposal so it never paints a disposed image.
        Me.PictureBox1.Image = Nothing
        If Not anterior Is Nothing AndAlso Not anterior Is recibida Then
            anterior.Dispose()
        End If
        direccionImagen = ""
        ' Forgetting iAnterior stops a cancelled open from restoring the image just disposed.
        iAnterior = Nothing
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Label7.Visible = True
        ' Brillo runs on the UI thread, so Refresh is needed to paint the notice before the work
        ' starts.
        Label7.Refresh()
        Brillo(Me.PictureBox1.Image, HSBrillo.Value, AxProgressBar1)
        Label7.Visible = False
        Label7.Refresh()
        ' Repaints the whole form so the adjusted picture is shown.
        Me.Refresh()
    End Sub

    Private Sub HSBrillo_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HSBrillo.ValueChanged
        ' Shows the scroll value in the link text, e.g. 25 gives "Brillo( 25 % )".
        LinkLabel1.Text = "Brillo( " & Me.HSBrillo.Value & " % )"
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Label7.Visible = True
        Label7.Refresh()
        ' Like the brightness link, Contorno gets the displayed image, the scroll value and the
        ' progress bar.
        Contorno(Me.PictureBox1.Image, HScrollBar1.Value, AxProgressBar1)
        Label7.Visible = False
        Label7.Refresh()
        Me.Refresh()
    End Sub

    Private Sub HScrollBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScrollBar1.ValueChanged
        LinkLabel2.Text = "Contorno( " & Me.HScrollBar1.Value & " % )"
    End Sub

End Class
