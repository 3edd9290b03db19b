' Handles the adjustment-voucher entry form's reset and setup. It keeps the window state and
' gradient colours in an XML settings file next to the assembly, and builds the in-memory detail
' table behind the detail grid. Load sets up buttons, captions and the four detail tables, clears
' the screen, then restores the settings. Closing writes the settings back. Detail lines live in
' detAjustes. Linea is a 1-based line number, so row index is Linea - 1. EstadoDetalle tells
' MakeDataSet whether to append a row (0) or overwrite the row that CargarLinea loaded (2).
Imports System.Reflection
Imports System.IO
Imports System.Xml

Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

#Region "METODOS LOCALES"

#Region "VARIOS"

    ''' <summary>
    ''' Repaints the gradient with the new colours and keeps their names for AjustesNuevo_Closing to save.
    ''' Color1 and Color2 are assigned only in this handler, and AjustesNuevo_Closing writes them to the
    ''' settings file as they stand.
    ''' </summary>
    Private Sub ColorChanged( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles TopLeftColor.ColorChanged, _
    BottomRightColor.ColorChanged
        ' Refresh invalidates and repaints the form at once, so OnPaintBackground runs again with
        ' the newly picked colours.
        Me.Refresh()
        ' Name is stored because Configuraciones turns the saved text back into a colour with
        ' ColorGuardado, which also reads the hex code of a colour with no known name.
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient over the whole client area, from TopLeftColor at the top-left to
    ''' BottomRightColor at the bottom-right. The base method is not called, so the gradient
    ''' replaces the plain back colour. Any exception while building the brush or filling is
    ''' swallowed, so a paint that fails leaves the area unpainted instead of raising.
    ''' </summary>
    Protected Overrides Sub _
    OnPaintBackground(ByVal e As PaintEventArgs)
        Dim linearBrush As Drawing2D.LinearGradientBrush = Nothing
        Try
            linearBrush = New Drawing2D.LinearGradientBrush( _
            Me.ClientRectangle, TopLeftColor.Color, _
            BottomRightColor.Color, _
            Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linearBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush wraps a GDI+ object, so Finally disposes it whether or not drawing
            ' succeeded. The Nothing test covers the case where the constructor itself threw.
            If linearBrush IsNot Nothing Then
                linearBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Texto registers this as the form's KeyPress handler. Only Escape (character code 27) acts
    ''' here. While cmdGrabar is enabled, as DeshabilitarBotones leaves it during entry, the user
    ''' must answer Yes before the form closes. In browse mode the form closes at once. Either close
    ''' runs AjustesNuevo_Closing, which saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 27 Then
            If Me.cmdGrabar.Enabled = True Then
                If MsgBox("¿Desea Cancelar la carga de este Comprobante?", _
                    MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajustes") = _
                           MsgBoxResult.Yes Then
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Restores window state and gradient colours from ElriVo.xml beside the executing assembly. A
    ''' missing file or a missing configuration/Usuario element makes this throw inside Load. Every
    ''' add element must carry key and value attributes, because GetNamedItem returns Nothing for an
    ''' absent attribute.
    ''' </summary>
    Private Sub Configuraciones()
        ' The file is looked up beside the executing assembly's location, not in the current
        ' directory, so the file must sit in that folder.
        Dim oAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim strPath As String = oAssembly.Location
        Dim oFileInfo As FileInfo = _
        New FileInfo(Path.GetDirectoryName(strPath) & "\ElriVo.xml")

        Dim oXmlNode As XmlNode
        Dim objdoc As New xmlDocument
        ' With no resolver, the document does not fetch external DTDs or entities while loading.
        objdoc.XmlResolver = Nothing
        objdoc.Load(oFileInfo.FullName)

        ' Enumerating the Usuario element walks all its child nodes, including comments and text,
        ' which is why the next line keeps only add elements. The three key tests are independent.
        ' For a form whose Name is AjustesNuevo, the keys AjustesNuevo, AjustesNuevoColor1 and
        ' AjustesNuevoColor2 drive window state, the first colour and the second colour.
        For Each oXmlNode In objdoc("configuration")("Usuario")
            If oXmlNode.Name = "add" Then
                If oXmlNode.Attributes.GetNamedItem("key").Value.ToString = Me.Name.ToString Then
                    ' Only the exact text "1" maximizes. Any other value, including "0" or an
                    ' empty string, opens the form Normal.
                    If oXmlNode.Attributes.GetNamedItem("value").Value.ToString = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If oXmlNode.Attributes.GetNamedItem("key").Value.ToString = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = _
                    ColorGuardado _
                    (oXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oXmlNode.Attributes.GetNamedItem("key").Value.ToString = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = _
                    ColorGuardado _
                    (oXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the current window state and colours back into ElriVo.xml. Only add entries whose
    ''' keys already exist are updated; missing keys are not created. The whole document is saved
    ''' again even when nothing changed.
    ''' </summary>
    Private Sub AjustesNuevo_Closing(ByVal sender As Object, _
    ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles Me.Closing
        Dim oAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim strPath As String = oAssembly.Location
        Dim oFileInfo As FileInfo = _
        New FileInfo(Path.GetDirectoryName(strPath) & "\ElriVo.xml")
        Dim oXmlNode As XmlNode
        Dim objdoc As New xmlDocument
        objdoc.XmlResolver = Nothing
        objdoc.Load(oFileInfo.FullName)

        ' Uses the same walk and key names as Configuraciones, so the two stay in step. Writing
        ' "1" or "0" matches the read rule there.
        For Each oXmlNode In objdoc("configuration")("Usuario")
            If oXmlNode.Name = "add" Then
                If oXmlNode.Attributes.GetNamedItem("key").Value.ToString = Me.Name.ToString Then
                    ' A minimized window is not Maximized, so it is stored as "0" and reopens
                    ' Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        oXmlNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oXmlNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If oXmlNode.Attributes.GetNamedItem("key").Value.ToString = Me.Name.ToString & "Color1" Then
                    oXmlNode.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If oXmlNode.Attributes.GetNamedItem("key").Value.ToString = Me.Name.ToString & "Color2" Then
                    oXmlNode.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        ' Overwrites the file at the same path it was read from. An exception from Load or Save
        ' here escapes the Closing handler.
        objdoc.Save(oFileInfo.FullName)
    End Sub
#End Region

    ''' <summary>
    ''' Returns the form to an empty voucher. It blanks header and detail fields, empties and
    ''' detaches the four detail grids, resets the EstadoDetalle flags to 0, hides the extra panels
    ''' and builds fresh detail tables.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Textbox4.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        ' TextBox13 gets "1" rather than blank.
        TextBox13.Text = "1"
        TextBox5.Text = ""
        TextBox20.Text = ""
        Fecha2.Text = ""
        Fecha2.ResetText()
        ' Each table's rows are cleared and its grid detached before the MakeTable calls below
        ' replace the table objects. After that, the grids show nothing until something binds them
        ' again.
        detAjustes.Rows.Clear()
        dgDetalle.DataSource = Nothing
        detDsn.Rows.Clear()
        dgDsn.DataSource = Nothing
        detSimcard.Rows.Clear()
        dgSimcard.DataSource = Nothing
        detTarjetas.Rows.Clear()
        dgTarjeta.DataSource = Nothing
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        CodigoLinea.Text = ""
        TextBox21.Text = ""
        TextBox19.Text = ""
        Label1.Text = ""
        Label20.Text = ""
        Label29.Text = ""

        ' The voucher direction returns to the first option, and both options become selectable
        ' again.
        RadioButton1.Checked = True
        Me.cmdGrabar.Text = ""
        EstadoDetalle = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0
        EstadoDetalle9 = 0
        EstadoDetalle10 = 0
        EstadoDetalle11 = 0
        EstadoDetalle12 = 0
        actualizaDetalle = True
        RadioButton1.Enabled = True
        RadioButton2.Enabled = True
        Panel1.Visible = False
        Panel3.Visible = False
        Panel8.Visible = False
        Panel9.Visible = False
        ' limpiarDetalle also resets the z-order of the detail buttons and clears Fecha3 and
        ' TextBox45, which the lines above do not touch.
        limpiarDetalle()
        MakeTable()
        MakeTableDsn()
        MakeTableSimcard()
        MakeTableTarjeta()
    End Sub
    ''' <summary>
    ''' Removes the bindings from the header controls so they can be bound to another source. Adding
    ''' a second binding for the same property of a control throws, so this must run before the
    ''' controls are rebound. TextBox6 is unbound here even though Limpiar does not blank it.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Textbox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        CodigoLinea.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Monetary counterpart of LimpiarDatabinds. It also covers TxtMoneda1 and TxtMoneda2, which
    ''' Limpiar leaves untouched.
    ''' </summary>
    Private Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()

    End Sub
#Region "CARGAR DETALLE"
    ''' <summary>
    ''' Clears only the line-entry fields and leaves the voucher header alone. For each button pair,
    ''' it puts the control ending in 1 in front of the one ending in 2.
    ''' </summary>
    Private Sub limpiarDetalle()
        Nuevo1.BringToFront()
        Nuevo2.SendToBack()
        Copiar1.BringToFront()
        Copiar2.SendToBack()
        Zoom1.BringToFront()
        Zoom2.SendToBack()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        Fecha3.ResetText()
        TextBox45.Text = ""
    End Sub
#End Region

    ''' <summary>
    ''' One-time setup that Load calls before Limpiar. It creates the empty CODIGO and DESCRIPCION
    ''' tables, sets the captions and quantity decimals, and hides fields the user does not type in.
    ''' It builds the detail tables so they exist when Limpiar clears their rows. It registers Salir
    ''' for KeyPress, and since Load calls this once, Salir runs once per key press.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label5.Text = "Sucursal*"
        Label2.Text = "Tipo de Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha*"

        Label8.Text = "Codigo*"
        Label9.Text = "Descripcion"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label13.Text = "Total"
        Label18.Text = "Total Comprobante"
        Label28.Text = "Concepto*"

        RadioButton1.Text = "En más (+)"
        RadioButton2.Text = "En menos (-)"

        ' Only these four fields get the quantity decimal count. The other TxtMoneda fields keep
        ' whatever decimals they already had.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        TextBox1.Visible = False
        TextBox13.Visible = False
        TextBox6.Visible = False
        TxtMoneda1.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        CodigoLinea.Visible = False

        MakeTable()
        MakeTableDsn()
        MakeTableSimcard()
        MakeTableTarjeta()
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.ForeColor = Color.IndianRed
        RadioButton1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton1.ForeColor = Color.IndianRed
        RadioButton2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton2.ForeColor = Color.IndianRed
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

#Region "HABILITAR O DESHABILITAR BOTONES DE OPERACION"
    ''' <summary>
    ''' Browse mode. Navigation, new, delete and search are on, while save, cancel and modify are
    ''' off. The detail edit buttons are hidden. With cmdGrabar off, Escape closes without asking.
    ''' The three Mostrar buttons that DeshabilitarBotones turns off are not turned back on here.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Nuevo1.Visible = False
        Nuevo2.Visible = False
        Volcar1.Visible = False
        Volcar2.Visible = False
        Zoom1.Visible = False
        Zoom2.Visible = False
        Copiar1.Visible = False
        Copiar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False

    End Sub

    ''' <summary>
    ''' Entry mode, the mirror of HabilitarBotones. Only save and cancel stay enabled, and the
    ''' detail edit buttons become visible.
    ''' </summary>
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
        cmdMostrarTPY.Enabled = False
        CmdMostrarESN.Enabled = False
        cmdMostrarSimcard.Enabled = False
        Nuevo1.Visible = True
        Nuevo2.Visible = True
        Volcar1.Visible = True
        Volcar2.Visible = True
        Zoom1.Visible = True
        Zoom2.Visible = True
        Copiar1.Visible = True
        Copiar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

#End Region

    Private Sub AjustesNuevo_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load

        ' The order matters. Texto must run before Limpiar so the detail tables exist when Limpiar
        ' clears them. Configuraciones runs last, so a missing or malformed settings file throws
        ' after the controls are already prepared.
        AsignarEventos(Me)
        HabilitarBotones()
        Texto()
        Limpiar()
        MoverLinea(Me, False)
        CargarDatos = True
        Configuraciones()
        cmdNuevo.Focus()
    End Sub


#Region "IMPLEMENTACION DE GRILLA DETALLE AJUSTES"

    ''' <summary>
    ''' Replaces detAjustes with a new, empty table named "detAjustes", a name that MakeDataStyle
    ''' relies on. Codigo has no explicit type, so it is a String column. Amounts are kept as the
    ''' text typed into the TxtMoneda fields. The variable PrecioVenta creates the Costopromedio
    ''' column. The grid finds columns by name, so the order in which they are added does not affect
    ''' the display.
    ''' </summary>
    Private Sub MakeTable()
        detAjustes = New DataTable("detAjustes")
        Dim CodComprobante As New DataColumn("Lin", GetType(Long))
        Dim Codigo As New DataColumn("Codigo")
        Dim CodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim CodLinea As New DataColumn("CodLinea", GetType(Long))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(Short))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim PrecioVenta As New DataColumn("Costopromedio", GetType(String))
        Dim Precio As New DataColumn("Costo", GetType(String))
        Dim Total As New DataColumn("Total", GetType(String))
        Dim FECHAVCTO As New DataColumn("FECHAVCTO", GetType(String))
        Dim Lote As New DataColumn("LOTE", GetType(String))

        detAjustes.Columns.Add(CodComprobante)
        detAjustes.Columns.Add(Codigo)
        detAjustes.Columns.Add(Descripcion)
        detAjustes.Columns.Add(Cantidad)
        detAjustes.Columns.Add(Eliminado)
        detAjustes.Columns.Add(CodProducto)
        detAjustes.Columns.Add(CodLinea)
        detAjustes.Columns.Add(PrecioVenta)
        detAjustes.Columns.Add(UltimoCosto)
        detAjustes.Columns.Add(Precio)
        detAjustes.Columns.Add(Total)
        detAjustes.Columns.Add(FECHAVCTO)
        detAjustes.Columns.Add(Lote)

    End Sub

    ''' <summary>
    ''' When EstadoDetalle is 2, it overwrites the row CargarLinea loaded, at index Linea - 1, then
    ''' sets Linea and EstadoDetalle to 0 so the next call appends. Otherwise it appends a row
    ''' numbered Count + 1. For example, with three rows the new row gets Lin 4 and index 3.
    ''' </summary>
    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            detAjustes.Rows(Me.Linea - 1)("Codigo") = TextBox9.Text 'Codigo
            detAjustes.Rows(Me.Linea - 1)("Descripcion") = TextBox10.Text 'Descripcion
            detAjustes.Rows(Me.Linea - 1)("Cantidad") = TxtMoneda3.Text 'Cantidad
            detAjustes.Rows(Me.Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detAjustes.Rows(Me.Linea - 1)("Costopromedio") = TxtMoneda19.Text
            detAjustes.Rows(Me.Linea - 1)("Costo") = TxtMoneda4.Text 'Costo
            detAjustes.Rows(Me.Linea - 1)("Total") = TxtMoneda6.Text 'Total
            detAjustes.Rows(Me.Linea - 1)("Eliminado") = 0
            ' The product code comes from TextBox9.Tag, which CargarLinea fills from CodProducto.
            ' This row keeps it in a Long column.
            detAjustes.Rows(Me.Linea - 1)("CodProducto") = TextBox9.Tag 'cod de producto
            ' CodLinea is a Long column, so CodigoLinea.Text must hold a number when this runs.
            detAjustes.Rows(Me.Linea - 1)("CodLinea") = CodigoLinea.Text
            detAjustes.Rows(Me.Linea - 1)("FECHAVCTO") = Fecha3.Text
            detAjustes.Rows(Me.Linea - 1)("LOTE") = TextBox45.Text

            Me.Linea = 0
            EstadoDetalle = 0
        Else
            Dim thisLinea As Integer

            ' Lin follows the row count. This holds because rows are only ever appended, and the
            ' table is rebuilt rather than shrunk when cleared.
            thisLinea = detAjustes.Rows.Count + 1
            Dim thisRow As DataRow
            thisRow = detAjustes.NewRow()
            thisRow("Lin") = thisLinea
            ' Rows.Add appends the row, so the index thisLinea - 1 used below is this same new
            ' row.
            detAjustes.Rows.Add(thisRow)


            detAjustes.Rows(thisLinea - 1)("Codigo") = TextBox9.Text 'Codigo
            detAjustes.Rows(thisLinea - 1)("Descripcion") = TextBox10.Text 'Descripcion
            detAjustes.Rows(thisLinea - 1)("Cantidad") = TxtMoneda3.Text 'Cantidad
            detAjustes.Rows(thisLinea - 1)("UltimoCosto") = TxtMoneda18.Text
            detAjustes.Rows(thisLinea - 1)("Costopromedio") = TxtMoneda19.Text
            detAjustes.Rows(thisLinea - 1)("Costo") = TxtMoneda4.Text 'Costo
            detAjustes.Rows(thisLinea - 1)("Total") = TxtMoneda6.Text 'Total
            detAjustes.Rows(thisLinea - 1)("Eliminado") = 0
            detAjustes.Rows(thisLinea - 1)("CodProducto") = TextBox9.Tag 'Cod Producto
            detAjustes.Rows(thisLinea - 1)("CodLinea") = CodigoLinea.Text
            detAjustes.Rows(thisLinea - 1)("FECHAVCTO") = Fecha3.Text
            detAjustes.Rows(thisLinea - 1)("LOTE") = TextBox45.Text

        End If
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Shows detAjustes in dgDetalle through a table style whose MappingName must equal the table's
    ''' name. Only the eight listed columns appear. Eliminado, CodProducto, CodLinea, UltimoCosto
    ''' and Costopromedio stay in the table but are not displayed. Clearing the existing styles
    ''' first lets this run more than once without adding a second style with the same mapping name,
    ''' which would throw.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim myDataGridTableStyle As New DataGridTableStyle
        myDataGridTableStyle.MappingName = "detAjustes"
        myDataGridTableStyle.AlternatingBackColor = Color.LightGray
        myDataGridTableStyle.AllowSorting = False
        Dim myBoolColumn As New DataGridTextBoxColumn

        myBoolColumn.MappingName = "Lin"
        myBoolColumn.HeaderText = ""
        myBoolColumn.Width = 35
        myDataGridTableStyle.GridColumnStyles.Add(myBoolColumn)

        myBoolColumn = New DataGridTextBoxColumn
        myBoolColumn.MappingName = "Codigo"
        myBoolColumn.HeaderText = "Codigo"
        myBoolColumn.Width = 90
        myDataGridTableStyle.GridColumnStyles.Add(myBoolColumn)

        myBoolColumn = New DataGridTextBoxColumn
        myBoolColumn.MappingName = "Descripcion"
        myBoolColumn.HeaderText = "Descripción"
        myBoolColumn.Width = 415
        myDataGridTableStyle.GridColumnStyles.Add(myBoolColumn)


        myBoolColumn = New DataGridTextBoxColumn
        myBoolColumn.MappingName = "FECHAVCTO"
        myBoolColumn.HeaderText = "Fecha Vcto"
        myBoolColumn.Width = 90
        myBoolColumn.Alignment = HorizontalAlignment.Right
        myDataGridTableStyle.GridColumnStyles.Add(myBoolColumn)


        myBoolColumn = New DataGridTextBoxColumn
        myBoolColumn.MappingName = "LOTE"
        myBoolColumn.HeaderText = "Lote"
        myBoolColumn.Width = 80
        myBoolColumn.Alignment = HorizontalAlignment.Right
        myDataGridTableStyle.GridColumnStyles.Add(myBoolColumn)

        myBoolColumn = New DataGridTextBoxColumn
        myBoolColumn.MappingName = "Cantidad"
        myBoolColumn.HeaderText = "Cantidad"
        myBoolColumn.Width = 79
        myDataGridTableStyle.GridColumnStyles.Add(myBoolColumn)

        myBoolColumn = New DataGridTextBoxColumn
        myBoolColumn.MappingName = "Costo"
        myBoolColumn.HeaderText = "Costo"
        myBoolColumn.Width = 86
        myDataGridTableStyle.GridColumnStyles.Add(myBoolColumn)

        myBoolColumn = New DataGridTextBoxColumn
        myBoolColumn.MappingName = "Total"
        myBoolColumn.HeaderText = "Total"
        myBoolColumn.Width = 86
        myDataGridTableStyle.GridColumnStyles.Add(myBoolColumn)

        myDataGridTableStyle.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so detail lines are edited through the entry fields and
        ' MakeDataSet, not in the cells.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myDataGridTableStyle)


    End Sub
#End Region

    ''' <summary>
    ''' Resetting Linea and EstadoDetalle to 0 makes the next MakeDataSet append a new line instead
    ''' of overwriting the last one loaded.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        Me.Linea = 0
        EstadoDetalle = 0
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

#Region "CARGAR DETALLE"
    ''' <summary>
    ''' Copies line Linea back into the entry fields for editing. Linea must be between 1 and the
    ''' row count when this is called. EstadoDetalle is set to 2 at the end, so the next MakeDataSet
    ''' overwrites this same row.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Text = detAjustes.Rows(Me.Linea - 1).Item("Codigo") 'Codigo
        TextBox9.Tag = detAjustes.Rows(Me.Linea - 1).Item("CodProducto") 'Cod Producto
        CodigoLinea.Text = detAjustes.Rows(Me.Linea - 1).Item("CodLinea") 'Cod Línea
        TextBox10.Text = detAjustes.Rows(Me.Linea - 1).Item("Descripcion") 'Descripcion
        Fecha3.Text = detAjustes.Rows(Me.Linea - 1).Item("FECHAVCTO") 'fecha vcto
        TextBox45.Text = detAjustes.Rows(Me.Linea - 1).Item("LOTE") 'Lote
        TxtMoneda3.Text = detAjustes.Rows(Me.Linea - 1).Item("Cantidad")
        TxtMoneda4.Text = detAjustes.Rows(Me.Linea - 1).Item("Costo")
        TxtMoneda6.Text = detAjustes.Rows(Me.Linea - 1).Item("Total")
        TxtMoneda18.Text = detAjustes.Rows(Me.Linea - 1).Item("UltimoCosto")
        ' "CostoPromedio" finds the Costopromedio column because DataTable column lookup falls
        ' back to a case-insensitive match when no exact match exists.
        TxtMoneda19.Text = detAjustes.Rows(Me.Linea - 1).Item("CostoPromedio")

        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub
#End Region

#End Region

End Class
