' Collects a branch range, a seller range, a date range, two amounts and a description, and opens
' a commission report for either sellers or supervisors. On load, Texto sets captions and the Esc
' handler, Limpiar resets the fields, and Configuraciones then applies the saved window state and
' gradient colours from ElriVo.xml. The Closing handler writes those settings back to the same
' file. When Mostrar is clicked, Validaciones checks the ranges, ArmarCondicion fills the shared
' fields condicion, condicionDevolucion and tipo, and one of the two report methods passes them to
' informe. The keyboard handlers chain focus through the fields in a fixed loop, and '*' opens a
' lookup.
Imports System.IO
Imports System.Xml

Public Class RangoComisionVendedor

    ''' <summary>
    ''' Sales filter holding the seller range, the branch range and a date range on VE.FECHAVENTA,
    ''' with every clause starting with "AND ". ArmarCondicion rebuilds it on each Mostrar click,
    ''' and both report methods read it.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Holds the same seller and branch clauses as condicion, but its date range is on
    ''' VE.fechadevolucion instead of VE.FECHAVENTA.
    ''' </summary>
    Dim condicionDevolucion As String

    ''' <summary>
    ''' Only ColorChanged assigns these colour names, and RangoComisionVendedor_Closing is the only
    ''' place that reads them.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' 0 when RadioButton1 (Vendedor) is checked and 1 otherwise. ArmarCondicion sets it, and
    ''' cmdMostrar_Click reads it to choose which report to open.
    ''' </summary>
    Dim tipo As Long

    ''' <summary>
    ''' Color1 and Color2 keep the names that RangoComisionVendedor_Closing writes to ElriVo.xml; Color.Name is used so
    ''' Configuraciones can rebuild the colour with ColorGuardado. Refresh repaints the gradient
    ''' with the new colour.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the flat background with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' LinearGradientBrush throws for a zero-width or zero-height rectangle. The empty Catch
    ''' absorbs that case, so the background is simply left unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
            'Do Nothing
        Finally
            ' Placing Dispose in Finally frees the GDI+ brush on every paint, even when
            ' FillRectangle throws.
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is computed from the whole ClientRectangle, so a resize repaints everything.
    ''' Repainting only the newly exposed strip would leave bands that do not match the rest.
    ''' </summary>
    Private Sub RangoComisionVendedor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Each add element under
    ''' configuration/Usuario needs key and value attributes. The key equal to the form name holds
    ''' "1" for maximized, and the keys with the Color1 and Color2 suffixes hold colour names. An
    ''' exception from a missing file or element propagates out of RangoComisionVendedor_Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim info As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        ' The file sits beside the executing assembly rather than in the working directory.
        ' RangoComisionVendedor_Closing builds the same path, so the settings are read from and
        ' written to one file.
        Dim CurrentDir As String = Path.GetDirectoryName(info.Location)
        Dim fi As New FileInfo(CurrentDir & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)
        Dim nodo As XmlNode

        ' The Name test skips every child that is not an add element, such as XML comments, whose
        ' Name is "#comment".
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' The three key checks are independent Ifs. For a form named
                ' RangoComisionVendedor, the keys matched are RangoComisionVendedor,
                ' RangoComisionVendedorColor1 and RangoComisionVendedorColor2.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1", including "0", sets the window back to Normal.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color() = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color() = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Loads the file, changes the matching add nodes in memory, then saves it back. It only
    ''' updates keys that already exist. A key missing from the file is never created, so that
    ''' setting is not kept.
    ''' </summary>
    Private Sub RangoComisionVendedor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim info As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim CurrentDir As String = Path.GetDirectoryName(info.Location)
        Dim fi As New FileInfo(CurrentDir & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)
        Dim nodo As XmlNode

        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimized also counts as not maximized, so it is stored as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Writes the colour name last stored by ColorChanged.
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next

        ' Save overwrites the whole file at the path it was loaded from. An exception here, for
        ' example from a read-only folder, propagates out of the Closing handler.
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Texto attaches this to the form's KeyPress event. Esc (ASCII 27) closes the form, and every
    ''' other key is ignored here.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Clears every filter and its description label. Fecha2 is then set to today's short date, so
    ''' a cleared form has an upper date of today. RadioButton1 selects the seller report. Resetting
    ''' MdBuscador.campo_clave_tablas discards the key left by an earlier lookup, because the
    ''' KeyPress handlers read that shared field after Buscar_Tabla. Focus goes to TextBox9, the
    ''' first field in the navigation loop.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        RadioButton1.Checked = True
        Fecha2.Text = Now.ToShortDateString
        MdBuscador.campo_clave_tablas = 0
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Called only from RangoComisionVendedor_Load, so the AddHandler for Salir is attached once
    ''' per form instance. Both amount boxes take their decimal count from CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub Texto()

        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Vendedor"
        Label3.Text = "Hasta Vendedor"
        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"
        Label5.Text = "Importe Millón"
        Label6.Text = "Importe Plus"
        Label7.Text = "Descripción Importe"

        RadioButton1.Text = "Vendedor"
        RadioButton2.Text = "Supervisor"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Configuraciones runs last, so the saved window state and colours override the defaults. If
    ''' ElriVo.xml cannot be read, its exception escapes Load after the fields are already set up.
    ''' </summary>
    Private Sub RangoComisionVendedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run before either report method, because they read condicion,
    ''' condicionDevolucion and tipo rather than building their own filters.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Not Validaciones() Then Exit Sub
        ArmarCondicion()
        If tipo = 0 Then
            infRangoComisionVendedor()
        Else
            infRangoComisionSupervisor()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Any character not found in Principal.StringCadena becomes 0 and is then swallowed by
        ' setting e.Handled. Enter (13) and '*' (42) therefore only act here if StringCadena
        ' contains them.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else KeyAscii = KeyAscii
        If KeyAscii = 13 Then TextBox2.Focus()

        ' '*' opens the seller lookup. A nonzero campo_clave_tablas afterwards means a row was
        ' picked: its key goes to Tag, its number to Text, and its description to Label2. The
        ' asterisk itself is discarded.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores")
            If campo_clave_tablas <> 0 Then
                TextBox1.Tag = CStr(campo_clave_tablas)
                TextBox1.Text = CStr(campo_numero_tablas)
                Label2.Text = CStr(campo_descripcion_tablas)
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else KeyAscii = KeyAscii
        If KeyAscii = 13 Then Fecha1.Focus()

        ' Same lookup as in TextBox1, but the result fills TextBox2 and Label4.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores")
            If campo_clave_tablas <> 0 Then
                TextBox2.Tag = CStr(campo_clave_tablas)
                TextBox2.Text = CStr(campo_numero_tablas)
                Label4.Text = CStr(campo_descripcion_tablas)
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else KeyAscii = KeyAscii
        ' TextBox3 has no lookup, and Enter leaves the chain for the Mostrar button.
        If KeyAscii = 13 Then cmdMostrar.Focus()

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else KeyAscii = KeyAscii
        If KeyAscii = 13 Then TextBox10.Focus()

        ' Branch lookup on SUCURSAL. The chosen row's number and description fill TextBox9 and
        ' Label18, and its key goes to Tag.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If campo_clave_tablas <> "0" Then
                TextBox9.Tag = CStr(campo_clave_tablas)
                TextBox9.Text = campo_numero_tablas
                Label18.Text = campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else KeyAscii = KeyAscii
        If KeyAscii = 13 Then TextBox1.Focus()
        ' Same branch lookup, but the result fills TextBox10 and Label20.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If campo_clave_tablas <> "0" Then
                TextBox10.Tag = CStr(campo_clave_tablas)
                TextBox10.Text = campo_numero_tablas
                Label20.Text = campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Date keys are not filtered through StringCadena. '*' shows the control's own Mensaje text,
    ''' and the key is not marked handled.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then Fecha2.Focus()
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda1.Focus()
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' The amount boxes only move focus on Enter. All other characters are left to the TxtMoneda
    ''' control.
    ''' </summary>
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda2.Focus()
    End Sub

    Private Sub Txtmoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up and Down walk one loop: TextBox9, TextBox10, TextBox1, TextBox2, Fecha1, Fecha2,
    ''' TxtMoneda1, TxtMoneda2, TextBox3, and back to TextBox9. Up walks the loop in reverse. Enter
    ''' follows the same order, except that from TextBox3 it goes to cmdMostrar.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Textbox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' When focus leaves the box, funcion.descripcion_rango receives the box, its label, the number
    ''' column, the table, the description column and EmpCodigo. Whatever it returns is passed to
    ''' Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' A pair is only compared when both ends are filled, so a range with one open end always
    ''' passes. The failing field gets focus, and False stops cmdMostrar_Click before any filter is
    ''' built.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' The comparison is on text, matching the quoted string comparison that ArmarCondicion
            ' writes for NUMSUCURSAL and NUMVENDEDOR.
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Unlike the code fields, dates are compared as FechaDate values, not as their text.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each range has three cases: both ends, only the lower end, or only the upper end. An empty
    ''' pair adds nothing. For example, TextBox1 "5" with TextBox2 empty adds AND V.NUMVENDEDOR
    ''' &gt;= '5'.
    ''' </summary>
    Private Sub ArmarCondicion()

        condicion = ""
        condicionDevolucion = ""

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' Replace doubles each single quote so a typed apostrophe stays inside the SQL
            ' literal: O'Neil becomes 'O''Neil'.
            condicion &= "AND V.NUMVENDEDOR >= '" & TextBox1.Text.Replace("'", "''") & "' AND V.NUMVENDEDOR <= '" & TextBox2.Text.Replace("'", "''") & "' "
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion &= "AND V.NUMVENDEDOR >= '" & TextBox1.Text.Replace("'", "''") & "'"
        End If

        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion &= "AND V.NUMVENDEDOR <= '" & TextBox2.Text.Replace("'", "''") & "' "
        End If


        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicion &= "AND S.NUMSUCURSAL >= '" & TextBox9.Text.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox10.Text.Replace("'", "''") & "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion &= "AND S.NUMSUCURSAL >= '" & TextBox9.Text.Replace("'", "''") & "'"
        End If

        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion &= "AND S.NUMSUCURSAL <= '" & TextBox10.Text.Replace("'", "''") & "' "
        End If

        ' The copy is taken at this point so both filters share the seller and branch clauses
        ' before their different date columns are appended.
        condicionDevolucion = condicion

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The added times make the range cover whole days. The lower date starts at 00:00:00
            ' and the upper date ends at 23:59:59, so equal dates select that entire day.
            condicion &= "AND VE.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND VE.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion &= "AND VE.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion &= "AND VE.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If


        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Same date bounds as above, applied to the return date so returns in the period are
            ' filtered separately from sales.
            condicionDevolucion &= "AND VE.fechadevolucion  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND VE.fechadevolucion <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicionDevolucion &= "AND VE.fechadevolucion >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicionDevolucion &= "AND VE.fechadevolucion <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If


        If RadioButton1.Checked = True Then
            tipo = 0
        Else
            tipo = 1
        End If

    End Sub

    ''' <summary>
    ''' When CheckBox1 is unchecked, the summary layout infComisionVendedorResumen is used. When it
    ''' is checked, the detail layout is used. Both are fed by the same
    ''' informe.infComisionVendedorDetalle call with identical arguments, so only the layout
    ''' differs. Each click builds a new VerInformes, shown maximized with its group tree hidden.
    ''' </summary>
    Private Sub infRangoComisionVendedor()

        Ver = New VerInformes
        If CheckBox1.Checked = False Then
            reporte = New Reportes.infComisionVendedorResumen
            reporte.SetDataSource(informe.infComisionVendedorDetalle(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, TextBox1.Text, TextBox2.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, condicion, TxtMoneda2.TxtMonedaBase, TextBox3.Text, CARGAEXPRES, TARJETAS, condicionDevolucion))
        Else
            reporte = New Reportes.infComisionVendedorDetalle
            reporte.SetDataSource(informe.infComisionVendedorDetalle(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, TextBox1.Text, TextBox2.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, condicion, TxtMoneda2.TxtMonedaBase, TextBox3.Text, CARGAEXPRES, TARJETAS, condicionDevolucion))
        End If

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' The supervisor data call gets the same ranges, labels, dates, first amount and both filters.
    ''' It does not receive TxtMoneda2, TextBox3, CARGAEXPRES or TARJETAS.
    ''' </summary>
    Private Sub infRangoComisionSupervisor()

        Ver = New VerInformes
        reporte = New Reportes.infComisionSupervisor
        reporte.SetDataSource(informe.infComisionSupervisor(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, TextBox1.Text, TextBox2.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, condicion, condicionDevolucion))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
