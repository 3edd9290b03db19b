' A Windows Forms screen for browsing, creating, editing and deleting module records of the
' current company, where each module is linked to a system record. On load it styles the controls,
' reads the window state and gradient colours from ElriVo.xml beside the executable, and loads the
' module list into ds. The navigation buttons move the BindingContext position over that list, and
' AsignarDataBinds fetches the detail row for the current code into DsMover and pushes its fields
' into the text boxes. The CargarDatos flag decides whether VerificarDatos reloads the list, and
' the caption of cmdGrabar doubles as the switch between insert mode and modify mode. When the
' form closes, the window state and colours are written back to the same XML file.
Imports System.ComponentModel
Imports System.Xml
Imports SentInformes
Partial Public Class Modulos

    Public Sub New()
        MyBase.New()

        Call InitializeComponent()

    End Sub

#Region " Atributos "
    ''' <summary>
    ''' Data access object for modules: it supplies the code list, the detail lookup, and the
    ''' insert, modify and delete calls used below.
    ''' </summary>
    Private sentModulos As New SentModulos.Modulos
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' When True, the next VerificarDatos call reloads ds. It starts True so the first load fetches
    ''' data, and Grabar, Cancelar and Eliminar set it again after changing data.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds the list of module codes for the company; the current record is whatever
    ''' BindingContext(ds, "Table").Position points at.
    ''' </summary>
    Private ds As New DataSet
    ''' <summary>
    ''' Holds the detail row (description, system key, number and name) for the module on screen; it
    ''' is replaced on every detail fetch.
    ''' </summary>
    Private DsMover As New DataSet


#End Region

 
    ''' <summary>
    ''' Colour names of the gradient pickers. They are set only by ColorChanged and are saved under
    ''' ModulosColor1 and ModulosColor2 when the form closes.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    'performs the double color gradient 
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles BottomRightColor.ColorChanged, _
     TopLeftColor.ColorChanged
        'refresh the form 
        Me.Refresh()
        ' Color.Name gives the known-colour name, or the hex ARGB text for a custom colour; this
        ' string is what Configuraciones later passes to ColorGuardado.
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from the top-left picker colour to the
    ''' bottom-right one. The empty Catch means that if the brush cannot be built, for example for a
    ''' zero-size client rectangle, the background is simply left unpainted. Finally disposes the
    ''' brush either way.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim myBrush As Brush = Nothing
        Try
            myBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
             Me.TopLeftColor.Color, _
             Me.BottomRightColor.Color, _
             Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not myBrush Is Nothing Then
                myBrush.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Forces a full repaint so the gradient is recomputed across the new client rectangle, rather
    ''' than only the newly exposed strip being painted.
    ''' </summary>
    Private Sub Modulos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

''' <summary>
''' Reads the &lt;add key=... value=...&gt; children of configuration/Usuario in ElriVo.xml. The key
''' Modulos maximizes the window when its value is "1" and restores it to normal for any other
''' value. The keys ModulosColor1 and ModulosColor2 set the two gradient picker colours.
''' </summary>
Public Sub Configuraciones()
        ' Lee un valor configurado.
        Dim thisAssembly As System.Reflection.Assembly
        Dim Configuracion As System.IO.FileInfo
        thisAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Archivo As String = thisAssembly.Location
        Dim Ruta As String = Archivo
        Ruta = System.IO.Path.GetDirectoryName(Archivo)
        ' Carga el archivo de configuración XML.
        Configuracion = New System.IO.FileInfo(Ruta & "\ElriVo.xml")
        Dim Xdoc As XmlDocument = New XmlDocument
        ' With no resolver, external DTDs and entities are not fetched while the file loads.
        Xdoc.XmlResolver = Nothing
        Xdoc.Load(Configuracion.FullName)
        Dim Nodo As XmlNode
        ' If the configuration or Usuario element is missing, the indexer returns Nothing and the
        ' loop throws. An add node without a key or value attribute also throws at
        ' GetNamedItem(...).Value.
        For Each Nodo In Xdoc("configuration")("Usuario")
            ' Si es un nodo válido.
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "Modulos" Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ModulosColor1" Then
                    Me.TopLeftColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ModulosColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

