' Presents a borderless account picker: account rows are loaded into four index-aligned list
' boxes, the user types a prefix that is matched in the list for the chosen sort order, and the
' form closes with OK only when that search matched. Skin builds the custom title strip, a 2-pixel
' frame and two colour pickers whose colours drive a diagonal gradient background. On Load the
' default order is checked, which triggers the first data load, and Configuraciones then applies
' the saved order and colours from ElriVo.xml. The Closing handler sets the DialogResult and
' writes the order and colours back. CargarConoSinAsentables supplies the query suffix before
' loading, and ResultadoBusqueda exposes the selected code and number.
Imports System.IO
Imports System.Xml

''' <summary>
''' Selection state lives in the list boxes and in encontrado; every handler moves the lists
''' together by index, so row i must be the same account in all four.
''' </summary>
Public Class BuscarCuenta

    Private sentFuncion As New Funcion.Funcion
    Dim veces As Integer = 1
    Dim codusu As New Funcion.Funcion

    ''' <summary>
    ''' Skin runs after InitializeComponent, so the sizes it reads from Me.Size are the designer's
    ''' and the controls it configures already exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Skin()
    End Sub

#Region " Skin "

    Sub Skin()

        ' Images come from the resources of the type Madre rather than this form's own, so each
        ' key read below must exist there; ResourceManager.GetObject returns Nothing for a missing
        ' key, which leaves that image empty.
        Dim r As New System.Resources.ResourceManager(GetType(Madre))
        PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImagenEncabezado
        '
        ImagenEncabezado.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        ImagenEncabezado.Cursor = System.Windows.Forms.Cursors.Default
        ImagenEncabezado.Image = CType(r.GetObject("ImagenEncabezado.Image"), System.Drawing.Image)
        ImagenEncabezado.Location = New System.Drawing.Point(0, 0)
        ImagenEncabezado.Name = "ImagenEncabezado"
        ' Width is taken once from the current form width; the Left and Right anchor then keep the
        ' strip stretched on later resizes.
        ImagenEncabezado.Size = New System.Drawing.Size(Me.Size.Width, 19)
        ImagenEncabezado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        ImagenEncabezado.TabIndex = 5
        ImagenEncabezado.TabStop = False
        '
        'btnMaximizar1
        '
        btnMaximizar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar1.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar1.Image = CType(r.GetObject("btnMaximizar1.Image"), System.Drawing.Image)
        btnMaximizar1.Location = New System.Drawing.Point(18, 0)
        btnMaximizar1.Name = "btnMaximizar1"
        btnMaximizar1.Size = New System.Drawing.Size(19, 19)
        btnMaximizar1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMaximizar1.TabIndex = 13
        btnMaximizar1.TabStop = False
        '
        'btnCerrar
        '
        btnCerrar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnCerrar.Cursor = System.Windows.Forms.Cursors.Default
        btnCerrar.Image = CType(r.GetObject("btnCerrar.Image"), System.Drawing.Image)
        btnCerrar.Location = New System.Drawing.Point(Me.Size.Width - 20, 0)
        btnCerrar.Name = "btnCerrar"
        btnCerrar.Size = New System.Drawing.Size(20, 19)
        btnCerrar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnCerrar.TabIndex = 12
        btnCerrar.TabStop = False
        '
        'btnMinimizar
        '
        btnMinimizar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMinimizar.Cursor = System.Windows.Forms.Cursors.Arrow
        btnMinimizar.Image = CType(r.GetObject("btnMinimizar.Image"), System.Drawing.Image)
        btnMinimizar.Location = New System.Drawing.Point(0, 0)
        btnMinimizar.Name = "btnMinimizar"
        btnMinimizar.Size = New System.Drawing.Size(19, 19)
        btnMinimizar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMinimizar.TabIndex = 10
        btnMinimizar.TabStop = False
        '
        'btnMaximizar2
        '
        btnMaximizar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar2.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar2.Image = CType(r.GetObject("btnMaximizar2.Image"), System.Drawing.Image)
        btnMaximizar2.Location = New System.Drawing.Point(18, 0)
        btnMaximizar2.Name = "btnMaximizar2"
        btnMaximizar2.Size = New System.Drawing.Size(19, 19)
        btnMaximizar2.TabIndex = 9
        btnMaximizar2.TabStop = False
        btnMaximizar2.Visible = False
        '
        'PanBtn
        '
        PanBtn.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        PanBtn.Cursor = System.Windows.Forms.Cursors.Default
        PanBtn.Location = New System.Drawing.Point(Me.Size.Width - 19, 0)
        PanBtn.Name = "PanBtn"
        PanBtn.Size = New System.Drawing.Size(19, 19)
        PanBtn.TabIndex = 14
        '
        'lblNombre
        '
        lblNombre.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblNombre.ForeColor = System.Drawing.Color.White
        lblNombre.Image = CType(r.GetObject("lblNombre.Image"), System.Drawing.Image)
        lblNombre.Location = New System.Drawing.Point(20, 1)
        lblNombre.Name = "lblNombre"
        lblNombre.Size = New System.Drawing.Size(180, 16)
        lblNombre.TabIndex = 16
        lblNombre.Text = "Buscar Cuentas"
        '
        'PictureBox6
        '
        PictureBox6.BackColor = System.Drawing.Color.Transparent
        PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PictureBox6.Cursor = System.Windows.Forms.Cursors.Default
        PictureBox6.Image = CType(r.GetObject("PictureBox6.Image"), System.Drawing.Image)
        PictureBox6.Location = New System.Drawing.Point(0, 0)
        PictureBox6.Name = "PictureBox6"
        PictureBox6.Size = New System.Drawing.Size(19, 19)
        PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        PictureBox6.TabIndex = 15
        PictureBox6.TabStop = False
        '
        'Linea1
        '
        Linea1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Linea1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Linea1.Location = New System.Drawing.Point(0, 0)
        Linea1.Name = "Linea1"
        ' Three 2-pixel dark grey labels draw the frame that FormBorderStyle.None removes: Linea1
        ' on the left, Linea2 on the right and Linea3 along the bottom.
        Linea1.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea1.TabIndex = 272
        '
        'Linea2
        '
        Linea2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Linea2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea2.Cursor = System.Windows.Forms.Cursors.SizeWE
        ' For a 400 x 300 form Linea2 starts at x = 398 and Linea3 at y = 298, so each sits on the
        ' last two pixels; their anchors keep them there when the form is resized.
        Linea2.Location = New System.Drawing.Point(Me.Size.Width - 2, 0)
        Linea2.Name = "Linea2"
        Linea2.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea2.TabIndex = 273
        '
        'Linea3
        '
        Linea3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Linea3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea3.Cursor = System.Windows.Forms.Cursors.SizeNS
        Linea3.Location = New System.Drawing.Point(0, Me.Size.Height - 2)
        Linea3.Name = "Linea3"
        Linea3.Size = New System.Drawing.Size(Me.Size.Width, 2)
        Linea3.TabIndex = 274
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        ' The two pickers sit at opposite corners, matching the start and end of the
        ' ForwardDiagonal gradient painted in OnPaintBackground; these colours are only defaults
        ' until Configuraciones applies saved ones.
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
        ' Offset 13 from each edge, so on a 400 x 300 form the 12-pixel picker covers x 387 to 398
        ' and y 287 to 298, just inside the frame lines.
        Me.BottomRightColor.Location = New System.Drawing.Point(Me.Size.Width - 13, Me.Size.Height - 13)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 278
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'BuscarCuenta
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(Me.Size.Width, Me.Size.Height)
        ' Controls added earlier are higher in the z-order, so lblNombre, added before
        ' ImagenEncabezado, is drawn above the stretched title strip.
        Me.Controls.Add(Linea3)
        Me.Controls.Add(Linea2)
        Me.Controls.Add(Linea1)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(lblNombre)
        Me.Controls.Add(ImagenEncabezado)
        Me.Controls.Add(btnCerrar)
        ' With no system border the form has no title bar or frame of its own; the strip and frame
        ' lines set up above stand in for them.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Text = "BuscarCodigo Cuentas"
        Me.ResumeLayout(False)

    End Sub

#End Region

#Region "Codigo creador"

#Region "Colores del formulario"
    ''' <summary>
    ''' Keeps the colour names; the Closing handler writes the current colours. Refresh repaints the
    ''' whole gradient with the new colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Make the backdrop refresh 
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' The base method is not called, so BackColor is never painted and the gradient covers the
    ''' whole client area instead.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim b As System.Drawing.Brush

        Try

            ' ForwardDiagonal blends from TopLeftColor at the top-left corner to BottomRightColor
            ' at the bottom-right across the current ClientRectangle.
            b = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' Paint a rectangle using the brush. 
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch
        Finally

            ' Any exception while building the brush or filling is swallowed, leaving that pass
            ' unpainted; b stays Nothing if the constructor failed, hence the check before
            ' Dispose.
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' A full Refresh is needed because the gradient is computed from the whole ClientRectangle;
    ''' repainting only the newly exposed area would leave the old gradient over the rest.
    ''' </summary>
    Private Sub BuscarCodigoCuenta_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
#End Region


    Dim b As Integer

    ''' <summary>
    ''' Declared As Object, so every property set on these in Skin is late-bound and resolved only
    ''' when Skin runs.
    ''' </summary>
    Dim ImagenEncabezado As Object = New System.Windows.Forms.PictureBox
    Dim btnMaximizar1 As Object = New System.Windows.Forms.PictureBox
    Dim btnCerrar As Object = New System.Windows.Forms.PictureBox
    Dim btnMinimizar As Object = New System.Windows.Forms.PictureBox
    Dim btnMaximizar2 As Object = New System.Windows.Forms.PictureBox
    Dim PanBtn As Object = New System.Windows.Forms.Panel
    Dim lblNombre As Object = New System.Windows.Forms.Label
    Dim PictureBox6 As Object = New System.Windows.Forms.PictureBox
    Dim Linea1 As Object = New System.Windows.Forms.Label
    Dim Linea2 As Object = New System.Windows.Forms.Label
    Dim Linea3 As Object = New System.Windows.Forms.Label
    Dim dr As System.Data.SqlClient.SqlDataReader
    ''' <summary>
    ''' Suffix appended to the company code in every account query; it must be set through
    ''' CargarConoSinAsentables before Load, since Load triggers the first query.
    ''' </summary>
    Private ConoSinAsentables As String
    Dim Direccion As Object
    Dim Tira As String
    ''' <summary>
    ''' Number of rows loaded by the latest Cargar_Datos call.
    ''' </summary>
    Dim items As Integer = 0
    ''' <summary>
    ''' True when the latest non-empty search matched in the list for the checked order;
    ''' Cargar_Datos resets it and the Closing handler turns it into the DialogResult.
    ''' </summary>
    Dim encontrado As Boolean
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Supplies the data reader for each order change; Cargar_Datos consumes and closes it.
    ''' </summary>
    Dim funcionBuscarcuenta As New Funcion.Funcion

#Region "Busqueda secuencial"

    ''' <summary>
    ''' FindString is a case-insensitive prefix match that returns the first matching index, or -1.
    ''' Only the list for the checked order is searched, so encontrado reflects that list alone.
    ''' Selecting the match syncs the other lists through lstDetalle2_SelectedIndexChanged.
    ''' </summary>
    Private Sub FindMyString(ByVal searchString As String)

        Dim index1, index2, index3 As Integer
        ' An empty search leaves encontrado and the current selection as they were; limpiar relies
        ' on this when it clears the search box.
        If searchString <> String.Empty Then
            If ordenDescripcion.Checked = True Then
                index1 = lstDetalle1.FindString(searchString)
                If index1 <> -1 Then
                    lstDetalle1.SetSelected(index1, True)
                    encontrado = True
                Else
                    encontrado = False
                End If
            End If

        If ordenCodigo.Checked = True Then
            index2 = lstDetalle2.FindString(searchString)
            If index2 <> -1 Then
                lstDetalle2.SetSelected(index2, True)
                encontrado = True
            Else
                encontrado = False
            End If
        End If

        If ordenSubCuenta.Checked = True Then
            index3 = lstDetalle3.FindString(searchString)
            If index3 <> -1 Then
                lstDetalle3.SetSelected(index3, True)
                encontrado = True
            Else
                encontrado = False
            End If
        End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the four lists in lockstep, one entry per row in each. Row i in every list is the same
    ''' account, and lstDetalle2_SelectedIndexChanged and ResultadoBusqueda rely on this. A DBNull in any
    ''' column fails the String assignment. The Finally still closes the reader, and rows already
    ''' added stay in the lists.
    ''' </summary>
    Sub Cargar_Datos(ByRef dr As System.Data.SqlClient.SqlDataReader)
        Dim sDes As String
        Dim sNum As String
        Dim snCodCuenta As String 'AGREGADO
        Dim sSubCuenta As String 'AGREGADO
        Try
            ' The lists are not cleared here; callers run limpiar first, otherwise a reload would
            ' append a second copy of every row while items counted only the new ones.
            items = 0
            While dr.Read
                ' The reader returned by BuscarCuenta must have the columns DesCuenta, NumCuenta,
                ' SubCuenta and CodCuenta, or the SqlDataReader indexer throws
                ' IndexOutOfRangeException.
                sDes = dr("DesCuenta")
                sNum = dr("NumCuenta")
                sSubCuenta = dr("SubCuenta") 'AGREGADO
                snCodCuenta = dr("CodCuenta") 'AGREGADO
                lstDetalle1.Items.Add(sDes.Trim)
                lstDetalle2.Items.Add(sNum.Trim)
                lstDetalle3.Items.Add(sSubCuenta.Trim)
                lstDetalle4.Items.Add(snCodCuenta.Trim)
                items = items + 1
            End While
        Finally
            dr.Close()
        End Try
        ' A freshly loaded list has no match yet, so closing before typing anything yields Cancel.
        encontrado = False
    End Sub

    Public ReadOnly Property ResultadoBusqueda() As parametros
        Get
            Dim res As parametros = New parametros

            ' lstDetalle4 holds CodCuenta and lstDetalle2 NumCuenta for the same row. CLng of
            ' Nothing is 0, so with no selection both fields are 0; text such as 1101 gives 1101,
            ' and non-numeric text throws InvalidCastException.
            res.CodBuscarCuenta = CLng(lstDetalle4.SelectedItem)
            res.NumBuscarCuenta = CLng(lstDetalle2.SelectedItem)
            Return res
        End Get
    End Property

    Private Sub txtBuscarCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress, txtResultado.KeyPress, txtBuscarCodigo.KeyPress, lstDetalle4.KeyPress, lstDetalle3.KeyPress, lstDetalle2.KeyPress, lstDetalle1.KeyPress, TopLeftColor.KeyPress, BottomRightColor.KeyPress
        Dim tecla As Short
        ' 27 is Escape, which closes the form; the Closing handler then sets DialogResult from
        ' encontrado, so Escape after a successful match still reports OK.
        tecla = Asc(e.KeyChar)
        If tecla = 27 Then
            Me.Close()
        End If
        ' A NUL character is marked handled so the focused control ignores it.
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Whichever visible list changed passes its late-bound SelectedIndex to all four, keeping them
    ''' on one row. An index of -1 clears the selection everywhere, and a list with fewer rows than
    ''' the sender would throw ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub lstDetalle2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDetalle2.SelectedIndexChanged, lstDetalle1.SelectedIndexChanged, lstDetalle3.SelectedIndexChanged
        lstDetalle1.SelectedIndex = sender.selectedindex
        lstDetalle2.SelectedIndex = sender.SelectedIndex
        lstDetalle3.SelectedIndex = sender.SelectedIndex
        ' Moving lstDetalle4 raises lstDetalle4_SelectedIndexChanged, which is how txtResultado
        ' comes to hold the selected CodCuenta.
        lstDetalle4.SelectedIndex = sender.SelectedIndex

    End Sub

    Private Sub lstDetalle4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDetalle4.SelectedIndexChanged
        ' With no selection SelectedItem is Nothing, which leaves the box empty.
        txtResultado.Text = lstDetalle4.SelectedItem
    End Sub

    Private Sub lstDetalle1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDetalle1.Click, lstDetalle3.Click, lstDetalle2.Click
        ' Setting the text raises TextChanged, so FindMyString re-runs against the list for the
        ' checked order and sets encontrado from that search.
        txtBuscarCodigo.Text = sender.SelectedItem
        txtBuscarCodigo.Focus()
    End Sub

    Private Sub txtBuscarCodigo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscarCodigo.TextChanged
        ' Each keystroke reselects the first prefix match, which in turn moves all four lists and
        ' updates txtResultado.
        FindMyString(txtBuscarCodigo.Text)
    End Sub

    Private Sub lstDetalle1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstDetalle2.KeyUp, lstDetalle1.KeyUp, lstDetalle3.KeyUp
        ' Enter closes the active form whether or not a match exists; txtResultado is refreshed
        ' only on a match, and the Closing handler turns encontrado into OK or Cancel.
        If e.KeyCode = Keys.Enter Then
            If encontrado = True Then
                txtResultado.Text = lstDetalle4.SelectedItem
                System.Windows.Forms.Form.ActiveForm.Close()
            Else
                System.Windows.Forms.Form.ActiveForm.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys in the search box move through lstDetalle1 only. The other lists follow through
    ''' lstDetalle2_SelectedIndexChanged. With no selection (index -1), Down goes to row 0 and Up does nothing.
    ''' </summary>
    Private Sub txtBuscarCodigo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscarCodigo.KeyUp
        If e.KeyCode = Keys.Up Then
            If lstDetalle1.SelectedIndex > 0 Then
                lstDetalle1.SetSelected(lstDetalle1.SelectedIndex - 1, True)
            End If
        End If
        If e.KeyCode = Keys.Down Then
            ' With 5 items and row 4 selected the test is 4 > 4, which fails, so Down stops at the
            ' last row; with no selection it is 4 > -1, which selects row 0.
            If lstDetalle1.Items.Count - 1 > lstDetalle1.SelectedIndex Then
                lstDetalle1.SetSelected(lstDetalle1.SelectedIndex + 1, True)
            End If
        End If

        ' Enter behaves as in lstDetalle1_KeyUp: it always closes, and only a match updates
        ' txtResultado first.
        If e.KeyCode = Keys.Enter Then
            If encontrado = True Then
                txtResultado.Text = lstDetalle4.SelectedItem
                System.Windows.Forms.Form.ActiveForm.Close()
            Else
                System.Windows.Forms.Form.ActiveForm.Close()
            End If
        End If

    End Sub

