' A borderless search dialog that loads rows of description, number and code into three parallel
' list boxes and lets the user type to jump to the first matching entry. The three lists stay on
' one shared selection. The hidden code list feeds txtResultado, and callers read the choice
' through ResultadoBusqueda once the form closes. Skin draws a custom header and border after
' InitializeComponent, and the background is a diagonal gradient between two colour pickers. The
' sort order and both colours are read from ElriVo.xml on Load and written back on Closing, where
' encontrado decides between DialogResult OK and Cancel.
Option Strict Off
Option Explicit On 

Imports System.Reflection
Imports System.IO
Imports System.Xml

Public Class BuscarCodigo
    Dim sentFuncion As New Funcion.Funcion
    Dim veces As Integer = 1
    Dim codusu As New Funcion.Funcion
    Dim auxiliar As Integer

    ''' <summary>
    ''' The chrome controls are declared As Object, so every property set on them in Skin is
    ''' late-bound, which Option Strict Off allows; a misspelt member only fails at run time.
    ''' </summary>
    Dim ImagenEncabezado As Object = New PictureBox()
    Dim btnMaximizar1 As Object = New PictureBox()
    Dim btnCerrar As Object = New PictureBox()
    Dim btnMinimizar As Object = New PictureBox()
    Dim btnMaximizar2 As Object = New PictureBox()
    Dim PanBtn As Object = New Panel()
    Dim lblNombre As Object = New Label()
    Dim PictureBox6 As Object = New PictureBox()
    Dim Linea1 As Object = New Label()
    Dim Linea2 As Object = New Label()
    Dim Linea3 As Object = New Label()
    ' Campos de buscar  
    Dim dr As SqlClient.SqlDataReader
    Dim ConoSinAsentables As String    'Dominio de codigos q tiene una cuenta
    ''' <summary>
    ''' ordenDescripcion_CheckedChanged passes this text unchanged to Buscar_Datos on every reload,
    ''' so callers must set it before the order option can change.
    ''' </summary>
    Public sentencia_where As String = ""    ' Saco la sentencia where para cargar el datagrid con registros
    Dim Direccion As Object, Tira As String
    ''' <summary>
    ''' Rows added by the last Cargar_Datos call; reset to 0 at its start and left untouched by
    ''' Cargar_Datos_Nuevo.
    ''' </summary>
    Dim items As Integer = 0
    ''' <summary>
    ''' Drives the outcome: Closing turns True into DialogResult OK and False into Cancel, and Enter
    ''' or double-click copy the selection into txtResultado only when it is True. FindMyString sets
    ''' it, and each load and ESC reset it to False.
    ''' </summary>
    Dim encontrado As Boolean     ' Pregunta si encontro alguno que empiece con lo escrito
    ''' <summary>
    ''' Refreshed from the pickers' colour names in ColorChanged.
    ''' </summary>
    Dim Color1, Color2 As String   ' preguinta que color tiene seleccionado, si lo tiene cambiado
    Dim funcionbuscarcuenta As New Funcion.Funcion   ' FUNCION QUE OBTIENE LAS CUENTAS EN CUALQUIERA DE LOS CAMPOS
    'EN LUGAR DE CREAR UNA FUNCION QUE OBTENGA SOLO LAS CUENTAS SE CREO QUE DIERA LA POSIBIMIDAD DE BUSCAR 
    ' EN CUALQUIER OTRO CAMPO

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Skin places its controls from Me.Size as it stands here, so it must run after
        ' InitializeComponent; later resizes depend on the anchors it sets.
        Skin()
    End Sub

    Public Sub Skin()
        ' GetObject returns Nothing for a resource name that is absent, which leaves that control
        ' without an image instead of failing.
        Dim Resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Madre))

        PanBtn.SuspendLayout()
        Me.SuspendLayout()

        ' Anchored on both sides, the 19-pixel header strip stretches with the form width; its
        ' height stays fixed.
        ImagenEncabezado.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        ImagenEncabezado.Cursor = System.Windows.Forms.Cursors.Default
        ImagenEncabezado.Image = CType(Resources.GetObject("ImagenEncabezado.Image"), System.Drawing.Image)
        ImagenEncabezado.Location = New System.Drawing.Point(0, 0)
        ImagenEncabezado.Name = "ImagenEncabezado"
        ImagenEncabezado.Size = New System.Drawing.Size(Me.Size.Width, 19)
        ImagenEncabezado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        ImagenEncabezado.TabIndex = 5
        ImagenEncabezado.TabStop = False

        btnMaximizar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar1.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar1.Image = CType(Resources.GetObject("btnMaximizar1.Image"), System.Drawing.Image)
        btnMaximizar1.Location = New System.Drawing.Point(18, 0)
        btnMaximizar1.Name = "btnMaximizar1"
        btnMaximizar1.Size = New System.Drawing.Size(19, 19)
        btnMaximizar1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMaximizar1.TabIndex = 13
        btnMaximizar1.TabStop = False

        btnCerrar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnCerrar.Cursor = System.Windows.Forms.Cursors.Default
        btnCerrar.Image = CType(Resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
        ' The close image is 20 wide, so Width - 20 puts it flush with the right edge; on a
        ' 400-wide form it starts at x = 380.
        btnCerrar.Location = New System.Drawing.Point(Me.Size.Width - 20, 0)
        btnCerrar.Name = "btnCerrar"
        btnCerrar.Size = New System.Drawing.Size(20, 19)
        btnCerrar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnCerrar.TabIndex = 12
        btnCerrar.TabStop = False

        btnMinimizar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMinimizar.Cursor = System.Windows.Forms.Cursors.Arrow
        btnMinimizar.Image = CType(Resources.GetObject("btnMinimizar.Image"), System.Drawing.Image)
        btnMinimizar.Location = New System.Drawing.Point(0, 0)
        btnMinimizar.Name = "btnMinimizar"
        btnMinimizar.Size = New System.Drawing.Size(19, 19)
        btnMinimizar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMinimizar.TabIndex = 10
        btnMinimizar.TabStop = False

        btnMaximizar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar2.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar2.Image = CType(Resources.GetObject("btnMaximizar2.Image"), System.Drawing.Image)
        btnMaximizar2.Location = New System.Drawing.Point(18, 0)
        btnMaximizar2.Name = "btnMaximizar2"
        btnMaximizar2.Size = New System.Drawing.Size(19, 19)
        btnMaximizar2.TabIndex = 9
        btnMaximizar2.TabStop = False
        btnMaximizar2.Visible = False

        PanBtn.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        PanBtn.Cursor = System.Windows.Forms.Cursors.Default
        PanBtn.Location = New System.Drawing.Point(Me.Size.Width - 19, 0)
        PanBtn.Name = "PanBtn"
        PanBtn.Size = New System.Drawing.Size(19, 19)
        PanBtn.TabIndex = 14

        lblNombre.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblNombre.ForeColor = System.Drawing.Color.White
        lblNombre.Image = CType(Resources.GetObject("lblNombre.Image"), System.Drawing.Image)
        lblNombre.Location = New System.Drawing.Point(20, 1)
        lblNombre.Name = "lblNombre"
        lblNombre.Size = New System.Drawing.Size(180, 16)
        lblNombre.TabIndex = 16
        lblNombre.Text = "Buscar"

        PictureBox6.BackColor = System.Drawing.Color.Transparent
        PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PictureBox6.Cursor = System.Windows.Forms.Cursors.Default
        PictureBox6.Image = CType(Resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        PictureBox6.Location = New System.Drawing.Point(0, 0)
        PictureBox6.Name = "PictureBox6"
        PictureBox6.Size = New System.Drawing.Size(19, 19)
        PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        PictureBox6.TabIndex = 15
        PictureBox6.TabStop = False

        ' The three 2-pixel dark grey lines form the left, right and bottom border; their anchors
        ' make them stretch as the form is resized.
        Linea1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Linea1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Int32), CType(CType(64, Byte), Int32), CType(CType(64, Byte), Int32))
        Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Linea1.Location = New System.Drawing.Point(0, 0)
        Linea1.Name = "Linea1"
        Linea1.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea1.TabIndex = 272


        Linea2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Linea2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Int32), CType(CType(64, Byte), Int32), CType(CType(64, Byte), Int32))
        Linea2.Cursor = System.Windows.Forms.Cursors.SizeWE
        ' Width - 2 with a width of 2 fills the last two pixel columns, e.g. x = 398 and 399 on a
        ' 400-wide form.
        Linea2.Location = New System.Drawing.Point(Me.Size.Width - 2, 0)
        Linea2.Name = "Linea2"
        Linea2.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea2.TabIndex = 273

        Linea3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Linea3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Int32), CType(CType(64, Byte), Int32), CType(CType(64, Byte), Int32))
        Linea3.Cursor = System.Windows.Forms.Cursors.SizeNS
        Linea3.Location = New System.Drawing.Point(0, Me.Size.Height - 2)
        Linea3.Name = "Linea3"
        Linea3.Size = New System.Drawing.Size(Me.Size.Width, 2)
        Linea3.TabIndex = 274

        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
        ' At y = 19 this picker sits just below the 19-pixel header.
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
        ' Width - 13 and Height - 13 with a size of 12 leave a one-pixel gap from the bottom-right
        ' corner; the anchor keeps it there on resize.
        Me.BottomRightColor.Location = New System.Drawing.Point(Me.Size.Width - 13, Me.Size.Height - 13)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 278
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'BuscarCodigo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        ' This flat colour only shows if OnPaintBackground fails, since that override paints the
        ' whole client area itself.
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Int32), CType(CType(230, Byte), Int32), CType(CType(230, Byte), Int32))
        Me.ClientSize = New System.Drawing.Size(Me.Size.Width, Me.Size.Height)
        ' A control added earlier sits higher in the z-order, so lblNombre is added before
        ' ImagenEncabezado to keep the title above the header strip; reordering these adds changes
        ' which control covers which.
        Me.Controls.Add(Linea3)
        Me.Controls.Add(Linea2)
        Me.Controls.Add(Linea1)
        Me.Controls.Add(TopLeftColor)
        Me.Controls.Add(BottomRightColor)
        Me.Controls.Add(lblNombre)
        Me.Controls.Add(ImagenEncabezado)
        Me.Controls.Add(btnCerrar)
        ' With no system border or title bar, the header images and border lines are the only
        ' frame the user sees.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None

        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Refresh repaints the gradient with the new picker colour right away.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Does not call the base class: the gradient replaces the normal background fill.
    ''' LinearGradientBrush throws for an empty rectangle, e.g. a zero-height client area, and the
    ''' empty Catch swallows that so painting simply does nothing.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim cBrush As Brush

        Try
            'Create a brush from the class called LinearGradientBrush. LinearGradientBrush requires
            'a rectangle object, start color, end color, and the direction of the gradient.  In this
            'case, you want to use the ClientRectangle as an argument. You can use colors chosen by
            'the user by using the two ColorPickers in the toolbar.

            cBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(cBrush, Me.ClientRectangle)
        Catch

        Finally
            ' Is binds tighter than Not, so this tests that cBrush is not Nothing; it stays
            ' Nothing when the brush constructor threw.
            If (Not (cBrush) Is Nothing) Then
                cBrush.Dispose()
            End If
        End Try
    End Sub
    Private Sub BuscarCuenta_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Without this, a resize would repaint only the newly exposed strip, and the old gradient
        ' would stay stretched to the previous size.
        Me.Refresh()     ' el Refresh invoca a OnPaintBackground
    End Sub
    ''' <summary>
    ''' ListBox.FindString does a case-insensitive prefix match and returns the first matching index
    ''' or NoMatches. With items "Banco", "Caja", "Caja chica", typing "ca" selects index 1.
    ''' Selecting fires SelectedIndexChanged, which moves the other lists to the same row.
    ''' encontrado keeps the result of whichever block ran last.
    ''' </summary>
    Private Sub FindMyString(ByVal searchString As String)
        Dim searchIndex As Integer
        Dim searchIndex2 As Integer

        If searchString <> String.Empty Then   'if no characters have been entered then there is no point running the search.
            If Me.ordenDescripcion.Checked Then
                searchIndex = lstDetalle1.FindString(searchString)
                'follow code only executes if find is successful.
                If searchIndex <> ListBox.NoMatches Then
                    lstDetalle1.SetSelected(searchIndex, True)
                    encontrado = True
                Else : encontrado = False
                End If
            End If
        End If
        ' This block is outside the empty-text test, so in code order it also runs when the search
        ' text is empty.
        If Me.ordenCodigo.Checked Then
            searchIndex2 = lstDetalle2.FindString(searchString)
            If searchIndex2 <> ListBox.NoMatches Then
                lstDetalle2.SetSelected(searchIndex2, True)
                encontrado = True
            Else : encontrado = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Appends to the lists' Items rather than replacing them, so the lists must be empty and not
    ''' data-bound. A DBNull column cannot convert to String and throws, and the outer Catch shows
    ''' it; rows after that one are not loaded. The reader is closed in every case.
    ''' </summary>
    Public Sub Cargar_Datos(ByRef dr As SqlClient.SqlDataReader)
        ' Carga todos los datos que trae la consulta en las listas de la ventana 
        ' de busqueda. Si la descripcion empieza con ', ' se remueve esa parte.

        Try

            Dim descripcion As String
            Dim num_codigo As String
            Dim codigo As String

            Dim car As String
            items = 0
            While dr.Read

                descripcion = dr("Descripcion")
                num_codigo = dr("NumCodigo")
                codigo = dr("Codigo")

                Try
                    ' A description shorter than two characters makes Substring throw. The inner
                    ' Catch keeps it unchanged, so ", Caja " becomes "Caja" after Trim, while "A"
                    ' stays "A".
                    car = descripcion.Substring(0, 2)
                    If car = ", " Then descripcion = descripcion.Remove(0, 2)
                Catch ex As Exception

                End Try

                lstDetalle1.Items.Add(descripcion.Trim)
                lstDetalle2.Items.Add(num_codigo.Trim)
                lstDetalle4.Items.Add(codigo.Trim)
                items = items + 1
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()
        End Try
        encontrado = False
    End Sub

    ''' <summary>
    ''' All three lists bind to the same DataTable in the same form, so they share one
    ''' CurrencyManager and move to the same row together. Any binding error is shown in a message
    ''' box, and encontrado is reset either way.
    ''' </summary>
    Public Sub Cargar_Datos_Nuevo(ByVal dt As DataTable)
        ' Carga todos los datos que trae la consulta en las listas de la ventana 
        ' de busqueda.
        Try
            lstDetalle1.DataSource = dt
            lstDetalle2.DataSource = dt
            lstDetalle1.DisplayMember = "DESCRIPCION"
            lstDetalle2.DisplayMember = "NUMCODIGO"
            lstDetalle4.DisplayMember = "CODIGO"
            lstDetalle1.ValueMember = "DESCRIPCION"
            lstDetalle2.ValueMember = "NUMCODIGO"
            lstDetalle4.ValueMember = "CODIGO"
            ' Bound last: its SelectedIndexChanged reads SelectedValue, which needs the members set.
            lstDetalle4.DataSource = dt
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
        encontrado = False
    End Sub

