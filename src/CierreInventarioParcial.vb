''' <summary>
''' Closes a partial inventory for one branch and date. On load the form clears its fields and
''' restores its window state and gradient colours from ElriVo.xml beside the executable. It then
''' shows the current branch from Principal and today's date. The branch can be changed by typing or
''' by the '*' search, and it is checked when the box is left. cmdCierre asks for confirmation, and
''' Cerrar then passes user, company, branch key and date text to sentInventario and turns the
''' return code into a message. On closing, the window state and colour names are written back into
''' the same XML entries.
''' </summary>
Public Class CierreInventarioParcial
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Created with the form and used only by Cerrar to run the partial close.
    ''' </summary>
    Private sentInventario As New SentIventario.Inventario

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

#End Region
    ''' <summary>
    ''' Holds the colour Names that Closing writes back to the settings file. They are assigned only
    ''' in ColorChanged.
    ''' </summary>
    Dim Color1, Color2 As String
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the gradient with the new colour. The colour names are kept so CierreInventarioParcial_Closing
        ' can write them back to the settings file.
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient over the whole client area. Any
    ''' exception while painting is caught by the empty Catch, and the background is then left
    ''' unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As System.Drawing.Brush
        Try
            ' On dessine le formulaire avec un dégradé de couleur de haut en bas !
            lgBrush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                                                                       ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
                                                                       System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, ClientRectangle)
        Catch
        Finally
            ' lgBrush stays Nothing if the brush constructor throws, for example when an empty
            ' rectangle is passed while the form is minimized, so it is checked before Dispose.
            If Not lgBrush Is Nothing Then lgBrush.Dispose()
        End Try
    End Sub

