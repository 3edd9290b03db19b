' Runs a Windows Forms screen that imports advance sheets from a PlanillaAdelantos dialog into
' dtDetalle, saves them through ImportarExtractoCuenta, and lets the user browse, modify or delete
' saved operations. Browsing moves the BindingContext position over dtCodigo, and AsignarDataBinds
' then reloads the month, year, date and detail for the current code. Button state switches
' between browse mode (HabilitarBotones) and edit mode (DeshabilitarBotones). The cmdGrabar
' caption also acts as a flag: Grabar and Cancelar read it to tell an insert from a modification.
' CargarDatos marks that dtCodigo must be fetched again before the next navigation, and window
' state and gradient colors are read from an XML file beside the assembly on load and written back
' on close.
Partial Public Class PlanillaAdelantosExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Repaints so OnPaintBackground picks up the new picker colors, and caches their names in
    ''' Color1/Color2, which the Closing handler writes back to the configuration file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left color to the
    ''' bottom-right color; any exception from building or filling the brush is swallowed, so the
    ''' background is simply left unpainted in that case.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim br As System.Drawing.Brush
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
        Finally
            ' br stays Nothing if the brush constructor threw, so the check avoids disposing a
            ' brush that was never created while still releasing the GDI object whenever it
            ' exists.
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the detail grid style for the new size, ignoring any error, and then repaints so
    ''' the gradient covers the resized client area.
    ''' </summary>
    Private Sub PlanillaAdelantosExcel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeStyleDetalle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Walks the children of configuration/Usuario and acts only on "add" elements: the key equal
    ''' to this form's Name sets the window state ("1" maximizes, any other value restores normal),
    ''' and keys MadreColor1/MadreColor2 set the two gradient colors through ColorGuardado.
    ''' </summary>
    Private Sub Configuraciones()

        Dim currentAssembly As System.Reflection.Assembly
        currentAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim currentAssemblyDirectoryName As String
        currentAssemblyDirectoryName = System.IO.Path.GetDirectoryName(currentAssembly.Location)
        Dim cfgFile As New System.IO.FileInfo(currentAssemblyDirectoryName & "\OndaNet.xml")
        Dim docXml As New Xml.XmlDocument
        ' With no resolver, the document loads without fetching external DTDs or entities.
        docXml.XmlResolver = Nothing
        docXml.Load(cfgFile.FullName)
        Dim add As Xml.XmlNode
        For Each add In docXml("configuration")("Usuario")
            If add.Name = "add" Then
                If add.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If add.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If add.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    TopLeftColor.Color = ColorGuardado(add.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If add.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    BottomRightColor.Color = ColorGuardado(add.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones on the same nodes: it writes "1" or "0" for the current window state
    ''' and Color1/Color2 for the color keys, then saves the file. It updates only "add" elements
    ''' that already exist, so a key absent from the file is not persisted.
    ''' </summary>
    Private Sub PlanillaAdelantosExcel_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim currentAssembly As System.Reflection.Assembly
        currentAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim currentAssemblyDirectoryName As String
        currentAssemblyDirectoryName = System.IO.Path.GetDirectoryName(currentAssembly.Location)
        Dim cfgFile As New System.IO.FileInfo(currentAssemblyDirectoryName & "\OndaNet.xml")
        Dim docXml As New Xml.XmlDocument
        docXml.XmlResolver = Nothing
        docXml.Load(cfgFile.FullName)
        Dim add As Xml.XmlNode
        For Each add In docXml("configuration")("Usuario")
            If add.Name = "add" Then
                If add.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        add.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        add.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If add.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    add.Attributes.GetNamedItem("value").Value = Color1
                End If
                If add.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    add.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        docXml.Save(cfgFile.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; Escape (27) closes the form, which in turn runs
    ''' the Closing handler and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = Asc(e.KeyChar)
        If Keyascii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Browse mode: creation, modification, verification, deletion, search and navigation are
    ''' enabled, and save and cancel are disabled. The Volcar and Borrar image pairs are hidden.
    ''' </summary>
    Private Sub HabilitarBotones()

        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdverificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub
    ''' <summary>
    ''' Edit mode is the exact inverse of HabilitarBotones. Both images of each Volcar/Borrar pair
    ''' are shown, and the hover handlers at the end of the class then swap them.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdverificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub
    ''' <summary>
    ''' Fetches the code list again only when CargarDatos is set. BindingContext(dtCodigo) on the
    ''' new table is a different CurrencyManager, so the saved position must be applied again. If
    ''' the new list is shorter, the position is clamped: with 5 rows at position 4 and one deleted,
    ''' it lands on 3.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = ImportarExtractoCuenta.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Returns the form to an empty operation: it zeroes tags and clears text, empties both detail
    ''' tables, unbinds both grids and drops their styles, resets the line counters, selects
    ''' RadioButton1 and hides Panel4.
    ''' </summary>
    Private Sub Limpiar()
        actualizaDetalle = True
        Me.Tag = 0
        TextBox3.Tag = 0
        TextBox3.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Tag = 0
        TextBox2.Text = ""

        TextBox16.Text = ""
        TxtMoneda1.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""

        dtDetalle.Rows.Clear()
        dgdetalle.DataSource = Nothing
        dgdetalle.TableStyles.Clear()

        dtDuplicado.Rows.Clear()
        DgDetalle2.DataSource = Nothing
        DgDetalle2.TableStyles.Clear()

        linea = 0
        estadoDetalle = 0
        ' UnSelect can fail when there is no current row; any exception is ignored because there
        ' is nothing to deselect.
        Try
            dgdetalle.UnSelect(dgdetalle.CurrentRowIndex)
        Catch ex As Exception

        End Try

        RadioButton1.Checked = True
        Panel4.Visible = False
    End Sub
    ''' <summary>
    ''' Clears only the detail entry fields; the header fields and the detail tables are kept.
    ''' </summary>
    Private Sub LimpiarDetalle()
        TxtMoneda1.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
    End Sub
    ''' <summary>
    ''' Creates empty dtCodigo/dtDescripcion tables and builds the detail and duplicate table
    ''' schemas. This must run before Limpiar, which clears rows of dtDetalle and dtDuplicado. It
    ''' also sets fonts and tooltips and hooks Escape to close the form.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        MakeTableAdelantosDetalle()
        MakeTableDuplicados()
        Label1.Text = "Mes"
        Label3.Text = "Año"

        Label28.Text = "Nº de Operación"
        Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)

        TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TextBox3.ForeColor = System.Drawing.Color.IndianRed
        LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold)
        TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TextBox1.ForeColor = System.Drawing.Color.IndianRed
        TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TextBox2.ForeColor = System.Drawing.Color.IndianRed

        cmdGrabar.Text = "&Grabar"

        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")

        AddHandler Me.KeyPress, AddressOf Me.Salir

    End Sub
    ''' <summary>
    ''' The order matters: Texto creates the tables that Limpiar and LimpiarDetalle clear,
    ''' Configuraciones then applies the saved window state and colors, and the form opens in browse
    ''' mode with the duplicate grid hidden.
    ''' </summary>
    Private Sub PlanillaOrdenTrabajoExcel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        Texto()
        Limpiar()
        LimpiarDetalle()
        Configuraciones()
        HabilitarBotones()
        cmdNuevo.Focus()
        DgDetalle2.Visible = False

    End Sub
    ''' <summary>
    ''' Opens PlanillaAdelantos modally and takes its dtExtractoCuenta rows. Each row is appended to
    ''' dtDetalle unless DsVerificaAdelanto finds it already registered for the month (TextBox1),
    ''' year (TextBox2), the row's FechaAdelanto and its Agecod.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Dim i As Integer
        Dim dtImportarAdelantos As New DataTable
        Dim dtVerificador As New DataTable
        Dim contador As Integer = 0

        dtImportarAdelantos.Rows.Clear()

        Dim frmImportarAdelantos As New PlanillaAdelantos
        frmImportarAdelantos.ShowDialog()
        dtImportarAdelantos = frmImportarAdelantos.dtExtractoCuenta
        frmImportarAdelantos.Dispose()
        Dim j As Integer
        For i = 0 To dtImportarAdelantos.Rows.Count - 1
            ' Line numbers continue after rows already in the detail: with 3 rows present, the
            ' placeholder gets Lin 4 at index 3, which Linea - 1 then addresses.
            Dim Linea As Integer = dtDetalle.Rows.Count + 1
            Dim dr As DataRow = dtDetalle.NewRow
            dr("Lin") = Linea
            dtDetalle.Rows.Add(dr)

            ' dtVerificador is replaced by the query result on the next line; any returned row
            ' means the advance is a duplicate.
            dtVerificador.Rows.Clear()
            dtVerificador = ImportarExtractoCuenta.DsVerificaAdelanto(TextBox1.Text, TextBox2.Text, dtImportarAdelantos.Rows(i)("FechaAdelanto"), dtImportarAdelantos.Rows(i)("Agecod"))
            If dtVerificador.Rows.Count = 0 Then
                dtDetalle.Rows(Linea - 1)("Codoperacion") = dtImportarAdelantos.Rows(i)("Codoperacion")
                dtDetalle.Rows(Linea - 1)("agecod") = dtImportarAdelantos.Rows(i)("agecod")
                dtDetalle.Rows(Linea - 1)("cedula") = dtImportarAdelantos.Rows(i)("cedula")
                dtDetalle.Rows(Linea - 1)("interb") = dtImportarAdelantos.Rows(i)("interb")
                dtDetalle.Rows(Linea - 1)("Zona") = dtImportarAdelantos.Rows(i)("Zona")
                dtDetalle.Rows(Linea - 1)("DesZona") = dtImportarAdelantos.Rows(i)("DesZona")
                dtDetalle.Rows(Linea - 1)("agente") = dtImportarAdelantos.Rows(i)("agente")
                dtDetalle.Rows(Linea - 1)("Adelanto") = dtImportarAdelantos.Rows(i)("Adelanto")
                dtDetalle.Rows(Linea - 1)("FechaAdelanto") = dtImportarAdelantos.Rows(i)("FechaAdelanto")
                contador = contador + 1
            Else
                ' Deleting a row still in Added state removes it from Rows at once, so the count
                ' drops back and the next imported row reuses the same Lin number.
                dtDetalle.Rows(Linea - 1).Delete()
            End If
        Next


        ' Fecha4 takes the first detail row's advance date, and Grabar passes it to Insertar.
        If dtDetalle.Rows.Count > 0 Then Fecha4.Text = dtDetalle.Rows(0)("FechaAdelanto")
        ' contador counts only newly accepted rows. If every imported row was already registered,
        ' or none came back, only the message is shown and the grid is left unchanged. Otherwise
        ' the grid is rebound and its current cell moves to the last row.
        If contador > 0 Then
            MakeStyleDetalle()
            If dtDetalle.Rows.Count <> 0 Then
                dgdetalle.DataSource = dtDetalle
                j = dtDetalle.Rows.Count - 1
                Dim cell As New DataGridCell(j, 0)
                dgdetalle.CurrentCell = cell
            Else
                dgdetalle.TableStyles.Clear()
                dgdetalle.DataSource = Nothing
            End If
        Else
            Call Mensajes("Los datos que desea importar ya han sido registrados !!!")
        End If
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
        BuscarXNumero()
    End Sub
    ''' <summary>
    ''' Enters edit mode on a cleared form and proposes the next operation number as the highest
    ''' CODOPERACION in ADELANTOS plus one (for example, 57 gives 58). The "&amp;Grabar" caption
    ''' marks the save as an insert.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        LinkLabel1.Enabled = True
        DgDetalle2.Visible = False
        TextBox3.Text = funcion.Maximo("CODOPERACION", "ADELANTOS") + 1
        TextBox3.ReadOnly = True
        cmdGrabar.Text = "&Grabar"
    End Sub
    ''' <summary>
    ''' Refuses when the ACTIVO check on ADELANTOSDETALLE for this code returns 0. Otherwise, after
    ''' confirmation, it enters edit mode but keeps verification enabled. The "&amp;Grabar Mod."
    ''' caption tells Grabar to call ModificarSoloMarcados.
    ''' </summary>
    Private Sub Modificar()
        Dim mensaje As String
        If funcion.Validar_Tabla_Sin_Empresa("ACTIVO", "ADELANTOSDETALLE", "CODOPERACION", TextBox3.Text.Trim) = 0 Then
            mensaje = "Esta Planilla no puede ser modificada por que ya fue Desactivada."
            Call Principal.Mensaje(mensaje, WinPopup1)
        Else
            If MsgBox("Esta seguro de modificar los datos?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Importar Datos") = MsgBoxResult.Yes Then
                DeshabilitarBotones()
                cmdverificar.Enabled = True
                cmdGrabar.Text = "&Grabar Mod."
                If dtDetalle.Rows.Count > 0 Then
                    TextBox3.ReadOnly = True
                Else
                    dgdetalle.TableStyles.Clear()
                    dgdetalle.DataSource = Nothing
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' After confirmation, enters edit mode and locks the month and operation number when the
    ''' detail already has rows; with no rows, the grid is unbound instead.
    ''' </summary>
    Private Sub VerificarDatosDuplicados()

        If MsgBox("Esta seguro que desea verificar los datos de la planilla?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "ImportarDatos Adelantos por Comisiones") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            If dtDetalle.Rows.Count > 0 Then
                TextBox1.ReadOnly = True
                TextBox3.ReadOnly = True
            Else
                dgdetalle.TableStyles.Clear()
                dgdetalle.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks month, year, operation number and non-empty detail in that order, stopping at the
    ''' first gap and focusing it. A True return from ImportarExtractoCuenta counts as success; on
    ''' False it exits before HabilitarBotones, so the user stays in edit mode with the data intact.
    ''' </summary>
    Private Sub Grabar()
        Dim I As Long
        Dim EncontroError As Boolean
        If TextBox1.Text = "" Then
            Call Mensajes("Ingrese el Mes")
            TextBox1.Focus()
        ElseIf TextBox2.Text = "" Then
            Call Mensajes("Ingrese el Año")
            TextBox2.Focus()
        ElseIf TextBox3.Text = "" Then
            Call Mensajes("Ingrese un nro de operacion")
            TextBox3.Focus()
        ElseIf dtDetalle.Rows.Count = 0 Then
            Call Mensajes("Ingrese la planilla de Adelantos")
        Else

            If cmdGrabar.Text = "&Grabar" Then
                EncontroError = ImportarExtractoCuenta.Insertar(EmpCodigo, UsuCodigo, TextBox1.Text, TextBox2.Text, dtDetalle, Fecha4.Text)
                If EncontroError = True Then
                    Call Mensajes("Registro guardado correctamente")
                Else
                    Call Mensajes("El registro no se ha guardado")
                    Exit Sub
                End If
            Else
                EncontroError = ImportarExtractoCuenta.ModificarSoloMarcados(TextBox3.Text, EmpCodigo, UsuCodigo, TextBox1.Text, TextBox2.Text, dtDetalle)
                If EncontroError = True Then
                    Call Mensajes("Registro Modificado")
                Else
                    Call Mensajes("Registro No se Modifico")
                    Exit Sub
                End If
            End If

            ' After a successful save the form returns to browse mode and sets CargarDatos, so the
            ' next navigation fetches the list again. An insert also clears the form and moves to
            ' the last listed code.
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()

                actualizaDetalle = False
                actualizaDetalle = True
                Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            End If
            ' Searches dtCodigo, which still holds the list from before saving, for the row
            ' matching Campo_clave_tablas. If none matches, the loop ends with I = Count + 1, and
            ' the resulting position Count is clamped to the last row (5 rows gives I = 6,
            ' position 5, then 4).
            For I = 1 To dtCodigo.Rows.Count
                If dtCodigo.Rows(I - 1)("codoperacion") = Campo_clave_tablas Then Exit For
            Next
            Me.BindingContext(dtCodigo).Position = I - 1
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit mode. A cancelled modification keeps the loaded data and only resets the line
    ''' counters and the selection. A cancelled insert clears the form and, because CargarDatos was
    ''' just set, always fetches the list again.
    ''' </summary>
    Private Sub Cancelar()
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        TextBox1.ReadOnly = False
        LinkLabel1.Enabled = False
        TextBox3.ReadOnly = False
        DgDetalle2.Visible = False
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            linea = 0
            estadoDetalle = 0
            Try
                dgdetalle.UnSelect(dgdetalle.CurrentRowIndex)
            Catch ex As Exception

            End Try

        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    ''' <summary>
    ''' Refuses deletion when DsValidarparaEliminar returns any row, which the message reports as
    ''' already reconciled. Val turns an empty or non-numeric number into 0. On success the form is
    ''' cleared and the code list is fetched again.
    ''' </summary>
    Private Sub Eliminar()

        Dim dtResultado As New DataTable : dtResultado.Rows.Clear()
        Dim mensaje As String

        dtResultado = ImportarExtractoCuenta.DsValidarparaEliminar(Val(TextBox3.Text))

        If dtResultado.Rows.Count >= 1 Then

            mensaje = "Esta Importacion no puede ser eliminado por que ya fue Conciliado."
            Call Principal.Mensaje(mensaje, WinPopup1)

        Else

            If MsgBox("Esta seguro de eliminar los datos?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Extracto de Cuenta") = MsgBoxResult.Yes Then
                If ImportarExtractoCuenta.Eliminar(Val(TextBox3.Text), dtDetalle, UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Call Mensajes("Registro Eliminado")
                Else
                    Call Mensajes("Registro no eliminado")
                End If
                cmdNuevo.Focus()
            End If

        End If

    End Sub
    ''' <summary>
    ''' Each navigation step first applies any pending list fetch, then moves the position and
    ''' rebinds. Because CurrencyManager clamps out-of-range positions, Anterior on the first row or
    ''' Siguiente on the last simply reloads the same record.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Adding a second binding to the same control property throws, so every rebind starts by
    ''' clearing the form and the header controls.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Fecha4.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Binding TextBox3 fills its Text with the code at the current position, and Val then reads
    ''' that code to fetch the description row. Year, month and date are bound to it, and then every
    ''' binding is removed. The shown values stay as plain text, so later edits are not written back
    ''' into dtCodigo or dtDescripcion.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox3.DataBindings.Add(New Binding("text", dtCodigo, "CODOPERACION"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = ImportarExtractoCuenta.DsRecorrerDescripcion(Val(TextBox3.Text))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "ANHO"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "MES"))
        Fecha4.DataBindings.Add(New Binding("Text", dtDescripcion, "fechaAdelanto"))

        LimpiarDatabinds()
        Call CargarDetalle()

    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds, but TextBox3 is not bound: it uses whatever operation number the
    ''' box already holds, for example one placed there by a search.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()
        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = ImportarExtractoCuenta.DsRecorrerDescripcion(Val(TextBox3.Text))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "ANHO"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "MES"))
        Fecha4.DataBindings.Add(New Binding("Text", dtDescripcion, "fechaAdelanto"))
        LimpiarDatabinds()
        Call CargarDetalle()

    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are swallowed before anything else, so Enter (13) and
    ''' '*' (42) act only if StringCadena contains them. Enter moves focus to the year. '*' on an
    ''' editable box opens the Buscar_Tabla lookup and, when a nonzero key comes back, stores the
    ''' key in Tag and the number in Text.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox2.Focus()
            End If
            If Keyascii = 42 And TextBox1.ReadOnly = False Then
                Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                End If
                Keyascii = 0
            End If
        End If
        ' Setting Handled keeps the rejected or consumed character out of the text box.
        If Keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Uses the same StringCadena filter as the month box; Enter moves focus to the import link.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                LinkLabel1.Focus()
            End If
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The Up and Down arrows cycle focus among the three header boxes: going down runs TextBox3,
    ''' TextBox1, TextBox2, then back to TextBox3, and Up runs the reverse.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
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
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Hover effect: moving over Volcar1 swaps in Volcar2 at its place, and leaving Volcar2 swaps
    ''' them back.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
    ''' <summary>
    ''' Same hover swap for the Borrar1/Borrar2 pair.
    ''' </summary>
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub
    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub
End Class
