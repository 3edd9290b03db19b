Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports System.ComponentModel

Public Class IVA
    ''' <summary>
    ''' Every read, insert, update and delete on the records goes through this object; the form
    ''' never touches the tables itself.
    ''' </summary>
    Private sentenciaIva As New SentIva.IVA
    ''' <summary>
    ''' Tells VerificarDatos the key list is stale. It starts True so the first call during Load
    ''' fills the list, and save, cancel and delete set it True again.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Key list (column CODIVA) for navigation. Texto creates it empty and VerificarDatos replaces
    ''' it, so BindingContext(dtCodigo) is a new currency manager after each reload.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Holds only the record being shown. AsignarDataBinds and AsignarDataBindsBuscar replace it on
    ''' every display.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infIVA. It stays 0 until a right click on cmdReporte sets it
    ''' to 1 or back to 0.
    ''' </summary>
    Dim tipo As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call


    End Sub

    ''' <summary>
    ''' Repaints with the new gradient and keeps the colour names that IVA_Closing writes back to
    ''' the settings file. Color1 and Color2 are assigned nowhere else.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the normal background with a diagonal gradient over the whole client area. Any
    ''' drawing exception is swallowed, and the brush is disposed whether or not the fill succeeds.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lineargradientbrush As Drawing.Brush
        Try
            lineargradientbrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
            TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lineargradientbrush, Me.ClientRectangle)
        Catch
        Finally
            If Not lineargradientbrush Is Nothing Then lineargradientbrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so it has to be redrawn at every new size.
    ''' </summary>
    Private Sub IVA_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

#Region "Configuraciones"
    ''' <summary>
    ''' Colour names as given by Color.Name, kept for IVA_Closing to save.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Runs during Load after Texto. Each setting key is built from Me.Name, so one file can hold
    ''' entries for several forms without clashing. Keys the form does not recognise are ignored. If
    ''' the file or the configuration/Usuario element is missing, the exception from Load or the
    ''' indexer is not caught here.
    ''' </summary>
    Private Sub Configuraciones()
        ' Crear objeto assembly.
        Dim myAssembly As [Assembly] = [Assembly].GetExecutingAssembly()

        ' Declarar un objeto a XmlDocument.

        ' Declarar un nodo XML.
        Dim node As XmlNode
        ' The settings file is located next to the running assembly, not in the current working
        ' directory.
        Dim DireccionArchivo As String = myAssembly.Location
        Dim DireccionCarpeta As String
        DireccionCarpeta = System.IO.Path.GetDirectoryName(DireccionArchivo)
        Dim FuenteArchivo As New System.IO.FileInfo(DireccionCarpeta + "\ElriVo.xml")
        Dim xmld As New XmlDocument()
        ' With no resolver, external DTDs or entities referenced by the file are not fetched while
        ' loading.
        xmld.XmlResolver = Nothing
        xmld.Load(FuenteArchivo.FullName)
        ' Reads ElriVo.xml beside the executable. Every "add" node under configuration/Usuario
        ' must have both key and value attributes. Key IVA with value "1" opens the window
        ' maximized; IVAColor1 and IVAColor2 hold colour names for the two gradient corners.
        For Each node In xmld("configuration")("Usuario")
            Select Case node.Name
                Case "add"
                    ' Key equal to the form name: "1" maximises the window, and any other value
                    ' gives Normal.
                    If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                        If node.Attributes.GetNamedItem("value").Value = "1" Then
                            Me.WindowState = FormWindowState.Maximized
                        Else
                            Me.WindowState = FormWindowState.Normal
                        End If
                    End If
                    If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                        ' The stored text is handed to ColorGuardado, whose result becomes the
                        ' top-left gradient colour.
                        Me.TopLeftColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                    End If
                    If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                        Me.BottomRightColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                    End If
            End Select
        Next

    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones, run on every close, including closes triggered by Esc through
    ''' Salir. It reloads the file and overwrites only the value attributes of keys that already
    ''' exist, then saves the whole document. A key missing from the file is not added, so its
    ''' setting is lost.
    ''' </summary>
    Private Sub IVA_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Recuperar ensamblado.
        Dim myAssembly As [Assembly] = [Assembly].GetExecutingAssembly()

        ' Declarar un objeto a XmlDocument.

        ' Declarar un nodo XML.
        Dim node As XmlNode
        Dim DireccionArchivo As String = myAssembly.Location
        Dim DireccionCarpeta As String
        DireccionCarpeta = System.IO.Path.GetDirectoryName(DireccionArchivo)
        Dim FuenteArchivo As New System.IO.FileInfo(DireccionCarpeta + "\ElriVo.xml")
        Dim xmld As New XmlDocument()
        xmld.XmlResolver = Nothing
        xmld.Load(FuenteArchivo.FullName)
        For Each node In xmld("configuration")("Usuario")
            Select Case node.Name
                Case "add"
                    If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                        ' Written as "1" or "0", the same two values Configuraciones tests when
                        ' reading.
                        If Me.WindowState = FormWindowState.Maximized Then
                            node.Attributes.GetNamedItem("value").Value = "1"
                        Else
                            node.Attributes.GetNamedItem("value").Value = "0"
                        End If
                    End If
                    If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                        node.Attributes.GetNamedItem("value").Value = Color1
                    End If
                    If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                        node.Attributes.GetNamedItem("value").Value = Color2
                    End If
            End Select
        Next
        ' Overwrites ElriVo.xml at the same path. Entries belonging to other forms are kept
        ' because the whole loaded document is saved back.
        xmld.Save(FuenteArchivo.FullName)
    End Sub

