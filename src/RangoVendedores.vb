' Lets the user page through one company's vendors and keep, for each vendor, ranges of document
' numbers by voucher type: first and last number, last number used, issuing point, Timbrado number
' and validity dates. The vendor list comes from sentNumero into ds and is walked with the form's
' BindingContext. Each move copies the current row into TextBox1 to TextBox3 through short-lived
' bindings and fetches the description and branch into DsMover. The shown vendor's ranges are
' listed in dGCotizacion and read, written and deleted through sentDetalleNumeroRecibo, keyed by
' TextBox1.Tag (vendor code) and TextBox4.Tag (voucher type code). Window state and the two
' gradient colours are read from an XML file beside the assembly on Load and written back on
' Closing.
Option Strict Off
Option Explicit On 
Imports Funcion
Imports datos = System.Data.SqlClient
Imports System.Data 'DataSet y DataTable
Imports BD.ABD
Imports System.Configuration

Public Class RangoVendedores
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Helper whose validation results are passed to Mensaje, and which looks up the voucher
    ''' description when a grid row is clicked.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Supplies the whole vendor list (DsRecorrerCodigo) and one vendor's description and branch
    ''' (DsRecorrerDescripcionVendedor).
    ''' </summary>
    Dim sentNumero As New SentRangoVendedor.SentRangoVendedor
    Dim SentDetNumeroRecibo As New SentRangoVendedor.SentRangoVendedor


    ''' <summary>
    ''' Loads, checks, inserts, updates and deletes the number ranges of a vendor; every call here
    ''' passes the vendor code from TextBox1.Tag.
    ''' </summary>
    Dim sentDetalleNumeroRecibo As New SentRangoVendedor.SentRangoVendedor
    ''' <summary>
    ''' Stays True until the vendor list is first loaded, so VerificarDatos queries it once and
    ''' later calls keep the same ds and its binding position.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    'Dataset
    Dim ds As New DataSet
    ''' <summary>
    ''' Vendor list; its "Table" is walked through BindingContext and is replaced only while
    ''' CargarDatos is True.
    ''' </summary>
    Dim ds2 As New DataSet
    ''' <summary>
    ''' One-row result with the shown vendor's description and branch, replaced on every move or
    ''' search.
    ''' </summary>
    Dim DsMover As New DataSet

    ''' <summary>
    ''' Gradient colour names from the last colour change, written to the XML file on Closing.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    Dim da As datos.SqlDataAdapter
    Dim ser As New BD.ABD
    Dim sql As String
    Dim condicion_guardar As Boolean = True

    Dim tipo As Integer

    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

    End Sub


    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        ' Repaints so the new gradient shows at once.
        Me.Refresh()

        ' Color.Name gives a known colour's name, or a hex ARGB string for other colours; this is
        ' the text stored on Closing.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient between the two colour pickers,
    ''' replacing the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim oGradientBrush As Brush
        ' The empty Catch absorbs any failure to build or draw the brush, for example a
        ' LinearGradientBrush over an empty rectangle while the window is minimised, and the
        ' background is then left unpainted.
        Try
            oGradientBrush = New Drawing2D.LinearGradientBrush _
                    (Me.ClientRectangle, _
                      Me.TopLeftColor.Color, _
                      Me.BottomRightColor.Color, _
                      Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(oGradientBrush, Me.ClientRectangle)

        Catch
        Finally
            ' The brush is Nothing when its constructor failed, so it is disposed only when it
            ' exists.
            If (Not (oGradientBrush Is Nothing)) Then
                oGradientBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the client rectangle, so each resize needs a full repaint to
    ''' redraw it at the new size.
    ''' </summary>
    Private Sub NumeroRecibo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Reads window and gradient settings from ElriVo.xml in the assembly's folder. The file must
    ''' exist and contain configuration/Usuario; otherwise this throws inside Load before the button
    ''' and data setup run.
    ''' </summary>
    Public Sub Configuraciones()
        ' The settings file is located next to the executing assembly, not in the working
        ' directory.
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly

        Dim valor_archi As String = asm.Location
        Dim dire As String = valor_archi
        dire = System.IO.Path.GetDirectoryName(valor_archi)
        Dim file As System.IO.FileInfo = New System.IO.FileInfo(dire & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument
        doc.Load(file.FullName)
        ' Only add elements are looked at, and each one has its key and value attributes read
        ' directly. Keys this form does not use are passed over.
        For Each currentXMLNode As Xml.XmlNode In doc("configuration")("Usuario")
            If currentXMLNode.Name = "add" Then
                If currentXMLNode.Attributes.GetNamedItem("key").Value = "RangoVendedores" Then
                    ' Only "1" maximises the window; any other stored value, including "0", gives
                    ' a normal window.
                    If currentXMLNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If currentXMLNode.Attributes.GetNamedItem("key").Value = "NumeroReciboColor1" Then
                    ' The stored text, which Closing writes from color1 and color2, goes through
                    ' ColorGuardado to become the picker colour that OnPaintBackground uses.
                    Me.TopLeftColor.Color = ColorGuardado(currentXMLNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If currentXMLNode.Attributes.GetNamedItem("key").Value = "NumeroReciboColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(currentXMLNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Rewrites only add entries already present in ElriVo.xml and never creates missing keys.
    ''' Window state is stored under the key "RangoVendedores", and the colours under the
    ''' NumeroRecibo colour keys.
    ''' </summary>
    Private Sub RangoVendedores_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Same lookup as Configuraciones, so the file that is read on Load is the one written
        ' here.
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly

        Dim valor_archi As String = asm.Location
        Dim dire As String = valor_archi
        dire = System.IO.Path.GetDirectoryName(valor_archi)
        Dim file As System.IO.FileInfo = New System.IO.FileInfo(dire & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument
        doc.Load(file.FullName)
        For Each currentXMLNode As Xml.XmlNode In doc("configuration")("Usuario")
            If currentXMLNode.Name = "add" Then
                If currentXMLNode.Attributes.GetNamedItem("key").Value = "RangoVendedores" Then

                    ' Stores 1 for a maximised window and 0 otherwise, the values that
                    ' Configuraciones reads back.
                    If Me.WindowState = FormWindowState.Maximized Then
                        currentXMLNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        currentXMLNode.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If currentXMLNode.Attributes.GetNamedItem("key").Value = "NumeroReciboColor1" Then
                    ' color1 and color2 are set only in ColorChanged, so they hold the names from
                    ' the last colour change made while the form was open.
                    currentXMLNode.Attributes.GetNamedItem("value").Value = color1
                End If
                If currentXMLNode.Attributes.GetNamedItem("key").Value = "NumeroReciboColor2" Then
                    currentXMLNode.Attributes.GetNamedItem("value").Value = color2
                End If

            End If
        Next
        ' The whole document is saved back, so every other entry keeps the value it had when
        ' loaded.
        doc.Save(file.FullName)

    End Sub


    ''' <summary>
    ''' Walks only the direct children of the given control, with no recursion. Controls placed
    ''' inside a container such as a GroupBox therefore get neither the Esc handler nor the font and
    ''' colour below.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim objeto As New Funcion.Funcion

        ' Each of the four shared size settings is enlarged by a quarter point; for example, 8
        ' becomes 8.25.
        Dim elTamano1 As Single = TAMANO1 + 0.25
        Dim elTamano2 As Single = TAMANO2 + 0.25
        Dim elTamano3 As Single = TAMANO3 + 0.25
        Dim elTamano4 As Single = TAMANO4 + 0.25

        ' RECORREMOS TODOS LOS CONTROLES DEL CONTROL QUE SE LE PASA AL PROCEDIMIENTO
        Dim ControlHijo As Control

        For Each ControlHijo In elControl.Controls
            ' AsigNamos EL EVENTO AL CONTROL
            AddHandler ControlHijo.KeyPress, AddressOf Salir


            ' The match is on the runtime type name, so a derived control class is styled only if
            ' its exact name is listed in one of these cases.
            Select Case ControlHijo.GetType.Name
                Case "TextBox", "RadioButton", "TxtConta", "ComboBox", "TxtMoneda"
                    ControlHijo.Font = New Font("Microsoft Sans Serif", elTamano1, FontStyle.Regular, GraphicsUnit.Point, 0)
                    ' The helper splits a shared colour setting into red, green and blue, so each
                    ' control kind takes its text colour from one of the four CONCOLOR values.
                    ControlHijo.ForeColor = Color.FromArgb(objeto.ColorRed(CONCOLOR1), objeto.ColorGreen(CONCOLOR1), objeto.ColorBlue(CONCOLOR1))
                Case "Label", "GroupBox"
                    ControlHijo.Font = New Font("Microsoft Sans Serif", elTamano2, FontStyle.Regular, GraphicsUnit.Point, 0)
                    ControlHijo.ForeColor = Color.FromArgb(objeto.ColorRed(CONCOLOR2), objeto.ColorGreen(CONCOLOR2), objeto.ColorBlue(CONCOLOR2))

                Case "CheckBox"
                    ControlHijo.Font = New Font("Microsoft Sans Serif", elTamano1, FontStyle.Regular, GraphicsUnit.Point, 0)
                    ControlHijo.ForeColor = Color.FromArgb(objeto.ColorRed(CONCOLOR4), objeto.ColorGreen(CONCOLOR4), objeto.ColorBlue(CONCOLOR4))
                Case "Button"
                    ControlHijo.Font = New Font("Microsoft Sans Serif", elTamano3, FontStyle.Regular, GraphicsUnit.Point, 0)
                    ControlHijo.ForeColor = Color.FromArgb(objeto.ColorRed(CONCOLOR3), objeto.ColorGreen(CONCOLOR3), objeto.ColorBlue(CONCOLOR3))

            End Select

        Next
    End Sub


    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        ' 27 is the Escape character.
        If Tecla = 27 Then
            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' Enables search and the four navigation buttons; DeshabilitarBotones turns off the same five.
    ''' </summary>
    Public Sub HabilitarBotones()

        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub
    Public Sub DeshabilitarBotones()
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False


    End Sub
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' "0" means there is nothing to report, as returned by validacion_numerorecibo when all is
        ' well, so that value never shows a popup. Any other text appears in an auto-hiding popup
        ' that fades at speed 25.
        If Not mensaje_desplegar = "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the vendor list only on the first call and copies its current row into the vendor
    ''' fields. The range fields are cleared on every call, so each navigation or deletion starts
    ''' with an empty range editor.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then

            ' The old set is cleared before the reference is replaced by the freshly loaded list
            ' for the company in EmpCodigo.
            ds.Clear()
            ds = sentNumero.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
        LimpiarDetNumeroRecibo()
    End Sub
    ''' <summary>
    ''' Empties both the vendor fields and the range fields; Load runs it before captions and data
    ''' are set.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox13.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Label7.Text = ""
        Label13.Text = ""
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips, then hides the range field labels, the range fields and the
    ''' grid, so the form opens showing only the vendor. NuevoDetNumeroRecibo later shows the
    ''' fields, and Grilla shows the grid.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Numero Vendedor"
        Label2.Text = "Descripción"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdbuscar, "Busca registros")

        Label3.Text = "Tipo Comprobante"
        Label4.Text = "Desde Nro."
        Label5.Text = "Hasta Nro."
        Label6.Text = "Ultimo Numero"
        Label21.Text = "Punto de Expedición"
        Label10.Text = "Timbrado Nro."
        Label14.Text = "Fecha Inicio Vigencia"
        Label12.Text = "Fecha Fin Vigencia"
        Label6.Visible = False
        Label5.Visible = False
        Label4.Visible = False
        Label3.Visible = False
        Label10.Visible = False
        Label12.Visible = False

        TextBox4.Visible = False
        TextBox5.Visible = False
        TextBox6.Visible = False
        TextBox7.Visible = False
        TextBox8.Visible = False
        TextBox13.Visible = False
        Fecha1.Visible = False
        Fecha2.Visible = False
        Label21.Visible = False
        Label14.Visible = False
        dGCotizacion.CaptionText = "Rango de Comprobantes"
        dGCotizacion.Visible = False


    End Sub
    ' EVENTOS DE FORMULARIO Y BOTONES


    'Evento que salta al momento de cargar el form, se inicializan los procedimientos
    Private Sub RangoVendedores_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters. Fonts and handlers come first, then cleared fields and captions, then
        ' the saved window settings, and only then the first vendor load, so the data lands in
        ' controls that are already styled and hidden as needed.
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        cmdPrimero.Focus()

    End Sub


    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()

    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()

    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()

    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()

    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        ' After a vendor is picked, the range editor is cleared and the grid is reloaded for the
        ' new TextBox1.Tag.
        buscar_Vendedor()
        LimpiarDetNumeroRecibo()
        CargarGrilla()
    End Sub
    Private Sub buscar_Vendedor()

        Buscar_Tabla("VENDEDOR", "rtrim(DESVENDEDOR)", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")

        ' Campo_clave_tablas is shared with the search. A value of 0 means nothing was chosen,
        ' matching Buscar, which resets it and sets it only on OK.
        If Not Campo_clave_tablas = 0 Then
            ' The search does not move the BindingContext position of ds, so the next Anterior or
            ' Siguiente continues from the vendor that was shown before the search.
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If

    End Sub
    ''' <summary>
    ''' Each move first runs VerificarDatos, which clears the range fields. It then sets the
    ''' position, copies the new row into the vendor fields and reloads the grid.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        ' At the first row the CurrencyManager keeps the position at 0, so Anterior stays on the
        ' first vendor; Siguiente likewise stops at the last one.
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the last row; for example, 12 vendors give position 11.
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
        CargarGrilla()

    End Sub

    ''' <summary>
    ''' Opens the search dialog after filling the shared settings it reads: table, code, number and
    ''' description field names.
    ''' </summary>
    Public Sub Buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim frmBuscar As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        ' Reset first so that a cancelled dialog leaves 0, which callers treat as no selection.
        Campo_clave_tablas = 0

        'Las constantes públicas se llenan con los nombres del campo que
        'se quieren desplegar cuando se busque

        CodigoBus = nombre_campo_codigo 'Constante publica empieza como nombre
        NumCodigoBus = nombre_campo_numcodigo 'Constante publica empieza como nombre
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        frmBuscar.Text = nombre_tabla

        ' ShowDialog blocks until the dialog closes, so the DialogResult check below sees the
        ' user's choice.
        frmBuscar.ShowDialog()

        If frmBuscar.DialogResult = DialogResult.OK Then
            Dim sentbuscar As parametros = frmBuscar.ResultadoBusqueda
            Campo_clave_tablas = sentbuscar.CodBuscar
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        frmBuscar.Dispose()
    End Sub

    ''' <summary>
    ''' Copies the current row into the vendor fields by adding bindings and removing them again at
    ''' the end. The values pushed while the bindings existed stay in the controls, but later edits
    ''' are not written back to ds.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)


        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Label13.DataBindings.Clear()

        ' The Tag binding must come before the description query, which reads the vendor code from
        ' TextBox1.Tag.
        TextBox1.DataBindings.Add(New Binding("Tag", ds, "Table.CODVENDEDOR")) 'PK
        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMVENDEDOR"))

        TextBox3.DataBindings.Add(New Binding("Text", ds, "Table.CODVENDEDOR")) 'PK

        ' The previous description set is released before it is replaced by a new query for this
        ' vendor and company.
        DsMover.Dispose()
        DsMover.Clear()
        ' Val turns the bound Tag into a number; an empty Tag gives 0.
        DsMover = sentNumero.DsRecorrerDescripcionVendedor(Val(TextBox1.Tag), EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESVENDEDOR"))
        Label13.DataBindings.Add(New Binding("Text", DsMover, "Table.SUCURSAL"))

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Label13.DataBindings.Clear()
    End Sub


    ''' <summary>
    ''' Same one-shot binding as AsignarDataBinds, but every value comes from the single-vendor
    ''' query for the searched code. TextBox3 is not rebound, so it keeps the code of the last
    ''' navigated vendor.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)


        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Label13.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentNumero.DsRecorrerDescripcionVendedor(parametro_busqueda, EmpCodigo)


        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMVENDEDOR"))
        TextBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODVENDEDOR"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESVENDEDOR"))
        Label13.DataBindings.Add(New Binding("Text", DsMover, "Table.SUCURSAL"))

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Label13.DataBindings.Clear()


    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Characters missing from the shared allowed-character string are swallowed by setting
        ' Handled. Enter moves on to TextBox2.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TextBox2.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                ' Enter in the description field returns focus to the navigation buttons.
                cmdPrimero.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Works like the other fields, except that * (42) opens the voucher-type search and fills the
    ''' code, number and description; the * itself is then swallowed. Enter moves to TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TextBox5.Focus()
            End If
            If Tecla = 42 Then

                Buscar_Tabla("TIPOCOMPROBANTE", "rtrim(DESCOMPROBANTE)", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                ' The shared code, number and description are set by the search. A code of 0 means
                ' nothing was picked, and the fields are left as they were.
                If Not Campo_clave_tablas = 0 Then
                    Me.TextBox4.Tag = Campo_clave_tablas
                    Me.TextBox4.Text = Campo_numero_tablas
                    Me.Label7.Text = Campo_descripcion_tablas
                End If
                e.Handled = True

            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Only digits, Backspace (8), Enter (13) and * (42) get through; TextBox6 and TextBox7 use
        ' the same set.
        Dim permitido As Object = "0123456789" & Chr(8) & Chr(13) & Chr(42)
        If InStr(permitido, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TextBox6.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim permitido As Object = "0123456789" & Chr(8) & Chr(13) & Chr(42)
        If InStr(permitido, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TextBox7.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim permitido As Object = "0123456789" & Chr(8) & Chr(13) & Chr(42)
        If InStr(permitido, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                ' Enter continues the entry chain TextBox7, TextBox13, TextBox8, Fecha2, Fecha1,
                ' where Enter saves.
                TextBox13.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                ' From TextBox8, Enter goes to Fecha2, the start-of-validity field.
                Fecha2.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                ' From TextBox13, Enter goes to TextBox8.
                TextBox8.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' 38 and 40 are the Up and Down key codes; on the two vendor fields, both keys just switch
        ' between them.
        Select Case e.KeyCode
            Case 38
                TextBox2.Focus()
            Case 40
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox1.Focus()
            Case 40
                TextBox1.Focus()
        End Select

    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox7.Focus()
            Case 40
                TextBox8.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Up and Down in the range fields mostly follow the Enter chain; Up from TextBox4 goes to
    ''' TextBox7, and Down from Fecha1 returns to TextBox4.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox7.Focus()
            Case 40
                TextBox5.Focus()
        End Select

    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox4.Focus()
            Case 40
                TextBox6.Focus()
        End Select

    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox5.Focus()
            Case 40
                TextBox7.Focus()
        End Select

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox6.Focus()
            Case 40
                TextBox13.Focus()
        End Select

    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox13.Focus()
            Case 40
                Fecha2.Focus()
        End Select

    End Sub

    Private Sub FECHA1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case 38
                Fecha2.Focus()
            Case 40
                TextBox4.Focus()
        End Select
    End Sub


    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' Both bounds are checked together after either one loses focus, and the helper's text
        ' goes to Mensaje.
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox6))
    End Sub


    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox6))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' A throwaway enabled button is passed to the helper along with the voucher-type field and
        ' its label, then disposed; the result text goes to Mensaje.
        Dim IDButton As New Button
        IDButton.Enabled = True
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(IDButton, TextBox4, Label7, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        IDButton.Dispose()
    End Sub


    ''' <summary>
    ''' Always queries the ranges of the vendor in TextBox1.Tag, but fills the grid only when it is
    ''' visible and a vendor number is shown. An empty result clears the styles and the data source.
    ''' </summary>
    Private Sub CargarGrilla()
        Dim ds As New DataSet
        ds = sentDetalleNumeroRecibo.CargarDetNumeroRecibo(EmpCodigo, TextBox1.Tag)


        If dGCotizacion.Visible = True And Not TextBox1.Text = "" Then
            If Not ds.Tables("Table").Rows.Count = 0 Then
                DGStyle()
                dGCotizacion.DataSource = ds.Tables("Table")
                Dim u As Integer
                u = ds.Tables("Table").Rows.Count - 1
                ' Makes the last range row current in column 0; for example, 3 rows select row 2.
                Dim dgFocusCell As New DataGridCell(u, 0)
                dGCotizacion.CurrentCell = dgFocusCell
            Else
                dGCotizacion.TableStyles.Clear()
                dGCotizacion.DataSource = Nothing
            End If

        End If

        ' Focus goes to the voucher-type field when the range editor is visible, otherwise to the
        ' first-record button.
        If TextBox4.Visible = True Then
            TextBox4.Focus()
        Else
            cmdPrimero.Focus()
        End If


    End Sub
    ''' <summary>
    ''' Toggles the grid. Hiding it also hides every range field and label, while showing it only
    ''' shows and reloads the grid, leaving the editor hidden until NuevoDetNumeroRecibo.
    ''' </summary>
    Public Sub Grilla()
        If dGCotizacion.Visible = True Then
            dGCotizacion.Visible = False
            TextBox4.Visible = False
            TextBox5.Visible = False
            TextBox6.Visible = False
            TextBox7.Visible = False
            TextBox8.Visible = False
            Label7.Visible = False
            Label3.Visible = False
            Label4.Visible = False
            Label5.Visible = False
            Label6.Visible = False
            TextBox13.Visible = False
            Label10.Visible = False
            Label12.Visible = False
            Label21.Visible = False
            Fecha1.Visible = False
            Fecha2.Visible = False
            Label14.Visible = False
        Else

            dGCotizacion.Visible = True
            CargarGrilla()
        End If
    End Sub

    ''' <summary>
    ''' The column order here fixes the indices that dGCotizacion_MouseUp reads: 0 voucher number, 1
    ''' from, 2 to, 3 last, 4 issuing point, 5 Timbrado, 6 start, 7 end, 8 voucher type code. Moving
    ''' or inserting a column shifts those reads.
    ''' </summary>
    Private Sub DGStyle()

        Dim colum As DataGridTextBoxColumn
        Dim tableStyle As New DataGridTableStyle
        ' The style applies only while this name matches the bound table's name, "Table".
        tableStyle.MappingName = "Table"
        tableStyle.AlternatingBackColor = Color.LightGray

        colum = New DataGridTextBoxColumn
        colum.MappingName = "Numtipocompro"
        colum.HeaderText = "Comprobante"
        colum.Width = 70
        tableStyle.GridColumnStyles.Add(colum)

        colum = New DataGridTextBoxColumn
        colum.MappingName = "Rango1"
        colum.HeaderText = "Desde Nro."
        colum.Width = 100
        tableStyle.GridColumnStyles.Add(colum)

        colum = New DataGridTextBoxColumn
        colum.MappingName = "Rango2"
        colum.HeaderText = "Hasta Nro."
        colum.Width = 100
        tableStyle.GridColumnStyles.Add(colum)

        colum = New DataGridTextBoxColumn
        colum.MappingName = "Ultimo"
        colum.HeaderText = "Ultimo Número"
        colum.Width = 90
        tableStyle.GridColumnStyles.Add(colum)

        colum = New DataGridTextBoxColumn
        colum.MappingName = "PUNTOEXPEDISION"
        colum.HeaderText = "Punto Expedición"
        colum.Width = 90
        tableStyle.GridColumnStyles.Add(colum)

        colum = New DataGridTextBoxColumn
        colum.MappingName = "NROTIMBRADO"
        colum.HeaderText = "Timbrado"
        colum.Width = 90
        tableStyle.GridColumnStyles.Add(colum)

        colum = New DataGridTextBoxColumn
        colum.MappingName = "FECHAINICIOVALIDEZ"
        colum.HeaderText = "Inicio Vigencia"
        colum.Width = 85
        tableStyle.GridColumnStyles.Add(colum)

        colum = New DataGridTextBoxColumn
        colum.MappingName = "FECHAVALIDEZ"
        colum.HeaderText = "Fin Vigencia"
        colum.Width = 85
        tableStyle.GridColumnStyles.Add(colum)

        colum = New DataGridTextBoxColumn
        colum.MappingName = "CODCOMPROBANTE"
        colum.HeaderText = ""
        ' Width 0 hides the voucher type code while keeping it at index 8 for MouseUp.
        colum.Width = 0
        tableStyle.GridColumnStyles.Add(colum)

        tableStyle.SelectionBackColor = Color.PaleGreen
        dGCotizacion.TableStyles.Clear()
        ' Adds the table style to the TableStyles collection of the DataGrid
        dGCotizacion.TableStyles.Add(tableStyle)
        ' Editing happens in the fields below, which are filled by clicking a row.
        dGCotizacion.ReadOnly = True

    End Sub

    Private Sub dGCotizacion_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGCotizacion.MouseUp
        ' HitTest returns row -1 outside the data rows; the first Item read then throws, and the
        ' empty Catch ends the handler without filling the fields.
        Try
            Dim myDataGrid As System.Windows.Forms.DataGrid
            Dim myHitTestInfo As System.Windows.Forms.DataGrid.HitTestInfo
            myDataGrid = CType(sender, System.Windows.Forms.DataGrid)
            myHitTestInfo = myDataGrid.HitTest(e.X, e.Y)

            TextBox4.Text = dGCotizacion.Item(myHitTestInfo.Row, 0)
            TextBox5.Text = dGCotizacion.Item(myHitTestInfo.Row, 1)
            TextBox6.Text = dGCotizacion.Item(myHitTestInfo.Row, 2)
            TextBox7.Text = dGCotizacion.Item(myHitTestInfo.Row, 3)
            TextBox13.Text = dGCotizacion.Item(myHitTestInfo.Row, 4)

            ' Column 8 is the hidden voucher type code, the key that saving and deleting use.
            TextBox4.Tag = dGCotizacion.Item(myHitTestInfo.Row, 8)
            TextBox8.Text = dGCotizacion.Item(myHitTestInfo.Row, 5)
            ' The start date (column 6) goes to Fecha2 and the end date (column 7) to Fecha1. The
            ' save calls pass Fecha1 and then Fecha2 as their last two arguments, so both places
            ' must keep the same pairing.
            Fecha2.Text = dGCotizacion.Item(myHitTestInfo.Row, 6)
            Fecha1.Text = dGCotizacion.Item(myHitTestInfo.Row, 7)

            ' The description is looked up in TIPOCOMPROBANTE by the code just taken from column
            ' 8.
            Label7.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox4.Tag, EmpCodigo)
            dGCotizacion.Select(myHitTestInfo.Row)

            cmdSiguiente.Enabled = True
            TextBox4.Focus()
        Catch
        Finally
        End Try
    End Sub
    Public Sub GrabarDetNumeroRecibo()

        ' The checks stop at the first failure, showing a message and focusing that field: voucher
        ' type present, then from, to and last numeric.
        If TextBox4.Text.Trim = "" Then
            Mensaje("No se ha cargado un Tipo de Comprobante valido")
            TextBox4.Focus()
            Exit Sub
        End If

        If Not IsNumeric(TextBox5.Text) Then
            Mensaje("No se ha cargado un Valor de Comprobante valido")
            TextBox5.Focus()
            Exit Sub

        End If

        If Not IsNumeric(TextBox6.Text) Then
            Mensaje("No se ha cargado un Valor de Comprobante valido")
            TextBox6.Focus()
            Exit Sub

        End If

        If Not IsNumeric(TextBox7.Text) Then
            Mensaje("No se ha cargado un Valor de Comprobante valido")
            TextBox7.Focus()
            Exit Sub

        End If

        ' Chooses between updating and inserting according to whether a range already exists for
        ' this vendor, company and voucher type code.
        Dim respuesta3 As Boolean = sentDetalleNumeroRecibo.ExisteDetRec(TextBox1.Tag, EmpCodigo, TextBox4.Tag)
        If respuesta3 = True Then
            ' Modificar and Insertar take the same values in different orders: SucCodigo follows
            ' UsuCodigo here but comes right after EmpCodigo in Insertar. A change to one call
            ' does not carry over to the other.
            Dim res3 As Boolean = sentDetalleNumeroRecibo.Modificar(EmpCodigo, TextBox1.Tag, TextBox4.Tag, TextBox5.Text, TextBox6.Text, TextBox7.Text, UsuCodigo, SucCodigo, TextBox13.Text, TextBox8.Text, Fecha1.FechaCadena, Fecha2.FechaCadena)
            If res3 Then
                Mensaje("Se ha modificado correctamente  el Comprobante")
                ' On success the grid is reloaded, and the editor is cleared and shown again for
                ' the next entry.
                CargarGrilla()
                NuevoDetNumeroRecibo()
            Else
                Mensaje("Ha ocurrido un error al tratar de modificar el Comprobante")
            End If
        Else
            Dim res3 As Boolean = sentDetalleNumeroRecibo.Insertar(EmpCodigo, SucCodigo, TextBox1.Tag, TextBox4.Tag, TextBox5.Text, TextBox6.Text, TextBox7.Text, UsuCodigo, TextBox13.Text, TextBox8.Text, Fecha1.FechaCadena, Fecha2.FechaCadena)
            If res3 Then
                Mensaje("Se ha guardado correctamente el Comprobante")
                CargarGrilla()
                NuevoDetNumeroRecibo()
            Else
                Mensaje("Ha ocurrido un error al tratar de guardar el Comprobante")
            End If

        End If

    End Sub


    ''' <summary>
    ''' Empties the range fields and the voucher description. Visibility is not changed, and
    ''' TextBox4.Tag keeps the previous voucher code.
    ''' </summary>
    Public Sub LimpiarDetNumeroRecibo()
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox13.Text = ""
        Fecha1.Text = ""
        Label7.Text = ""
        Fecha2.Text = ""


    End Sub

    ''' <summary>
    ''' Clears the range editor and makes all its fields and labels visible, ready for a new range.
    ''' </summary>
    Public Sub NuevoDetNumeroRecibo()
        LimpiarDetNumeroRecibo()

        Label3.Visible = True
        Label4.Visible = True
        Label5.Visible = True
        Label6.Visible = True
        Label7.Visible = True
        Label10.Visible = True
        Label12.Visible = True

        TextBox4.Visible = True
        TextBox5.Visible = True
        TextBox6.Visible = True
        TextBox7.Visible = True
        TextBox8.Visible = True
        Label10.Visible = True
        Label12.Visible = True
        Label21.Visible = True
        TextBox13.Visible = True
        Fecha1.Visible = True
        Fecha2.Visible = True
        Label14.Visible = True
        TextBox4.Focus()
    End Sub
    ' -----------------Eliminar
    Public Sub EliminarDetNumeroRecibo()

        Dim resp As Long
        ' 36 asks a Yes/No question with the question icon (4 + 32), and 6 is the Yes answer. The
        ' question comes before the field checks, so a missing selection is reported only after
        ' the user confirms.
        resp = MsgBox("¿Desea eliminar el rango de Comprobante" & Label7.Text & " ?", 36, "Rangos")

        If resp = 6 Then

            If TextBox4.Text.Trim = "" Then
                Mensaje("No ha elegido una comprobante a eliminar")
                Exit Sub
            End If

            If TextBox1.Text.Trim = "" Then
                Mensaje("No ha seleccionado un Vendedor Válido")
                Exit Sub
            End If

            ' Deletion is keyed by company, branch, vendor and voucher type codes, and the range
            ' values are passed along as well.
            Dim res3 As Boolean = sentDetalleNumeroRecibo.Eliminar(EmpCodigo, SucCodigo, TextBox1.Tag, TextBox4.Tag, TextBox5.Text, TextBox6.Text, TextBox7.Text, UsuCodigo)
            If res3 Then
                Mensaje("El comprobante se ha eliminado")
                ' Here VerificarDatos leaves ds unchanged and only clears the range fields; the
                ' grid is then reloaded for the same vendor.
                VerificarDatos()
                CargarGrilla()
                LimpiarDetNumeroRecibo()

            Else
                Mensaje("Ha ocurrido un problema al eliminar el comprobante")
            End If

        End If

    End Sub


    Private Sub cmdGrilla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    Private Sub cmdNuevoCoti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        NuevoDetNumeroRecibo()

    End Sub


    Private Sub cmdGrabarCoti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        ' The last number is the last one used (sales go on from it plus one), so Desde - 1, none
        ' used yet, up to Hasta is accepted.
        If IsNumeric(TextBox5.Text) And IsNumeric(TextBox6.Text) And IsNumeric(TextBox7.Text) Then
            ' Example: with from 1001 and to 1500, last numbers 1000 to 1500 pass, while 999 or
            ' 1501 stops the save. Non-numeric values skip these checks and are then rejected by
            ' GrabarDetNumeroRecibo.
            If Val(TextBox7.Text.Trim) < Val(TextBox5.Text.Trim) - 1 Then
                Mensaje("El ultimo número no puede ser menor que el [DESDE]. Favor Verifique....")
                TextBox7.Focus()
                Exit Sub
            ElseIf Val(TextBox7.Text.Trim) > Val(TextBox6.Text.Trim) Then
                Mensaje("El Último número no puede ser mayor que el [HASTA]")
                TextBox7.Focus()
                Exit Sub
            End If
        End If
        GrabarDetNumeroRecibo()
    End Sub

    Private Sub cmdEliminarCoti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        EliminarDetNumeroRecibo()
    End Sub

    ''' <summary>
    ''' Stricter check used when Enter is pressed in Fecha1: last must be at least from and below
    ''' to, so from 1001 to 1500 accepts 1001 to 1499. Any empty field gives False. When all fields
    ''' are filled but one is not numeric, the range checks are skipped and True is returned,
    ''' leaving GrabarDetNumeroRecibo to reject the value.
    ''' </summary>
    Public Function validacion_numero_recibo() As Boolean

        If Not TextBox5.Text.Trim.Length = 0 And Not TextBox6.Text.Trim.Length = 0 And Not TextBox7.Text.Trim.Trim.Length = 0 Then

            If IsNumeric(TextBox5.Text) And IsNumeric(TextBox6.Text) And IsNumeric(TextBox7.Text) Then

                If Val(TextBox7.Text.Trim) < Val(TextBox5.Text.Trim) Then
                    validacion_numero_recibo = False
                    Exit Function
                ElseIf Val(TextBox6.Text.Trim) = Val(TextBox7.Text.Trim) Then
                    condicion_guardar = False
                    validacion_numero_recibo = False

                    Exit Function
                ElseIf Val(TextBox6.Text.Trim) < Val(TextBox7.Text.Trim) Then
                    condicion_guardar = False
                    validacion_numero_recibo = False

                    Exit Function
                End If



            End If
            Return True
        Else
            Exit Function

        End If
    End Function

    ''' <summary>
    ''' Message form of the same checks, in the same order. It returns "0" when the values pass or
    ''' when a field is empty or non-numeric; otherwise it returns the reason, clearing and focusing
    ''' the last-number field.
    ''' </summary>
    Public Function validacion_numerorecibo(ByRef textbox_desde As Control, ByRef textbox_hasta As Control, ByRef textbox_ultimonumero As Control) As String

        validacion_numerorecibo = "0"

        If Not textbox_desde.Text.Trim.Length = 0 And Not textbox_hasta.Text.Trim.Length = 0 And Not textbox_ultimonumero.Text.Trim.Length = 0 Then

            If IsNumeric(textbox_desde.Text) And IsNumeric(textbox_hasta.Text) And IsNumeric(textbox_ultimonumero.Text) Then

                If Val(textbox_ultimonumero.Text.Trim) < Val(textbox_desde.Text.Trim) Then
                    validacion_numerorecibo = "El ultimo número no puede ser menor que el [DESDE]. Favor Verifique...."
                    textbox_ultimonumero.Text = ""
                    textbox_ultimonumero.Focus()

                ElseIf Val(textbox_hasta.Text.Trim) = Val(textbox_ultimonumero.Text.Trim) Then
                    validacion_numerorecibo = "El Ultimo número no puede ser igual a [HASTA]. Favor Verifique...."
                    textbox_ultimonumero.Text = ""
                    textbox_ultimonumero.Focus()

                ElseIf Val(textbox_hasta.Text.Trim) < Val(textbox_ultimonumero.Text.Trim) Then
                    validacion_numerorecibo = "El Último número no puede ser mayor que el [HASTA]"
                    textbox_ultimonumero.Text = ""
                    textbox_ultimonumero.Focus()

                End If



            End If

        End If
    End Function

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            ' Enter in the last field of the chain saves when validacion_numero_recibo passes.
            ' Otherwise the message version runs to show why, clearing the last number; for
            ' example, from 1, to 100 and last 100 shows the equality message. An empty field
            ' fails silently, since the message version returns "0".
            If Tecla = 13 Then

                '' ACA VOY A GRABAR. primero valido que haya elegido un numero de comprobante
                Dim validar As Boolean = validacion_numero_recibo()
                If validar = True Then
                    GrabarDetNumeroRecibo()
                    TextBox4.Focus()

                Else
                    Mensaje(validacion_numerorecibo(TextBox5, TextBox6, TextBox7))

                End If

            End If


        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        ' Opens the range report modally and releases it once it closes.
        Dim Form2 As New RangoComprobantesVendedores
        Form2.ShowDialog()
        Form2.Dispose()

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        ' Up goes back to TextBox8, and Down goes on to Fecha1.
        Select Case e.KeyCode
            Case 38
                TextBox8.Focus()
            Case 40
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            ' Enter moves from the start date in Fecha2 to the end date in Fecha1.
            If Tecla = 13 Then
                Fecha1.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub
End Class