End Sub


    ''' <summary>
    ''' Reloads the same XML file, overwrites the values of the existing Modulos, ModulosColor1 and
    ''' ModulosColor2 entries, and saves the file. Keys that are absent from the file are not
    ''' created.
    ''' </summary>
    Private Sub Modulos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim thisAssembly As System.Reflection.Assembly
        Dim Configuracion As System.IO.FileInfo
        thisAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Archivo As String = thisAssembly.Location
        Dim Ruta As String = Archivo
        Ruta = System.IO.Path.GetDirectoryName(Archivo)
        ' Carga el archivo de configuración XML.
        Configuracion = New System.IO.FileInfo(Ruta & "\ElriVo.xml")
        Dim Xdoc As XmlDocument = New XmlDocument
        Xdoc.XmlResolver = Nothing
        Xdoc.Load(Configuracion.FullName)
        Dim Nodo As XmlNode
        For Each Nodo In Xdoc("configuration")("Usuario")
            ' Si es un nodo válido.
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "Modulos" Then
                    ' Only the Maximized state is saved as "1"; both Normal and Minimized are
                    ' saved as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ModulosColor1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ModulosColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        Xdoc.Save(Configuracion.FullName)
    End Sub

    ''' <summary>
    ''' Applies font sizes and fore colours to the direct children of elControl, chosen by exact
    ''' runtime type name. There is no recursion, so controls nested inside a GroupBox or Panel keep
    ''' their designer styling. Each size is the configured value plus 0.25 points.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim TamañoTextos As Single = CType(TAMANO1, Double) + 0.25
        Dim TamañoTitulos As Single = CType(TAMANO2, Double) + 0.25
        Dim TamañoBotones As Single = CType(TAMANO3, Double) + 0.25
        Dim TamañoCheck As Single = CType(TAMANO4, Double) + 0.25
        For Each ctrl As Control In elControl.Controls
            ' Matching uses GetType.Name, so a subclass is styled only if its own class name is
            ' listed, as TxtConta is here.
            If ctrl.GetType.Name = "TextBox" Or ctrl.GetType.Name = "RadioButton" Or ctrl.GetType.Name = "TxtConta" Or ctrl.GetType.Name = "ComboBox" Then
                ctrl.Font = New Drawing.Font("Microsoft Sans Serif", TamañoTextos, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If
            If ctrl.GetType.Name = "Label" Or ctrl.GetType.Name = "GroupBox" Then
                ctrl.Font = New Drawing.Font("Microsoft Sans Serif", TamañoTitulos, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            If ctrl.GetType.Name = "CheckBox" Then
                ctrl.Font = New Drawing.Font("Microsoft Sans Serif", TamañoTextos, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If
            If ctrl.GetType.Name = "Button" Then
                ctrl.Font = New Drawing.Font("Microsoft Sans Serif", TamañoBotones, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next ctrl
    End Sub

#Region " HabilitarBotones "
    ''' <summary>
    ''' Browse mode. DeshabilitarBotones sets each of these eleven buttons to the opposite state, so
    ''' only one of the two modes is ever active.
    ''' </summary>
    Public Sub HabilitarBotones()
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

    Public Sub DeshabilitarBotones()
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
 
#Region " Mensaje "
    ''' <summary>
    ''' The text "0" means "no message", so callers such as TextBox3_Validated can pass a validation
    ''' result straight through. Any other text is shown in an auto-showing popup that fades out and
    ''' hides itself.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
#End Region

#Region " VerificarDatos "
    ''' <summary>
    ''' Reloads the module list only when CargarDatos is set, keeps the user near the same row,
    ''' refreshes the detail fields, and then clears the flag.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            ' On the first load ds has no "Table" yet, so the position starts at 0.
            ' CurrencyManager clamps out-of-range positions: after the last of 5 rows (position 4)
            ' is deleted, the new 4-row list shows position 3.
            Dim posicion As Integer = If(ds.Tables.Contains("Table"), Me.BindingContext(ds, "Table").Position, 0)
            ' Empties the old DataSet before the field is pointed at the freshly loaded one.
            ds.Clear()
            ' A new DataSet instance gets a new position manager from BindingContext, starting at
            ' row 0, so the earlier position is carried over to it.
            ds = sentModulos.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(ds, "Table").Position = posicion
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub
#End Region

