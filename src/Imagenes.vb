''' <summary>
''' Applies simple edits to images and shows them in an Imagen dialog. MostrarImagen loads the
''' dialog with the image, colors and texts, then copies the picture and path back to the caller
''' once it closes. Brillo and Contorno build their output from the shared iAnterior image rather
''' than from their imagen argument, so they are meant to run while that dialog is open. Both report
''' progress through a late-bound barra object.
''' </summary>
Module Imagenes

    Public iAnterior As Image
    Dim verImagen As Imagen
    Dim R, G, B, largo, alto As Integer
    Dim mColor(,) As Color
    Dim mContorno(,) As Integer
    Dim aColor As Color

    Public Sub MostrarImagen(ByVal color1 As Color, ByVal color2 As Color, ByVal titulo1 As String, ByVal titulo2 As String, ByVal texto1 As String, ByVal texto2 As String, ByRef imagen As Image, ByRef direccionImagen As String)
        verImagen = New Imagen
        verImagen.TopLeftColor.Color = color1
        verImagen.BottomRightColor.Color = color2
        verImagen.Label1.Text = titulo1
        verImagen.Label2.Text = titulo2
        verImagen.TextBox1.Text = texto1
        verImagen.TextBox2.Text = texto2
        verImagen.PictureBox1.Image = imagen
        verImagen.direccionImagen = direccionImagen
        ' Brillo and Contorno read this rather than the current picture, so repeated edits all
        ' start from the image the dialog opened with instead of stacking.
        iAnterior = imagen
        Try
            verImagen.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        ' The ByRef parameters hand back the picture and path the dialog ended with.
        imagen = verImagen.PictureBox1.Image
        direccionImagen = verImagen.direccionImagen
        iAnterior = Nothing
        verImagen.Dispose()
    End Sub

    Public Sub Brillo(ByRef imagen As Image, ByVal valor As Integer, ByRef barra As Object)
        Dim x As Bitmap
        Dim y As Bitmap
        Dim a, columna As Integer

        x = New Bitmap(iAnterior)
        y = New Bitmap(iAnterior)
        largo = x.Width
        alto = x.Height
        ReDim mColor(alto, largo)
        barra.Maximum = largo
        barra.Visible = True
        For columna = 0 To largo - 1
            For a = 0 To alto - 1
                mColor(a, columna) = x.GetPixel(columna, a)
                aColor = mColor(a, columna)
                ' Each channel is shifted by valor and clamped to 0..255; for example, R=250 with
                ' valor 10 gives 255, and R=5 with valor -20 gives 0.
                R = IIf(aColor.R + valor < 0, 0, IIf(aColor.R + valor > 255, 255, aColor.R + valor))
                G = IIf(aColor.G + valor < 0, 0, IIf(aColor.G + valor > 255, 255, aColor.G + valor))
                B = IIf(aColor.B + valor < 0, 0, IIf(aColor.B + valor > 255, 255, aColor.B + valor))
                ' The three-argument FromArgb makes every output pixel fully opaque.
                aColor = Color.FromArgb(R, G, B)
                y.SetPixel(columna, a, aColor)
            Next
            barra.Value = columna
        Next
        barra.Visible = False
        imagen = y
        ReDim mColor(10, 10)
    End Sub

    Public Sub Contorno(ByRef imagen As Image, ByVal valor As Integer, ByRef barra As Object)
        On Error Resume Next
        Dim x, y As Bitmap
        Dim a, fila, c As Integer

        x = New Bitmap(iAnterior)
        y = New Bitmap(iAnterior)
        largo = x.Width
        alto = x.Height
        ReDim mContorno(largo, alto)
        barra.Maximum = largo
        barra.Visible = True
        For fila = 0 To alto - 1
            For a = 0 To largo - 1
                aColor = x.GetPixel(a, fila)
                ' The weights 70, 150 and 29 over 256 give a gray level, so white maps to
                ' 255*249/256, which rounds to 248.
                mContorno(a, fila) = ((aColor.R * 70) + (aColor.G * 150) + (aColor.B * 29)) / 256
            Next
        Next
        ' Starting at 1 lets each pixel be compared with the one above it and the one to its left.
        ' Row 0 and column 0 keep the original pixels copied into y.
        For fila = 1 To alto - 1
            For a = 1 To largo - 1
                c = Math.Abs(mContorno(a, fila) - mContorno(a, fila - 1))
                If (c > valor) Or (Math.Abs(mContorno(a, fila) - mContorno(a - 1, fila)) > valor) Then
                    y.SetPixel(a, fila, Color.Black)
                Else
                    y.SetPixel(a, fila, Color.White)
                End If
            Next
            barra.Value = fila
        Next
        barra.Visible = False
        imagen = y
        ReDim mContorno(10, 10)
    End Sub


End Module
