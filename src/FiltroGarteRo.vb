' A search-filter dialog. The caller fills the public column fields and shows the form, and on OK
' reads sentencia, a condition of the form UPPER(column) LIKE '%TEXT%' built from the typed text
' and the checked option. On load it sets the captions and title, then reads the last chosen
' option and the two gradient colors from ElriVo.xml beside the assembly. On closing it writes the
' same entries back. The background is a diagonal gradient between the two color controls,
' repainted whenever a color or the form size changes.
Imports System.ComponentModel
Imports System.Xml
Imports System.IO
Imports System.Reflection

Public Class FiltroGarteRo

    ''' <summary>
    ''' NumCodigo and Descripcion are column expressions that cmdAceptar_Click puts inside
    ''' UPPER(...) for the code and description options.
    ''' </summary>
    Public Codigo, NumCodigo As String
    Public Descripcion As String
    Public Titulo_Buscador As String = ""
    ''' <summary>
    ''' A non-blank opCampoN shows optCampoN and names the column it searches; opCampoNText, when
    ''' non-blank, replaces the column name as the caption.
    ''' </summary>
    Public opCampo1 As String = ""
    Public opCampo2 As String = ""
    Public opCampo3 As String = ""
    Public opCampo4 As String = ""
    Public opCampo1Text As String = ""
    Public opCampo2Text As String = ""
    Public opCampo3Text As String = ""
    Public opCampo4Text As String = ""

    ''' <summary>
    ''' Color1 and Color2 hold the color names that the closing handler saves under
    ''' BuscarCodigoColor1 and BuscarCodigoColor2.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Result read by the caller after DialogResult.OK; it stays at its previous value if no option
    ''' was checked.
    ''' </summary>
    Public sentencia As String = ""

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
    BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        ' Repaints so the gradient shows the new color at once.
        Me.Refresh()
        ' Name is what Configuraciones later hands to ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        ' Declared outside Try so Finally can dispose the brush even if FillRectangle throws.
        Dim brush As Drawing.Brush = Nothing

        Try
            ' ForwardDiagonal runs from TopLeftColor at the upper-left corner to BottomRightColor
            ' at the lower-right, covering the whole client area.
            brush = New Drawing2D.LinearGradientBrush( _
               Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, _
               Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder holding this assembly. It expects configuration/Usuario
    ''' with add key/value entries. Load throws if the file or those elements are missing.
    ''' </summary>
    Public Sub Configuraciones()
        Dim a As Assembly = Assembly.GetExecutingAssembly
        Dim cfgFile As String = a.Location
        Dim folder As String = cfgFile
        folder = Path.GetDirectoryName(cfgFile)
        Dim fi As New FileInfo(folder & "\ElriVo.xml")
        Dim xDoc As XmlDocument = New XmlDocument
        ' With no resolver, Load does not fetch any external resource that the file references.
        xDoc.XmlResolver = Nothing
        xDoc.Load(fi.FullName)
        Dim xNode As XmlNode
        For Each xNode In xDoc("configuration")("Usuario")
            If xNode.Name = "add" Then
                If xNode.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                    ' Value "1" selects the description option and "2" the code option; any other
                    ' value leaves the designer default.
                    If xNode.Attributes.GetNamedItem("value").Value = "1" Then opDescripcion.Checked = True
                    If xNode.Attributes.GetNamedItem("value").Value = "2" Then opCodigo.Checked = True
                End If
                If xNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor1" Then Me.TopLeftColor.Color = ColorGuardado(xNode.Attributes.GetNamedItem("value").Value.ToString)
                If xNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor2" Then Me.BottomRightColor.Color = ColorGuardado(xNode.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next
    End Sub

    Private Sub FiltroGarteRo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim a As Assembly = Assembly.GetExecutingAssembly
        Dim cfgFile As String = a.Location
        Dim folder As String = cfgFile
        folder = Path.GetDirectoryName(cfgFile)
        Dim fi As New FileInfo(folder & "\ElriVo.xml")
        Dim xDoc As XmlDocument = New XmlDocument
        xDoc.XmlResolver = Nothing
        xDoc.Load(fi.FullName)
        Dim xNode As XmlNode
        ' Only existing add entries are updated; a key missing from the file is not added, and the
        ' whole file is rewritten on each close, Cancel included.
        For Each xNode In xDoc("configuration")("Usuario")
            If xNode.Name = "add" Then
                If xNode.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                    ' Any choice other than description, including a custom field, is saved as
                    ' "2", so it reloads as the code option.
                    If Me.opDescripcion.Checked = True Then xNode.Attributes.GetNamedItem("value").Value = "1" Else xNode.Attributes.GetNamedItem("value").Value = "2"
                End If
                If xNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor1" Then xNode.Attributes.GetNamedItem("value").Value = Color1
                If xNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor2" Then xNode.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        xDoc.Save(fi.FullName)
    End Sub

    Private Sub BuscadoresGrilla_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs last on load, after the saved settings are applied, so the box starts empty with the
    ''' caret ready.
    ''' </summary>
    Private Sub Limpiar()
        TxtBuscar.Text = ""
        TxtBuscar.Focus()
    End Sub

    ''' <summary>
    ''' Captions are proper-cased, so opCampo1 = " CIUDAD " with an empty opCampo1Text shows
    ''' "Ciudad".
    ''' </summary>
    Private Sub Texto()
        opCodigo.Text = "&Codigo"
        opDescripcion.Text = "&Descripción"
        If Titulo_Buscador = String.Empty Then
            ' Falls back to the table name from Principal when the caller gave no title.
            Me.Text = Principal.NombretablaBus
        Else
            Me.Text = Titulo_Buscador
        End If
        If opCampo1.Trim <> "" Then
            If opCampo1Text.Trim <> "" Then
                optCampo1.Text = StrConv(opCampo1Text, VbStrConv.ProperCase)
            Else
                optCampo1.Text = StrConv(Me.opCampo1.Trim, VbStrConv.ProperCase)
            End If
            optCampo1.Visible = True
        End If
        If opCampo2.Trim <> "" Then
            If opCampo2Text.Trim <> "" Then
                optCampo2.Text = StrConv(opCampo2Text, VbStrConv.ProperCase)
            Else
                optCampo2.Text = StrConv(Me.opCampo2.Trim, VbStrConv.ProperCase)
            End If
            optCampo2.Visible = True
        End If
        If opCampo3.Trim <> "" Then
            If opCampo3Text.Trim <> "" Then
                optCampo3.Text = StrConv(opCampo3Text, VbStrConv.ProperCase)
            Else
                optCampo3.Text = StrConv(Me.opCampo3.Trim, VbStrConv.ProperCase)
            End If
            optCampo3.Visible = True
        End If
        If opCampo4.Trim <> "" Then
            If opCampo4Text.Trim <> "" Then
                optCampo4.Text = StrConv(opCampo4Text, VbStrConv.ProperCase)
            Else
                optCampo4.Text = StrConv(Me.opCampo4.Trim, VbStrConv.ProperCase)
            End If
            optCampo4.Visible = True
        End If
    End Sub

    Private Sub FiltroGarteRo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Texto must run before Configuraciones so the options exist with their captions when the
        ' saved choice checks one of them.
        Me.Texto()
        Me.Configuraciones()
        Me.Limpiar()
    End Sub

    Private Sub TxtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBuscar.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter moves focus to the accept button instead of submitting; a character code of 0 is
        ' swallowed.
        If KeyAscii = 13 Then
            cmdAceptar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub BuscadoresGrilla_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is sized to ClientRectangle, so it is repainted for the new size.
        Me.Refresh()
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        If TxtBuscar.Text.Trim.Length = 0 Then
            Principal.Mensaje("Ingrese Primeras Letras de Búsqueda", Nothing)
            TxtBuscar.Focus()
        Else
            If opCodigo.Checked = True Then
                ' Doubling single quotes keeps the typed text inside the literal: with Descripcion
                ' = "NOMBRE" and " o'brien " typed, the description option yields UPPER(NOMBRE)
                ' LIKE '%O''BRIEN%'.
                sentencia = "UPPER(" + NumCodigo + ") LIKE '%" + TxtBuscar.Text.Trim.ToUpper.Replace("'", "''") + "%'"
            End If
            If opDescripcion.Checked = True Then
                sentencia = "UPPER(" + Descripcion + ") LIKE '%" + TxtBuscar.Text.Trim.ToUpper.Replace("'", "''") + "%'"
            End If
            ' The checks run in a fixed order and each overwrites sentencia, so if several options
            ' were checked the last one (optCampo4 first, then 3, 2, 1) decides.
            If optCampo1.Checked = True Then
                sentencia = "UPPER(" + opCampo1 + ") LIKE '%" + TxtBuscar.Text.Trim.ToUpper.Replace("'", "''") + "%'"
            End If
            If optCampo2.Checked = True Then
                sentencia = "UPPER(" + opCampo2 + ") LIKE '%" + TxtBuscar.Text.Trim.ToUpper.Replace("'", "''") + "%'"
            End If
            If optCampo3.Checked = True Then
                sentencia = "UPPER(" + opCampo3 + ") LIKE '%" + TxtBuscar.Text.Trim.ToUpper.Replace("'", "''") + "%'"
            End If
            If optCampo4.Checked = True Then
                sentencia = "UPPER(" + opCampo4 + ") LIKE '%" + TxtBuscar.Text.Trim.ToUpper.Replace("'", "''") + "%'"
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' One handler for all six options returns focus to the search box after a choice.
    ''' </summary>
    Private Sub opCodigo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opCodigo.Click, opDescripcion.Click, optCampo4.Click, optCampo3.Click, optCampo2.Click, optCampo1.Click
        TxtBuscar.Focus()
    End Sub

    ''' <summary>
    ''' Does the same as Limpiar.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        TxtBuscar.Text = ""
        TxtBuscar.Focus()
    End Sub

    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub
End Class
