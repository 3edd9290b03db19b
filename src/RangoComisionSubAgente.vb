' Windows form that collects branch, provider, date, recording-time, amount and state filters,
' turns them into SQL fragments, and sends the result to a report or an Excel sheet. On Load it
' sets captions, clears the fields to defaults, and restores window state and gradient colors from
' OndaNet.xml; Closing writes them back. Enter and the arrow keys move focus along fixed chains of
' fields. Character code 42 in the branch and provider boxes opens a lookup that fills the number,
' the Tag and a description label. cmdMostrar validates, runs ArmarCondicion and opens the report,
' while cmdExcel runs ArmarCondicion and exports; both read the three condition fields
' ArmarCondicion leaves behind, so it must run first.
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Drawing.Rectangle
Imports System.Drawing.Brushes
Imports System.Drawing.Bitmap


Public Class RangoComisionSubAgente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SQL fragments rebuilt from empty on each ArmarCondicion call: condicioncompra filters
    ''' purchases, condicioncobro filters only by collection date, and condicion holds state and
    ''' payment filters, some of which embed condicioncompra inside subqueries.
    ''' </summary>
    Dim condicion, condicioncompra, condicioncobro As String
    ''' <summary>
    ''' Set only in ColorChanged. RangoComisionSubAgente_Closing writes them as they stand.
    ''' </summary>
    Dim Color1, Color2 As String
    Dim tipo As Long
    Dim candecimales As Integer

    ''' <summary>
    ''' Shared handler for both color pickers; Refresh makes OnPaintBackground redraw the gradient
    ''' with the new color at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, _
        ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, _
        BottomRightColor.ColorChanged

        Me.Refresh()

        ' Kept as names for RangoComisionSubAgente_Closing to write to OndaNet.xml. Configuraciones reads them back with
        ' ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left picker's color to
    ''' the bottom-right one, in place of the default solid background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradiante As Brush = Nothing
        ' A zero-width or zero-height ClientRectangle, as when the form is minimized, makes the
        ' brush constructor throw; the empty Catch then skips painting, and Finally still disposes
        ' any brush that was made.
        Try
            gradiante = New LinearGradientBrush( _
                ClientRectangle, TopLeftColor.Color, _
                BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradiante, ClientRectangle)
        Catch

        Finally
            If gradiante IsNot Nothing Then gradiante.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' The gradient is stretched to ClientRectangle, so every size change needs a full repaint or
    ''' the old gradient would remain on the newly uncovered area.
    ''' </summary>
    Private Sub RangoComisionSubAgente_Resize(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Restores this form's saved window state and colors from OndaNet.xml in the assembly's
    ''' folder; entries are matched by the form's Name, so renaming the form means its saved entries
    ''' no longer match.
    ''' </summary>
    Private Sub Configuraciones()

        Dim objXML As New Xml.XmlDocument
        Dim asm As Assembly

        asm = System.Reflection.Assembly.GetExecutingAssembly
        Dim NombreAsm As String = asm.Location
        Dim DirAsm As String = NombreAsm
        DirAsm = System.IO.Path.GetDirectoryName(NombreAsm)
        ' Same path that RangoComisionSubAgente_Closing saves to; if the file is missing,
        ' objXML.Load throws and the form's Load fails.
        Dim Fi As New System.IO.FileInfo(DirAsm & "\OndaNet.xml")

        'Cargo el archivo
        objXML.Load(Fi.FullName)

        ' Only add elements under configuration/Usuario are read; if either element is absent the
        ' indexer gives Nothing and this line throws.
        For Each xNodo As XmlNode In objXML("configuration")("Usuario")
            If xNodo.Name = "add" Then
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    ' Value "1" maximizes; any other value, including "0", gives Normal.
                    If xNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                ' Color entries are keyed by the form name plus Color1 or Color2, so one file
                ' holds settings for several forms.
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(xNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(xNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the current window state and colors into the same entries Configuraciones reads. Only
    ''' add nodes that already exist are updated; none is created, so a key absent from the file
    ''' stays absent.
    ''' </summary>
    Private Sub RangoComisionSubAgente_Closing(ByVal sender As Object, _
        ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim objXML As New Xml.XmlDocument
        Dim asm As Assembly

        asm = System.Reflection.Assembly.GetExecutingAssembly
        Dim NombreAsm As String = asm.Location
        Dim DirAsm As String = NombreAsm
        DirAsm = System.IO.Path.GetDirectoryName(NombreAsm)
        Dim Fi As New System.IO.FileInfo(DirAsm & "\OndaNet.xml")

        'Cargo el archivo
        objXML.Load(Fi.FullName)

        For Each xNodo As XmlNode In objXML("configuration")("Usuario")
            If xNodo.Name = "add" Then
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    ' Mirrors the read in Configuraciones: Maximized is stored as "1", Normal or
                    ' Minimized as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' Save rewrites the whole file, keeping every other entry as it was loaded.
        objXML.Save(Fi.FullName)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by Texto; closes the form when the typed character's code
    ''' equals Keys.Escape (27).
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim key As Short = CShort(Asc(e.KeyChar))

        If key = Keys.Escape Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Returns every filter to its default: empty boxes and labels, the purchase range from the
    ''' first of the current month to today, and the recording range ending today. Called on Load
    ''' and by cmdLimpiar.
    ''' </summary>
    Private Sub Limpiar()

        TextBox3.Text = ""

        TextBox9.Text = ""
        TextBox10.Text = ""

        Label18.Text = ""
        Label20.Text = ""

        Fecha1.ResetText()
        Fecha2.ResetText()

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""

        TextBox4.Text = ""
        TextBox5.Text = ""
        Label10.Text = ""
        Label31.Text = ""

        TextBox1.Text = ""
        TextBox2.Text = ""

        RadioButton1.Checked = False
        RadioButton3.Checked = False
        RadioButton4.Checked = False
        ' RadioButton5 and RadioButton8 are the defaults; ArmarCondicion adds nothing for
        ' RadioButton5, and adds a RadioButton8 clause only together with RadioButton1 or
        ' RadioButton3.
        RadioButton5.Checked = True

        RadioButton6.Checked = False
        RadioButton7.Checked = False
        RadioButton8.Checked = True


        ' Builds day one of the current month; LTrim drops the leading space that Str adds and IIf
        ' pads one-digit months, so month 3 gives "01/03/" followed by the year.
        Fecha1.Text = "01/" + IIf(Now.Month < 10, "0" & LTrim(Str(Now.Month)), LTrim(Str(Now.Month))) + "/" + LTrim(Str(Now.Year))
        Fecha2.Text = Now.ToShortDateString
        Fecha3.ResetText()
        Fecha4.ResetText()
        Fecha4.Text = Now.ToShortDateString
        ' Clears the shared lookup key that the KeyPress handlers test after a search.
        MdBuscador.Campo_clave_tablas = 0

        TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Sets captions, tooltips and the decimal count of both amount fields, then attaches Salir; it
    ''' must run only once per form, since each call adds another KeyPress handler.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"

        Label5.Text = "Importe Millón"
        Label6.Text = "Importe Plus"
        Label7.Text = "Descripción Importe"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        AddHandler KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' Order matters: captions and defaults come first, then Stock.Principal.AsignarEventos, and
    ''' the saved settings last, so nothing before them overwrites the window state or colors.
    ''' </summary>
    Private Sub RangoComisionSubAgente_Load(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles MyBase.Load

        Texto()
        Limpiar()
        Stock.Principal.AsignarEventos(Me)
        Configuraciones()

    End Sub

    ''' <summary>
    ''' The report is built only after every check in Validaciones passes; ArmarCondicion then
    ''' refills the condition fields that the report reads.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() = True Then
            ArmarCondicion()
			infRangoComisionSubAgente()

        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmdLimpiar.Click

        Limpiar()

    End Sub


    ''' <summary>
    ''' Drops any character not in Principal.StringCadena by marking the event handled; because the
    ''' filter runs first, Enter moves to TextBox5 only if its character is in that string.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles TextBox3.KeyPress


        Dim key As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(key)) = 0 Then
            key = 0

        End If

        If key = Keys.Enter Then
            TextBox5.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Branch-from box: after the same character filter, Enter moves to TextBox10 and code 42 opens
    ''' the branch lookup; key is set to 0 afterwards so that character is never typed.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles TextBox9.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(key)) = 0 Then
            key = 0
        End If
        If key = Keys.Enter Then
            TextBox10.Focus()
        End If

        If key = 42 Then

            ' Searches SUCURSAL by description, key and number; the chosen row comes back in the
            ' shared MdBuscador fields.
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

            ' A key of "0" means nothing was chosen, so the box and label keep their values.
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox9.Tag = MdBuscador.Campo_clave_tablas
                TextBox9.Text = MdBuscador.Campo_numero_tablas
                Label18.Text = MdBuscador.Campo_descripcion_tablas
            End If
            key = 0

        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Branch-to box: works like TextBox9_KeyPress, but Enter and the lookup sit inside the Else,
    ''' so they run only for characters that pass the filter; Enter leads to Fecha1.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles TextBox10.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(key)) = 0 Then
            key = 0
        Else

            If key = Keys.Enter Then
                Fecha1.Focus()
            End If

            If key = 42 Then

                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = MdBuscador.Campo_clave_tablas
                    TextBox10.Text = MdBuscador.Campo_numero_tablas
                    Label20.Text = MdBuscador.Campo_descripcion_tablas
                End If
                key = 0

            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Enter moves to Fecha2; code 42 shows the date control's own Mensaje text instead of a
    ''' lookup, and the key is not suppressed.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles Fecha1.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))


        If key = Keys.Enter Then
            Fecha2.Focus()
        End If

        If key = 42 Then

            Principal.Mensaje(Fecha1.Mensaje)

        End If

    End Sub

    ''' <summary>
    ''' Same as Fecha1_KeyPress, with Enter leading to the first amount field.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles Fecha2.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))


        If key = Keys.Enter Then
            TxtMoneda1.Focus()
        End If

        If key = 42 Then

            Principal.Mensaje(Fecha2.Mensaje)

        End If

    End Sub

    ''' <summary>
    ''' The amount fields only move focus on Enter; no characters are filtered here.
    ''' </summary>
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles TxtMoneda1.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))


        If key = Keys.Enter Then
            TxtMoneda2.Focus()
        End If

    End Sub

    Private Sub Txtmoneda2_KeyPress(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles TxtMoneda2.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))


        If key = Keys.Enter Then
            TextBox3.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Up and Down walk a ring of fields, TextBox9, TextBox10, Fecha1, Fecha2, TxtMoneda1,
    ''' TxtMoneda2, TextBox3 and back to TextBox9; each KeyDown handler sets Handled so the control
    ''' itself ignores the arrow.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
       Handles TextBox9.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles TextBox10.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True

        End Select
    End Sub


    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles Fecha1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles Fecha2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True

        End Select
    End Sub


    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub Txtmoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True

        End Select
    End Sub


    ''' <summary>
    ''' Closes the arrow ring: Down from TextBox3 returns to TextBox9, while the Enter chain goes on
    ''' to TextBox5 instead.
    ''' </summary>
    Private Sub Textbox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles TextBox3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True

        End Select
    End Sub


    ''' <summary>
    ''' When focus leaves the box, it and Label18 are passed to descripcion_rango with the SUCURSAL
    ''' columns to use, and whatever message comes back is shown through Principal.Mensaje.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Shows the date control's message once focus leaves it.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Principal.Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Checks each from/to pair before a report. On the first failure it shows a message, focuses
    ''' the field concerned and returns False. A pair with one side empty is not checked.
    ''' </summary>
    Function Validaciones() As Boolean
        ' la condicion se hace al reves
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then

                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If
        ' Provider range: TextBox5 holds the from value and TextBox4 the to value, matching
        ' ArmarCondicion.
        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox5.Text Then

                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If


        ' Dates are compared as FechaDate values, and only when both FechaCadena strings are
        ' filled; Fecha3 and Fecha4 are not checked here.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Principal.Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
            Return True
        End If
        Return True

    End Function

    ''' <summary>
    ''' Rebuilds condicion, condicioncompra and condicioncobro from the current fields. Each
    ''' fragment starts with AND so it can follow a WHERE clause that already has a condition. For
    ''' example, branch from "3" with an empty to gives "AND S.NUMSUCURSAL &gt;= '3'".
    ''' </summary>
    Private Sub ArmarCondicion()

        condicion = ""
        condicioncompra = ""
        condicioncobro = ""
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' Single quotes in typed numbers are doubled so they stay inside the SQL string
            ' literal; for example O'1 becomes 'O''1'.
            condicioncompra = condicioncompra & "AND S.NUMSUCURSAL >= '" & Replace(TextBox9.Text, "'", "''") & "'" & " AND S.NUMSUCURSAL <= '" & Replace(TextBox10.Text, "'", "''") & "' "

        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicioncompra = condicioncompra & "AND S.NUMSUCURSAL >= '" & Replace(TextBox9.Text, "'", "''") & "'"

        End If

        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicioncompra = condicioncompra & "AND S.NUMSUCURSAL <= '" & Replace(TextBox10.Text, "'", "''") & "' "

        End If


        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicioncompra = condicioncompra & "AND P.NUMPROVEEDOR >= '" & Replace(TextBox5.Text, "'", "''") & "'" & " AND P.NUMPROVEEDOR <= '" & Replace(TextBox4.Text, "'", "''") & "' "

        End If

        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicioncompra = condicioncompra & "AND P.NUMPROVEEDOR >= '" & Replace(TextBox5.Text, "'", "''") & "'"

        End If

        If TextBox5.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicioncompra = condicioncompra & "AND P.NUMPROVEEDOR <= '" & Replace(TextBox4.Text, "'", "''") & "' "

        End If


        ' Purchase date bounds cover whole days: the from date starts at 00:00:00 and the to date
        ' ends at 23:59:59.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicioncompra = condicioncompra & "AND CO.FECHACOMPRA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CO.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicioncompra = condicioncompra & "AND CO.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicioncompra = condicioncompra & "AND CO.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        ' The same date range is also written against FECHACOBRO and kept in condicioncobro, apart
        ' from condicioncompra.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicioncobro = condicioncobro & "AND CO.FECHACOBRO  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicioncobro = condicioncobro & "AND CO.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicioncobro = condicioncobro & "AND CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        ' The recording range joins each date with its time picker's text. An unchecked picker's
        ' time is left out, so that bound takes in the whole day. BETWEEN includes both ends.
        Dim fecha_desde, fecha_hasta As String

        fecha_desde = Fecha3.FechaCadena & " " & If(textbox20.Checked, textbox20.Text, "00:00:00")
        fecha_hasta = Fecha4.FechaCadena & " " & If(textbox21.Checked, textbox21.Text, "23:59:59")

        If Fecha3.FechaCadena <> "" And Fecha4.FechaCadena <> "" Then
            condicioncompra = condicioncompra & " AND CO.FECGRA BETWEEN CAST('" & fecha_desde & "' AS DATETIME ) AND CAST('" & fecha_hasta & "' AS DATETIME ) "
        End If
        If Fecha3.FechaCadena <> "" And Fecha4.FechaCadena = "" Then
            condicioncompra = condicioncompra & " AND  CO.FECGRA  >= CAST('" & fecha_desde & "' AS DATETIME ) "
        End If
        If Fecha3.FechaCadena = "" And Fecha4.FechaCadena <> "" Then
            condicioncompra = condicioncompra & " AND CO.FECGRA   <= CAST('" & fecha_hasta & "' AS DATETIME ) "
        End If

        ' RadioButton1, combined with one of RadioButton6, RadioButton9 or RadioButton2, picks
        ' which status column must be 1, with CODSECUENCIA = 0; RadioButton3 below does the same
        ' with CODSECUENCIA > 0. If several are checked, only the first matching branch is added.
        If RadioButton1.Checked = True And RadioButton6.Checked = True Then
            condicion = condicion & " AND CD.ESTADO = 1 AND CD.CODSECUENCIA = 0 "
        ElseIf RadioButton1.Checked = True And RadioButton9.Checked = True Then
            condicion = condicion & " AND CD.ESTADOGIROS = 1 AND CD.CODSECUENCIA = 0 "
        ElseIf RadioButton1.Checked = True And RadioButton2.Checked = True Then
            condicion = condicion & " AND CD.ESTADOMINI = 1 AND CD.CODSECUENCIA = 0 "
        End If


        If RadioButton3.Checked = True And RadioButton6.Checked = True Then
            condicion = condicion & " AND CD.ESTADO = 1 AND CD.CODSECUENCIA > 0 "
        ElseIf RadioButton3.Checked = True And RadioButton9.Checked = True Then
            condicion = condicion & " AND CD.ESTADOGIROS = 1 AND CD.CODSECUENCIA > 0 "
        ElseIf RadioButton3.Checked = True And RadioButton2.Checked = True Then
            condicion = condicion & " AND CD.ESTADOMINI = 1 AND CD.CODSECUENCIA > 0 "
        End If

        ' RadioButton4 requires all three status columns to be 0.
        If RadioButton4.Checked = True Then
            condicion = condicion & " AND CD.ESTADO = 0 AND CD.ESTADOGIROS = 0 AND CD.ESTADOMINI = 0 "

        End If

        ' RadioButton8 accepts any of the three status columns at 1, still split by CODSECUENCIA
        ' through RadioButton1 or RadioButton3.
        If RadioButton8.Checked = True And RadioButton1.Checked = True Then
            condicion = condicion & " AND CD.CODSECUENCIA = 0  AND (CD.ESTADO = 1 OR CD.ESTADOGIROS = 1 OR CD.ESTADOMINI = 1)"
        End If

         If RadioButton8.Checked = True And RadioButton3.Checked = True Then
            condicion = condicion & "  AND CD.CODSECUENCIA > 0 AND (CD.ESTADO = 1 OR CD.ESTADOGIROS = 1 OR CD.ESTADOMINI = 1)"
        End If

         ' These subqueries embed condicioncompra, so every purchase filter above must be built
         ' first. Each one sums TOTALCOMPRA over purchases whose NUMEROTOL matches the outer P
         ' row, with family '500' and one payment type. With no matching rows SUM is NULL, the > 0
         ' test is not true and the outer row is excluded.
         If RadioButton6.Checked = True Then

            condicion = condicion & " and  " & _
  " (SELECT SUM(TOTALCOMPRA) FROM COMPRAS CO INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL " & _
            "INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = CO.CODCOMPRA " & _
            "INNER JOIN COMPRASFORMAPAGO CF ON CF.CODCOMPRA = CO.CODCOMPRA " & _
            "INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CD.CODPRODUCTO " & _
            "INNER JOIN FAMILIA F ON F.CODFAMILIA = PRO.CODFAMILIA " & _
            "WHERE CO.NUMEROTOL = P.NUMEROTOL " & _
            " AND CO.NUMEROTOL <> '' AND F.NUMFAMILIA = '500' AND CF.CODTIPOPAGO = 10 " & _
            " " & condicioncompra & " ) > 0  "

        End If

         If RadioButton9.Checked = True Then

            condicion = condicion & " and  " & _
                     " (SELECT SUM(TOTALCOMPRA) FROM COMPRAS CO INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL " & _
                     "INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = CO.CODCOMPRA " & _
                     "INNER JOIN COMPRASFORMAPAGO CF ON CF.CODCOMPRA = CO.CODCOMPRA " & _
                     "INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CD.CODPRODUCTO " & _
                     "INNER JOIN FAMILIA F ON F.CODFAMILIA = PRO.CODFAMILIA " & _
                     "WHERE CO.NUMEROTOL = P.NUMEROTOL " & _
                     " AND CO.NUMEROTOL <> '' AND F.NUMFAMILIA = '500' AND CF.CODTIPOPAGO = 24 " & _
                     " " & condicioncompra & " ) > 0  "

            ' Besides a matching purchase, RadioButton9 requires a CELGIRO value; ISNULL turns a
            ' missing one into 0 so that it fails the test as well.
            condicion = condicion & " AND ISNULL(P.CELGIRO,0) <> '0' "
        End If
         If RadioButton2.Checked = True Then

            condicion = condicion & " and  " & _
             " (SELECT SUM(TOTALCOMPRA) FROM COMPRAS CO INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL " & _
             "INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = CO.CODCOMPRA " & _
             "INNER JOIN COMPRASFORMAPAGO CF ON CF.CODCOMPRA = CO.CODCOMPRA " & _
             "INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CD.CODPRODUCTO " & _
             "INNER JOIN FAMILIA F ON F.CODFAMILIA = PRO.CODFAMILIA " & _
             "WHERE CO.NUMEROTOL = P.NUMEROTOL " & _
             " AND CO.NUMEROTOL <> '' AND F.NUMFAMILIA = '500' AND CF.CODTIPOPAGO = 38 " & _
             " " & condicioncompra & " ) > 0  "

            ' The same rule applies for RadioButton2 with CELMINI.
            condicion = condicion & " AND ISNULL(P.CELMINI,0) <> '0' "
        End If
         ' RadioButton7 accepts either payment type 2 or 16 and adds no CELGIRO or CELMINI check.
         If RadioButton7.Checked = True Then
            condicion = condicion & " and (SELECT SUM(TOTALCOMPRA) " & _
                                   "FROM COMPRAS CO INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL " & _
            "INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = CO.CODCOMPRA " & _
            "INNER JOIN COMPRASFORMAPAGO CF ON CF.CODCOMPRA = CO.CODCOMPRA " & _
            "INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CD.CODPRODUCTO " & _
            "INNER JOIN FAMILIA F ON F.CODFAMILIA = PRO.CODFAMILIA " & _
            "WHERE CO.NUMEROTOL = P.NUMEROTOL " & _
            "AND CO.NUMEROTOL <> '' AND F.NUMFAMILIA = '500' AND CF.CODTIPOPAGO IN (2,16) " & _
            " " & condicioncompra & "  ) > 0  "
        End If

        ' Val takes the leading number of the text, so "12abc" becomes 12 and text without leading
        ' digits becomes 0; the result is then quoted as a string.
        If TextBox1.Text <> "" Then
            condicion = condicion & " AND CD.CODOPERACION = '" & Val(TextBox1.Text) & "' "
        End If
        If TextBox2.Text <> "" Then
            condicion = condicion & " AND CD.CODSECUENCIA = '" & Val(TextBox2.Text) & "' "
        End If
    End Sub


	''' <summary>
	''' Maps the chosen option to TipoEstado (RadioButton6 to "1", RadioButton9 to "2", RadioButton2
	''' to "3", RadioButton7 to "4", anything else to "0"; the first checked wins). It then fills a
	''' new report from informe.infRangoComisionSubAgente and shows it maximized in a new
	''' VerInformes window.
	''' </summary>
	Private Sub infRangoComisionSubAgente()
        Ver = New VerInformes
        Dim TipoEstado As String
        If RadioButton6.Checked = True Then
            TipoEstado = "1"
        ElseIf RadioButton9.Checked = True Then
            TipoEstado = "2"
        ElseIf RadioButton2.Checked = True Then
            TipoEstado = "3"
        ElseIf RadioButton7.Checked = True Then
            TipoEstado = "4"
        Else
            TipoEstado = "0"
        End If

        reporte = New Reportes.infRangoComisionSubAgente
        ' The condition fragments passed here are the ones built by the latest ArmarCondicion
        ' call; amounts go in as TxtMonedaBase values and the branch and date filters as text.
        reporte.SetDataSource(informe.infRangoComisionSubAgente(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, condicion, TxtMoneda2.TxtMonedaBase, TextBox3.Text, condicioncompra, condicioncobro, TipoEstado))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()


    End Sub

    ''' <summary>
    ''' Passes the box and Label10 to descripcion_rango with the PROVEEDOR columns, where the
    ''' description is last name and first name joined by a comma.
    ''' </summary>
    Private Sub TextBoX5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox5, Label10, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBoX4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox4, Label31, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    ''' <summary>
    ''' The provider boxes extend the arrow navigation: Up from TextBox5 goes back to TextBox3, and
    ''' Down from TextBox4 continues to Fecha3.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Provider-from box with the same character filter as the branch boxes; code 42 opens a
    ''' PROVEEDOR lookup that also lists the RUC and NUMEROTOL columns.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(key)) = 0 Then
            key = 0
        Else

            If key = Keys.Enter Then
                TextBox4.Focus()
            End If
        End If


        If key = 42 Then

            MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "NUMEROTOL", "Agente", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas
                TextBox5.Text = MdBuscador.Campo_numero_tablas
                Label10.Text = MdBuscador.Campo_descripcion_tablas
            End If
            key = 0

        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = Keys.Enter Then
                Fecha3.Focus()
            End If
        End If



        If key = 42 Then

            MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "NUMEROTOL", "Agente", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label31.Text = MdBuscador.Campo_descripcion_tablas
            End If
            key = 0

        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    ''' <summary>
    ''' Asks for a target file and stops with a message if none is chosen. Otherwise it builds the
    ''' data set from the current condition fragments and hands it to CreaObjetoExcel.
    ''' </summary>
    Private Sub InformeExcel()
        Dim FileName As String = ""
        If dlExportar.ShowDialog = Windows.Forms.DialogResult.OK Then
            FileName = dlExportar.FileName
        End If

        If FileName = "" Then
            Principal.Mensaje("No ha Seleccionado directorio para exportar")
            Exit Sub
        End If

        ' TipoEstado is passed as an empty string here, not as one of the codes "0" to "4" used
        ' for the report.
        ds = informe.infRangoComisionSubAgente(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, condicion, TxtMoneda2.TxtMonedaBase, TextBox3.Text, condicioncompra, condicioncobro, "")
        CreaObjetoExcel(ds, FileName)
    End Sub

    ''' <summary>
    ''' Holds the last data set exported by InformeExcel.
    ''' </summary>
    Dim ds As New DataSet

    ''' <summary>
    ''' Starts Excel through COM and writes eight headers on row 1. Each record of the Detalle table
    ''' then goes on its own row from row 2, in campo3 order, so three records fill rows 2 to 4.
    ''' Finally it shows Excel and saves to fileName.
    ''' </summary>
    Public Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim dt As New DataTable
        Dim xlApp As Excel.Application

        ' CreateObject needs Excel to be registered on the machine; otherwise this line throws.
        xlApp = CreateObject("Excel.Application")

        Dim xlnewBook As Excel.Workbook = xlApp.Workbooks.Add
        Dim xlw1 As Excel.Worksheet = xlnewBook.Worksheets(1)

        Dim i As Long = 0

        xlw1.Cells(1, 1) = "Codigo"
        xlw1.Cells(1, 2) = "Nombre"
        xlw1.Cells(1, 3) = "Monto pagado"
        xlw1.Cells(1, 4) = "Monto retenido"
        xlw1.Cells(1, 5) = "Cedula"
        xlw1.Cells(1, 6) = "Numero de Cuenta"
        xlw1.Cells(1, 7) = "Modo de pago"
        xlw1.Cells(1, 8) = "Banco"

        ' Sorting the DefaultView leaves the table itself unchanged; the loop reads through the
        ' view so the rows come out in campo3 order.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo3"

        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1

            xlw1.Cells(i + 2, 1) = dsEx.Tables("detalle").DefaultView.Item(i).Item("campo3")
            xlw1.Cells(i + 2, 2) = dsEx.Tables("detalle").DefaultView.Item(i).Item("campo4")
            xlw1.Cells(i + 2, 3) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Numero6")
            xlw1.Cells(i + 2, 4) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Numero4")
            xlw1.Cells(i + 2, 5) = dsEx.Tables("detalle").DefaultView.Item(i).Item("campo5")
            xlw1.Cells(i + 2, 6) = dsEx.Tables("detalle").DefaultView.Item(i).Item("campo6")
            xlw1.Cells(i + 2, 7) = dsEx.Tables("detalle").DefaultView.Item(i).Item("campo11")
            xlw1.Cells(i + 2, 8) = dsEx.Tables("detalle").DefaultView.Item(i).Item("campo12")

        Next

        ' Excel is made visible before saving, so the user sees the sheet; SaveAs then writes it
        ' to the chosen path.
        xlw1.Application.Visible = True
        xlw1.SaveAs(fileName)

    End Sub

    ''' <summary>
    ''' The recording-date fields follow Fecha1's pattern: Enter moves on, and code 42 shows the
    ''' control's message.
    ''' </summary>
    Private Sub fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        If key = Keys.Enter Then
            Fecha4.Focus()
        End If
        If key = 42 Then
            Principal.Mensaje(Fecha3.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter from Fecha4 continues to the start-time picker textbox20.
    ''' </summary>
    Private Sub fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        If key = Keys.Enter Then
            textbox20.Focus()
        End If
        If key = 42 Then
            Principal.Mensaje(Fecha4.Mensaje)
        End If
    End Sub


    ''' <summary>
    ''' The Enter chain runs through the time pickers to TextBox1, then TextBox2, and ends at
    ''' cmdMostrar.
    ''' </summary>
    Private Sub textbox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox20.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        If key = Keys.Enter Then
            textbox21.Focus()
        End If
    End Sub

    Private Sub textbox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox21.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        If key = Keys.Enter Then
            TextBox1.Focus()
        End If
    End Sub

	''' <summary>
	''' Refreshes the strike-through look of both time pickers whenever either one loses focus.
	''' </summary>
	Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox20.Validated
		Fuente()

	End Sub
	Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox21.Validated
		Fuente()

	End Sub
	''' <summary>
	''' Strike-through marks an unchecked time picker, whose time ArmarCondicion leaves out.
	''' It runs on Validated, so the font changes when focus leaves the picker.
	''' </summary>
	Private Sub Fuente()
		If textbox20.Checked = False Then
			' The size is TAMANO1 plus a quarter point; a new Font is created on every call.
			textbox20.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), FontStyle.Strikeout)
		Else
			textbox20.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), FontStyle.Regular)
		End If
		If textbox21.Checked = False Then
			textbox21.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), FontStyle.Strikeout)
		Else
			textbox21.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), FontStyle.Regular)
		End If

	End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub textbox21_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox21.ValueChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' TextBox1 and TextBox2 close the longer arrow ring: Up from TextBox1 returns to textbox21,
    ''' and Down from TextBox2 wraps to TextBox9.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                textbox21.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha4.TextChanged

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        If key = Keys.Enter Then
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Enter in the last field moves focus to cmdMostrar, where a further Enter presses the button.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        If key = Keys.Enter Then
            cmdMostrar.Focus()
        End If

    End Sub


    ''' <summary>
    ''' Rebuilds the condition fragments and exports; unlike cmdMostrar_Click, Validaciones is not
    ''' called first.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        Me.ArmarCondicion()
        Me.InformeExcel()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub
End Class
