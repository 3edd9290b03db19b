' Maintains, on one Windows Forms screen, a company's machines (keyed by IP and branch) and, for
' each machine, the voucher number ranges it may issue per voucher type, with printer, punto de
' expedición, timbrado and validity. The header part browses a table of machine keys through the
' form's BindingContext. Each move copies the current row's details into the text boxes and
' reloads the detail grid. Nuevo, Modificar, Grabar and Cancelar switch the buttons between browse
' and edit modes, and cmdGrabar's caption tells Grabar whether to insert or update. The detail
' region saves, edits and deletes one range per voucher type, and a range is accepted only when
' Desde ≤ Ultimo < Hasta. Window state and background colours are read from ElriVo.xml beside the
' assembly when the form loads and written back when it closes.
Imports System.Drawing.Printing

Public Class RangodeComprobantes
    ''' <summary>
    ''' Data access for the header records (machine rows); used for loading keys, descriptions,
    ''' insert, update and delete.
    ''' </summary>
    Private SentRangoComprobante As New SentRangoComprobante.RangoComprobante
    ''' <summary>
    ''' Data access for the detail rows (one range per voucher type) shown in dGCotizacion.
    ''' </summary>
    Private SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle

    ''' <summary>
    ''' Starts True, so the first VerificarDatos loads the key table. Saving, cancelling and
    ''' deleting set it back to True so that the next navigation reloads from the database.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Colour names last reported by ColorChanged; the Closing handler writes these two values back
    ''' to ElriVo.xml.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' Navigation list of machine keys (IP, CODSUCURSAL). Its BindingContext position is the
    ''' current record for Primero, Anterior, Siguiente and Ultimo.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Details of the current machine (NOMBRE, DESCRIPCION, NUMSUCURSAL, DESSUCURSAL), fetched anew
    ''' on every move.
    ''' </summary>
    Dim dtDescripcion As DataTable
    Dim condicion_guardar As Boolean

    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
                    Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints through OnPaintBackground, so the gradient picks up the new colour at
        ' once.
        Me.Refresh()

        ' For named colours Color.Name gives the colour name, which Configuraciones turns back
        ' into a colour with ColorGuardado.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim br As Brush
        Try
            ' Diagonal gradient from TopLeftColor's colour in the upper-left corner to
            ' BottomRightColor's in the lower-right, filling the whole client area.
            br = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' br is still Nothing if the brush constructor threw. For example, LinearGradientBrush
            ' rejects an empty rectangle when the form is minimised, and the empty Catch then
            ' skips painting for that pass.
            If Not (br Is Nothing) Then
                br.Dispose()
            End If
        End Try

    End Sub

    Private Sub RangodeComprobantes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            ' Rebuilds the grid table style; any failure is swallowed so that resizing never stops
            ' the repaint that follows.
            DGStyle()
        Catch ex As Exception

        End Try
        ' Repaints the gradient across the new client size, since the brush is built from
        ' ClientRectangle.
        Me.Refresh()
    End Sub

    Private Sub Configuraciones()
        ' Settings live in ElriVo.xml in the same folder as the running assembly. The file must
        ' exist and contain configuration/Usuario, or Load fails here.
        Dim ejecutandoEnsamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim archivo As IO.FileInfo
        Dim rutaCompletaArchivo As String = ejecutandoEnsamblado.Location
        Dim rutaEnsamblado As String = rutaCompletaArchivo
        rutaEnsamblado = IO.Path.GetDirectoryName(rutaCompletaArchivo)
        archivo = New IO.FileInfo(rutaEnsamblado & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        ' With no resolver, external DTDs and entities in the file are not fetched while loading.
        doc.XmlResolver = Nothing
        doc.Load(archivo.FullName)
        ' Walks the children of configuration/Usuario; only add elements are read.
        For Each node As System.Xml.XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then
                ' Entries are matched by form Name. Name holds "1" for maximised, and Name &
                ' "Color1" / "Color2" hold colour names for ColorGuardado. Every add element
                ' needs both key and value attributes, since GetNamedItem returns Nothing
                ' otherwise.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1" gives a normal window, so "0", an empty value or
                    ' any other text all restore it unmaximised.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones: it updates the same add entries in place and saves the file. Only
    ''' keys that already exist are written, because no new elements are created for a form missing
    ''' from the file.
    ''' </summary>
    Private Sub RangodeComprobantes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ejecutandoEnsamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim archivo As IO.FileInfo
        Dim rutaCompletaArchivo As String = ejecutandoEnsamblado.Location
        Dim rutaEnsamblado As String = rutaCompletaArchivo
        rutaEnsamblado = IO.Path.GetDirectoryName(rutaCompletaArchivo)
        archivo = New IO.FileInfo(rutaEnsamblado & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        doc.XmlResolver = Nothing
        doc.Load(archivo.FullName)
        For Each node As System.Xml.XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stores "1" for maximised and "0" for any other state, the same values
                    ' Configuraciones reads back.
                    If WindowState = FormWindowState.Maximized Then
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
        ' Rewrites the whole file, including entries for other forms, which are saved back
        ' unchanged.
        doc.Save(archivo.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 27 is the Escape character code.
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, search, new, modify and delete are on; save and cancel are off.
    ''' DeshabilitarBotones sets every one of these buttons to the opposite state.
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit mode, entered by Nuevo and Modificar and left through Grabar or Cancelar.
    ''' </summary>
    Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

    Sub VerificarDatos()
        ' The key table is reloaded only when CargarDatos is set; otherwise navigation reuses the
        ' table already in memory.
        If CargarDatos Then
            ' Needs dtCodigo already created by texto. The table is then replaced, and the
            ' BindingContext tracks a fresh list starting at position 0, so the earlier position is
            ' carried over to it.
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = SentRangoComprobante.DsRecorrerCodigo(Principal.EmpCodigo)
            BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Empties every header and detail field, hides TextBox8 and unbinds the grid, so the form
    ''' shows no record until AsignarDataBinds or a grid click fills it again.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox9.Text = ""
        Label5.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        ComboBox1.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox10.Text = ""
        TextBox8.Visible = False
        Label13.Text = ""
        dGCotizacion.DataSource = Nothing
    End Sub

    Sub texto()
        ' Empty tables, so the BindingContext lookups in VerificarDatos and AsignarDataBinds have
        ' a non-Nothing source before the first load.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Ip/Nro.Máquina"
        Label2.Text = "Nombre"
        Label3.Text = "Descripción"
        Label4.Text = "Sucursal*"
        Label6.Text = "Tipo Comprobante*"
        Label7.Text = "Desde Nro."
        Label10.Text = "Hasta Nro."
        Label12.Text = "Nombre de Impresora"
        Label14.Text = "Ultimo Nro."
        Label16.Text = "Punto de Expedición"
        Label17.Text = "Timbrado Nro."
        Label15.Text = "Fecha Validez"
        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdModificar, "Modifica un registro")
        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")
        dGCotizacion.CaptionText = "Rango de Comprobantes"
        ' KeyPreview is on, so Escape pressed in any control reaches Salir and closes the form.
        ' texto runs once, from RangodeComprobantes_Load; a second call would attach the handler again.
        AddHandler Me.KeyPress, AddressOf Me.Salir
    End Sub

    ''' <summary>
    ''' The order matters: fields are cleared, the tables are created by texto before VerificarDatos
    ''' uses them, settings and colours are applied, and then the first record is loaded with
    ''' CargarDatos still True.
    ''' </summary>
    Private Sub RangodeComprobantes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        Cargar_Impresora()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub

    Private Sub Cargar_Impresora()
        ' Fills ComboBox1 with the name of every printer installed on this machine. The user picks
        ' one for the detail range, and the pick is saved as text through ComboBox1.Text.
        With ComboBox1
            Dim documento As New PrintDocument
            Dim strDefault As String, prn As String
            strDefault = documento.PrinterSettings.PrinterName
            ' Items are added without clearing the list, which is why this runs once, from RangodeComprobantes_Load.
            For Each prn In PrinterSettings.InstalledPrinters
                .Items.Add(prn)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Starts an insert. The caption of cmdGrabar stays "&amp;Grabar", which Grabar reads as insert
    ''' mode, and focus goes to the branch box first because TextBox1's validation filters by
    ''' TextBox4.Tag.
    ''' </summary>
    Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox4.Focus()
        Catch ex As Exception
            Principal.Mensaje("Ha ocurrido un error grave!!", Nothing)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Starts an update. The key fields, IP and branch, become read-only so that the record being
    ''' changed keeps its identity, and the caption change below is the flag Grabar and Cancelar
    ''' test for update mode.
    ''' </summary>
    Sub Modificar()
        Try
            TextBox1.ReadOnly = True
            TextBox4.ReadOnly = True
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            TextBox2.Focus()

        Catch

        Finally
        End Try
    End Sub

    Sub Grabar()

        ' Required fields are IP (TextBox1), name (TextBox2) and branch (TextBox4); only the first
        ' empty one is reported.
        If TextBox1.Text.Trim = "" Then
            Principal.Mensaje("Debe cargar un codigo....", Nothing)
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Principal.Mensaje("Debe Ingresar el Nombre....", Nothing)
            TextBox2.Focus()
        ElseIf TextBox4.Text.Trim = "" Then
            Principal.Mensaje("Debe cargar un codigo de Sucursal....", Nothing)
            TextBox4.Focus()
        Else
            Dim funcOK As Boolean
            ' Insert mode is recognised by the exact caption "&Grabar", so renaming the button
            ' text changes which branch runs.
            If cmdGrabar.Text = "&Grabar" Then
                funcOK = SentRangoComprobante.Insertar(TextBox1.Text, TextBox3.Text, TextBox2.Text, Principal.UsuCodigo, Principal.EmpCodigo, TextBox4.Tag)
                If funcOK Then
                    Principal.Mensaje("Registro guardado correctamente", Nothing)
                Else
                    Principal.Mensaje("El registro no se ha guardado", Nothing)
                    Limpiar()
                End If
            End If

            ' Update mode runs only if the button is still enabled, that is, while the form is in
            ' edit mode.
            If cmdGrabar.Text = "&Grabar Mod." And cmdGrabar.Enabled = True Then
                funcOK = SentRangoComprobante.Modificar(TextBox1.Text, TextBox2.Text, TextBox3.Text, Principal.UsuCodigo, Principal.EmpCodigo, TextBox4.Tag)
                If funcOK Then
                    Principal.Mensaje("Registro Modificado", Nothing)
                Else
                    Principal.Mensaje("Registro No se Modifico", Nothing)
                End If
            End If

            TextBox1.ReadOnly = False
            TextBox4.ReadOnly = False
            HabilitarBotones()
            cmdNuevo.Focus()
            ' Forces the next VerificarDatos to reload the keys so that the saved changes appear.
            CargarDatos = True
            ' After an update the caption is restored and the form stays on the current record.
            ' After an insert the list is reloaded and moved to the new last row, for example to
            ' position 4 when there are 5 rows.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
                AsignarDataBinds()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. In update mode only the caption is reset, while in insert
    ''' mode the fields are cleared and the key table reloads, keeping the previous position.
    ''' </summary>
    Sub Cancelar()
        TextBox1.ReadOnly = False
        TextBox4.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    Sub Eliminar()
        ' A machine whose grid still shows detail rows cannot be deleted; its ranges have to be
        ' removed first through EliminarDetPc.
        If Me.dGCotizacion.VisibleRowCount > 0 Then
            Principal.Mensaje("Elimine primero el Detalle de Comprobantes...", Nothing)
        Else
            ' A non-zero length converts to True, so the prompt appears only when an IP is shown.
            If TextBox1.Text.Trim.Length Then
                Dim frm As New frmMensaje
                frm.lblMensaje.Text = "Esta seguro de eliminar la Maquina " & TextBox2.Text.Trim & "?"
                frm.ShowDialog()
                ' frmMensaje is shown modally and only a Yes answer deletes. The form is disposed
                ' afterwards on both paths.
                If frm.DialogResult = DialogResult.Yes Then
                    If SentRangoComprobante.Eliminar(TextBox1.Text, Principal.EmpCodigo) Then
                        Limpiar()
                        ' Reloads the keys; VerificarDatos restores the old position, and the
                        ' CurrencyManager keeps it within the shorter list.
                        CargarDatos = True
                        VerificarDatos()
                        Principal.Mensaje("Registro Eliminado...", Nothing)
                        CargarGrilla()
                    Else
                        Principal.Mensaje("Registro no fue Eliminado", Nothing)
                    End If
                End If
                frm.Dispose()
            End If
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each move reloads the keys first if CargarDatos is set, then sets the position and copies
    ''' the row into the fields. The CurrencyManager keeps Position within range, so Anterior on the
    ''' first row stays at 0 and Siguiente on the last row stays there.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub


    ''' <summary>
    ''' Opens the shared lookup over machines joined to branches and their detail rows. A choice is
    ''' returned through Campo_clave_tablas and Campo_numero_tablas, and zero in Campo_clave_tablas
    ''' means nothing was picked.
    ''' </summary>
    Sub Buscar()
        Buscar_Tabla("PC P INNER JOIN SUCURSAL S ON P.CODSUCURSAL = S.CODSUCURSAL LEFT OUTER JOIN DETPC DP ON P.IP = DP.IP", "P.DESCRIPCION", "S.CODSUCURSAL", "RTRIM(P.IP)", "Rango Comprobantes", "P.IP = DP.IP AND P.CODSUCURSAL = DP.CODSUCURSAL AND P.CODEMPRESA = DP.CODEMPRESA AND P.CODEMPRESA =", "", "", "ISNULL(DP.NROTIMBRADO, 0)", "Timbrado", "ISNULL(S.DESSUCURSAL, 0)", "Sucursal", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            ' AsignarDataBindsBuscar reads TextBox1.Text and TextBox4.Tag rather than its
            ' arguments, so these two have to be set before the call.
            TextBox1.Text = Campo_numero_tablas
            TextBox4.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(CLng(Campo_clave_tablas), Campo_numero_tablas)
        End If
    End Sub

    ''' <summary>
    ''' Binding a control to dtCodigo copies the current row's IP into TextBox1.Text and its
    ''' CODSUCURSAL into TextBox4.Tag; those two values then key the description query.
    ''' </summary>
    Private Sub AsignarDataBinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "IP"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtCodigo, "CODSUCURSAL"))
        ' dtDescripcion is replaced by a freshly fetched table rather than refilled, so the
        ' bindings below are made against the new table.
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentRangoComprobante.DsRecorrerDescripcion(TextBox4.Tag, TextBox1.Text, Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCRIPCION"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        ' Removing the bindings right after adding them leaves the copied values in the text boxes
        ' but detaches them from the tables, so edits do not write back into the rows. Label5's
        ' binding is not removed here.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        ' Loads the detail ranges for the IP and branch just shown and clears the detail input
        ' fields.
        CargarGrilla()
        LimpiarDetPc()
    End Sub

    ''' <summary>
    ''' Same copy as AsignarDataBinds, for a record picked in Buscar. The key comes from
    ''' TextBox1.Text and TextBox4.Tag instead of the dtCodigo position, and the detail input fields
    ''' are left as they are.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal sucursal As Long, ByVal ip As String)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentRangoComprobante.DsRecorrerDescripcion(TextBox4.Tag, TextBox1.Text, Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCRIPCION"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        CargarGrilla()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' A character not found in Principal.StringCadena is turned into 0 and then swallowed by
        ' e.Handled. Enter (13) moves focus to the next field only if StringCadena contains it.
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            If Me.cmdGrabar.Enabled Then
                Me.cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox1.Focus()
        End If
        ' '*' (42) opens the branch lookup, if it gets past the StringCadena filter. A pick fills
        ' the key (Tag), the number (Text) and the name (Label5), and the '*' itself is never
        ' typed into the box.
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If

        ' Same '*' lookup, for voucher types. TextBox5.Tag receives the CODCOMPROBANTE key that
        ' GrabarDetPc and EliminarDetPc convert with CLng.
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Only digits, Backspace (8), Enter (13) and '*' (42) reach the box; every other character
        ' is suppressed.
        Dim Nro_Ok = "0123456789" & Chr(8) & Chr(13) & Chr(42)

        If InStr(Nro_Ok, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Nro_Ok = "0123456789" & Chr(8) & Chr(13) & Chr(42)

        If InStr(Nro_Ok, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            cmdGrabarCoti.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Nro_Ok = "0123456789" & Chr(8) & Chr(13) & Chr(42)

        If InStr(Nro_Ok, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress

        ' Any character key moves focus to TextBox12, so the printer is chosen with the mouse or
        ' the arrow keys, which do not raise KeyPress.
        TextBox12.Focus()

    End Sub

    ''' <summary>
    ''' Up and Down move through the header fields in the order TextBox4, TextBox1, TextBox2,
    ''' TextBox3, then cmdNuevo, matching the Enter chain in the KeyPress handlers.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox3.Focus()
            Case Keys.Up
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                cmdNuevo.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The detail fields form a loop for Up and Down: TextBox5, TextBox6, TextBox7, TextBox9,
    ''' TextBox11, ComboBox1, TextBox12, TextBox10, and back to TextBox5.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                cmdGrabarCoti.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The last argument extends a filter with the company code and the branch key from
        ' TextBox4.Tag, so the branch should be chosen before the IP is entered. The check is also
        ' given cmdGrabar to act on.
        Dim msg As String = funcion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "IP", "PC", "IP", CStr(CStr(Principal.EmpCodigo) & " AND CODSUCURSAL = " & Me.TextBox4.Tag & " "))
        Principal.Mensaje(msg, Nothing)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim msg As String = funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox4, Me.Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo)
        Principal.Mensaje(msg, Nothing)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' A temporary enabled button stands in for cmdGrabar, so whatever the validation does to
        ' the control it receives lands on this throwaway button rather than on the form's save
        ' button.
        Dim control As New Button
        control.Enabled = True
        Dim msg As String = funcion.validacion_codigo_tabla_dependiente(control, Me.TextBox5, Me.Label13, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo)
        Principal.Mensaje(msg, Nothing)
        control.Dispose()
    End Sub

#Region "Detalle de DetPC"


    ''' <summary>
    ''' DGStyle's table style maps to "Resultado". The DataGrid applies a style only to a bound
    ''' table with that TableName, so the tables that CargarDatos returns need this name for the
    ''' column layout to show.
    ''' </summary>
    Private dt As New DataTable("Resultado")

    Private Sub CargarGrilla()
        ' The ranges are fetched every time, but the grid is bound only while it is visible and an
        ' IP is shown. With no rows, the style and data source are removed so that the previous
        ' machine's ranges disappear.
        dt = SentRangoComprobanteDetalle.CargarDetPc(Principal.EmpCodigo, TextBox1.Text, CLng(TextBox4.Tag))
        If dGCotizacion.Visible And TextBox1.Text <> "" Then
            If dt.Rows.Count <> 0 Then
                DGStyle()
                dGCotizacion.DataSource = (dt)
                ' Places the current cell on the last row, for example row 2 when there are 3
                ' ranges.
                Dim fila As Integer = dt.Rows.Count - 1
                Dim cell As New DataGridCell(fila, 0)
                dGCotizacion.CurrentCell = cell
            Else
                dGCotizacion.TableStyles.Clear()
                dGCotizacion.DataSource = Nothing
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    Sub Grilla()
        ' Only makes the grid visible. Its rows appear at the next CargarGrilla, which runs on
        ' navigation, search or a detail save.
        If Not dGCotizacion.Visible Then dGCotizacion.Visible = True
    End Sub

    ''' <summary>
    ''' The order of the columns here fixes the indexes 0 to 8 that dGCotizacion_MouseUp reads, so
    ''' adding or moving a column shifts which field receives which value.
    ''' </summary>
    Private Sub DGStyle()

        Dim ts As New DataGridTableStyle

        ts.MappingName = "Resultado"
        ts.AlternatingBackColor = Color.LightGray

        Dim col1 As New DataGridTextBoxColumn()
        col1.MappingName = "Numtipocompro"
        col1.HeaderText = "Comprobante"
        col1.Width = 65
        ts.GridColumnStyles.Add(col1)
        Dim colA As New DataGridTextBoxColumn()
        colA.MappingName = "Rango1"
        colA.HeaderText = "Desde Nro."
        colA.Width = 85
        ts.GridColumnStyles.Add(colA)
        Dim colB As New DataGridTextBoxColumn()
        colB.MappingName = "Rango2"
        colB.HeaderText = "Hasta Nro."
        colB.Width = 85
        ts.GridColumnStyles.Add(colB)
        Dim colC As New DataGridTextBoxColumn
        colC.MappingName = "Ultimo"
        colC.HeaderText = "Ultimo Nro."
        colC.Width = 85
        ts.GridColumnStyles.Add(colC)
        Dim colD As New DataGridTextBoxColumn
        colD.MappingName = "Impresora"
        colD.HeaderText = "Impresora"
        colD.Width = 60
        ts.GridColumnStyles.Add(colD)
        Dim peA As New DataGridTextBoxColumn
        peA.MappingName = "PUNTOEXPEDICION"
        peA.HeaderText = "Punto Exp."
        peA.Width = 70
        ts.GridColumnStyles.Add(peA)
        Dim peB As New DataGridTextBoxColumn
        peB.MappingName = "NROTIMBRADO"
        peB.HeaderText = "Timbrado"
        peB.Width = 70
        ts.GridColumnStyles.Add(peB)
        Dim peC As New DataGridTextBoxColumn
        peC.MappingName = "FECHAVALIDEZ"
        peC.HeaderText = "Validez"
        peC.Width = 70
        ts.GridColumnStyles.Add(peC)
        Dim col2 As New DataGridTextBoxColumn
        col2.MappingName = "Codcomprobante"
        col2.HeaderText = ""
        ' Zero width hides the voucher-type key while keeping it at index 8 for MouseUp.
        col2.Width = 0
        ts.GridColumnStyles.Add(col2)

        ts.SelectionBackColor = Color.PaleGreen

        dGCotizacion.TableStyles.Clear()
        dGCotizacion.TableStyles.Add(ts)
        dGCotizacion.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Copies the clicked row into the detail fields for editing. Clicking a header or an empty
    ''' area gives a row of -1, the indexer then throws, and the empty Catch ignores the click.
    ''' </summary>
    Private Sub dGCotizacion_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGCotizacion.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
            TextBox5.Text = CType(dGCotizacion(myHitTestInfo.Row, 0), String)
            TextBox6.Text = CType(dGCotizacion(myHitTestInfo.Row, 1), String)
            TextBox7.Text = CType(dGCotizacion(myHitTestInfo.Row, 2), String)
            TextBox9.Text = CType(dGCotizacion(myHitTestInfo.Row, 3), String)
            ComboBox1.Text = CType(dGCotizacion(myHitTestInfo.Row, 4), String)
            TextBox11.Text = CType(dGCotizacion(myHitTestInfo.Row, 5), String)
            TextBox12.Text = CType(dGCotizacion(myHitTestInfo.Row, 6), String)
            TextBox10.Text = CType(dGCotizacion(myHitTestInfo.Row, 7), String)
            TextBox5.Tag = dGCotizacion(myHitTestInfo.Row, 8)
            ' Only the voucher key is stored in the grid, so the type description is looked up
            ' again for Label13.
            Label13.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox5.Tag, Principal.EmpCodigo)
            dGCotizacion.Select(myHitTestInfo.Row)
            cmdSiguiente.Enabled = True
            TextBox5.Focus()

        Catch

        Finally
        End Try

    End Sub

    Sub GrabarDetPc()
        ' TextBox6, TextBox7 and TextBox9 have to be numeric, because CLng converts them below;
        ' validacion_numero_recibo has already checked their order.
        If TextBox5.Text.Trim = "" Then
            Principal.Mensaje("No se ha cargado un Tipo de Comprobante valido", Nothing)
            TextBox5.Focus()
        ElseIf Not IsNumeric(TextBox6.Text) Then
            Principal.Mensaje("No se ha cargado un Valor de Comprobante valido", Nothing)
            TextBox6.Focus()
        ElseIf Not IsNumeric(TextBox7.Text) Then
            Principal.Mensaje("No se ha cargado un Valor de Comprovante valido", Nothing)
            TextBox7.Focus()
        ElseIf Not IsNumeric(TextBox9.Text) Then
            Principal.Mensaje("No se ha cargado un Valor de Comprobante valido", Nothing)
            TextBox9.Focus()
        Else
            Dim bien As Boolean
            ' One range is kept per company, branch, IP and voucher type. If that combination
            ' already exists it is updated, otherwise it is inserted, so saving the same type
            ' again overwrites its range.
            If SentRangoComprobanteDetalle.ExisteDetPc(TextBox1.Text, CLng(TextBox4.Tag), Principal.EmpCodigo, CLng(TextBox5.Tag)) Then
                If TextBox10.Text Is System.DBNull.Value Then TextBox10.Text = ""
                bien = SentRangoComprobanteDetalle.Modificar(Principal.EmpCodigo, CLng(TextBox4.Tag), TextBox1.Text, CLng(TextBox5.Tag), CLng(TextBox6.Text), CLng(TextBox7.Text), CLng(TextBox9.Text), ComboBox1.Text, Principal.UsuCodigo, TextBox11.Text, TextBox12.Text, TextBox10.Text)
                If bien Then
                    Principal.Mensaje("Se ha modificado correctamente", Nothing)
                    CargarGrilla()
                    NuevoDetPc()
                Else
                    Principal.Mensaje("Ha ocurrido un error al tratar de modificar Comprobante", Nothing)
                End If
            Else
                If TextBox10.Text Is System.DBNull.Value Then TextBox10.Text = ""
                bien = SentRangoComprobanteDetalle.Insertar(Principal.EmpCodigo, CLng(TextBox4.Tag), TextBox1.Text, CLng(TextBox5.Tag), CLng(TextBox6.Text), CLng(TextBox7.Text), CLng(TextBox9.Text), ComboBox1.Text, Principal.UsuCodigo, TextBox11.Text, TextBox12.Text, TextBox10.Text)
                If bien Then
                    Principal.Mensaje("Se ha guardado correctamente el Comprobante", Nothing)
                    CargarGrilla()
                    NuevoDetPc()
                Else
                    Principal.Mensaje("Ha ocurrido un error al tratar de guardar el Comprobante", Nothing)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears only the detail input fields; the header fields and the grid contents stay as they
    ''' are.
    ''' </summary>
    Sub LimpiarDetPc()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        ComboBox1.Text = ""
        Label13.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox10.Text = ""
    End Sub

    Sub NuevoDetPc()
        ' Acts only when a branch number is shown, that is, while a machine record is on screen.
        If TextBox4.Text = "" Then
        Else
            LimpiarDetPc()
            TextBox5.Focus()
        End If
    End Sub

    Sub EliminarDetPc()
        If TextBox5.Text = "" Then
        Else
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Desea eliminar el rango de Comprobante " & Label13.Text.ToString & " ?"
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.Yes Then
                ' Checked again after the dialog, and the method returns before frm.Dispose on
                ' these two paths.
                If TextBox5.Text = "" Then
                    Principal.Mensaje("No ha elegido una comprobante a eliminar", Nothing)
                    Exit Sub
                End If
                If TextBox1.Text = "" Then
                    Principal.Mensaje("No ha seleccionado una máquina válida", Nothing)
                    Exit Sub
                End If
                ' Deletes by the same four keys ExisteDetPc uses; TextBox5.Tag comes from the '*'
                ' lookup or from a grid click.
                If SentRangoComprobanteDetalle.Eliminar(Principal.EmpCodigo, CLng(TextBox4.Tag), TextBox1.Text, CLng(TextBox5.Tag)) Then
                    Principal.Mensaje("El comprobante se ha eliminado", Nothing)
                    CargarGrilla()
                    LimpiarDetPc()
                Else
                    Principal.Mensaje("Ha ocurrido un problema al eliminar el comprobante", Nothing)
                End If
            End If
            frm.Dispose()
        End If
    End Sub

    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    Private Sub cmdNuevoCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoCoti.Click
        NuevoDetPc()
    End Sub

    Private Sub cmdGrabarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarCoti.Click
        ' On failure, validacion_numerorecibo supplies the message and also empties and focuses
        ' the Ultimo box.
        If validacion_numero_recibo() Then
            GrabarDetPc()
            TextBox5.Focus()
        Else
            Principal.Mensaje(validacion_numerorecibo(Me.TextBox6, Me.TextBox7, Me.TextBox9), Nothing)
        End If
    End Sub

    Private Sub cmdEliminarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarCoti.Click
        EliminarDetPc()
    End Sub

    ''' <summary>
    ''' Returns True when Desde ≤ Ultimo &lt; Hasta, or when all three boxes are filled but one of
    ''' them is not numeric. Examples: Desde 1, Hasta 100 and Ultimo 50 passes; Ultimo 100 fails as
    ''' equal to Hasta; Ultimo 0 fails as below Desde. If any box is empty the If is skipped and the
    ''' function ends with the Boolean default, False.
    ''' </summary>
    Private Function validacion_numero_recibo() As Boolean
        If Not TextBox6.Text.Trim.Length = 0 And Not TextBox7.Text.Trim.Length = 0 And Not TextBox9.Text.Trim.Trim.Length = 0 Then
            If IsNumeric(Me.TextBox6.Text) And IsNumeric(Me.TextBox7.Text) And IsNumeric(Me.TextBox9.Text) Then
                If Val(Me.TextBox9.Text.Trim) < Val(Me.TextBox6.Text.Trim) Then
                    Return False
                End If
                If Val(Me.TextBox7.Text.Trim) = Val(Me.TextBox9.Text.Trim) Then
                    condicion_guardar = False
                    Return False
                End If
                If Val(Me.TextBox7.Text.Trim) < Val(Me.TextBox9.Text.Trim) Then
                    condicion_guardar = False
                    Return False
                End If
            End If
            Return True
        Else
        End If
    End Function

    ''' <summary>
    ''' Repeats the checks of validacion_numero_recibo in the same order, but returns the message
    ''' for the first failed check, clearing and focusing the Ultimo control. It returns "0" when no
    ''' check fails, including when a box is empty or not numeric.
    ''' </summary>
    Public Function validacion_numerorecibo(ByRef textbox_desde As Control, ByRef textbox_hasta As Control, ByRef textbox_ultimonumero As Control) As String
        Dim mensaje As String = "0"
        If Not textbox_desde.Text.Trim.Length = 0 And Not textbox_hasta.Text.Trim.Length = 0 And Not textbox_ultimonumero.Text.Trim.Length = 0 Then
            If IsNumeric(textbox_desde.Text) And IsNumeric(textbox_hasta.Text) And IsNumeric(textbox_ultimonumero.Text) Then
                ' Val reads the leading number, so for example "12abc" counts as 12 here;
                ' IsNumeric above has already rejected such text.
                If Val(textbox_ultimonumero.Text.Trim) < Val(textbox_desde.Text.Trim) Then
                    mensaje = "El ultimo número no puede ser menor que el [DESDE]. Favor Verifique...."
                    textbox_ultimonumero.Text = ""
                    textbox_ultimonumero.Focus()
                Else
                    If Val(textbox_hasta.Text.Trim) = Val(textbox_ultimonumero.Text.Trim) Then
                        mensaje = "El Ultimo número no puede ser igual a [HASTA]. Favor Verifique...."
                        textbox_ultimonumero.Text = ""
                        textbox_ultimonumero.Focus()
                    Else
                        If Val(textbox_hasta.Text.Trim) < Val(textbox_ultimonumero.Text.Trim) Then
                            mensaje = "El Último número no puede ser mayor que el [HASTA]"
                            textbox_ultimonumero.Text = ""
                            textbox_ultimonumero.Focus()
                        End If
                    End If
                End If
            End If
        End If
        Return mensaje
    End Function


    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                ComboBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter in the last detail field saves the range, the same way cmdGrabarCoti does.
        If KeyAscii = 13 Then
            If validacion_numero_recibo() Then
                GrabarDetPc()
                TextBox5.Focus()
            Else
                Principal.Mensaje(validacion_numerorecibo(Me.TextBox6, Me.TextBox7, Me.TextBox9), Nothing)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ComboBox1.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub


    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            ComboBox1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
#End Region

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
End Class
