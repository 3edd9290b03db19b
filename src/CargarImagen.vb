''' <summary>
''' Form that lets the user pick a folder, read its .jpg, .bmp and .png files into an in-memory
''' table, and pass that table to SentCompra.insertarDigitalizacion together with SucCodigo,
''' UsuCodigo and EmpCodigo. The intended order is Button1 to choose the folder, Button3 to fill the
''' table, then Button2 to save it. The three steps share state through the Direccion field and the
''' dtImagen table. Each file is shown in PictureBox1 while it is loaded. On closing, a database
''' count decides whether a follow-up Stock.DigCompra_Ultimo dialog opens.
''' </summary>
Public Class CargarImagen


    Dim SentCompra As New SentCompras.Compras
    Private dtImagen As DataTable
    Dim MemoryFile As System.IO.MemoryStream
    Dim datos() As Byte
    Dim Direccion As String
    Dim Archivo
    Dim Nombre As String
    Dim FechaCreacion As String
    Dim FechaModificacion As String


    Private Sub CargarImagen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' texto must run before limpiar, because texto creates dtImagen (through MakeTable) and
        ' limpiar clears its rows.
        texto()
        limpiar()
        Button1.Focus()

    End Sub

    Sub texto()

        Label1.Text = "Carpeta de las Imagenes"
        Button1.Text = "..."
        Button2.Text = "Grabar Imagenes.."
        Button3.Text = "Cargar Imagenes"
        ' MakeTable replaces this table straight away, so the table in use is the one built with
        ' the four columns.
        dtImagen = New Data.DataTable("dtImagen")
        MakeTable()

    End Sub

    Sub limpiar()

        TextBox1.Text = ""
        Direccion = ""
        dtImagen.Rows.Clear()

    End Sub


    Private Sub BuscarDireccion()

        FolderBrowserDialog1.Description = "Buscar Carpeta de Imagenes: "
        FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.MyComputer
        FolderBrowserDialog1.ShowNewFolderButton = True

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            TextBox1.Text = FolderBrowserDialog1.SelectedPath
            Direccion = FolderBrowserDialog1.SelectedPath

        End If

        ' The check reads TextBox1 rather than the dialog result. Cancelling after an earlier
        ' choice therefore keeps the previous folder and shows no message.
        If TextBox1.Text = "" Then
            Mensaje("No ha Seleccionado directorio Válido para la Carga de Imagenes", Nothing)
        End If
    End Sub


    Sub CargarImagenes(ByVal Direccion As String)

        Dim j As Long
        ' The loop body is empty. It only leaves j equal to the row count (3 rows give j = 3), and
        ' j is what decides whether anything is sent.
        For j = 0 To dtImagen.Rows.Count - 1
        Next

        If j > 0 Then
            If SentCompra.insertarDigitalizacion(dtImagen, SucCodigo, UsuCodigo, EmpCodigo) = True Then
                MessageBox.Show("Imagenes Grabadas Correctamente", "Grabar Imagenes", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                MessageBox.Show("Las imagenes no han sido Grabadas", "Grabar Imagenes", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Else
            Button1.Focus()
            Mensaje("No ha cargado ninguna imagen a ser insertada", Nothing)
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        BuscarDireccion()
        Button3.Focus()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        CargarImagenes(Direccion)
    End Sub

    Sub Cargar_no()

        dtImagen.Rows.Clear()

        If TextBox1.Text = "" Then

            Mensaje("No ha Seleccionado directorio Válido para la Carga de Imagenes", Nothing)

        Else

            Archivo = System.IO.Directory.GetFiles(Direccion)
            Dim image As Image

            For Each image In Archivo

                PictureBox1.Image = image
                PictureBox1.Tag = SentCompra.ImageToByteArray(image)
                Nombre = Archivo.ToString

            Next


        End If


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Cargar()
    End Sub

    Private Sub MostrarImagen(ByVal ruta As String)
        Dim anterior As Image = PictureBox1.Image
        ' Image.FromFile keeps the file open until the image is disposed. The previous image is
        ' disposed only after the box holds the new one, so the control never shows a disposed
        ' image.
        PictureBox1.Image = Image.FromFile(ruta)
        If anterior IsNot Nothing Then anterior.Dispose()
    End Sub

    Sub Cargar()

        Dim di As System.IO.DirectoryInfo
        Dim archivoImagen As System.IO.FileInfo
        ' Direccion is set only by BuscarDireccion, so loading needs a folder to have been chosen
        ' first.
        If Direccion = "" Then
            Mensaje("No ha Seleccionado directorio Válido para la Carga de Imagenes", Nothing)
            Exit Sub
        End If
        di = New System.IO.DirectoryInfo(Direccion)
        Dim archivoJpg As System.IO.FileInfo
        Dim i As Integer = 0
        Dim fila As DataRow


        ' Clearing first means a second load replaces the previous set instead of appending to it,
        ' and row indexes start at zero again.
        dtImagen.Rows.Clear()
        ' With the table just cleared, i starts at 1 and always equals the new row's index plus
        ' one. Rows(i - 1) therefore addresses the row just added.
        i = dtImagen.Rows.Count + 1

        For Each archivoJpg In di.GetFiles("*.jpg")
            Nombre = archivoJpg.Name
            ' The DateTime is converted implicitly to the String field, so its text follows the
            ' current culture's date format.
            FechaCreacion = archivoJpg.CreationTime
            FechaModificacion = archivoJpg.LastWriteTime
            MostrarImagen(archivoJpg.FullName)
            ' The byte array comes from re-encoding the decoded image in PictureBox1, not from the
            ' raw file bytes.
            PictureBox1.Tag = SentCompra.ImageToByteArray(PictureBox1.Image)

            fila = dtImagen.NewRow
            dtImagen.Rows.Add(fila)
            dtImagen.Rows(i - 1).Item("Nombre") = Nombre
            dtImagen.Rows(i - 1).Item("Imagen") = PictureBox1.Tag
            dtImagen.Rows(i - 1).Item("FechaCreacion") = FechaCreacion
            dtImagen.Rows(i - 1).Item("FechaModificacion") = FechaModificacion

            i = i + 1

        Next

        ' Files are added in extension order: all .jpg, then .bmp, then .png. Within each
        ' extension they follow the order GetFiles returns.
        For Each archivoImagen In di.GetFiles("*.bmp")
            Nombre = archivoImagen.Name
            FechaCreacion = archivoImagen.CreationTime
            FechaModificacion = archivoImagen.LastWriteTime
            MostrarImagen(archivoImagen.FullName)
            PictureBox1.Tag = SentCompra.ImageToByteArray(PictureBox1.Image)

            fila = dtImagen.NewRow
            dtImagen.Rows.Add(fila)
            dtImagen.Rows(i - 1).Item("Nombre") = Nombre
            dtImagen.Rows(i - 1).Item("Imagen") = PictureBox1.Tag
            dtImagen.Rows(i - 1).Item("FechaCreacion") = FechaCreacion
            dtImagen.Rows(i - 1).Item("FechaModificacion") = FechaModificacion

            i = i + 1
        Next

        For Each archivoImagen In di.GetFiles("*.png")
            Nombre = archivoImagen.Name
            FechaCreacion = archivoImagen.CreationTime
            FechaModificacion = archivoImagen.LastWriteTime
            MostrarImagen(archivoImagen.FullName)
            PictureBox1.Tag = SentCompra.ImageToByteArray(PictureBox1.Image)

            fila = dtImagen.NewRow
            dtImagen.Rows.Add(fila)
            dtImagen.Rows(i - 1).Item("Nombre") = Nombre
            dtImagen.Rows(i - 1).Item("Imagen") = PictureBox1.Tag
            dtImagen.Rows(i - 1).Item("FechaCreacion") = FechaCreacion
            dtImagen.Rows(i - 1).Item("FechaModificacion") = FechaModificacion

            i = i + 1
        Next

        ' i ends one past the number of rows. For 2 .jpg and 1 .png, i reaches 4 and the message
        ' reports 3.
        Mensaje("Se han cargado " & i - 1 & " Imagenes.", Nothing)

    End Sub

    Private Sub MakeTable()
        dtImagen = New Data.DataTable("dtImagen")
        Dim nombre As New DataColumn("Nombre", GetType(System.String))
        ' The Imagen column holds Byte() values, matching what ImageToByteArray returns and what
        ' is stored in PictureBox1.Tag.
        Dim imagen As New DataColumn("Imagen", GetType(System.Byte()))
        Dim FechaCreacion As New DataColumn("FechaCreacion", GetType(System.String))
        Dim FechaModificacion As New DataColumn("FechaModificacion", GetType(System.String))
        dtImagen.Columns.Add(nombre)
        dtImagen.Columns.Add(imagen)
        dtImagen.Columns.Add(FechaCreacion)
        dtImagen.Columns.Add(FechaModificacion)

    End Sub

    Private Sub CargarImagen_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Counts MOVIIMAGENDET images whose CODIMAGEN has no row in MOVIIMAGENMOVI. If at least
        ' one exists, DigCompra_Ultimo opens modally before the form finishes closing, and it is
        ' disposed once it returns.
        Dim cant As Double = funcion.ExecuteScalar_Dig("SELECT COUNT(CODIMAGEN) FROM MOVIIMAGENDET WHERE CODIMAGEN NOT IN (SELECT CODIMAGEN FROM MOVIIMAGENMOVI)")
        If cant > 0 Then
            Dim ms As New Stock.DigCompra_Ultimo
            ms.ShowDialog()
            ms.Dispose()
        End If
    End Sub
End Class