#Region "Variables"

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. The file must exist and contain
    ''' a configuration/Usuario element, or Load throws. Only a value of "1" maximizes the window;
    ''' any other value leaves it Normal.
    ''' </summary>
    Private Sub Configuraciones()

        Dim AppPath, PathElrivo As String
        Dim App As System.Reflection.Assembly
        ' GetExecutingAssembly is a shared method called through the variable. It returns the
        ' assembly that contains this form, so the XML is read from the folder of that assembly's
        ' file.
        App = App.GetExecutingAssembly
        AppPath = App.Location
        PathElrivo = AppPath
        PathElrivo = System.IO.Path.GetDirectoryName(AppPath)
        Dim ofile As System.IO.FileInfo
        ofile = New System.IO.FileInfo(PathElrivo & "\ElriVo.xml")
        Dim doc As System.Xml.XmlDocument
        doc = New System.Xml.XmlDocument
        ' With no resolver, Load does not fetch external resources such as DTDs referenced by the
        ' file.
        doc.XmlResolver = Nothing
        doc.Load(ofile.FullName)
        Dim aux As System.Xml.XmlNode
        ' Each child of the first Usuario element is visited, and nodes that are not "add"
        ' elements are skipped. Keys are matched against the form's Name, so one file can hold
        ' entries for many forms. If Name were X, the keys read here would be X, XColor1 and
        ' XColor2.
        For Each aux In doc("configuration")("Usuario")
            If aux.Name = "add" Then
                ' An add element without a key or value attribute makes GetNamedItem return
                ' Nothing, and reading Value then throws.
                If aux.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If aux.Attributes.GetNamedItem("value").Value = "1" Then WindowState = FormWindowState.Maximized Else WindowState = FormWindowState.Normal
                End If
                ' The stored value is a colour's Name, which ColorGuardado reads back.
                If aux.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then TopLeftColor.Color = ColorGuardado(aux.Attributes.GetNamedItem("value").Value.ToString)
                If aux.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then BottomRightColor.Color = ColorGuardado(aux.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Runs on every close path, including Escape through Salir and cmdSalir. It reloads the file
    ''' and overwrites only entries whose keys already exist. A missing key is not added, so that
    ''' setting is not saved.
    ''' </summary>
    Private Sub CierreInventarioParcial_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim AppPath, PathElrivo As String
        Dim App As System.Reflection.Assembly
        App = App.GetExecutingAssembly
        AppPath = App.Location
        PathElrivo = AppPath
        PathElrivo = System.IO.Path.GetDirectoryName(AppPath)
        Dim ofile As System.IO.FileInfo
        ofile = New System.IO.FileInfo(PathElrivo & "\ElriVo.xml")
        Dim doc As System.Xml.XmlDocument
        doc = New System.Xml.XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(ofile.FullName)
        Dim aux As System.Xml.XmlNode
        For Each aux In doc("configuration")("Usuario")
            If aux.Name = "add" Then
                If aux.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Maximized is stored as "1" and any other state, including Minimized, as "0".
                    ' This matches how Configuraciones reads the value back.
                    If WindowState = FormWindowState.Maximized Then aux.Attributes.GetNamedItem("value").Value = "1" Else aux.Attributes.GetNamedItem("value").Value = "0"
                End If
                If aux.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then aux.Attributes.GetNamedItem("value").Value = Color1
                If aux.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then aux.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        ' Rewrites the whole file. An exception here, such as a write-protected folder, propagates
        ' out of the Closing handler.
        doc.Save(ofile.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Load. Only Escape (27) acts, and other keys pass through
    ''' unhandled.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 27 : Me.Close()
        End Select
    End Sub
    ''' <summary>
    ''' Resets the branch and date fields and sets the two warning labels. Load fills the real
    ''' values after this call.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox2.Text = ""
        Me.Fecha1.Text = ""

        Me.Label1.Text = "REALICE BACKUP DE LOS DATOS ANTES DE CORRER ESTE PROCESO"
        ' Chr(13) & Chr(10) breaks the label text onto a second line.
        Me.Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE SE HAYAN GRABADO Y" & Chr(13) & Chr(10)
        Me.Label2.Text = Me.Label2.Text + " VERIFICADO TODOS LOS DATOS REFERENTES AL INVENTARIO "


    End Sub
#End Region

    Private Sub CierreInventario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Configuraciones()

        Principal.AsignarEventos(Me)
        ' Tag holds the branch key that Cerrar sends, while Text shows NUMSUCURSAL and Label5
        ' shows DESSUCURSAL for that same key. All three must stay in step.
        Me.TextBox2.Tag = Principal.SucCodigo
        Me.TextBox2.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Principal.SucCodigo), CStr(Principal.EmpCodigo))
        Me.Label5.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Principal.SucCodigo), CStr(Principal.EmpCodigo))
        ' The current culture's short date text is what Cerrar passes on as the closing date.
        Me.Fecha1.Text = Now.ToShortDateString
        Me.cmdCierre.Focus()
        AddHandler MyBase.KeyPress, AddressOf Me.Salir
    End Sub


    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Characters absent from Principal.StringCadena become 0 and are suppressed at the end.
        ' Enter moves to cmdCierre, and '*' opens the branch search.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then cmdCierre.Focus()

            If KeyAscii = 42 Then
                'FORMULARIO BUSCAR
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", _
                "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

                ' "0" means nothing was chosen, so the branch fields keep their previous values.
                ' Otherwise Tag gets the numeric key through Val, which yields a Double.
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Label5.Text = MdBuscador.Campo_descripcion_tablas ' ORIGEN
                End If
                ' Marks the key handled so the '*' is not typed into the box.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then cmdCierre.Focus()

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' With only two fields, both Up and Down simply move focus to the other one.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Fecha1.Focus()
            Case Keys.Up
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' There is no Handles clause, so this runs only when attached with AddHandler. The same holds
    ''' for the mouse and cmdGenerar handlers below.
    ''' </summary>
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' After TextBox2 loses focus, the entered branch is checked against SUCURSAL for the current
    ''' company, and the resulting text is shown through Principal.Mensaje.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdCierre, TextBox2, Label5, "CODSUCURSAL", _
        "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", CStr(Principal.EmpCodigo)))


    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub


    ''' <summary>
    ''' These hover handlers set LightSeaGreen text while the mouse moves over a button and Black
    ''' when it leaves.
    ''' </summary>
    Private Sub cmdGenerar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.cmdCierre.ForeColor = Color.Black
    End Sub

    Private Sub cmdCancelar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.cmdCierre.ForeColor = Color.LightSeaGreen
    End Sub

    Private Sub cmdSalir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.cmdSalir.ForeColor = Color.Black
    End Sub

    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.cmdSalir.ForeColor = Color.LightSeaGreen
    End Sub

    ''' <summary>
    ''' Behaves exactly like cmdCierre_Click.
    ''' </summary>
    Private Sub cmdGenerar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim frmMsg As New frmMensaje
        frmMsg.lblMensaje.Text = "Desea Cerrar el Inventario?"
        frmMsg.ShowDialog()
        If frmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
            Cerrar()
        End If
        frmMsg.Dispose()
    End Sub

    ''' <summary>
    ''' Return -1 means the close failed, and 2 means there were no partial inventory records. Any
    ''' other value, such as 5, is reported as success. The CType call converts Tag whether it holds
    ''' the Integer-compatible code set in Load or the Double from Val after a search.
    ''' </summary>
    Public Sub Cerrar()
        Dim IntInv As Long
        ''IMPORTANTE: El valor 0: es el valor necesario para determinar que no estamos
        ''corriendo el cierre inventario
        ''Los otros codigos de retorno no se verifican
        IntInv = sentInventario.CierreInventarioParcial(Principal.UsuCodigo, Principal.EmpCodigo, CType(TextBox2.Tag, Integer), Fecha1.Text, 0)
        Select Case IntInv
            Case -1 ' No se cerro el inventario',
                Principal.Mensaje("El inventario Parcial no se ha cerrado, vuelva a intentarlo")
            Case 2
                Principal.Mensaje("No existen registros de Inventario Parcial disponibles para el cierre")
            Case Else
                Principal.Mensaje("Inventario Parcial cerrado correctamente")
        End Select

    End Sub
    Private Sub cmdSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cerrar runs only when the confirmation dialog returns Yes. The dialog's result is read
    ''' before it is disposed, and it is disposed on either answer.
    ''' </summary>
    Private Sub cmdCierre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCierre.Click
        Dim frmMsg As New frmMensaje
        frmMsg.lblMensaje.Text = "Desea Cerrar el Inventario?"
        frmMsg.ShowDialog()
        If frmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
            Cerrar()
        End If
        frmMsg.Dispose()
    End Sub
End Class