#Region " Limpiar "
    ''' <summary>
    ''' Tag 0 on TextBox1 and TextBox3 marks "no module key" and "no system key". TextBox3.Tag is
    ''' the system key that Grabar sends to the database.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label3.Text = ""
        TextBox1.Tag = 0
        TextBox3.Tag = 0
    End Sub
#End Region

#Region " Metodos Generales "
    ''' <summary>
    ''' The &amp; in each caption marks the Alt accelerator key. The exact caption "&amp;Grabar" set
    ''' here is the insert-mode marker that Grabar and Cancelar compare against.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Descripcion Modulo"
        Label2.Text = "Codigo Sistema"
        Label4.Text = "Código Módulo"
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
        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdModificar, "Modifica un registro")
        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdBuscar, "Busca registros")
    End Sub

    ''' <summary>
    ''' The order matters: texto must set the cmdGrabar caption before any save, and Configuraciones
    ''' needs the pickers created; the list is loaded last, once the buttons are in browse mode.
    ''' </summary>
    Private Sub Modulos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub
#End Region

#Region " Click de Botones Secundarios "
    Private Sub cmdNuevo_Click _
     (ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click _
     (ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click _
     (ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click _
     (ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click _
     (ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click _
     (ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click _
     (ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click _
     (ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click _
     (ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscarCodigo_Click _
     (ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles cmdBuscar.Click
        Buscar()
    End Sub
#End Region

#Region " Nuevo "
    ''' <summary>
    ''' Enters edit mode with empty fields. cmdGrabar keeps its "&amp;Grabar" caption, so the next
    ''' Grabar call inserts a new record.
    ''' </summary>
    Public Sub Nuevo()
        Try
            'Deshabilitando Botones
            DeshabilitarBotones()
            'Limpiando los textboxs
            Limpiar()
            'Colocando el focus
            TextBox2.Focus()

        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        End Try
    End Sub
#End Region

#Region " Modificar "
    ''' <summary>
    ''' Locks TextBox3 and renames cmdGrabar to "&amp;Grabar Mod.", which is what sends Grabar and
    ''' Cancelar down their update paths.
    ''' </summary>
    Public Sub Modificar()
        Try
            TextBox3.ReadOnly = True
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            'Colocando el focus
            TextBox2.Focus()
        Catch
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub
#End Region

#Region " Grabar "
    ''' <summary>
    ''' Both the module code (TextBox2) and the system (TextBox3) must be non-blank before anything
    ''' is saved. The cmdGrabar caption then picks between inserting (code, system key, user,
    ''' company) and updating (which also passes the module key in TextBox1).
    ''' </summary>
    Public Sub Grabar()
        If TextBox2.Text.Trim = "" Then
            Mensaje("Debe cargar un Código")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Trim = "" Then
            Mensaje("Debe cargar una Descripción")
            TextBox3.Focus()
            Exit Sub
        End If
        If cmdGrabar.Text = "&Grabar" Then
            Dim resultadoAdd As Boolean
            resultadoAdd = sentModulos.Insertar(TextBox2.Text, TextBox3.Tag, UsuCodigo, EmpCodigo)
            If resultadoAdd Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                ' A failed insert discards what the user typed.
                Limpiar()
            End If
        End If
        If cmdGrabar.Text = "&Grabar Mod." Then
            Dim resultado As Boolean
            resultado = sentModulos.Modificar(TextBox1.Text, TextBox2.Text, TextBox3.Tag, UsuCodigo)
            If resultado Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
            End If
        End If
        TextBox2.ReadOnly = False
        TextBox3.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Marks the list as stale. After a modify it is reloaded lazily on the next navigation;
        ' after an insert it is reloaded straight away below.
        CargarDatos = True
        ' After a modify, only the caption is restored. After an insert, the form reloads the list
        ' and jumps to its last row. AsignarDataBinds runs again because VerificarDatos filled the
        ' detail fields for the old position.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
            AsignarDataBinds(ds)
        End If
    End Sub
#End Region

#Region " Cancelar "
    ''' <summary>
    ''' Leaves edit mode. In modify mode it re-fetches the stored detail for the module in TextBox1,
    ''' which throws away the edits; Val gives 0 for non-numeric text. In insert mode it clears the
    ''' form and reloads the list.
    ''' </summary>
    Public Sub Cancelar()
        TextBox2.ReadOnly = False
        TextBox3.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscarCodigo(CLng(Val(TextBox1.Text)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
#End Region

#Region " Eliminar "
    ''' <summary>
    ''' Acts only when TextBox1 holds a non-zero module code, and asks for confirmation first. The
    ''' local variable Mensaje hides the Mensaje method, which is why the popups below are called
    ''' through Me.
    ''' </summary>
    Public Sub Eliminar()
        If Val(TextBox1.Text) <> 0 Then
            Dim Mensaje As New frmMensaje
            Mensaje.lblMensaje.Text = "Esta seguro de eliminar el Sistema " & TextBox3.Text & "?"
            Mensaje.ShowDialog()
            If Mensaje.DialogResult = DialogResult.Yes Then

                If sentModulos.Eliminar(TextBox1.Text) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Me.Mensaje("Registro Eliminado")
                Else
                    Me.Mensaje("Registro no fue Eliminado")
                End If
            End If
            Mensaje.Dispose()
        End If
    End Sub
#End Region

#Region " Primero "
    ''' <summary>
    ''' Each navigation method first runs VerificarDatos so that any pending reload happens before
    ''' the move; the detail fields are then refreshed for the new row.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
#End Region

#Region " Anterior "

    Public Sub Anterior()
        VerificarDatos()
        ' At position 0 this sets -1, which CurrencyManager clamps back to 0, so the first record
        ' stays on screen.
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub
#End Region

#Region " Siguiente "
    Public Sub Siguiente()
        VerificarDatos()
        ' Moving past the last row is clamped to Count - 1.
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub
#End Region

#Region " Ultimo "
    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub

#End Region

#Region " Buscar "

    ''' <summary>
    ''' Opens the generic search dialog over SISTEMAS. On OK it stores the chosen system key in
    ''' TextBox3.Tag and looks up that system's number and description for TextBox3 and Label3.
    ''' </summary>
    Public Sub BuscarCodigo_Sistemas()
        Dim Consulta As New BuscarCodigo
        Consulta.Text = "Modulos"
        Consulta.Cargar_Datos _
         (sentFuncion.Buscar("CODSISTEMAS", "NUMSISTEMAS", "DESSISTEMAS", "SISTEMAS", EmpCodigo, 1))
        Consulta.ShowDialog()
        If Consulta.DialogResult = DialogResult.OK Then
            With Consulta.ResultadoBusqueda
                TextBox3.Tag = .CodBuscar
                TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMSISTEMAS", "SISTEMAS", "CODSISTEMAS", TextBox3.Tag, EmpCodigo)
                Label3.Text = sentFuncion.Descripcion_Tabla("DESSISTEMAS", "SISTEMAS", "CODSISTEMAS", TextBox3.Tag, EmpCodigo)
            End With
        End If
        Consulta.Dispose()
    End Sub

    ''' <summary>
    ''' MdBuscador.Buscar_Tabla returns its choice through the shared Campo_clave_tablas,
    ''' Campo_numero_tablas and Campo_descripcion_tablas values, where a key of 0 means nothing was
    ''' picked.
    ''' </summary>
    Public Sub Buscar()
        Dim Consulta As New BuscarCodigo
        'Cargar busqueda en el datagrid, ver si agregaron datos
        MdBuscador.Buscar_Tabla _
         ("MODULOS M INNER JOIN SISTEMAS S ON S.CODSISTEMAS = M.CODSISTEMAS ", "M.DESMODULO", "M.CODMODULO", "M.CODMODULO", _
         "Buscar Modulos", "M.CODEMPRESA=", _
         "", "", "S.DESSISTEMAS", "Sistema", _
         "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Tag = Campo_clave_tablas
            TextBox1.Text = Campo_numero_tablas
            TextBox2.Text = Campo_descripcion_tablas


            ' Reloads the detail fields for the chosen key. The list position in ds is not
            ' changed, so the next navigation step moves from the previous list row, not from the
            ' found record.
            AsignarDataBindsBuscarCodigo(Campo_clave_tablas)
        End If
    End Sub
   
#End Region

#Region " AsignarDataBinds "
    ''' <summary>
    ''' Binds TextBox1 to CODMODULO of the current ds row, then reads that text to fetch the detail.
    ''' For example, a current row with code 17 puts "17" in TextBox1 and calls
    ''' DsRecorrerDescripcion(17, EmpCodigo). The binding must be added before the read at the fetch
    ''' step.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Label3.DataBindings.Clear()

        TextBox1.DataBindings.Add _
         (New Binding("Text", ds, "Table.CODMODULO"))

        ' Releases and empties the previous detail set before it is replaced.
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentModulos.DsRecorrerDescripcion(CLng(Val(TextBox1.Text)), EmpCodigo)

        TextBox2.DataBindings.Add _
         (New Binding("Text", DsMover, "Table.DESMODULO"))
        TextBox3.DataBindings.Add _
         (New Binding("Tag", DsMover, "table.CODSISTEMAS"))
        TextBox3.DataBindings.Add _
         (New Binding("Text", DsMover, "table.NUMSISTEMAS"))
        Label3.DataBindings.Add _
         (New Binding("Text", DsMover, "table.DESSISTEMAS"))

        ' Removing the bindings leaves the pushed values in the controls but detaches them, so
        ' later typing does not write back into ds or DsMover.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Label3.DataBindings.Clear()
    End Sub
#End Region

#Region " AsignarDataBindsBuscarCodigo "
    ''' <summary>
    ''' Same detail fetch as AsignarDataBinds, but by an explicit module key. TextBox1 is neither
    ''' bound nor changed, so it keeps whatever the caller put there.
    ''' </summary>
    Private Sub AsignarDataBindsBuscarCodigo(ByVal parametro_busqueda As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Label3.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentModulos.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)

        TextBox2.DataBindings.Add _
         (New Binding("Text", DsMover, "Table.DESMODULO"))
        TextBox3.DataBindings.Add _
         (New Binding("Tag", DsMover, "table.CODSISTEMAS"))
        TextBox3.DataBindings.Add _
         (New Binding("Text", DsMover, "table.NUMSISTEMAS"))
        Label3.DataBindings.Add _
         (New Binding("Text", DsMover, "table.DESSISTEMAS"))

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Label3.DataBindings.Clear()
    End Sub
#End Region

#Region " Textbox para validar solo ciertos caracteres "
    ''' <summary>
    ''' Only the listed letters, accented vowels, digits, / &amp; # @, space, Backspace (8) and
    ''' Enter (13) are accepted. A rejected key is marked by KeyAscii = 0 and swallowed through
    ''' Handled. Enter moves the focus to TextBox3.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Ok
        Ok = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " "
        If InStr(Ok, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same whitelist as TextBox2 plus "*". Enter moves the focus to the save button, and "*" opens
    ''' the system search instead of being typed.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Ok
        Ok = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(Ok, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla _
             ("SISTEMAS", "DESSISTEMAS", "CODSISTEMAS", "NUMSISTEMAS", "Buscar Sistemas", _
              "", "", "", "", "", "", "", "", "", "", "", "")
            ' A picked system fills its key, number and description. Whether or not one is picked,
            ' the "*" itself is swallowed because KeyAscii is set to 0 below.
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label3.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same whitelist as TextBox3. Enter moves the focus to cmdGrabar when editing, or to cmdNuevo
    ''' when browsing.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Ok
        Ok = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(Ok, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            If cmdGrabar.Enabled Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
#End Region

#Region " Textbox para movernos con el teclado "

    ''' <summary>
    ''' With only two editable fields, Up and Down both toggle the focus between TextBox2 and
    ''' TextBox3.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up, Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up, Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up moves the focus to TextBox3 and Down moves it to TextBox2.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

#End Region

#Region " Textbox para traer codigo de otra tabla "
    ''' <summary>
    ''' Once the focus leaves TextBox3, the typed system number is checked against SISTEMAS. The
    ''' returned text is shown as a popup, and "0" means there is nothing to show.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente _
         (cmdGrabar, TextBox3, Label3, "CODSISTEMAS", "SISTEMAS", "DESSISTEMAS", "NUMSISTEMAS", EmpCodigo))
    End Sub

#End Region

#Region " Informes "
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformeModulos()
    End Sub

    ''' <summary>
    ''' Works out the application folder for reports. A path ending in "bin" loses its last four
    ''' characters, so "app\bin" becomes "app", dropping the backslash too. A path shorter than
    ''' three characters makes Substring throw, and the empty Finally lets that exception propagate.
    ''' </summary>
    Public Sub InformeModulos()
        Dim sistema As New Funcion.Sistema
        Dim path$
        Dim Informe As New SentInformes.Informes
        Dim vistaInforme As New VerInformes
        path = sistema.AppPath(False)
        Try
            If path.Substring(path.Length() - 3, 3) = "bin" Then
                path = path.Substring(0, path.Length() - 4)
            End If
        Finally

        End Try

    End Sub
#End Region

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