#End Region
#Region "Salir"
    ''' <summary>
    ''' Attached to the form's KeyPress by Texto. A key char of 27 (Esc) closes the form, which runs
    ''' IVA_Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim UnicodeChar As Short
        UnicodeChar = Asc(e.KeyChar)
        If UnicodeChar = 27 Then
            Me.Close()
        End If
    End Sub
#End Region
#Region "Habilitar_Botones"
    ''' <summary>
    ''' Browse mode: every command except Grabar and Cancelar is available.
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
    ''' Edit mode, the exact inverse. Navigation, search, delete and report are locked until Grabar
    ''' or Cancelar restores browse mode.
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
#End Region
#Region "VerificarDatos"
    ''' <summary>
    ''' The position is read from the old currency manager before the table is swapped, then applied
    ''' to the new one, so the same index is kept rather than the same record. Example: standing on
    ''' index 5 of 6 and deleting that row leaves 5 rows; setting 5 is clamped by the currency
    ''' manager to 4, the new last row.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentenciaIva.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
#End Region
#Region "Limpiar"
    ''' <summary>
    ''' A Tag of 0 means no record is loaded. Eliminar tests this, and the update in Grabar uses a
    ''' non-zero Tag as the record key.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtConta1.Reset = True
        TxtConta2.Reset = True
        Label8.Text = ""
        Label9.Text = ""
        ' Priority defaults to "No", which Grabar saves as 0.
        RadioButton2.Checked = True
    End Sub
#End Region
#Region "Texto"
    ''' <summary>
    ''' Must run before VerificarDatos or any navigation, because it creates the two empty tables
    ''' those methods clear and bind.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label7.Text = "Descripcion"
        Label2.Text = "Porcentaje"
        Label3.Text = "Coheficiente"
        Label6.Text = "Cuenta Debe*"
        Label5.Text = "Cuenta Haber*"
        GroupBox1.Text = "Prioridad"
        RadioButton1.Text = "Si"
        RadioButton2.Text = "No"
        RadioButton2.Checked = True
        'Botones
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        Tool1.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")
        ' Wires Salir here instead of through a Handles clause.
        AddHandler KeyPress, AddressOf Salir
    End Sub
#End Region

    ''' <summary>
    ''' Order matters: Texto creates the tables before VerificarDatos loads the key list and shows
    ''' the current record.
    ''' </summary>
    Private Sub IVA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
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
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infIVA()
    End Sub