#Region "Resultado Busqueda"

    ''' <summary>
    ''' CodBuscar is the Codigo and NumBuscar the NumCodigo of the chosen row, as copied in
    ''' lstDetalle4_SelectedIndexChanged. Both are empty strings after limpiar when nothing was
    ''' chosen. Read it after the dialog closes, and rely on it only when DialogResult is OK.
    ''' </summary>
    ReadOnly Property ResultadoBusqueda() As parametros

        Get
            'el valor de la propiedad la toma del contenido de las cajas de texto diseñadas para tal fin

            Dim res As New parametros
            res.CodBuscar = txtResultado.Text
            res.NumBuscar = txtResultado.Tag
            Return res

        End Get

    End Property

#End Region

    ''' <summary>
    ''' Wired to the form and to every input control, so ESC closes the dialog from anywhere.
    ''' Clearing encontrado first makes Closing return Cancel.
    ''' </summary>
    Private Sub txtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress, txtResultado.KeyPress, txtBuscar.KeyPress, lstDetalle1.KeyPress, lstDetalle2.KeyPress, lstDetalle4.KeyPress, TopLeftColor.KeyPress, BottomRightColor.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then  ' Presiono ESC
            encontrado = False
            Me.Close()
        End If
        If KeyAscii = 13 Then   ' Elimina que suene el bip al presionar ENTER
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Copies the sender's index to all three lists. Assigning the index a list already has raises
    ''' no new event, so the mutual updates settle after one round. On Error Resume Next skips any
    ''' assignment that fails, such as an index past the end of a shorter list.
    ''' </summary>
    Private Sub lstDetalle1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDetalle1.SelectedIndexChanged, lstDetalle2.SelectedIndexChanged
        On Error Resume Next
        lstDetalle1.SelectedIndex = sender.selectedindex

        'Selecciona el elemento Seleccionado de las Columnas.
        lstDetalle2.SelectedIndex = sender.SelectedIndex
        lstDetalle4.SelectedIndex = sender.SelectedIndex
    End Sub
    Private Sub lstDetalle4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDetalle4.SelectedIndexChanged
        ' A rebind or clear passes through index -1; skipping it keeps the last real result in
        ' txtResultado.
        If lstDetalle4.SelectedIndex >= 0 Then
            ' The Tag carries the NumCodigo next to the Codigo in Text; ResultadoBusqueda returns
            ' both.
            txtResultado.Text = lstDetalle4.SelectedValue
            txtResultado.Tag = lstDetalle2.SelectedValue
        End If
    End Sub

    Private Sub lstDetalle1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDetalle1.Click, lstDetalle2.Click
        ' Writing txtBuscar fires TextChanged, so FindMyString runs again and selects the first
        ' prefix match of the clicked value. Of two rows with the same description, clicking the
        ' second ends on the first. Focus returns to the text box so typing continues.
        txtBuscar.Text = sender.SelectedValue
        txtBuscar.Focus()
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        ' Each keystroke searches again from the start of the list.
        FindMyString(txtBuscar.Text)
    End Sub

    Private Sub lstDetalle1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstDetalle1.KeyUp, lstDetalle2.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            If encontrado Then
                Me.txtResultado.Text = Me.lstDetalle4.SelectedValue
                Me.txtResultado.Tag = Me.lstDetalle2.SelectedValue
                ' Form.ActiveForm is the form with focus, which is this dialog while its list
                ' receives the key; Closing then sets DialogResult from encontrado.
                Form.ActiveForm.Close()
            Else
                Form.ActiveForm.Close()
            End If
        End If

    End Sub
    ''' <summary>
    ''' The first Up block moves the selection and the later Up block copies the new row into
    ''' txtBuscar, which reruns the search. Both test SelectedIndex, so from index 1 the first moves
    ''' to 0 and the second takes its index-0 branch and writes item 0. At index 0 nothing moves,
    ''' but the text is still refreshed.
    ''' </summary>
    Private Sub txtBuscar_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscar.KeyUp
        'KeyCode referido a teclas flecha ^ arriba y v abajo.
        If (e.KeyCode = Windows.Forms.Keys.Up) Then
            If Me.lstDetalle1.SelectedIndex > 0 Then
                Me.lstDetalle1.SetSelected(Me.lstDetalle1.SelectedIndex - 1, True)
            End If
        End If

        If (e.KeyCode = Windows.Forms.Keys.Down) Then
            ' With 5 items, index 4 is the last, so Down stops there. With nothing selected (-1)
            ' it moves to row 0.
            If Me.lstDetalle1.Items.Count - 1 > Me.lstDetalle1.SelectedIndex Then
                Me.lstDetalle1.SetSelected(Me.lstDetalle1.SelectedIndex + 1, True)
                ' In code order the search box shows the number; otherwise it shows the
                ' description, matching the list FindMyString searches.
                If Me.ordenCodigo.Checked Then
                    Me.txtBuscar.Text = Me.lstDetalle2.SelectedValue
                Else
                    Me.txtBuscar.Text = Me.lstDetalle1.SelectedValue
                End If
            End If
        End If

        If (e.KeyCode = Windows.Forms.Keys.Up) Then
            If Me.lstDetalle1.SelectedIndex > 0 Then
                Me.lstDetalle1.SetSelected(Me.lstDetalle1.SelectedIndex, True)
                If Me.ordenCodigo.Checked Then
                    Me.txtBuscar.Text = Me.lstDetalle2.SelectedValue
                Else
                    Me.txtBuscar.Text = Me.lstDetalle1.SelectedValue
                End If
            ElseIf Me.lstDetalle1.SelectedIndex = 0 Then
                Me.lstDetalle1.SetSelected(Me.lstDetalle1.SelectedIndex, True)
                If Me.ordenCodigo.Checked Then
                    Me.txtBuscar.Text = Me.lstDetalle2.SelectedValue
                Else
                    Me.txtBuscar.Text = Me.lstDetalle1.SelectedValue
                End If
            End If
        End If

        'Actualiza el Foco para poder seguir cargando nuevas palabras o escoger alguna del ListBox.
        If (e.KeyCode = Windows.Forms.Keys.Enter) Then
            ' Same outcome as Enter in the lists: copy the selection only when the search matched,
            ' then close in either case.
            If encontrado Then
                Me.txtResultado.Text = Me.lstDetalle4.SelectedValue
                Me.txtResultado.Tag = Me.lstDetalle2.SelectedValue
                Form.ActiveForm.Close()
            Else
                Form.ActiveForm.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Every add element under
    ''' configuration/Usuario must carry key and value attributes, or GetNamedItem returns Nothing
    ''' and the next access throws. A missing file or element also throws, and that propagates out
    ''' of Load. Values other than "1" and "2" for BuscarCodigo leave the current order.
    ''' </summary>
    Public Sub Configuraciones()
        Dim xmlDoc As XmlDocument
        Dim xmlNode As XmlNode
        Dim pFilename As String
        Dim ass As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim configFileName As String = ass.Location
        pFilename = configFileName
        pFilename = Path.GetDirectoryName(configFileName)
        Dim fCarga_Conf As New FileInfo(pFilename & "\ElriVo.xml")

        xmlDoc = New XmlDocument
        ' With no resolver, the document loads without fetching any external DTD or entity it
        ' refers to.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(fCarga_Conf.FullName)

        ' Comments and other non-element children also appear here; the Name = "add" test skips
        ' them.
        For Each xmlNode In xmlDoc("configuration").Item("Usuario")
            If xmlNode.Name = "add" Then
                If xmlNode.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                    If xmlNode.Attributes.GetNamedItem("value").Value = "1" Then  ' descripcion = 1 codigo = 2 
                        Me.ordenDescripcion.Checked = True
                    End If
                    If xmlNode.Attributes.GetNamedItem("value").Value = "2" Then
                        Me.ordenCodigo.Checked = True
                    End If
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor1" Then
                    ' Known colours round-trip by name. A custom colour is saved as its hex Name,
                    ' which ColorGuardado turns back into that colour.
                    Me.TopLeftColor.Color = ColorGuardado(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' DialogResult is decided before the settings are written, so the caller's result depends only
    ''' on encontrado. Only add elements that already exist are updated; a key absent from the file
    ''' is not created, and that setting is simply not saved.
    ''' </summary>
    Private Sub BuscarCodigo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Me.encontrado Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Dim xmlDoc As XmlDocument
        Dim xmlNode As XmlNode
        Dim pFilename As String
        Dim ass As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim configFileName As String = ass.Location
        pFilename = configFileName
        pFilename = Path.GetDirectoryName(configFileName)
        Dim fCarga_Conf As New FileInfo(pFilename & "\ElriVo.xml")

        xmlDoc = New XmlDocument
        xmlDoc.XmlResolver = Nothing
        ' If ElriVo.xml is missing beside the assembly, this throws while the form is closing.
        xmlDoc.Load(fCarga_Conf.FullName)
        For Each xmlNode In xmlDoc("configuration").Item("Usuario")
            If xmlNode.Name = "add" Then
                If xmlNode.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                    If Me.ordenDescripcion.Checked Then
                        xmlNode.Attributes.GetNamedItem("value").Value = "1"
                    End If
                    If Me.ordenCodigo.Checked Then
                        xmlNode.Attributes.GetNamedItem("value").Value = "2"
                    End If
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor1" Then
                    ' The current colours, also when no ColorChanged has fired.
                    xmlNode.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor2" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
        ' The whole document is written back in place, so other entries in the file are kept as
        ' loaded.
        xmlDoc.Save(fCarga_Conf.FullName)
    End Sub
    Private Sub BuscarCodigo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' limpiar runs first so the result fields start empty and ResultadoBusqueda never returns
        ' stale values from an earlier use.
        limpiar()
        AsignarEventos(Me)
        ' lstDetalle4 only carries the codes behind each row, so it stays hidden.
        lstDetalle4.Visible = False
        ' Description order is the default; Configuraciones runs afterwards, so a saved "2"
        ' overrides it.
        ordenDescripcion.Checked = True
        Configuraciones()
    End Sub

    Public Sub limpiar()
        txtBuscar.Text = ""
        txtResultado.Text = ""
        ' The Tag gets an empty string so that NumBuscar is never Nothing before a selection.
        txtResultado.Tag = ""
    End Sub

    Public Sub CargarConoSinAsentables(ByVal valor As String)
        ConoSinAsentables = valor
    End Sub
    ''' <summary>
    ''' Runs whenever ordenDescripcion's Checked value changes. It reloads through Buscar_Datos,
    ''' passing 0 as the last argument when ordenCodigo is checked and 1 otherwise. It then seeds
    ''' txtBuscar with the bound row's value, which triggers a fresh search.
    ''' </summary>
    Private Sub ordenDescripcion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ordenDescripcion.CheckedChanged
        limpiar()
        If Me.ordenCodigo.Checked Then
            Cargar_Datos_Nuevo(funcionbuscarcuenta.Buscar_Datos(CodigoBus, NumCodigoBus, DescripcionBus, NombretablaBus, sentencia_where, EmpCodigo, 0))
        Else
            Cargar_Datos_Nuevo(funcionbuscarcuenta.Buscar_Datos(CodigoBus, NumCodigoBus, DescripcionBus, NombretablaBus, sentencia_where, EmpCodigo, 1))
        End If
        Try
            If Me.ordenCodigo.Checked Then
                Me.txtBuscar.Text = Me.lstDetalle2.SelectedValue
            Else
                Me.txtBuscar.Text = Me.lstDetalle1.SelectedValue
            End If
        Catch ex As Exception
            ' If the lists are empty or the load failed, reading SelectedValue can throw; the
            ' search box is then left blank.
            Me.txtBuscar.Text = ""
        Finally
            Me.txtBuscar.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Double-click behaves like Enter: the selection is copied only when the last search matched,
    ''' and the dialog closes either way.
    ''' </summary>
    Private Sub lstDetalle1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDetalle1.DoubleClick
        If encontrado Then
            Me.txtResultado.Text = Me.lstDetalle4.SelectedValue
            Me.txtResultado.Tag = Me.lstDetalle2.SelectedValue
            Form.ActiveForm.Close()
        Else
            Form.ActiveForm.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same as lstDetalle1_DoubleClick; both lists share one selection, so either one yields the
    ''' same row.
    ''' </summary>
    Private Sub lstDetalle2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDetalle2.DoubleClick
        If encontrado Then
            Me.txtResultado.Text = Me.lstDetalle4.SelectedValue
            Me.txtResultado.Tag = Me.lstDetalle2.SelectedValue
            Form.ActiveForm.Close()
        Else
            Form.ActiveForm.Close()
        End If
    End Sub
End Class
