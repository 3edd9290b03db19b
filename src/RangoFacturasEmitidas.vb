Option Strict Off
Option Explicit On 


Imports System.Data
Imports System.Data.OleDb
Imports System
Imports System.IO
Imports System.Xml

''' <summary>
''' Report filter form for issued invoices: it collects ranges for branch, sale number, voucher type
''' and date, plus a currency and its exchange rate. cmdMostrar turns these into a condition string
''' and a parameter list for informe.InfFacturasEmitidas and opens the result in a Crystal Reports
''' viewer. Window state and the two background gradient colours are read from ElriVo.xml on load
''' and written back to it on close.
''' </summary>
Public Class RangoFacturasEmitidas
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    Dim decimales As Integer
    ''' <summary>
    ''' Set by DecimalMoneda to 0 or CANDECIMALESIMPORTE, depending on the chosen currency's
    ''' DECIMALES value, and passed to the report as its decimal count.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Reset to empty at the start of each ArmarCondicion call, then extended with fragments that
    ''' each begin with " AND ", so it is either empty or a chain of AND clauses.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Color1 and Color2 are assigned only in ColorChanged and are read only by the Closing
    ''' handler, which writes them to the settings file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String


    ''' <summary>
    ''' Refresh forces OnPaintBackground to redraw with the new colours; the Color.Name strings are
    ''' kept for saving when the form closes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
         Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient instead of a flat background colour;
    ''' any exception while painting is swallowed, and the brush is released in Finally.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        Try
            ' ForwardDiagonal blends from the top-left corner to the bottom-right corner, matching
            ' the two colour pickers. A client rectangle with zero width or height makes this
            ' constructor throw, and the empty Catch absorbs that.
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                        TopLeftColor.Color, BottomRightColor.Color, _
                        System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Applies the per-form settings: under configuration/Usuario, an add entry whose key equals
    ''' the form's Name selects maximised for "1" and normal for any other value. Keys equal to Name
    ''' &amp; "Color1" and Name &amp; "Color2" restore the two gradient colours through
    ''' ColorGuardado.
    ''' </summary>
    Private Sub Configuraciones()
        Dim FI As FileInfo
        ' The assembly location is the executable's full path. GetDirectoryName strips the file
        ' name, so the settings file is looked for beside the executable whatever the working
        ' directory is.
        Dim archivo As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim carpeta As String = archivo
        carpeta = Path.GetDirectoryName(archivo)
        '
        FI = New FileInfo(carpeta & "\ElriVo.xml")
        Dim doc As New XmlDocument
        ' XmlDocument.Load raises if the file is missing or is not well-formed XML, and the
        ' exception leaves this method.
        doc.Load(FI.FullName)

        For Each node As XmlNode In doc("configuration")("Usuario")

            ' Only add elements are examined, so comments or other children of Usuario are
            ' skipped.
            If node.Name = "add" Then
                ' Keys are matched by exact, case-sensitive string comparison against the form's
                ' Name.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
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
    ''' Mirrors Configuraciones in reverse: it writes "1" or "0" for the maximised state and the
    ''' colour names held in Color1 and Color2, then saves the file. Only add entries that already
    ''' exist are updated; a key with no matching element is never created, so a form absent from
    ''' the file never has its settings stored.
    ''' </summary>
    Private Sub RangoFacturasEmitidas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim FI As FileInfo
        Dim archivo As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim carpeta As String = archivo
        carpeta = Path.GetDirectoryName(archivo)
        '
        FI = New FileInfo(carpeta & "\ElriVo.xml")
        '
        Dim doc As New XmlDocument
        doc.Load(FI.FullName)
        For Each node As XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 holds the Color.Name captured in ColorChanged, which is the string
                    ' that Configuraciones later hands back to ColorGuardado.
                    node.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        '
        doc.Save(FI.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto with AddHandler rather than a Handles clause. It
    ''' closes the form when Escape is pressed.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim auxKeyAscii As Short
        auxKeyAscii = Microsoft.VisualBasic.Asc(e.KeyChar)
        ' Asc of the Escape character is 27, which equals the numeric value of Keys.Escape, so the
        ' comparison works even though it mixes a character code with a key code.
        If auxKeyAscii = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets every filter and restores the defaults: cleared boxes and description labels, the
    ''' third entry of CheckedListBox2, a refilled ComboBox1, today's date in both date fields, and
    ''' then the default currency and its rate. It is called from Load and from cmdLimpiar.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Fecha1.Refresh()
        Fecha2.Refresh()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda1.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        Label18.Text = ""
        Label19.Text = ""
        ' CheckedListBox2 must contain at least three items. Setting SelectedIndex next raises
        ' SelectedIndexChanged, whose handler leaves only index 2 checked.
        CheckedListBox2.SetItemChecked(2, True)
        CheckedListBox2.SelectedIndex = 2
        ComboBox1.Text = ""
        ' Items are cleared before cargarcombobox1 runs, so repeated resets do not add the
        ' ordering option twice.
        ComboBox1.Items.Clear()
        cargarcombobox1()

        ' Both dates default to today, so an unedited form reports a single day.
        Fecha1.Text = funFecha()
        Fecha2.Text = funFecha()
        MonedaPredeterminada()
    End Sub

    ''' <summary>
    ''' Builds condiciones for the report query. Each armar_condiciones_informe call receives the
    ''' string built so far and returns it extended, so the calls chain. The argument pairs are
    ''' TextBox1/TextBox10 for the branch, TextBox9/TextBox2 for the sale number and
    ''' TextBox5/TextBox6 for the voucher type, filtered on the columns prefixed S., V. and TC.
    ''' </summary>
    Public Sub ArmarCondicion()
        'Numero de Factura
        condiciones = ""
        condiciones = funcion.armar_condiciones_informe(condiciones, "S.NUMSUCURSAL", Me.TextBox1, Me.TextBox10, 10, 0)
        condiciones = funcion.armar_condiciones_informe(condiciones, "V.NUMVENTA", Me.TextBox9, Me.TextBox2, 10, 0)
        condiciones = funcion.armar_condiciones_informe(condiciones, "TC.NUMTIPOCOMPRO", Me.TextBox5, Me.TextBox6, 10, 0)

        'Fecha Factura
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' When both dates are given, the range is inclusive, from 00:00:00 of the first day to
            ' 23:59:59 of the last. If Fecha1 is later than Fecha2, BETWEEN matches nothing. The
            ' dd/mm/yyyy text is cast by the database server, so the server's date-format setting
            ' must read day before month.
            Me.condiciones = condiciones & " AND V.FECHAVENTA BETWEEN CAST('" & Me.Fecha1.FechaCadena & " 00:00:00' AS DATETIME) AND CAST('" & Me.Fecha2.FechaCadena & " 23:59:59' AS DATETIME) "
        End If
        ' With only one date given, the range is left open on the other side. With neither given,
        ' no date clause is added at all.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then condiciones = condiciones & " AND V.FECHAVENTA >= CAST('" & Me.Fecha1.FechaCadena & " 00:00:00' AS DATETIME) "
        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then condiciones = condiciones & " AND V.FECHAVENTA <= CAST('" & Me.Fecha2.FechaCadena & " 23:59:59' AS DATETIME) "

    End Sub

    ''' <summary>
    ''' Sets two decimal counts: TxtMoneda1 shows 0 decimals when the company's DecimalPrincipal
    ''' flag is False, and CANDECIMALESIMPORTE otherwise. canDecimales is 0 only when the currency
    ''' in TextBox7 has DECIMALES "0"; any other returned text gives CANDECIMALESIMPORTE.
    ''' MonedaCotizacion calls this first, so it uses whatever currency number TextBox7 holds at
    ''' that moment.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            Me.TxtMoneda1.TxtMonedaDecimales = CStr(0)
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo) = "0" Then
            Me.canDecimales = 0
        Else
            Me.canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Sets captions and the tooltip, hides CheckBox2 and wires Salir. Setting
    ''' ComboBox1.SelectedIndex to 0 relies on cargarcombobox1 having already added an item, which
    ''' is why Load calls Limpiar before Texto; in the opposite order this line would throw.
    ''' </summary>
    Public Sub Texto()
        Label16.Text = "Desde Sucursal"
        Label17.Text = "Hasta Sucursal"
        Label1.Text = "Desde Numero"
        Label2.Text = "Hasta Numero"
        Label3.Text = "Desde Fecha de Movimiento"
        Label4.Text = "Hasta Fecha de Movimiento"
        Label6.Text = "Desde Tipo de Comprobante"
        Label5.Text = "Hasta Tipo de Comprobante"
        Label7.Text = "Moneda"
        Label8.Text = "Cotización"
        CheckBox2.Text = "Recalcular Utilidad"
        CheckBox1.Text = "Orden Descendente"
        ComboBox1.SelectedIndex = 0
        cmdMostrar.Text = "&Mostrar"
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        CheckBox2.Visible = False
        ' Nothing guards this AddHandler, so every call to Texto attaches Salir once more; Load
        ' calls it once.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Builds today's date as dd/MM/yyyy from three Format calls. For example, day 5 of month 3
    ''' gives "05/03/" followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        Dim Fecha As String
        Fecha = Format(Now, "dd")
        Fecha = Fecha & "/" & Format(Now, "MM")
        Fecha = Fecha & "/" & Format(Now, "yyyy")
        Return Fecha
    End Function

    ''' <summary>
    ''' The order matters. Limpiar fills the combo, the dates and the default currency before Texto
    ''' selects the combo item. Configuraciones then applies the saved window state and colours,
    ''' MonedaPredeterminada reloads the currency, and focus is placed on the show button.
    ''' </summary>
    Private Sub RangoFacturasEmitidas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        MonedaPredeterminada()
        Me.cmdMostrar.Focus()
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move focus around a fixed ring: Fecha1, Fecha2, TextBox1, TextBox10,
    ''' TextBox9, TextBox2, TextBox5, TextBox6, TextBox7, TxtMoneda1, and back to Fecha1. Down moves
    ''' forward and Up moves back. The empty Left and Right cases leave those keys to the control's
    ''' normal behaviour.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox10.Focus()
            Case Keys.Down : Me.TextBox2.Focus()
            Case Keys.Left
            Case Keys.Right
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox1.Focus()
            Case Keys.Down : Me.TextBox9.Focus()
            Case Keys.Left
            Case Keys.Right
        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.Fecha2.Focus()
            Case Keys.Down : Me.TextBox10.Focus()
            Case Keys.Left
            Case Keys.Right
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox9.Focus()
            Case Keys.Down : Me.TextBox5.Focus()
            Case Keys.Left
            Case Keys.Right
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TxtMoneda1.Focus()
            Case Keys.Down : Me.Fecha2.Focus()
            Case Keys.Left
            Case Keys.Right
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.Fecha1.Focus()
            Case Keys.Down : Me.TextBox1.Focus()
            Case Keys.Left
            Case Keys.Right
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox2.Focus()
            Case Keys.Down : Me.TextBox6.Focus()
            Case Keys.Left
            Case Keys.Right
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox5.Focus()
            Case Keys.Down : Me.TextBox7.Focus()
            Case Keys.Left
            Case Keys.Right
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox6.Focus()
            Case Keys.Down : Me.TxtMoneda1.Focus()
            Case Keys.Left
            Case Keys.Right
        End Select
    End Sub

    ''' <summary>
    ''' Down from the rate box wraps around to the first date, which closes the ring.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox7.Focus()
            Case Keys.Down : Me.Fecha1.Focus()
            Case Keys.Left
            Case Keys.Right
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves focus to the end sale number. '*' (code 42) opens the sales lookup, and when a
    ''' row is picked (Campo_clave_tablas is not "0") it copies Campo_descripcion_tablas into the
    ''' box. e.Handled stops the '*' from being typed.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox2.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Ventas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox9.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' This handler never resets KeyAscii, so this check only catches a real character 0.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' '*' opens the branch lookup. Setting KeyAscii to 0 makes the final check mark the key as
    ''' handled: for example, 42 becomes 0, so e.Handled is True and the '*' never reaches the box.
    ''' The branch number goes into TextBox10 and its description into Label19.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox9.Focus()
        End If

        If KeyAscii = 42 Then
            KeyAscii = 0
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox10.Text = Campo_numero_tablas
                Me.Label19.Text = Campo_descripcion_tablas
                ' A returned description of "0" is treated as no description and shown as blank.
                If Me.Label19.Text = "0" Then Me.Label19.Text = ""
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as the end branch box, filling TextBox1 and Label18. Enter moves focus to the
    ''' end branch.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox10.Focus()
        End If

        If KeyAscii = 42 Then
            KeyAscii = 0
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label18.Text = Campo_descripcion_tablas
                If Me.Label18.Text = "0" Then Me.Label18.Text = ""
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same sales lookup as TextBox9. Enter moves focus on to the first voucher-type box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Ventas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.Fecha2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter from the end date jumps straight to the show button, unlike the Down arrow, which
    ''' continues to the branch fields.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' opens the voucher-type lookup, filling TextBox5 and Label13, and uses the KeyAscii = 0
    ''' path to suppress the asterisk.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox6.Focus()
        End If


        If KeyAscii = 42 Then
            KeyAscii = 0
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox5.Text = Campo_numero_tablas
                Me.Label13.Text = Campo_descripcion_tablas
                If Me.Label13.Text = "0" Then Me.Label13.Text = ""
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same voucher-type lookup for the end of the range, filling TextBox6 and Label14. The
    ''' asterisk is suppressed directly through e.Handled.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox6.Text = Campo_numero_tablas
                Me.Label14.Text = Campo_descripcion_tablas
                If Me.Label14.Text = "0" Then Me.Label14.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' opens the currency lookup, which puts NUMMONEDA into the box and the description into
    ''' Label15. The rate is fetched later, when TextBox7 is validated.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox7.Text = Campo_numero_tablas
                Me.Label15.Text = Campo_descripcion_tablas
                If Me.Label15.Text = "0" Then Me.Label15.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.Fecha1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Enter on the ordering combo moves focus to the show button.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Loads the company's default currency, chosen by PRIORIDAD, from the first row of the
    ''' returned DataSet's "Table". Adding a Binding copies DESMONEDA into Label15.Text, NUMMONEDA
    ''' into TextBox7.Text and CODMONEDA into TextBox7.Tag. Clearing the bindings straight after
    ''' leaves those values in place but detached from the DataSet.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim DsMoneda As New DataSet
            DsMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            Me.TextBox7.DataBindings.Clear()
            Me.Label15.DataBindings.Clear()
            Me.Label15.DataBindings.Add(New Binding("Text", DsMoneda, "Table.DESMONEDA"))
            Me.TextBox7.DataBindings.Add(New Binding("Text", DsMoneda, "Table.NUMMONEDA"))
            Me.TextBox7.DataBindings.Add(New Binding("Tag", DsMoneda, "Table.CODMONEDA"))
            Me.TextBox7.DataBindings.Clear()
            Me.Label15.DataBindings.Clear()
            ' Fetches the exchange rate for the currency just loaded.
            MonedaCotizacion()
        Catch ex As Exception
        Finally
            ' Any exception is swallowed, so this warning appears whenever TextBox7 ends up empty,
            ' whether no default currency exists or the load failed.
            If TextBox7.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the decimal settings, then asks Moneda_Cotizacion for the rate of the currency
    ''' code in TextBox7.Tag on the end date. It copies Cotizacion1Venta into TxtMoneda1 with the
    ''' same bind-then-clear approach and passes the text to TextoSQL. Changing Fecha2 later does
    ''' not fetch a new rate; only currency validation, Limpiar or Load call this method.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim Ds1MonedaVenta As New DataSet
            DecimalMoneda()
            Ds1MonedaVenta = funcion.Moneda_Cotizacion(EmpCodigo, Me.TextBox7.Tag, Me.Fecha2.FechaCadena)
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", Ds1MonedaVenta, "Table.Cotizacion1Venta"))
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Catch ex As Exception
        Finally
            ' An empty rate after a failure or a missing row produces a warning that names the end
            ' date.
            If Me.TxtMoneda1.Text.Length = 0 Then Mensaje("No existe una cotización cargada para la fecha " & Me.Fecha2.FechaCadena & " , por favor ingrese una", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' descripcion_rango is given the box, its label and the table and column names; its returned
    ''' text is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox1, Me.Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' After the description lookup, this checks that the end branch is not below the start branch.
    ''' If both are numeric, Val compares them as numbers: 9 against 10 passes, whereas the strings
    ''' "9" and "10" would fail. If either is non-numeric, the texts are compared as strings. On
    ''' failure, focus returns to the start box.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox10, Me.Label19, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(Me.TextBox1.Text) And IsNumeric(Me.TextBox10.Text)) Then
                If Me.TextBox1.Text > Me.TextBox10.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                    Me.TextBox1.Focus()
                End If
            Else
                If Val(TextBox1.Text) > Val(TextBox10.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                    Me.TextBox1.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A non-blank end sale number is looked up in VENTAS.NUMVENTA for the current company, and a
    ''' result of 0 reports that the invoice does not exist.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        If Me.TextBox2.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla_cod_string("NUMVENTA", "VENTAS", "NUMVENTA", TextBox2.Text, EmpCodigo) = 0 Then
                Mensaje("No exite esa factura", Nothing)
            Else

            End If
        Else
        End If

    End Sub

    ''' <summary>
    ''' Same existence check for the start sale number.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If Me.TextBox9.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla_cod_string("NUMVENTA", "VENTAS", "NUMVENTA", TextBox9.Text, EmpCodigo) = 0 Then
                Mensaje("No existe esa factura", Nothing)
            Else
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' The date control supplies its own validation text, which is shown through Mensaje.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub


    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox5, Me.Label13, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox6, Me.Label14, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Validates the currency code. A non-blank code then fetches its rate; clearing the box
    ''' reloads the default currency and its rate instead.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.TextBox7, Me.Label15, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        If Me.TextBox7.Text.Trim <> "" Then
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If
    End Sub

    ''' <summary>
    ''' Makes CheckedListBox2 behave as a single choice: every item is unchecked and only the
    ''' selected one is checked. SetItemChecked raises ItemCheck, not SelectedIndexChanged, so this
    ''' does not call itself again.
    ''' </summary>
    Private Sub CheckedListBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBox2.SelectedIndexChanged
        Dim SeleccionActual As Integer
        SeleccionActual = Me.CheckedListBox2.SelectedIndex
        Dim i As Integer
        For i = 0 To Me.CheckedListBox2.Items.Count - 1
            Me.CheckedListBox2.SetItemChecked(i, False)
        Next
        CheckedListBox2.SetItemChecked(SeleccionActual, True)
    End Sub

    ''' <summary>
    ''' Adds the only ordering option and selects it. Callers clear the items first, as Limpiar
    ''' does.
    ''' </summary>
    Private Sub cargarcombobox1()
        Me.ComboBox1.Text = ""
        Me.ComboBox1.Items.Add("Orden por Nombre Cliente")
        Me.ComboBox1.Sorted = True
        Me.ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Creates a new viewer and report on every click. ArmarCondicion rebuilds condiciones from the
    ''' current fields before anything is read.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        Dim razon As String
        Dim cotizacion As Decimal
        Dim Cliente_Efectivo As Integer
        Dim Cliente_Credito As Integer
        Dim Orden As String
        Ver = New VerInformes
        reporte = New Reportes.infFacturasEmitidas
        ArmarCondicion()

        ' The CheckedListBox2 index maps to the two client flags: 0 gives (1, 1), 1 gives (0, 0)
        ' and 2 gives (0, 1).
        If Me.CheckedListBox2.SelectedIndex = 2 Then
            Cliente_Efectivo = 0
            Cliente_Credito = 1
        End If

        If Me.CheckedListBox2.SelectedIndex = 1 Then
            Cliente_Efectivo = 0
            Cliente_Credito = 0
        End If

        If Me.CheckedListBox2.SelectedIndex = 0 Then
            Cliente_Efectivo = 1
            Cliente_Credito = 1
        End If
        ' Orden is chosen by comparing the item text; cargarcombobox1 adds only "Orden por Nombre
        ' Cliente".
        If Me.ComboBox1.SelectedItem = "Orden Numero Factura" Then
            Orden = " NUMFACTURAORDEN"
        End If
        If Me.ComboBox1.SelectedItem = "Orden por Nombre Cliente" Then
            Orden = " CLIENTE"
        End If
        If Me.ComboBox1.SelectedItem = "Orden por Tipo de Comprobante" Then
            Orden = " TIPOCOMPROBANTE"
        End If

        If Me.CheckBox1.Checked = True Then
            razon = " Desc"
        Else
            razon = " Asc"
        End If

        ' The report needs an exchange rate, so an empty rate stops here with the same warning
        ' MonedaCotizacion shows.
        If Me.TxtMoneda1.Text.Trim.Length = 0 Then
            Mensaje("No existe una cotización cargada para la fecha " & Me.Fecha2.FechaCadena & " , por favor ingrese una", Nothing)
            Exit Sub
        End If
        ' CDec parses with the current culture, so text it cannot read as a number raises an
        ' exception at this point.
        cotizacion = CDec(Me.TxtMoneda1.Text)
        ' The report's data comes from informe.InfFacturasEmitidas, which receives the raw filter
        ' values, the currency code from TextBox7.Tag, the description labels, the parsed rate,
        ' canDecimales and the condition string.
        reporte.SetDataSource(informe.InfFacturasEmitidas(Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TextBox1.Text, Me.TextBox10.Text, Me.TextBox9.Text, Me.TextBox2.Text, Me.TextBox7.Tag, Me.Label15.Text, Me.TextBox5.Text, Me.TextBox6.Text, cotizacion, Me.Label18.Text, Me.Label19.Text, Me.Label13.Text, Me.Label14.Text, Me.canDecimales, Me.condiciones))
        ' The group tree is hidden, and the viewer opens maximised as a separate, non-modal
        ' window.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' After the reset, focus goes to the start branch box, the first field of the branch and
    ''' number ranges.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
        TextBox1.Focus()

    End Sub
End Class