#Region "Nuevo"
    ''' <summary>
    ''' The caption of cmdGrabar is still "&amp;Grabar", so the next save inserts. Limpiar sets Tag
    ''' to 0, so no old key is carried over.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub
#End Region
#Region "Modificar"
    ''' <summary>
    ''' The code cannot be edited during an update. The changed caption is what Grabar and Cancelar
    ''' check to take the update path, and TextBox1.Tag still holds the key of the record being
    ''' shown.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
#End Region
#Region "Grabar"
    ''' <summary>
    ''' Only the code and the percentage are required. On a failed insert or update it returns while
    ''' still in edit mode, so the user can correct the data and save again.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        ElseIf TxtMoneda1.Text.Trim = "" Then
            Mensaje("Ingrese el porcentaje de IVA")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' The Si/No radio choice is stored as 1/0, matching the PRIORIDAD test in the display
        ' methods.
        Dim PrioridadIva As Integer
        If RadioButton1.Checked = True Then
            PrioridadIva = 1
        Else
            PrioridadIva = 0
        End If
        'Grabar Nuevo
        If cmdGrabar.Text = "&Grabar" Then
            ' The account keys come from the Tag values set by the TxtConta Validated handlers,
            ' and a Tag of 0 means no account.
            If sentenciaIva.Insertar(TextBox1.Text, TextBox2.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, PrioridadIva, TxtConta1.Tag, TxtConta2.Tag, UsuCodigo, EmpCodigo) = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            ' Grabar Modificado
            If sentenciaIva.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, PrioridadIva, TxtConta1.Tag, TxtConta2.Tag, UsuCodigo, EmpCodigo) = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        'HabilitarBotonesGrabado
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Forces the next VerificarDatos to reload the key list so the change shows up.
        CargarDatos = True
        ' This check must come before the caption reset, because the caption is the only marker of
        ' which save just ran.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            ' After an insert the list is reloaded and the row at its end is shown. Example: 4
            ' rows before, Count 5 after, position 4.
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub
#End Region
#Region "Cancelar"
    ''' <summary>
    ''' Leaves edit mode without saving.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' When cancelling a modification the caption and the saved record are restored. The next
        ' navigation reloads the list because CargarDatos is set.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            ' For a cancelled new record the list is reloaded at once, but nothing is rebound, so
            ' the fields stay empty until the user navigates.
            VerificarDatos()
        End If
    End Sub
#End Region
#Region "Eliminar"
    ''' <summary>
    ''' Does nothing unless a record is loaded (non-zero Tag). After a confirmed, successful delete,
    ''' the fields are cleared and the key list is reloaded at the same index, but no record is
    ''' displayed. The dialog is disposed whichever answer was given.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim msje As New frmMensaje
            msje.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msje.ShowDialog()
            If msje.DialogResult = DialogResult.Yes Then
                If sentenciaIva.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            msje.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub
#End Region
#Region "Primero"
    ''' <summary>
    ''' Each navigation method refreshes the list first so the new position applies to current data,
    ''' then displays the row at that position.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
#End Region
#Region "Anterior"
    Private Sub Anterior()
        VerificarDatos()
        ' At index 0 the value -1 is clamped by the currency manager, so the first record is shown
        ' again.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub
#End Region
#Region "Siguiente"
    Private Sub Siguiente()
        VerificarDatos()
        ' At the last row the value past the end is clamped the same way, so the last record stays
        ' on screen.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub
#End Region
#Region "Ultimo"
    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
#End Region
#Region "Buscar"
    ''' <summary>
    ''' A key of 0 in Campo_clave_tablas after the search means nothing was chosen. A found record
    ''' is displayed, but the BindingContext position is left unchanged, so the next Anterior or
    ''' Siguiente moves from the position held before the search.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("IVA", "DESIVA", "CODIVA", "NUMIVA", "Buscar IVA", "", "", "", "PORCENTAJEIVA", "Porcentaje", "COHEFICIENTE", "Coheficiente", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
#End Region
#Region "LimpiarDatabinds"
    ''' <summary>
    ''' Removes every binding either display method adds, so the controls keep their current values
    ''' but no longer follow or write into a table.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        GroupBox1.DataBindings.Clear()
        TxtConta1.DataBindings.Clear()
        TxtConta2.DataBindings.Clear()
        Label8.DataBindings.Clear()
        Label9.DataBindings.Clear()

    End Sub
