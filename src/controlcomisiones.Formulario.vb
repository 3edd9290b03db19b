' Keeps operation records, each made of a month/year header with two dates and a table of detail
' lines copied from rows picked in a PlanillaOrdenTrabajo dialog, and saves, modifies or deletes
' them through ImportarExtractoCuenta. The list of operation codes sits in dtCodigo, and
' AsignarDataBinds copies the current record's header into the text boxes before loading its
' detail. HabilitarBotones and DeshabilitarBotones switch between browse mode and edit mode, and
' the text of cmdGrabar ("&Grabar" or "&Grabar Mod.") tells Grabar and Cancelar whether an insert
' or a modification is under way. CargarDatos marks that the next VerificarDatos must reload
' dtCodigo from the database. Window state and the two gradient colours are read from ElriVo.xml
' on load and written back to it when the form closes.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Reflection
Imports System.Reflection.Assembly
Imports System.IO
Imports System.Xml
Imports BD

Imports System.Data.SqlClient
Imports System.Data
Imports System.Drawing.Drawing2D

Partial Public Class controlcomisiones
    Inherits System.Windows.Forms.Form

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' The gradient spans the whole client area, so a colour change needs a full repaint.
        ' Color1/Color2 keep the colour names that controlcomisiones_Closing writes back to the settings file.
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString()
        Color2 = Me.BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Fills the background with a diagonal gradient from TopLeftColor to BottomRightColor instead
    ''' of the default fill, and the base method is not called. Any exception, such as the gradient
    ''' brush rejecting a zero-size client rectangle, is swallowed so painting never fails.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim brush As Brush
        Try
            brush = New LinearGradientBrush( _
                    ClientRectangle, _
                    TopLeftColor.Color, _
                    BottomRightColor.Color, _
                    LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            ' brush is still Nothing if the constructor threw, so this check keeps Dispose from
            ' being called on nothing.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The detail grid style is rebuilt for the new size with errors ignored, and Refresh then
    ''' repaints the gradient over the new client area.
    ''' </summary>
    Private Sub controlcomisiones_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeStyleDetalle()
        Catch ex As Exception

        End Try
        Refresh()
    End Sub

    ''' <summary>
    ''' Restores window state and both gradient colours from ElriVo.xml, and Load calls it after the
    ''' controls have been set up by Texto and Limpiar.
    ''' </summary>
    Private Sub Configuraciones()
        Dim archivolocacion As Assembly = GetExecutingAssembly()
        Dim archivo As String = archivolocacion.Location
        Dim carpeta As String = archivo
        carpeta = Path.GetDirectoryName(archivo)

        ' The settings file is located beside the executing assembly, not in the current working
        ' directory.
        Dim f As FileInfo = New FileInfo(carpeta & "\" & "ElriVo.xml")

        Dim ArchivoXML As New XmlDocument
        ' With no resolver, Load does not fetch external entities or DTDs referenced by the file.
        ArchivoXML.XmlResolver = Nothing
        ArchivoXML.Load(f.FullName)

        Dim xd As XmlNode
        ' The file must have configuration/Usuario with add entries keyed by this form's Name,
        ' plus Name & "Color1" and Name & "Color2". Missing entries are ignored here and are never
        ' created by controlcomisiones_Closing.
        For Each xd In ArchivoXML.Item("configuration").Item("Usuario")
            If xd.Name = "add" Then
                If xd.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only "1" maximizes the form; any other stored value, including "0", gives
                    ' the normal window state.
                    If xd.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The stored colour name is turned back into a Color by ColorGuardado.
                    Me.TopLeftColor.Color = ColorGuardado(xd.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(xd.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Rewrites the same three entries that Configuraciones reads, on every close. If the file or
    ''' its configuration/Usuario element is absent, the Load or the For Each below throws during
    ''' closing.
    ''' </summary>
    Private Sub controlcomisiones_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim archivolocacion As Assembly = GetExecutingAssembly()
        Dim archivo As String = archivolocacion.Location
        Dim carpeta As String = archivo
        carpeta = Path.GetDirectoryName(archivo)
        Dim f As FileInfo = New FileInfo(carpeta & "\" & "ElriVo.xml")

        Dim ArchivoXML As New XmlDocument
        ArchivoXML.XmlResolver = Nothing
        ArchivoXML.Load(f.FullName)
        Dim xd As XmlNode
        For Each xd In ArchivoXML.Item("configuration").Item("Usuario")
            If xd.Name = "add" Then
                If xd.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimized form is stored as "0", the same as a normal one.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xd.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xd.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If xd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xd.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xd.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The document is saved over the same file it was loaded from.
        ArchivoXML.Save(f.FullName)
    End Sub

    ''' <summary>
    ''' Hooked to the form's KeyPress in Texto. Character code 27 is Escape, which closes the form
    ''' and so also runs controlcomisiones_Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub


    ''' <summary>
    ''' Browse mode: record and navigation commands on, save and cancel off, and the Volcar/Borrar
    ''' controls hidden. DeshabilitarBotones sets each of these to the opposite value.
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
    ''' Reloads the operation list only when CargarDatos is set, which Grabar, Cancelar and Eliminar
    ''' do. The old index is applied to the CurrencyManager of the new table. For example, row 3
    ''' stays row 3, and if the reloaded list is shorter the position is clamped to its last row.
    ''' </summary>
    Private Sub VerificarDatos()

        If CargarDatos Then
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position()
            ' Clears the old table object before the reference is replaced, so anything still
            ' bound to it sees no rows.
            dtCodigo.Rows.Clear()
            dtCodigo = ImportarExtractoCuenta.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position() = posicion
            AsignarDataBinds()
            ' Cleared here so that navigation does not query the database again until another
            ' operation sets the flag.
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the form to an empty record: header boxes and their Tag values go to 0 or empty, both
    ''' detail tables lose their rows and both grids are detached from data and styles.
    ''' </summary>
    Private Sub Limpiar()

        actualizaDetalle = True
        Me.Tag = 0
        Me.TextBox3.Tag = 0
        Me.TextBox3.Text = ""
        Me.TextBox1.Tag = 0
        Me.TextBox1.Text = ""
        Me.TextBox2.Tag = 0
        Me.TextBox2.Text = ""
        Me.TextBox16.Text = ""


        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""

        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        ' Rows.Clear keeps dtDetalle's columns, so the import in LinkLabel1_LinkClicked can add
        ' rows to it again.
        dtDetalle.Rows.Clear()
        dgdetalle.DataSource = Nothing
        dgdetalle.TableStyles.Clear()

        'DETALLE DUPLICADO
        dtDuplicado.Rows.Clear()
        DgDetalle2.DataSource = Nothing
        DgDetalle2.TableStyles.Clear()

        linea = 0
        estadoDetalle = 0
        ' Wrapped so that a grid with no usable current row does not stop the reset.
        Try
            dgdetalle.UnSelect(dgdetalle.CurrentRowIndex)
        Catch ex As Exception

        End Try
        RadioButton1.Checked = True

    End Sub

    ''' <summary>
    ''' Empties only the eight currency boxes; Limpiar already clears the same boxes as part of a
    ''' full reset.
    ''' </summary>
    Private Sub LimpiarDetalle()

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""

    End Sub


    ''' <summary>
    ''' Creates empty dtCodigo and dtDescripcion so that VerificarDatos and AsignarDataBinds have
    ''' tables to work with before the first load, then sets fonts, labels and tooltips.
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        MakeTableServicioTelecel()

        Me.Label1.Text = "Mes"
        Me.Label3.Text = "Año"
        Me.Label28.Text = "Nº de Operación"
        Me.Label28.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Me.TextBox3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TextBox3.ForeColor = Color.IndianRed
        Me.LinkLabel1.Font = New Font("Microsoft Sans Serif", 13, FontStyle.Bold)

        Me.TextBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TextBox1.ForeColor = Color.IndianRed

        Me.TextBox2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TextBox2.ForeColor = Color.IndianRed

        cmdGrabar.Text = "&Grabar"
        Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(Me.cmdBuscar, "Busca registros")

        ' Each call adds another handler, so Texto must run only once, as Load does, or Salir
        ' would run more than once per key press.
        AddHandler KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' The order matters: Texto creates the tables that Limpiar and the binding code use,
    ''' Configuraciones restores the saved window state and colours, and HabilitarBotones leaves the
    ''' form in browse mode.
    ''' </summary>
    Private Sub controlcomisiones_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
    ''' Opens the picker modally and appends each picked row to dtDetalle unless DsVerifica finds
    ''' that agent already recorded for the month and year in TextBox1 and TextBox2. For example,
    ''' with 2 existing lines and 3 picked rows where the second is already recorded, the first
    ''' becomes Lin 3, the second is added as Lin 4 and removed again, and the third then becomes
    ''' Lin 4.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim dtExtractoCuenta As New DataTable
        Dim rowlocalizados As Integer = 0
        Dim dtverifica As New DataTable


        dtExtractoCuenta.Rows.Clear()
        Dim plortra As New PlanillaOrdenTrabajo
        plortra.ShowDialog()
        ' The picked table is taken after ShowDialog returns and before the dialog is disposed.
        dtExtractoCuenta = plortra.dtExtractoCuenta
        plortra.Dispose()


        For x As Integer = 0 To dtExtractoCuenta.Rows.Count - 1
            ' Lin is one more than the row count, and linea_detalle - 1 addresses the new row only
            ' because rows are always appended at the end.
            Dim linea_detalle As Integer = dtDetalle.Rows.Count + 1
            Dim drow As DataRow = dtDetalle.NewRow
            drow("Lin") = linea_detalle
            dtDetalle.Rows.Add(drow)

            dtverifica.Rows.Clear()
            dtverifica = ImportarExtractoCuenta.DsVerifica(TextBox1.Text, TextBox2.Text, CStr(dtExtractoCuenta.Rows(x).Item("agecod")))
            If dtverifica.Rows.Count = 0 Then


                dtDetalle.Rows(linea_detalle - 1).Item("Codoperacion") = dtExtractoCuenta.Rows(x).Item("Codoperacion")
                dtDetalle.Rows(linea_detalle - 1).Item("supcod") = dtExtractoCuenta.Rows(x).Item("supcod")
                dtDetalle.Rows(linea_detalle - 1).Item("supervisor") = dtExtractoCuenta.Rows(x).Item("supervisor")
                dtDetalle.Rows(linea_detalle - 1).Item("agecod") = dtExtractoCuenta.Rows(x).Item("agecod")
                dtDetalle.Rows(linea_detalle - 1).Item("cedula") = dtExtractoCuenta.Rows(x).Item("cedula")
                dtDetalle.Rows(linea_detalle - 1).Item("interb") = dtExtractoCuenta.Rows(x).Item("interb")
                dtDetalle.Rows(linea_detalle - 1).Item("telefono") = dtExtractoCuenta.Rows(x).Item("telefono")

                dtDetalle.Rows(linea_detalle - 1).Item("agente") = dtExtractoCuenta.Rows(x).Item("agente")
                dtDetalle.Rows(linea_detalle - 1).Item("nombre") = dtExtractoCuenta.Rows(x).Item("nombre")
                dtDetalle.Rows(linea_detalle - 1).Item("nombres") = dtExtractoCuenta.Rows(x).Item("nombres")
                dtDetalle.Rows(linea_detalle - 1).Item("nombreb") = dtExtractoCuenta.Rows(x).Item("nombreb")


                dtDetalle.Rows(linea_detalle - 1).Item("facant") = dtExtractoCuenta.Rows(x).Item("facant")
                dtDetalle.Rows(linea_detalle - 1).Item("descant") = dtExtractoCuenta.Rows(x).Item("descant")
                dtDetalle.Rows(linea_detalle - 1).Item("saldoant") = dtExtractoCuenta.Rows(x).Item("saldoant")
                dtDetalle.Rows(linea_detalle - 1).Item("comision") = dtExtractoCuenta.Rows(x).Item("comision")
                dtDetalle.Rows(linea_detalle - 1).Item("factura") = dtExtractoCuenta.Rows(x).Item("factura")

                dtDetalle.Rows(linea_detalle - 1).Item("descuento") = dtExtractoCuenta.Rows(x).Item("descuento")
                dtDetalle.Rows(linea_detalle - 1).Item("pago") = dtExtractoCuenta.Rows(x).Item("pago")
                dtDetalle.Rows(linea_detalle - 1).Item("pagoban") = dtExtractoCuenta.Rows(x).Item("pagoban")
                dtDetalle.Rows(linea_detalle - 1).Item("pagoche") = dtExtractoCuenta.Rows(x).Item("pagoche")
                dtDetalle.Rows(linea_detalle - 1).Item("pagoefe") = dtExtractoCuenta.Rows(x).Item("pagoefe")


                dtDetalle.Rows(linea_detalle - 1).Item("tcash") = dtExtractoCuenta.Rows(x).Item("tcash")
                dtDetalle.Rows(linea_detalle - 1).Item("deposito") = dtExtractoCuenta.Rows(x).Item("deposito")
                dtDetalle.Rows(linea_detalle - 1).Item("retencion") = dtExtractoCuenta.Rows(x).Item("retencion")
                dtDetalle.Rows(linea_detalle - 1).Item("apagar") = dtExtractoCuenta.Rows(x).Item("apagar")
                dtDetalle.Rows(linea_detalle - 1).Item("arecuperar") = dtExtractoCuenta.Rows(x).Item("arecuperar")
                dtDetalle.Rows(linea_detalle - 1).Item("nopag") = dtExtractoCuenta.Rows(x).Item("nopag")
                dtDetalle.Rows(linea_detalle - 1).Item("anho") = dtExtractoCuenta.Rows(x).Item("anho")
                dtDetalle.Rows(linea_detalle - 1).Item("mes") = dtExtractoCuenta.Rows(x).Item("mes")
                dtDetalle.Rows(linea_detalle - 1).Item("activo") = dtExtractoCuenta.Rows(x).Item("activo")
                dtDetalle.Rows(linea_detalle - 1).Item("nroremision") = dtExtractoCuenta.Rows(x).Item("nroremision")



                rowlocalizados = rowlocalizados + 1
            Else
                ' Delete on a row that was just added removes it from the collection, so the row
                ' count drops back and the next picked row reuses the same Lin.
                dtDetalle.Rows(linea_detalle - 1).Delete()
            End If

        Next

        ' rowlocalizados counts only copied rows, so this message also appears when the dialog
        ' returns no rows at all.
        If rowlocalizados > 0 Then

            Me.MakeStyleDetalle()

            If dtDetalle.Rows.Count <> 0 Then
                Me.dgdetalle.DataSource = dtDetalle
                Dim fila As Integer = dtDetalle.Rows.Count - 1
                ' Moves the grid cursor to the first column of the last line, the newest import.
                Dim mcell As DataGridCell = New DataGridCell(fila, 0)
                Me.dgdetalle.CurrentCell = mcell


            Else
                Me.dgdetalle.TableStyles.Clear()
                Me.dgdetalle.DataSource = Nothing

            End If

        Else
            Mensajes("Los datos que desea importar ya han sido registrado !!!")
        End If

    End Sub


    ''' <summary>
    ''' Enters insert mode: the form is cleared, the import link is enabled and the new code is the
    ''' value from funcion.Maximo for CODOPERACION in COMIBAN plus one (a maximum of 41 gives 42).
    ''' The code box is then locked, and the "&amp;Grabar" text makes Grabar insert.
    ''' </summary>
    Private Sub Nuevo()

        DeshabilitarBotones()
        Limpiar()
        Me.LinkLabel1.Enabled = True
        DgDetalle2.Visible = False
        Me.TextBox3.Text = funcion.Maximo("CODOPERACION", "COMIBAN") + 1
        TextBox3.ReadOnly = True
        Me.cmdGrabar.Text = "&Grabar"
    End Sub

    Private Sub Modificar()
        ' A result of 0 for ACTIVO on this operation's detail blocks the edit before any
        ' confirmation is asked.
        If funcion.Validar_Tabla_Sin_Empresa("ACTIVO", "COMIBANDETALLE", "CODOPERACION", Me.TextBox3.Text.Trim) = 0 Then
            Mensaje("Esta Planilla no puede ser modificada por que ya fue Desactivada.", WinPopup1)
            Exit Sub
        End If
        If MsgBox("Esta seguro de modificar los datos?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Importar Datos") = MsgBoxResult.Yes Then
            DeshabilitarBotones()

            ' DeshabilitarBotones turns cmdverificar off, so it is turned back on for
            ' modifications.
            Me.cmdverificar.Enabled = True

            ' This text is what sends Grabar to ImportarExtractoCuenta.Modificar and makes
            ' Cancelar keep the record on screen.
            Me.cmdGrabar.Text = "&Grabar Mod."
            If dtDetalle.Rows.Count > 0 Then
                TextBox3.ReadOnly = True
            Else
                Me.dgdetalle.TableStyles.Clear()
                Me.dgdetalle.DataSource = Nothing
            End If

        End If
    End Sub

    ''' <summary>
    ''' After confirmation, switches to edit mode and locks the month and code boxes when detail
    ''' lines exist. It leaves cmdGrabar's text unchanged, so a later Grabar inserts or modifies
    ''' according to whatever mode that text already holds.
    ''' </summary>
    Private Sub VerificarDatosDuplicados()
        If MsgBox("Esta seguro que desea verificar los datos de la planilla?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ImportarDatos Extracto Cuenta") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            If dtDetalle.Rows.Count > 0 Then
                TextBox1.ReadOnly = True
                TextBox3.ReadOnly = True

            Else
                Me.dgdetalle.TableStyles.Clear()
                Me.dgdetalle.DataSource = Nothing
            End If


        End If
    End Sub

    ''' <summary>
    ''' Checks month, year, start date, end date, code and detail lines in that order; the first
    ''' empty one gets a message and focus, and nothing is saved.
    ''' </summary>
    Private Sub Grabar()

        Dim t As Long

        If TextBox1.Text = "" Then
            Mensajes("Ingrese el Mes")
            TextBox1.Focus()
            Exit Sub

        Else
            If TextBox2.Text = "" Then
                Mensajes("Ingrese el Año")
                TextBox2.Focus()
                Exit Sub
            Else
                If Fecha1.Text = "" Then
                    Mensajes("Ingrese la fecha inicial")
                    Fecha1.Focus()
                    Exit Sub
                Else
                    If Fecha2.Text = "" Then
                        Mensajes("Ingrese la fecha final")
                        Fecha2.Focus()
                        Exit Sub
                    Else
                        If TextBox3.Text = "" Then
                            Mensajes("Ingrese un nro de operacion")
                            TextBox3.Focus()
                            Exit Sub
                        Else
                            If dtDetalle.Rows.Count = 0 Then
                                Mensajes("Ingrese la planilla de Banco")
                                Exit Sub
                            End If

                        End If

                    End If

                End If

            End If

        End If

        If Me.cmdGrabar.Text = "&Grabar" Then

            ' Only the insert receives Fecha1 and Fecha2; the modification call is given no dates.
            If ImportarExtractoCuenta.Insertar(EmpCodigo, UsuCodigo, TextBox1.Text, TextBox2.Text, dtDetalle, Fecha1.Text, Fecha2.Text) Then
                Mensajes("Registro guardado correctamente")
            Else

                Mensajes("El registro no se ha guardado")
                ' On failure the form stays in edit mode, so the user can correct the data and
                ' save again.
                Exit Sub
            End If

        Else

            If ImportarExtractoCuenta.Modificar(Me.TextBox3.Text, EmpCodigo, UsuCodigo, Me.TextBox1.Text, Me.TextBox2.Text, dtDetalle) Then
                Mensajes("Registro Modificado")

            Else

                Mensajes("Registro No se Modifico")

                Exit Sub

            End If


        End If


        ' Back to browse mode, with CargarDatos set so that the next VerificarDatos reloads the
        ' list.
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        ' After a modification the record stays on screen and only the mode resets. After an
        ' insert the list is reloaded and its last row, the new import, is shown.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()


            actualizaDetalle = False
            actualizaDetalle = True

            VerificarDatos()
            Me.BindingContext(dtCodigo).Position() = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()

        End If

        ' Finds the row whose codoperacion equals Campo_clave_tablas. A match at the third of 5
        ' rows stops with t = 3, giving position 2. With no match the loop ends with t = Count +
        ' 1, and the position is clamped to the last row. With an empty list t stays 1, giving
        ' position 0.
        For t = 1 To dtCodigo.Rows.Count
            If dtCodigo.Rows(t - 1)("codoperacion") = Campo_clave_tablas Then

                Exit For
            End If
        Next
        Me.BindingContext(dtCodigo).Position() = t - 1


    End Sub

    ''' <summary>
    ''' Returns to browse mode and unlocks the code and month boxes. A cancelled modification keeps
    ''' the record on screen and resets only the detail cursor state, while a cancelled insert
    ''' clears the form and reloads the list, since CargarDatos was just set.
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
    ''' Deletion is refused when DsValidarparaEliminar returns any row for this operation.
    ''' Otherwise, after confirmation, the operation and its detail table are removed and the list
    ''' is reloaded.
    ''' </summary>
    Private Sub Eliminar()

        Dim dtValidarparaEliminar As New DataTable
        dtValidarparaEliminar.Rows.Clear()
        ' Val takes the leading number from the text, so "42" gives 42 and an empty box gives 0.
        dtValidarparaEliminar = ImportarExtractoCuenta.DsValidarparaEliminar(Val(Me.TextBox3.Text))

        If dtValidarparaEliminar.Rows.Count >= 1 Then
            Mensaje("Esta Importacion no puede ser eliminado por que ya fue Conciliado.", WinPopup1)
            Exit Sub
        End If

        If MsgBox("Esta seguro de eliminar los datos?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Extracto de Cuenta") = MsgBoxResult.Yes Then

            If ImportarExtractoCuenta.Eliminar(Val(Me.TextBox3.Text), dtDetalle, UsuCodigo, EmpCodigo) Then

                Limpiar()

                CargarDatos = True

                VerificarDatos()

                Mensajes("Registro Eliminado")
            Else
                Mensajes("Registro no eliminado")

            End If

        End If

        ' Runs after success, failure or a "No" answer, but not when deletion was refused above.
        cmdNuevo.Focus()

    End Sub

    ''' <summary>
    ''' Each navigation step first runs VerificarDatos, so a pending reload happens before the
    ''' position moves. AsignarDataBinds then refreshes the header and detail for the new row.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' At position 0 this asks for -1, which the CurrencyManager clamps to 0. Siguiente on the
        ' last row likewise stays on the last row.
        Me.BindingContext(dtCodigo).Position() -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()

    End Sub

    ''' <summary>
    ''' Clears every binding the header controls can hold, because adding a second binding to a
    ''' property that is already bound throws an ArgumentException.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()


    End Sub

    ''' <summary>
    ''' TextBox3 must be bound first, so the current CODOPERACION is pushed into its text before
    ''' that text is used to fetch the header row.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox3.DataBindings.Add(New Binding("text", dtCodigo, "CODOPERACION"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = ImportarExtractoCuenta.DsRecorrerDescripcion(Val(Me.TextBox3.Text))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "ANHO"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "MES"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "fechacomprobantesdesde"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "fechacomprobanteshasta"))
        ' Removing the bindings leaves the pushed values as plain text. Later edits are not
        ' written back to dtCodigo or dtDescripcion, and moving the position does not change these
        ' boxes until AsignarDataBinds runs again.
        LimpiarDatabinds()
        ' The detail for the code now shown in TextBox3 is loaded last, after the header values
        ' are in place.
        CargarDetalle()
    End Sub

End Class