#End Region

#Region "Grabar ultimas configuraciones"
    ''' <summary>
    ''' Reads the saved order and colours from ElriVo.xml next to the executable. The file must
    ''' contain configuration/Usuario, and every "add" child must carry both key and value
    ''' attributes, or this throws.
    ''' </summary>
    Sub Configuraciones()
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim listFiles As New System.IO.FileInfo(Path.GetDirectoryName(asm.Location) & "\ElriVo.xml")
        Dim XmlDoc As New XmlDocument()
        ' With no resolver, loading does not fetch external DTDs or entities the file may
        ' reference.
        XmlDoc.XmlResolver = Nothing

        XmlDoc.Load(listFiles.FullName)
        ' Iterates the child nodes of the first Usuario element; comments and elements of other
        ' names are skipped by the add test below.
        For Each xmlnode As XmlNode In XmlDoc("configuration")("Usuario")

            If xmlnode.Name = "add" Then
                If xmlnode.Attributes.GetNamedItem("key").Value = "BuscarCuenta" Then
                    ' A value other than 1, 2 or 3 leaves the order chosen in Load. Checking a
                    ' different order raises its CheckedChanged, which clears the lists and
                    ' queries again.
                    If xmlnode.Attributes.GetNamedItem("value").Value = "1" Then
                        ordenDescripcion.Checked = True
                    End If
                    If xmlnode.Attributes.GetNamedItem("value").Value = "2" Then
                        ordenCodigo.Checked = True
                    End If

                    If xmlnode.Attributes.GetNamedItem("value").Value = "3" Then
                        ordenSubCuenta.Checked = True
                    End If
                End If

                If xmlnode.Attributes.GetNamedItem("key").Value = "BuscarCuentaColor1" Then
                    ' ColorGuardado restores named colours such as SteelBlue. A custom colour's
                    ' Name is its hex ARGB text, which ColorGuardado reads back.
                    TopLeftColor.Color = ColorGuardado(xmlnode.Attributes.GetNamedItem("value").Value.ToString)

                End If

                If xmlnode.Attributes.GetNamedItem("key").Value = "BuscarCuentaColor2" Then
                    ' Setting a picker's colour raises ColorChanged, which repaints the gradient
                    ' with it.
                    BottomRightColor.Color = ColorGuardado(xmlnode.Attributes.GetNamedItem("value").Value.ToString)

                End If
            End If
        Next

    End Sub
#End Region


    Private Sub BuscarCodigoCuenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' DialogResult depends only on encontrado, so Enter, Escape or any other close gives OK
        ' after a match and Cancel otherwise.
        If encontrado = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim listFiles As New System.IO.FileInfo(Path.GetDirectoryName(asm.Location) & "\ElriVo.xml")
        Dim XmlDoc As New XmlDocument()
        XmlDoc.XmlResolver = Nothing

        ' The file is read again rather than kept from Configuraciones, so other entries are
        ' written back as they are on disk at closing time.
        XmlDoc.Load(listFiles.FullName)

        For Each xmlnode As XmlNode In XmlDoc("configuration")("Usuario")
            If xmlnode.Name = "add" Then
                ' Only existing add entries are updated; a key missing from the file is not
                ' created, and if no order is checked its value stays unchanged.
                If xmlnode.Attributes.GetNamedItem("key").Value = "BuscarCuenta" Then

                    If ordenDescripcion.Checked = True Then
                        xmlnode.Attributes.GetNamedItem("value").Value = "1"
                    End If

                    If ordenCodigo.Checked = True Then
                        xmlnode.Attributes.GetNamedItem("value").Value = "2"
                    End If

                    If ordenSubCuenta.Checked = True Then
                        xmlnode.Attributes.GetNamedItem("value").Value = "3"
                    End If
                End If

                If xmlnode.Attributes.GetNamedItem("key").Value = "BuscarCuentaColor1" Then

                    xmlnode.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString

                End If

                If xmlnode.Attributes.GetNamedItem("key").Value = "BuscarCuentaColor2" Then

                    xmlnode.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString

                End If
            End If
        Next

        ' Written on every close, whatever the DialogResult.
        XmlDoc.Save(listFiles.FullName)


    End Sub

    Private Sub BuscarCodigoCuenta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtResultado.Text = ""
        Me.txtBuscarCodigo.Text = ""
        ' Checking Descripcion raises its CheckedChanged when it was not already checked, which
        ' runs the first query with the current ConoSinAsentables; Configuraciones may then switch
        ' to the saved order and query again.
        Me.ordenDescripcion.Checked = True
        AsignarEventos(Me)
        ' The codes list stays hidden; it only carries CodCuenta alongside the visible lists and
        ' feeds txtResultado and ResultadoBusqueda.
        Me.lstDetalle4.Visible = False
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Clears all four lists together so their indexes stay aligned; clearing txtBuscarCodigo
    ''' raises TextChanged, which FindMyString ignores for empty text.
    ''' </summary>
    Sub limpiar()
        lstDetalle1.Items.Clear()
        lstDetalle2.Items.Clear()
        lstDetalle3.Items.Clear()
        lstDetalle4.Items.Clear()
        txtBuscarCodigo.Text = ""
        txtResultado.Text = ""
    End Sub

    Sub CargarConoSinAsentables(ByVal dato As String)
        ' Takes effect at the next order change; lists already loaded are not queried again.
        ConoSinAsentables = dato
    End Sub

#Region "ordenees de argumentos"

    Private Sub ordenDescripcion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ordenDescripcion.CheckedChanged
        limpiar()
        ' Order 1 matches the value 1 that Configuraciones and the Closing handler store under the
        ' BuscarCuenta key; all three handlers pass the same column and table names and differ
        ' only in this number.
        Cargar_Datos(funcionBuscarcuenta.BuscarCuenta(CStr(EmpCodigo) & ConoSinAsentables, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))
        Me.txtBuscarCodigo.Focus()
    End Sub

    Private Sub ordenCodigo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ordenCodigo.CheckedChanged
        limpiar()
        Cargar_Datos(funcionBuscarcuenta.BuscarCuenta(CStr(EmpCodigo) & ConoSinAsentables, 2, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))
        Me.txtBuscarCodigo.Focus()
    End Sub

    Private Sub ordenSubCuenta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ordenSubCuenta.CheckedChanged
        limpiar()
        ' Order 3 pairs with FindMyString searching lstDetalle3, the SubCuenta list, while
        ' ordenSubCuenta is checked.
        Cargar_Datos(funcionBuscarcuenta.BuscarCuenta(CStr(EmpCodigo) & ConoSinAsentables, 3, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))
        Me.txtBuscarCodigo.Focus()
    End Sub
#End Region

#End Region

End Class