#End Region
#Region "AsignarDataBinds"
    ''' <summary>
    ''' Binds TextBox1.Tag to the key at the current position and reads it back at once to fetch the
    ''' detail row. It then binds the detail columns only to copy them onto the controls, and
    ''' removes the bindings at the end. Because of that, later edits never flow back into dtCodigo
    ''' or dtDescripcion, and saving always goes through Grabar.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODIVA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentenciaIva.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMIVA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESIVA"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEIVA"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COHEFICIENTE"))
        GroupBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "PRIORIDAD"))
        TxtConta1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTADEBE"))
        TxtConta1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCUENTADEBE"))
        Label8.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCUENTADEBE"))
        TxtConta2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTAHABER"))
        TxtConta2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCUENTAHABER"))
        Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCUENTAHABER"))
        ' PRIORIDAD 0 selects "No"; any other value selects "Si".
        If GroupBox1.Tag = 0 Then
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
        End If
        ' An account key of 0 means no account is set, so the control is reset instead of being
        ' given the account number text.
        If TxtConta1.Tag = 0 Then
            TxtConta1.Reset = True
        Else
            TxtConta1.SetText(TxtConta1.Text)
        End If
        If TxtConta2.Tag = 0 Then
            TxtConta2.Reset = True
        Else
            TxtConta2.SetText(TxtConta2.Text)
        End If
        ' Removed here, after the values have been read, so the copied values stay while the
        ' tables are detached.
        LimpiarDatabinds()

        ' Called after unbinding, so it works on the plain copied text and no binding can push a
        ' value over it afterwards.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

    End Sub
#End Region
#Region "AsignarDataBindsBuscar"
    ''' <summary>
    ''' Same copy steps as AsignarDataBinds, but the key is given by the caller and TextBox1.Tag is
    ''' not bound. Callers must therefore already hold the key in Tag: Buscar sets it, and Cancelar
    ''' reuses it.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentenciaIva.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMIVA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESIVA"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEIVA"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COHEFICIENTE"))
        GroupBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "PRIORIDAD"))
        TxtConta1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTADEBE"))
        TxtConta1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCUENTADEBE"))
        Label8.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCUENTADEBE"))
        TxtConta2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTAHABER"))
        TxtConta2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCUENTAHABER"))
        Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCUENTAHABER"))
        If GroupBox1.Tag = 0 Then
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
        End If
        If TxtConta1.Tag = 0 Then
            TxtConta1.Reset = True
        Else
            TxtConta1.SetText(TxtConta1.Text)
        End If
        If TxtConta2.Tag = 0 Then
            TxtConta2.Reset = True
        Else
            TxtConta2.SetText(TxtConta2.Text)
        End If
        LimpiarDatabinds()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

    End Sub
#End Region
#Region "TextEventosPress"
    ''' <summary>
    ''' Any character missing from StringCadena is swallowed. Enter moves focus down the chain
    ''' TextBox1, TextBox2, TxtMoneda1, TxtMoneda2, TxtConta1, TxtConta2, cmdGrabar, but only if
    ''' Chr(13) is itself in StringCadena; otherwise Enter is swallowed like any other rejected key.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim UnicodeChar As Short
        UnicodeChar = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(UnicodeChar)) = 0 Then
            UnicodeChar = 0
        ElseIf UnicodeChar = 13 Then
            TextBox2.Focus()
        End If
        If UnicodeChar = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim UnicodeChar As Short
        UnicodeChar = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(UnicodeChar)) = 0 Then
            UnicodeChar = 0
        ElseIf UnicodeChar = 13 Then
            TxtMoneda1.Focus()
        End If
        If UnicodeChar = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim UnicodeChar As Short
        UnicodeChar = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(UnicodeChar)) = 0 Then
            UnicodeChar = 0
        ElseIf UnicodeChar = 13 Then
            TxtMoneda2.Focus()
        End If

        If UnicodeChar = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim UnicodeChar As Short
        UnicodeChar = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(UnicodeChar)) = 0 Then
            UnicodeChar = 0
        ElseIf UnicodeChar = 13 Then
            TxtConta1.Focus()
        End If
        If UnicodeChar = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim UnicodeChar As Short
        UnicodeChar = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(UnicodeChar)) = 0 Then
            UnicodeChar = 0
        ElseIf UnicodeChar = 13 Then
            TxtConta2.Focus()
        End If

        If UnicodeChar = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' End of the Enter chain: focus goes to the save button rather than wrapping back to the first
    ''' field.
    ''' </summary>
    Private Sub TxtConta2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim UnicodeChar As Short
        UnicodeChar = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(UnicodeChar)) = 0 Then
            UnicodeChar = 0
        ElseIf UnicodeChar = 13 Then
            cmdGrabar.Focus()
        End If
        If UnicodeChar = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region
#Region "TextEventosDown"
    ''' <summary>
    ''' The arrow keys move through the same six fields as a ring: Up from the first field wraps to
    ''' TxtConta2, and Down from TxtConta2 wraps back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtConta2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
