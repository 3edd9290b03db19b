' A Windows Forms screen for maintaining seller records: code, description, address, phones,
' branch, zone, circuits and amounts. Records are read into dtCodigo for browsing, and new,
' changed and deleted records go through sentVendedor. The form has two modes: in browse mode
' navigation and search are enabled, and in edit mode only Grabar and Cancelar are. The caption of
' cmdGrabar also records whether Grabar will insert or modify. The CargarDatos flag postpones
' reloading dtCodigo until the next navigation or load. Window state and the two gradient colours
' are read from ElriVo.xml on Load and written back on Closing.
Imports Stock.Sentencias
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data
Imports System.IO
Imports System.Xml
Imports System.ComponentModel

Partial Public Class Vendedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The colour names are kept in fields so that Vendedor_Closing can write them back to the settings
    ''' file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Forces a repaint so that OnPaintBackground redraws the gradient with the new colour at
        ' once.
        Me.Refresh()
        ' Color.Name gives the known colour name for named colours, and otherwise the ARGB value
        ' as hexadecimal text.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub


    ' -------------------------------------------------------
    ' Pinta el gradiente en el fondo del formulario
    ' -------------------------------------------------------
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Declared outside the Try so that the Finally block can dispose the brush even when its
        ' construction or the fill fails.
        Dim gradientbrush As System.Drawing.Brush = Nothing

        Try
            ' The gradient runs diagonally from the top-left colour to the bottom-right colour
            ' over the current client area. A zero-width or zero-height client area, as when the
            ' form is minimized, makes this constructor throw, and the empty Catch then skips
            ' painting.
            gradientbrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientbrush, ClientRectangle)
        Catch ex As Exception
        Finally
            ' The brush is disposed on every path; if the constructor threw, it is still Nothing
            ' and is skipped.
            If Not gradientbrush Is Nothing Then gradientbrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so the whole background must be repainted after
    ''' each resize or it would show the old layout.
    ''' </summary>
    Private Sub Vendedor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Under configuration/Usuario,
    ''' the add element keyed by the form name gives the window state ("1" means maximized). The
    ''' elements keyed by name &amp; "Color1" and name &amp; "Color2" give the colour names. Load
    ''' throws if the file is missing, and every add element needs key and value attributes.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is located next to the running assembly, not in the current working
        ' directory.
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim strPath As String = asm.Location
        Dim dir As String = strPath
        dir = Path.GetDirectoryName(strPath)
        Dim fi As FileInfo = New FileInfo(dir & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        Dim nCol1 As Color
        xmlDoc.Load(fi.FullName)
        ' xmlDoc("configuration") returns Nothing when that element is missing, so a file without
        ' configuration/Usuario fails here with a null reference.
        For Each n As XmlNode In xmlDoc("configuration")("Usuario")
            If n.Name = "add" Then
                ' For a form named "Vendedor", the keys matched are "Vendedor", "VendedorColor1"
                ' and "VendedorColor2". Any value other than "1" gives a normal window.
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If n.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                '----------------------------------------------------------- asigna colores de clase y formulario
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' ColorGuardado turns the stored colour text back into a Color for the picker.
                    TopLeftColor.Color = ColorGuardado(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones and uses the same file path and keys. It only overwrites add
    ''' elements that already exist; a missing key is never created, so that setting is silently not
    ''' saved.
    ''' </summary>
    Private Sub Vendedor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim strPath As String = asm.Location
        Dim dir As String = strPath
        dir = Path.GetDirectoryName(strPath)
        Dim fi As FileInfo = New FileInfo(dir & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(fi.FullName)
        For Each n As XmlNode In xmlDoc("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Runs before the form closes, so WindowState still reflects what the user
                    ' left, and it is stored as "1" or "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        n.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        n.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                '------------------------------------------------------------ graba los colores de clase y formulario
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 hold the colour names last set by ColorChanged.
                    n.Attributes.GetNamedItem("value").Value = Color1
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    n.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites the whole file. The load above throws if the file is missing, so nothing is
        ' saved in that case.
        xmlDoc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. It closes the form on Escape, character code 27,
    ''' and the close then runs Vendedor_Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode. Every action is enabled except Grabar and Cancelar, the exact inverse of
    ''' DeshabilitarBotones, so the two modes never overlap.
    ''' </summary>
    Private Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdReporte.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit mode. Only Grabar and Cancelar stay enabled, so the user cannot navigate, search or
    ''' delete with unsaved changes.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdReporte.Enabled = False
    End Sub

    Private Sub VerificarDatos()
        ' Reloads only when CargarDatos is True. Grabar, Cancelar and Eliminar set that flag, so
        ' the reload is deferred until the next navigation.
        If CargarDatos = True Then
            ' Borrar registros anteriores
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            ' The position is read from the old table's binding manager before dtCodigo is
            ' replaced. BindingContext(dtCodigo) returns a different manager once the variable
            ' points to the new table.
            dtCodigo.Rows.Clear()
            dtCodigo = sentVendedor.DsRecorrerCodigo(EmpCodigo)
            ' Restores the same row index on the reloaded table. If rows were removed, the binding
            ' manager keeps the position within the new row count.
            BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            ' No cargar datos en siguiente ciclo
            CargarDatos = False
        End If
    End Sub

    Private Sub Limpiar()
        ' A Tag of 0 means no key is selected. Eliminar checks TextBox1.Tag and Grabar checks
        ' TextBox8.Tag against 0, so the Tags must be reset together with the text.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox6.Tag = 0
        TextBox7.Text = ""
        TextBox7.Tag = 0
        TextBox8.Text = ""
        TextBox8.Tag = 0
        TextBox9.Text = ""
        TextBox9.Tag = 0
        TextBox12.Text = ""
        TextBox12.Tag = 0
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox15.Tag = 0
        TextBox15.Text = ""
        TextBox16.Tag = 0
        TextBox16.Text = ""
        TextBox17.Tag = 0
        TextBox17.Text = ""
        TextBox18.Tag = 0
        TextBox18.Text = ""
        TextBox19.Tag = 0
        TextBox19.Text = ""
        TextBox20.Tag = 0
        TextBox20.Text = ""
        TextBox21.Tag = 0
        TextBox21.Text = ""
        TextBox22.Tag = 0
        TextBox22.Text = ""
        TextBox24.Text = ""
        TextBox26.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        TextBox10.Text = ""
        TextBox10.Tag = 0
        TextBox11.Text = ""
        TextBox11.Tag = 0
        Label13.Text = ""
        Label18.Text = ""
        Label19.Text = ""
        Label24.Text = ""
        Label25.Text = ""
        Label27.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        Label33.Text = ""
        Label35.Text = ""
        Label37.Text = ""
        Label44.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TextBox23.Tag = 0
        TextBox23.Text = ""
        Label39.Text = ""
    End Sub

    Private Sub Texto()

        ' Creates the tables that VerificarDatos and the navigation methods bind through. Load
        ' calls this before VerificarDatos so that BindingContext(dtCodigo) has a table.
        dtCodigo = New DataTable("CODIGO")

        dtDescripcion = New DataTable("DESCRIPCION")

        Me.Label1.Text = "Código"
        Me.Label2.Text = "Descripción"
        Me.Label3.Text = "Dirección"
        Me.Label4.Text = "Teléfono"
        Me.Label5.Text = "Celular"
        Me.Label6.Text = "Tipo*"
        Me.Label7.Text = "Sucursal*"
        Me.Label8.Text = "Deposito*"
        Me.Label9.Text = ""
        Me.Label10.Text = ""
        Me.Label11.Text = ""
        Me.Label12.Text = "Usuario del Sistema*"
        Me.Label14.Text = "Supervisor*"
        Me.Label15.Text = "Máximo"
        Me.Label16.Text = "Minimo"
        Me.Label17.Text = "Cobrador*"
        Me.Label20.Text = "Zona*"
        Me.Label21.Text = "Punto de Expedición*"
        Me.Label22.Text = "Celular Asignado"
        Me.Label23.Text = "Circuito 1*"
        Me.Label26.Text = "Circuito 2*"
        Me.Label28.Text = "Circuito 3*"
        Me.Label30.Text = "Circuito 4*"
        Me.Label32.Text = "Circuito 5*"
        Me.Label34.Text = "Circuito 6*"
        Me.Label36.Text = "Circuito 7*"
        Me.Label38.Text = "Circuito 8*"
        Me.Label40.Text = "Proveedor Asignado"
        Me.Label45.Text = "Centro de Costo*"
        ' The label and text box at Label21 and TextBox13 are hidden, although TextBox13 is still
        ' cleared by Limpiar.
        Me.Label21.Visible = False
        Me.TextBox13.Visible = False

        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdBuscar.Text = "&Buscar"
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Text = "&Ultimo"
        Me.Tool1.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Me.Tool1.SetToolTip(Me.cmdModificar, "Modifica un registro")
        Me.Tool1.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Me.Tool1.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Me.Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Me.Tool1.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Me.Tool1.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Me.Tool1.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Me.Tool1.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Me.Tool1.SetToolTip(Me.cmdBuscar, "Busca registros")
        ' Both amount boxes use the application-wide decimal count for amounts.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE

        ' The handler is added here rather than with Handles. Texto runs once per Load, so Salir
        ' is attached only once.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    Private Sub Vendedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Order matters: fields are cleared, events attached and tables created before
        ' Configuraciones adjusts the window. Browse mode is set before the first load of
        ' dtCodigo.
        Limpiar()

        AsignarEventos(Me)

        Call Texto()

        Call Configuraciones()

        Call HabilitarBotones()

        ' Fills dtCodigo only if CargarDatos is already True at this point.
        Call VerificarDatos()

    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infVendedor()
    End Sub


    ''' <summary>
    ''' Leaves the cmdGrabar caption as "&amp;Grabar", which is how Grabar knows to insert rather
    ''' than modify. CheckBox1 starts checked for each new record.
    ''' </summary>
    Private Sub Nuevo()
        Call DeshabilitarBotones()
        Call Limpiar()
        TextBox1.Focus()
        CheckBox1.Checked = True

    End Sub

    Private Sub Modificar()
        ' The code field is locked while modifying, because Grabar sends the key from TextBox1.Tag
        ' together with this text.
        TextBox1.ReadOnly = True
        Call DeshabilitarBotones()
        ' This caption is the mode flag. Grabar and Cancelar compare against "&Grabar Mod." to
        ' choose the modify path.
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()

    End Sub

    Private Sub Grabar()

        Dim NumeroSucursal As String

        ' The checks run in order, and the first empty required field stops the save and takes the
        ' focus. The record stays in edit mode.
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código", Nothing)
            TextBox1.Focus()
            Exit Sub
        End If

        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción", Nothing)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese un Tipo de Vendedor", Nothing)
            TextBox6.Focus()
            Exit Sub
        End If

        If TextBox7.Text.Trim = "" Then
            Mensaje("Ingrese una Sucursal", Nothing)
            TextBox7.Focus()
            Exit Sub
        End If

        If TextBox15.Text.Trim = "" Then
            Mensaje("Ingrese un Circuito", Nothing)
            TextBox15.Focus()
            Exit Sub
        End If

        If TextBox12.Text.Trim = "" Then
            Mensaje("Ingrese una zona", Nothing)
            TextBox12.Focus()
            Exit Sub
        End If

        ' An empty TextBox24 is stored as "0", not as an empty string.
        If TextBox24.Text.Trim = "" Then
            TextBox24.Text = "0"
        End If

        ' A Tag of 0 on TextBox8 means no deposit has been chosen, so the user is offered a new
        ' one created from this seller's data.
        If TextBox8.Tag = 0 Then
            If MsgBox("¿Desea generar un registro de Depósito para este Vendedor?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Vendedor") = MsgBoxResult.Yes Then
                ' The third argument appends extra conditions after EmpCodigo, limiting the
                ' maximum to deposits numbered from 1000 to 4999 that belong to a branch.
                NumeroSucursal = SentSucursal.MaximoVendedor("NUMSUCURSAL", "SUCURSAL", EmpCodigo & "  and numsucursal >= 1000 and numsucursal < 5000 and codsucursalpertenece > 0")
                ' NumeroSucursal is a string compared and incremented as a number. When no such
                ' deposit exists, 0 becomes 1000 and then 1001; a maximum of 1005 gives 1006.
                If NumeroSucursal = 0 Then NumeroSucursal = 1000
                NumeroSucursal += 1
                ' The new deposit takes the seller's description, zone key, address and phone, and
                ' belongs to the branch key in TextBox7.Tag.
                If SentSucursal.Insertar(NumeroSucursal, TextBox2.Text, TextBox12.Tag, TextBox3.Text, TextBox4.Text, UsuCodigo, EmpCodigo, TextBox7.Tag, False, 1) Then
                    Mensaje("Depósito generado correctamente", Nothing)

                    ' After the insert, the deposit's key is looked up by its number so that the
                    ' seller record saved below points to it. Label11 shows its description.
                    TextBox8.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", NumeroSucursal, EmpCodigo)
                    TextBox8.Text = NumeroSucursal
                    Label11.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", NumeroSucursal, EmpCodigo)
                Else
                    Mensaje("Depósito no fue generado", Nothing)
                End If
            End If
        End If

        ' Insert or modify is chosen by the button caption set in Nuevo or Modificar. Val turns
        ' empty or non-numeric Tags into 0.
        If Me.cmdGrabar.Text = "&Grabar" Then

            If sentVendedor.Insertar(TextBox1.Text, TextBox2.Text, _
                                     TextBox3.Text, TextBox4.Text, TextBox5.Text, _
                                     Val(TextBox6.Tag), Val(TextBox7.Tag), Val(TextBox8.Tag), _
                                     Val(TextBox9.Tag), Val(TextBox10.Tag), _
                                     Val(TextBox11.Tag), UsuCodigo, EmpCodigo, _
                                     TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Val(TextBox12.Tag), TextBox24.Text, TextBox14.Text, Val(TextBox15.Tag), Val(TextBox16.Tag), _
                                     Val(TextBox17.Tag), Val(TextBox18.Tag), Val(TextBox22.Tag), Val(TextBox21.Tag), Val(TextBox20.Tag), _
                                     Val(TextBox19.Tag), CheckBox1.Checked, Val(TextBox23.Tag), Val(TextBox26.Tag)) Then

                Mensaje("Registro guardado correctamente", Nothing)

            Else

                Mensaje("El registro no se ha guardado", Nothing)
                ' On failure the form stays in edit mode with the data still entered, so the user
                ' can correct it and retry.
                Exit Sub
            End If

        Else

            If sentVendedor.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, _
                                    Val(TextBox6.Tag), Val(TextBox7.Tag), Val(TextBox8.Tag), Val(TextBox9.Tag), Val(TextBox10.Tag), _
                                    Val(TextBox11.Tag), UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Val(TextBox12.Tag), TextBox24.Text, TextBox14.Text, Val(TextBox15.Tag), Val(TextBox16.Tag), _
                                    Val(TextBox17.Tag), Val(TextBox18.Tag), Val(TextBox22.Tag), Val(TextBox21.Tag), Val(TextBox20.Tag), _
                                    Val(TextBox19.Tag), CheckBox1.Checked, Val(TextBox23.Tag), Val(TextBox26.Tag)) Then

                Mensaje("Registro Modificado", Nothing)

            Else
                Mensaje("Registro No se Modifico", Nothing)
                Exit Sub
            End If


        End If

        TextBox1.ReadOnly = False
        Call HabilitarBotones()
        cmdNuevo.Focus()
        ' Marks dtCodigo as stale. After a modify the reload waits for the next navigation; after
        ' an insert it happens right below.
        CargarDatos = True

        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            ' After an insert the fields are cleared and dtCodigo is reloaded, which happens
            ' because CargarDatos was just set. The form then moves to the last row of the
            ' reloaded table.
            Call Limpiar()
            Call VerificarDatos()
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If

    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving and marks dtCodigo for reload.
    ''' </summary>
    Private Sub Cancelar()

        TextBox1.ReadOnly = False
        Call HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
            ' In modify mode, the record is reloaded by its key from TextBox1.Tag, discarding the
            ' unsaved edits on screen.
            Call AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Call Limpiar()
            Call VerificarDatos()
        End If

    End Sub


    Private Sub Eliminar()

        Dim Resp As frmMensaje

        ' Deletion needs a loaded record, shown by a nonzero key in TextBox1.Tag. A cleared form
        ' does nothing here.
        If Val(TextBox1.Tag) <> 0 Then
            Resp = New frmMensaje
            Resp.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            Resp.ShowDialog()
            ' The confirmation form's DialogResult decides the deletion. Only Yes proceeds, and
            ' the dialog is disposed either way.
            If Resp.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentVendedor.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Call Limpiar()
                    ' The flag must be set before VerificarDatos, or the reload would be skipped.
                    ' The reload then keeps the old row index, within the new row count.
                    CargarDatos = True
                    Call VerificarDatos()
                    Mensaje("Registro Eliminado", Nothing)
                Else
                    Mensaje("Registro no fue Eliminado", Nothing)
                End If
            End If
            Resp.Dispose()
        End If

        cmdNuevo.Focus()

    End Sub

    Private Sub Primero()

        ' Each navigation first applies any pending reload, so the move happens on current data.
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()

    End Sub

    Private Sub Anterior()

        VerificarDatos()
        ' At the first row the binding manager does not go below 0, so Anterior then stays put.
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()

    End Sub

    Private Sub Siguiente()

        VerificarDatos()
        ' At the last row the position cannot go past Count - 1.
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()

    End Sub

    Private Sub Ultimo()

        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()

    End Sub

    Private Sub Buscar()

        ' Searches VENDEDOR under alias V by description, returning CODVENDEDOR as the key and
        ' showing NUMVENDEDOR. The extra column shows the linked user's description, or an empty
        ' string when the seller has none.
        MdBuscador.Buscar_Tabla("VENDEDOR V", _
                               "V.DESVENDEDOR", _
                               "V.CODVENDEDOR", _
                               "V.NUMVENDEDOR", _
                               "Buscar Vendedor", , , , _
                               "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario")
        ' A key of 0 means the search was closed without choosing a record, and the current
        ' display is left unchanged.
        If MdBuscador.Campo_clave_tablas = 0 Then
            Exit Sub
        End If

        ' Storing the key in TextBox1.Tag lets Modificar, Cancelar and Eliminar work on the chosen
        ' record.
        TextBox1.Tag = MdBuscador.Campo_clave_tablas
        Call AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
    End Sub

End Class
