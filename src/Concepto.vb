' Edits and browses concept records, each with a code and a description, through the
' SentConcepto.Concepto data object, and paints the window with a gradient from two colour
' pickers. Concepto_Load builds empty tables, reads window state and colours from ElriVo.xml, and
' loads the key list into dtCodigo. Navigation moves the BindingContext position over dtCodigo,
' and AsignarDataBinds fetches the chosen record into the text boxes. The caption of cmdGrabar
' records whether an edit is an insert or a change: Grabar and Cancelar branch on it.
' Concepto_Closing writes the window state and colours back to the same XML entries.
Option Strict Off
Option Explicit On

Imports SentConcepto
Public Class Concepto
    ''' <summary>
    ''' Data object behind every insert, change, delete and lookup on this form.
    ''' </summary>
    Dim sentenciaConcepto As New SentConcepto.Concepto
    ''' <summary>
    ''' Starts True so that the first VerificarDatos loads the list. VerificarDatos sets it False
    ''' once loaded, and saving, cancelling or deleting sets it True again to force a reload.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' List of record keys (CODCONCEPTO) that the navigation buttons move over by position.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Holds the one record whose NUMCONCEPTO and DESCONCEPTO are shown in the text boxes.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infConcepto: 1 when the user typed "2" on right-clicking the
    ''' report button, otherwise 0.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Set only in ColorChanged and written to the settings file on closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' The colour names are kept as strings so that Concepto_Closing can write them to the settings file,
    ''' and Configuraciones reads them back with ColorGuardado.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints at once so the gradient shows the new colour.
        Refresh()
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        ' The empty Catch discards drawing errors, such as LinearGradientBrush rejecting a client
        ' area of zero width or height, and leaves that paint undone.
        Try
            ' ForwardDiagonal runs the blend from the top-left corner to the bottom-right one
            ' across the whole client area.
            b = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                TopLeftColor.Color, BottomRightColor.Color, _
                Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is a GDI+ resource, so it is freed on every path, including after a failed
            ' paint.
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub

    Private Sub Concepto_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The gradient is sized to the client area, so any resize needs a full repaint.
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads the per-user settings from ElriVo.xml in the program folder; the form's Name is the
    ''' key for the window state, and Name plus "Color1" or "Color2" are the keys for the colours.
    ''' </summary>
    Private Sub Configuraciones()
        Dim appAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim directorioApplicacion As String = appAssembly.Location
        Dim directorioApp As String = directorioApplicacion
        directorioApp = System.IO.Path.GetDirectoryName(directorioApplicacion)
        Dim Ruta As New System.IO.FileInfo(directorioApp & "\ElriVo.xml")
        Dim ArchivoXmlDocumento As New System.Xml.XmlDocument
        ArchivoXmlDocumento.XmlResolver = Nothing
        ' ElriVo.xml must exist beside the executable and contain configuration/Usuario, or
        ' loading the form fails here or on the next line.
        ArchivoXmlDocumento.Load(Ruta.FullName)
        Dim XmlNodoListaA As System.Xml.XmlNodeList
        Dim XmlNodoRaiz As System.Xml.XmlNode

        ' mandamos a parsear solo el nodo que deseamos recuperar. Configuraciones
        XmlNodoListaA = ArchivoXmlDocumento.Item("configuration").Item("Usuario").ChildNodes
        ' comprobasmos cada nodo 
        For Each XmlNodoRaiz In XmlNodoListaA
            ' iniciamos la comparasión debe ser exactamente igual 
            If XmlNodoRaiz.Name = "add" Then
                'comprobamos su valor
                If XmlNodoRaiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    ' A value of exactly "1" means maximized, and any other value restores the
                    ' normal state.
                    If XmlNodoRaiz.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else

                        Me.WindowState = FormWindowState.Normal
                    End If

                End If

                If XmlNodoRaiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then

                    ' ColorGuardado turns the stored colour name back into a Color for the picker.
                    Me.TopLeftColor.Color = ColorGuardado(XmlNodoRaiz.Attributes.GetNamedItem("value").Value.ToString)

                End If
                If XmlNodoRaiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then

                    Me.BottomRightColor.Color = ColorGuardado(XmlNodoRaiz.Attributes.GetNamedItem("value").Value.ToString)

                End If
            End If
        Next
    End Sub

    Private Sub Concepto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Repeats the traversal of Configuraciones but writes values instead of reading them. Only
        ' entries that already exist are updated, and a missing key is never added.
        Dim appAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim directorioApplicacion As String = appAssembly.Location
        Dim directorioApp As String = directorioApplicacion
        directorioApp = System.IO.Path.GetDirectoryName(directorioApplicacion)
        Dim Ruta As New System.IO.FileInfo(directorioApp & "\ElriVo.xml")
        Dim ArchivoXmlDocumento As New System.Xml.XmlDocument
        ArchivoXmlDocumento.XmlResolver = Nothing
        ArchivoXmlDocumento.Load(Ruta.FullName)
        Dim XmlNodoListaA As System.Xml.XmlNodeList
        Dim XmlNodoRaiz As System.Xml.XmlNode

        ' mandamos a parsear solo el nodo que deseamos recuperar. Configuraciones
        XmlNodoListaA = ArchivoXmlDocumento.Item("configuration").Item("Usuario").ChildNodes
        ' comprobasmos cada nodo 
        For Each XmlNodoRaiz In XmlNodoListaA
            ' iniciamos la comparasión debe ser exactamente igual 
            If XmlNodoRaiz.Name = "add" Then
                'comprobamos su valor
                If XmlNodoRaiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    If Me.WindowState = FormWindowState.Maximized Then

                        ' Stored as "1" or "0", the two values Configuraciones tells apart.
                        XmlNodoRaiz.Attributes.GetNamedItem("value").Value = "1"

                    Else

                        XmlNodoRaiz.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If

                If XmlNodoRaiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then


                    ' Writes the name ColorChanged last recorded, so it stays in the same form
                    ' that ColorGuardado reads back.
                    XmlNodoRaiz.Attributes.GetNamedItem("value").Value = Color1


                End If

                If XmlNodoRaiz.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then


                    XmlNodoRaiz.Attributes.GetNamedItem("value").Value = Color2

                End If
            End If
        Next
        ' Saving overwrites the whole settings file, including entries for other forms that were
        ' loaded unchanged.
        ArchivoXmlDocumento.Save(Ruta.FullName)
    End Sub

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Character 27 is Escape. Texto hooks this handler to the form's KeyPress.
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse mode: navigation, search, delete, report and new are enabled, and save and cancel are
    ''' disabled. DeshabilitarBotones sets the exact opposite for edit mode.
    ''' </summary>
    Private Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
        Me.cmdReporte.Enabled = True
    End Sub

    Private Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
        Me.cmdReporte.Enabled = False

    End Sub


    Private Sub VerificarDatos()
        If Me.CargarDatos = True Then
            ' Replacing dtCodigo with a new table gives it a fresh binding manager that starts at
            ' 0, so the old position is kept first and restored after the reload.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            ' Clearing the old rows needs dtCodigo to be non-null, which Texto ensures by running
            ' before the first call here.
            dtCodigo = sentenciaConcepto.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub Limpiar()
        ' A Tag of 0 means no record is loaded: Eliminar then does nothing and Modificar would
        ' pass key 0.
        Me.TextBox1.Tag = 0
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""


    End Sub

    Private Sub Texto()

        ' These empty tables exist only so VerificarDatos and AsignarDataBinds can clear them
        ' before the first real load.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Me.Label1.Text = "Código"
        Me.Label2.Text = "Descripción"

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

        ' Added here and not through Handles, so it is attached once for each time Texto runs,
        ' which is once per load.
        AddHandler Me.KeyPress, AddressOf Me.Salir

    End Sub

    Private Sub Concepto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Texto must run before VerificarDatos because it creates the tables that VerificarDatos
        ' and AsignarDataBinds use.
        Call Limpiar()
        Call AsignarEventos(Me)
        Call Texto()
        Call Configuraciones()
        Call HabilitarBotones()
        ' CargarDatos is still True here, so this first call loads the list and shows the row at
        ' position 0.
        Call VerificarDatos()

    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()

    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub


    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infConcepto()
    End Sub

    Private Sub Nuevo()
        Call DeshabilitarBotones()
        Call Limpiar()
        Me.TextBox1.Focus()
    End Sub

    Private Sub Modificar()

        ' The code is locked during a change because Grabar uses the Tag key, not the typed code,
        ' to find the record.
        Me.TextBox1.ReadOnly = True
        Call DeshabilitarBotones()
        ' This caption is the flag Grabar and Cancelar test, so the exact text "&Grabar Mod." must
        ' match theirs.
        Me.cmdGrabar.Text = "&Grabar Mod."
        Me.TextBox2.Focus()

    End Sub

    Private Sub Grabar()

        ' The code is checked before the description, and focus goes to the first empty box.
        If Me.TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            Me.TextBox1.Focus()
        Else
            If Me.TextBox2.Text.Trim = "" Then
                Mensaje("Ingrese una Descripción")
                Me.TextBox2.Focus()
            Else
                ' An insert is assumed only when the caption is exactly "&Grabar", the text Texto
                ' sets.
                If Me.cmdGrabar.Text = "&Grabar" Then
                    If sentenciaConcepto.Insertar(CStr(Me.TextBox1.Text), CStr(Me.TextBox2.Text), UsuCodigo, EmpCodigo) Then

                        Mensaje("Registro guardado correctamente")

                    Else
                        Mensaje("El registro no se ha guardado")
                        ' Leaving here keeps the form in edit mode with the typed values, so the
                        ' user can correct them and save again.
                        Exit Sub
                    End If
                Else
                    ' The record key comes from TextBox1.Tag, not from the typed code; Val turns a
                    ' missing or empty Tag into 0.
                    If sentenciaConcepto.Modificar(CLng(Val(TextBox1.Tag)), CStr(Me.TextBox1.Text), CStr(Me.TextBox2.Text), UsuCodigo, EmpCodigo) Then

                        Mensaje("Registro Modificado")
                    Else
                        Mensaje("Registro No se Modifico")
                        Exit Sub
                    End If
                End If

                Me.TextBox1.ReadOnly = False
                Call HabilitarBotones()
                Me.cmdNuevo.Focus()
                Me.CargarDatos = True


                If Me.cmdGrabar.Text = "&Grabar Mod." Then
                    Me.cmdGrabar.Text = "&Grabar"
                    ' Rows already loaded hold the edited record, so they are kept and
                    ' navigation continues from the current position.
                    If dtCodigo.Rows.Count > 0 Then Me.CargarDatos = False
                Else
                    ' After an insert, the list is cleared and reloaded, and the form moves to its
                    ' last row. With 5 rows, Count - 1 gives position 4.
                    Call Limpiar()
                    Call VerificarDatos()
                    Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                    Call AsignarDataBinds()
                End If
            End If
        End If

    End Sub

    Private Sub Cancelar()
        Me.TextBox1.ReadOnly = False
        Call HabilitarBotones()
        Me.cmdNuevo.Focus()
        Me.CargarDatos = True
        ' In change mode, the record is fetched again by its Tag key, which throws away the
        ' unsaved edits in the boxes.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
            Call AsignarDataBindsBuscar(CLng(Val(Me.TextBox1.Tag)))
        Else
            Call Limpiar()
            ' After a cancelled insert, the reload restores the position held before and shows
            ' that row again.
            Call VerificarDatos()
        End If
    End Sub

    Private Sub Eliminar()
        Dim msg As frmMensaje
        ' Works only when a record is loaded, meaning Tag is non-zero. Any answer other than Yes
        ' in the dialog leaves the record in place.
        If Val(Me.TextBox1.Tag) <> 0 Then
            msg = New frmMensaje
            msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msg.ShowDialog()

            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then

                If sentenciaConcepto.Eliminar(CLng(Val(Me.TextBox1.Tag)), CStr(Me.TextBox1.Text), CStr(Me.TextBox2.Text), UsuCodigo, EmpCodigo) Then

                    Call Limpiar()
                    ' Forces VerificarDatos to reload. The old position is restored, so the form
                    ' shows the row that moved into the deleted record's place.
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            msg.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub

    Private Sub Primero()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        Call AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        Call VerificarDatos()
        ' The binding manager keeps the position within the rows, so Anterior on the first row and
        ' Siguiente on the last leave it unchanged.
        Me.BindingContext(dtCodigo).Position -= 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Buscar()
        ' The table name, the description, key and code columns, and the dialog title go to the
        ' shared search dialog. The empty strings fill its remaining arguments.
        Buscar_Tabla("CONCEPTO", "DESCONCEPTO", "CODCONCEPTO", "NUMCONCEPTO", "Buscar Concepto de Ajuste", "", "", "", "", "", "", "", "", "", "", "", "")
        ' A non-zero Campo_clave_tablas is taken as the key of the chosen record. The dtCodigo
        ' position is left as it was, so the next navigation starts from the earlier row.
        If Campo_clave_tablas <> 0 Then
            Me.TextBox1.Tag = Campo_clave_tablas
            Call AsignarDataBindsBuscar(Campo_clave_tablas)

        End If
    End Sub


    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
    End Sub

    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        ' Binding Tag to dtCodigo copies the CODCONCEPTO of the current row into Tag, which the
        ' next lines use as the lookup key.
        Me.TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCONCEPTO"))
        dtDescripcion.Rows.Clear()
        ' TextBox1 then shows NUMCONCEPTO, the visible code, while Tag keeps the internal key
        ' CODCONCEPTO.
        dtDescripcion = sentenciaConcepto.DsRecorrerDescripcion(CLng(Val(TextBox1.Tag)))
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONCEPTO"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONCEPTO"))
        ' Removing the bindings right after they fill the boxes leaves the values as plain text,
        ' so typing in the boxes does not write back into the tables.
        LimpiarDatabinds()
    End Sub

    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentenciaConcepto.DsRecorrerDescripcion(parametro)
        ' Unlike AsignarDataBinds, Tag is not bound here, so the caller must have set it already:
        ' Buscar does so, and Cancelar reuses the current Tag.
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONCEPTO"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONCEPTO"))
        LimpiarDatabinds()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Any character missing from StringCadena is swallowed. Enter moves on to the description
        ' only if StringCadena contains character 13.
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Up and Down both jump to the other box, because with only two boxes both directions lead to
    ''' the same place.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The save button, both boxes, the key, table and code column names, and EmpCodigo go to
        ' the shared validator, and whatever text it returns is shown through Mensaje.
        Mensaje(funcion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", EmpCodigo))
    End Sub

    Private Sub infConcepto()
        ver = New VerInformes
        reporte = New Reportes.infConcepto

        ' Each click opens a new maximized viewer with a new report, ordered by the tipo chosen
        ' earlier, which is 0 if none was chosen.
        reporte.SetDataSource(informe.infConcepto(tipo))

        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim numero As String = InputBox("Ingrese el orden del reporte" + vbCrLf + "1 Orden Alfabético" + vbCrLf + "2 Orden Numerico")
            ' Only "2" selects order 1. A blank or cancelled InputBox returns an empty string and
            ' so selects 0, the same as "1".
            If numero = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