#End Region
#Region "TextEventosValidated"
    ''' <summary>
    ''' Runs every time the code box passes validation, in browse mode as well as edit mode. The
    ''' string returned by the check is passed straight to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODIVA", "IVA", "NUMIVA", EmpCodigo))
    End Sub
    ''' <summary>
    ''' The coefficient is derived only while editing (Grabar enabled): (100 + percentage) / 100.
    ''' Example: 21 gives 1.21 and 10.5 gives 1.105. The text is converted to a number implicitly,
    ''' and the result is turned back into a string before TextoSQL.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If cmdGrabar.Enabled = True Then
            If TxtMoneda1.Text.Trim <> "" Then
                Dim ValorIva As String = (100 + TxtMoneda1.Text) / 100
                TxtMoneda2.TextoSQL(ValorIva)
            End If
        End If
    End Sub
    ''' <summary>
    ''' A Cuenta of "0" means the field is empty, and the saved key becomes 0. Otherwise only
    ''' accounts with asentable = 1 are accepted, because that condition is appended to the company
    ''' filter. A match stores the account key in Tag for Grabar and shows its description; a miss
    ''' clears the field and returns focus to it.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        If Not TxtConta1.Cuenta = "0" Then
            Dim NumCuenta As Long
            NumCuenta = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo & "  and asentable = 1")
            If Not NumCuenta = 0 Then
                TxtConta1.Tag = NumCuenta
                Label8.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", NumCuenta.ToString, EmpCodigo)
            Else
                Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()
            End If
        Else
            TxtConta1.Tag = 0
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as TxtConta1_Validated, filling Tag and Label9 for the credit-side account.
    ''' </summary>
    Private Sub TxtConta2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta2.Validated
        If Not TxtConta2.Cuenta = "0" Then
            Dim NumCuenta As Long
            NumCuenta = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, EmpCodigo & "  and asentable = 1")
            If Not NumCuenta = 0 Then
                TxtConta2.Tag = NumCuenta
                Label9.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", NumCuenta.ToString, EmpCodigo)
            Else
                Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta2.Cuenta = "0"
                TxtConta2.Text = ""
                TxtConta2.Mask = TxtConta2.Mask
                TxtConta2.Focus()
            End If

        Else
            TxtConta2.Tag = 0
        End If
    End Sub
#End Region
#Region "Reportes"
    ''' <summary>
    ''' Opens a new, maximised viewer on every click, loaded with the data informe.infIVA returns
    ''' for the current tipo.
    ''' </summary>
    Private Sub infIVA()
        Ver = New VerInformes
        reporte = New Reportes.infIVA
        reporte.SetDataSource(informe.infIVA(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized 'sET THE WINDOW STATE TO MAXIMIZED
        Ver.Show()
    End Sub
#End Region
    ''' <summary>
    ''' A right click does not raise Click, so it only chooses the order for the next report.
    ''' Entering "2" selects tipo 1; any other input, including cancelling the prompt (which gives
    ''' an empty string), selects 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim t As String
            t = InputBox("Ingrese el orden del reporte" + Chr(13) + Chr(10) + "1 Orden Alfabético" + Chr(13) + Chr(10) + "2 Orden Numerico")
            If t = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
