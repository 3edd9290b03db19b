' Sets the criteria for a report over purchases (COMPRAS) and opens it in a viewer. The user
' enters from/to ranges for branch, supplier, voucher type, purchase number and currency, plus a
' date range, a report currency with its exchange rate, and several option buttons. Mostrar
' validates the criteria, turns them into a SQL condition string and passes everything to
' informe.infControlCargaCompras. Each range box filters keystrokes, opens a lookup on '*' and
' fills its description label when validated, using results from the shared Campo_*_tablas
' variables. Window state and gradient colours are read from ElriVo.xml beside the assembly on
' load and written back on close.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.IO
Imports System.Xml

Public Class ControlCargaCompras
	''' <summary>
	''' SQL fragment built by ArmarCondicion and read by f. It is current only right after
	''' ArmarCondicion runs, which cmdMostrar_Click ensures by calling the two in that order.
	''' </summary>
	Dim condiciones As String = ""
	''' <summary>
	''' Decimal count passed to the report. DecimalMoneda sets it to 0 when the selected currency's
	''' DECIMALES column is "0", and to CANDECIMALESIMPORTE otherwise.
	''' </summary>
	Dim canDecimales As Integer
	''' <summary>
	''' Colour names last recorded by ColorChanged. The Closing handler writes Color1 and Color2
	''' into the Color1 and Color2 entries of ElriVo.xml.
	''' </summary>
	Private Color1 As String
	Private Color2 As String
	Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
		Me.Refresh()
		' For named colours, Color.Name gives a name such as "Moccasin", which ColorGuardado
		' reads back in Configuraciones.
		Color1 = TopLeftColor.Color.Name.ToString
		Color2 = BottomRightColor.Color.Name.ToString

	End Sub
	''' <summary>
	''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
	''' It replaces the default background, so ColorChanged and Resize only need to call Refresh.
	''' </summary>
	Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

		Dim br As Brush
		Try
			' A zero-width or zero-height rectangle, as when the window is minimised, makes the
			' LinearGradientBrush constructor throw. The empty Catch then skips painting instead
			' of failing the paint cycle.
			br = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
			e.Graphics.FillRectangle(br, Me.ClientRectangle)
		Catch

		Finally
			If br IsNot Nothing Then br.Dispose()
		End Try

	End Sub

	''' <summary>
	''' The gradient is computed from ClientRectangle, so after a size change the form must repaint
	''' or the old gradient geometry stays on screen.
	''' </summary>
	Private Sub ControlCargaCompras_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		Me.Refresh()
	End Sub
	''' <summary>
	''' Applies the saved per-form settings. The entry whose key equals the form's Name holds the
	''' window state, and the entries keyed Name+"Color1" and Name+"Color2" hold the two gradient
	''' colours.
	''' </summary>
	Private Sub Configuraciones()

		Dim oAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
		Dim lnStrAssembly As String = oAssembly.Location
		Dim DirNueva As String = lnStrAssembly
		DirNueva = System.IO.Path.GetDirectoryName(lnStrAssembly)
		' Settings are kept in ElriVo.xml beside the executing assembly. The file must exist and
		' contain configuration/Usuario, and an exception here is not caught.
		Dim fi As New System.IO.FileInfo(DirNueva & "\ElriVo.xml")
		Dim doc As New XmlDocument()
		doc.Load(fi.FullName)
		' Only "add" nodes are checked. For the window-state key, a value of "1" maximises the
		' form and any other value restores it to normal. Keys that match none of the three are
		' ignored.
		For Each element As XmlNode In doc("configuration")("Usuario")
			If element.Name = "add" Then
				If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
					If element.Attributes.GetNamedItem("value").Value = "1" Then
						Me.WindowState = FormWindowState.Maximized
					Else
						Me.WindowState = FormWindowState.Normal
					End If

				End If
				If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
					TopLeftColor.Color = ColorGuardado(element.Attributes.GetNamedItem("value").Value.ToString)
				End If
				If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
					BottomRightColor.Color = ColorGuardado(element.Attributes.GetNamedItem("value").Value.ToString)
				End If
			End If
		Next element

	End Sub
	''' <summary>
	''' Mirrors Configuraciones by reloading ElriVo.xml and rewriting the same three keys from the
	''' current state. Only entries already in the file are updated; a missing key is not added.
	''' Other nodes are left untouched before the whole document is saved.
	''' </summary>
	Private Sub ControlCargaCompras_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

		Dim oAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
		Dim lnStrAssembly As String = oAssembly.Location
		Dim DirNueva As String = lnStrAssembly
		DirNueva = System.IO.Path.GetDirectoryName(lnStrAssembly)
		Dim fi As New System.IO.FileInfo(DirNueva & "\ElriVo.xml")
		Dim doc As New XmlDocument()
		doc.Load(fi.FullName)
		For Each element As XmlNode In doc("configuration")("Usuario")
			If element.Name = "add" Then
				If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
					' Window state is stored as "1" when maximised and "0" otherwise, which is the
					' only distinction Configuraciones reads back.
					If Me.WindowState = FormWindowState.Maximized Then
						element.Attributes.GetNamedItem("value").Value = "1"
					Else
						element.Attributes.GetNamedItem("value").Value = "0"
					End If

				End If

				If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
					element.Attributes.GetNamedItem("value").Value = Color1
				End If
				If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
					element.Attributes.GetNamedItem("value").Value = Color2
				End If

			End If
		Next element
		doc.Save(fi.FullName)
	End Sub
	''' <summary>
	''' Attached to the form's KeyPress in texto. Character code 27 is Escape, which closes the form
	''' and so also triggers the Closing handler that saves settings.
	''' </summary>
	Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
		Dim tecla As Int16 = Asc(e.KeyChar)
		If tecla = 27 Then Me.Close()

	End Sub
	''' <summary>
	''' Resets every criterion to its default. TextBox19 and TxtMoneda1 are not blanked here;
	''' MonedaPredeterminada overwrites them when it finds a default currency.
	''' </summary>
	Sub Limpiar()
		TextBox1.Text = ""
		TextBox2.Text = ""
		TextBox3.Text = ""
		TextBox4.Text = ""
		TextBox5.Text = ""
		TextBox6.Text = ""
		TextBox7.Text = ""
		TextBox8.Text = ""
		TextBox9.Text = ""
		TextBox10.Text = ""

		Label15.Text = ""
		Label16.Text = ""
		Label18.Text = ""
		Label19.Text = ""
		Label20.Text = ""
		Label22.Text = ""
		Label30.Text = ""
		Label31.Text = ""
		Label32.Text = ""
		Label34.Text = ""

		Fecha1.ResetText()
		Fecha2.ResetText()

		' Defaults: title on all pages (grupo = 1 in f), PDA filter off, and RadioButton4,
		' RadioButton5 and RadioButton6 selected in their groups.
		FlatCheckBox1.Checked = True
		FlatCheckBox2.Checked = False

		RadioButton4.Checked = True
		RadioButton5.Checked = True
		RadioButton6.Checked = True

		' The dates must be set before MonedaPredeterminada runs, because MonedaCotizacion fetches
		' the exchange rate for Fecha2's date.
		Fecha1.Text = Now.ToShortDateString
		Fecha2.Text = Now.ToShortDateString

		' Clears the shared lookup key, so a value left by an earlier Buscar_Tabla call is not
		' taken as a fresh selection.
		Campo_clave_tablas = 0
		MonedaPredeterminada()

		TextBox1.Focus()

	End Sub

	Sub texto()

		Label1.Text = "Desde Sucursal"
		Label4.Text = "Hasta Sucursal"

		Label2.Text = "Desde Proveedor"
		Label7.Text = "Hasta Proveedor"

		Label3.Text = "Desde Comprobante"
		Label10.Text = "Hasta Comprobante"

		Label17.Text = "Desde Número"
		Label14.Text = "Hasta Número"

		Label5.Text = "Desde Moneda"
		Label11.Text = "Hasta Moneda"

		Label8.Text = "Desde Fecha"
		Label13.Text = "Hasta Fecha"

		Label38.Text = "Moneda Informe"
		Label39.Text = "Cotizacion"

		GroupBox1.Text = "Costo"
		RadioButton3.Text = "Promedio"
		RadioButton4.Text = "Unitario"

		CheckBox2.Text = "&Mostrar Detalles"
		FlatCheckBox1.Text = "Título en Todas las Páginas"
		FlatCheckBox2.Text = "Solo con PDA"


		cmdMostrar.Text = "&Mostrar"
		Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
		cmdLimpiar.Text = "&Limpiar"
		Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
		' The handler is attached once per load, since texto runs only from ControlCargaCompras_Load.
		AddHandler Me.KeyPress, AddressOf Salir
	End Sub

	''' <summary>
	''' AsignarEventos runs on the form first. Limpiar then sets default values and loads the
	''' default currency, before texto sets captions and the Escape handler.
	''' </summary>
	Private Sub ControlCargaCompras_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		AsignarEventos(Me)
		Limpiar()
		texto()

		' This runs last in ControlCargaCompras_Load, so saved window state and colours apply after the fields are
		' reset.
		Configuraciones()

		cmdMostrar.Focus()

	End Sub

	Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
		Limpiar()
	End Sub

	''' <summary>
	''' Nothing is built or shown when Validaciones returns False. ArmarCondicion must precede f
	''' because f sends condiciones to the report.
	''' </summary>
	Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
		If Validaciones() = True Then
			ArmarCondicion()
			f()
		End If
	End Sub

	''' <summary>
	''' Pattern shared by the range boxes. A character not found in StringCadena is turned into 0
	''' and swallowed, so Enter (13) and '*' (42) act only if StringCadena contains them. Enter
	''' moves focus to the next criterion. '*' opens a lookup and always swallows the asterisk
	''' itself.
	''' </summary>
	Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
		Dim tecla As Int16 = Asc(e.KeyChar)

		If InStr(StringCadena, Chr(tecla)) = 0 Then
			tecla = 0
		End If
		If tecla = 13 Then
			TextBox2.Focus()
		End If
		If tecla = 42 Then
			' The arguments give the table, the description expression, the key column, the number
			' column and the window title. The many trailing empty strings are unused optional
			' search fields for this table.
			Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

			' A nonzero Campo_clave_tablas means a row was picked. The Tag keeps the internal key,
			' while Text shows the visible number that ArmarCondicion and Validaciones actually
			' use.
			If Campo_clave_tablas <> 0 Then

				TextBox1.Tag = Campo_clave_tablas
				TextBox1.Text = Campo_numero_tablas
				Label18.Text = Campo_descripcion_tablas
			End If
			tecla = 0
		End If
		If tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
		Dim tecla As Int16 = Asc(e.KeyChar)

		If InStr(StringCadena, Chr(tecla)) = 0 Then
			tecla = 0
		End If
		If tecla = 13 Then
			TextBox3.Focus()
		End If
		If tecla = 42 Then
			Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then

				TextBox2.Tag = Campo_clave_tablas
				TextBox2.Text = Campo_numero_tablas
				Label30.Text = Campo_descripcion_tablas
			End If
			tecla = 0
		End If
		If tecla = 0 Then
			e.Handled = True
		End If
	End Sub
	Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
		Dim tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(tecla)) = 0 Then
			tecla = 0
		End If
		If tecla = 13 Then
			TextBox4.Focus()
		End If
		If tecla = 42 Then
			' The description is a SQL expression joining surname and first name. The extra
			' argument pairs (NUMCEDULA "Cédula", RUC "Ruc") are additional supplier columns
			' offered in the lookup.
			Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "", "", "", "", "")
			If Campo_clave_tablas <> 0 Then
				TextBox3.Tag = Campo_clave_tablas
				TextBox3.Text = Campo_numero_tablas
				Label19.Text = Campo_descripcion_tablas
			End If
			tecla = 0
		End If
		If tecla = 0 Then
			e.Handled = True
		End If
	End Sub
	Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
		Dim tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(tecla)) = 0 Then
			tecla = 0
		End If
		If tecla = 13 Then
			TextBox5.Focus()
		End If
		If tecla = 42 Then
			Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "", "", "", "", "")
			If Campo_clave_tablas <> 0 Then
				TextBox4.Tag = Campo_clave_tablas
				TextBox4.Text = Campo_numero_tablas
				Label31.Text = Campo_descripcion_tablas
			End If
			tecla = 0
		End If
		If tecla = 0 Then
			e.Handled = True
		End If
	End Sub
	Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
		Dim tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(tecla)) = 0 Then
			tecla = 0
		End If
		If tecla = 13 Then
			TextBox6.Focus()
		End If
		If tecla = 42 Then
			Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then

				TextBox5.Tag = Campo_clave_tablas
				TextBox5.Text = Campo_numero_tablas
				Label20.Text = Campo_descripcion_tablas
			End If
			tecla = 0
		End If
		If tecla = 0 Then
			e.Handled = True
		End If
	End Sub
	Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
		Dim tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(tecla)) = 0 Then
			tecla = 0
		End If
		If tecla = 13 Then
			TextBox7.Focus()
		End If
		If tecla = 42 Then
			Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then

				TextBox6.Tag = Campo_clave_tablas
				TextBox6.Text = Campo_numero_tablas
				Label32.Text = Campo_descripcion_tablas
			End If
			tecla = 0
		End If
		If tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
		Dim tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(tecla)) = 0 Then
			tecla = 0
		End If
		If tecla = 13 Then
			TextBox8.Focus()
		End If
		If tecla = 42 Then
			' Unlike the other lookups, the purchase lookup passes a condition on ESTADO and
			' CODEMPRESA as its sixth argument. The label then shows the purchase date converted
			' with style 103.
			Buscar_Tabla("COMPRAS", "CONVERT(VARCHAR(10),FECHACOMPRA,103)", "CODCOMPRA", "NUMCOMPRA", "Buscar Compras", "ESTADO IS NULL AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")


			If Campo_clave_tablas <> 0 Then

				TextBox7.Tag = Campo_clave_tablas
				TextBox7.Text = Campo_numero_tablas
				Label16.Text = Campo_descripcion_tablas
			End If
			tecla = 0
		End If
		If tecla = 0 Then
			e.Handled = True
		End If
	End Sub
	Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
		Dim tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(tecla)) = 0 Then
			tecla = 0
		End If
		If tecla = 13 Then
			TextBox9.Focus()
		End If
		If tecla = 42 Then
			Buscar_Tabla("COMPRAS", "CONVERT(VARCHAR(10),FECHACOMPRA,103)", "CODCOMPRA", "NUMCOMPRA", "Buscar Compras", "ESTADO IS NULL AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")


			If Campo_clave_tablas <> 0 Then

				TextBox8.Tag = Campo_clave_tablas
				TextBox8.Text = Campo_numero_tablas
				Label15.Text = Campo_descripcion_tablas
			End If
			tecla = 0
		End If
		If tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
		Dim tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(tecla)) = 0 Then
			tecla = 0
		End If
		If tecla = 13 Then
			TextBox10.Focus()
		End If
		If tecla = 42 Then
			Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then

				TextBox9.Tag = Campo_clave_tablas
				TextBox9.Text = Campo_numero_tablas
				Label22.Text = Campo_descripcion_tablas
			End If
			tecla = 0
		End If
		If tecla = 0 Then
			e.Handled = True
		End If
	End Sub
	Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
		Dim tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(tecla)) = 0 Then
			tecla = 0
		End If
		If tecla = 13 Then
			Fecha1.Focus()
		End If
		If tecla = 42 Then
			Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then

				TextBox10.Tag = Campo_clave_tablas
				TextBox10.Text = Campo_numero_tablas
				Label34.Text = Campo_descripcion_tablas
			End If
			tecla = 0
		End If
		If tecla = 0 Then
			e.Handled = True
		End If
	End Sub
	''' <summary>
	''' The date boxes have no character filter. Enter moves focus on, and '*' shows the box's own
	''' Mensaje text through Mensaje.
	''' </summary>
	Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
		Dim tecla As Int16 = Asc(e.KeyChar)

		If tecla = 13 Then Fecha2.Focus()
		If tecla = 42 Then Mensaje(Fecha1.Mensaje, Nothing)
	End Sub
	Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress

		Dim tecla As Int16 = Asc(e.KeyChar)

		' Enter in the second date box jumps to the report-currency box, skipping the rate box
		' until the currency is set.
		If tecla = 13 Then TextBox19.Focus()
		If tecla = 42 Then Mensaje(Fecha2.Mensaje, Nothing)
	End Sub
	Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
		Dim tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(tecla)) = 0 Then
			tecla = 0
		End If
		If tecla = 13 Then
			TxtMoneda1.Focus()
		End If
		If tecla = 42 Then

			Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then

				TextBox19.Tag = Campo_clave_tablas
				TextBox19.Text = Campo_numero_tablas
				Label12.Text = Campo_descripcion_tablas
			End If
			tecla = 0
		End If
		If tecla = 0 Then
			e.Handled = True
		End If
	End Sub
	''' <summary>
	''' The rate box has no lookup. Enter here sends focus to cmdMostrar, which ends the Enter
	''' chain.
	''' </summary>
	Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
		Dim tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(tecla)) = 0 Then
			tecla = 0
		End If
		If tecla = 13 Then
			cmdMostrar.Focus()
		End If
		If tecla = 0 Then
			e.Handled = True
		End If
	End Sub
	''' <summary>
	''' Up and Down move through a ring: TextBox1 to TextBox10, Fecha1, Fecha2, TextBox19,
	''' TxtMoneda1, then back to TextBox1. Setting Handled keeps the arrow key from being processed
	''' further by the control.
	''' </summary>
	Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

		Select Case e.KeyCode
			Case Keys.Up
				TxtMoneda1.Focus()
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
				TextBox4.Focus()
				e.Handled = True

		End Select
	End Sub
	Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				TextBox3.Focus()
				e.Handled = True
			Case Keys.Down
				TextBox5.Focus()
				e.Handled = True
		End Select
	End Sub
	Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				TextBox4.Focus()
				e.Handled = True
			Case Keys.Down
				TextBox6.Focus()
				e.Handled = True
		End Select
	End Sub
	Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				TextBox5.Focus()
				e.Handled = True
			Case Keys.Down
				TextBox7.Focus()
				e.Handled = True
		End Select
	End Sub
	Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				TextBox6.Focus()
				e.Handled = True
			Case Keys.Down
				TextBox8.Focus()
				e.Handled = True
		End Select
	End Sub
	Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				TextBox7.Focus()
				e.Handled = True
			Case Keys.Down
				TextBox9.Focus()
				e.Handled = True
		End Select
	End Sub

	Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				TextBox8.Focus()
				e.Handled = True
			Case Keys.Down
				TextBox10.Focus()
				e.Handled = True

		End Select
	End Sub
	Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				TextBox9.Focus()
				e.Handled = True
			Case Keys.Down
				Fecha1.Focus()
				e.Handled = True
		End Select
	End Sub
	Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				TextBox10.Focus()
				e.Handled = True
			Case Keys.Down
				Fecha2.Focus()
				e.Handled = True
		End Select
	End Sub
	Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				Fecha1.Focus()
				e.Handled = True
			Case Keys.Down
				TextBox19.Focus()
				e.Handled = True
		End Select
	End Sub
	Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				Fecha2.Focus()
				e.Handled = True
			Case Keys.Down
				TxtMoneda1.Focus()
				e.Handled = True

		End Select
	End Sub
	Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				TextBox19.Focus()
				e.Handled = True
			Case Keys.Down
				TextBox1.Focus()
				e.Handled = True

		End Select
	End Sub
	''' <summary>
	''' Each range box is resolved against its table's number column when it loses focus. The result
	''' of descripcion_rango goes to Mensaje, and the matching label is passed in to be filled.
	''' </summary>
	Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
		Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
	End Sub

	Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
		Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)

	End Sub
	Private Sub TextBoX3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
		' Uses the same surname-plus-name expression as the supplier lookup, so typed and
		' looked-up suppliers show the same label text.
		Mensaje(funcion.descripcion_rango(TextBox3, Label19, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo), Nothing)
	End Sub
	Private Sub TextBoX4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
		Mensaje(funcion.descripcion_rango(TextBox4, Label31, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo), Nothing)
	End Sub
	Private Sub TextBoX5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
		Mensaje(funcion.descripcion_rango(TextBox5, Label20, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo), Nothing)

	End Sub
	Private Sub TextBoX6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
		Mensaje(funcion.descripcion_rango(TextBox6, Label32, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo), Nothing)
	End Sub
	Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
		Mensaje(funcion.descripcion_rango(TextBox7, Label16, "NUMCOMPRA", "COMPRAS", "CONVERT(VARCHAR(10),FECHACOMPRA,103)", EmpCodigo), Nothing)

	End Sub

	Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
		Mensaje(funcion.descripcion_rango(TextBox8, Label15, "NUMCOMPRA", "COMPRAS", "CONVERT(VARCHAR(10),FECHACOMPRA,103)", EmpCodigo), Nothing)

	End Sub
	Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
		Mensaje(funcion.descripcion_rango(TextBox9, Label22, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo), Nothing)

	End Sub

	Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
		Mensaje(funcion.descripcion_rango(TextBox10, Label34, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo), Nothing)

	End Sub
	Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
		Mensaje(Fecha1.Mensaje, Nothing)
	End Sub
	''' <summary>
	''' An empty second date is refilled with today after validation. The upper date bound and the
	''' rate lookup therefore always have a date.
	''' </summary>
	Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
		Mensaje(Fecha2.Mensaje, Nothing)
		If Fecha2.FechaCadena = "" Then Fecha2.Text = Now.ToShortDateString
	End Sub
	''' <summary>
	''' An emptied currency box falls back to the default currency. Any other value refreshes the
	''' decimal settings and re-fetches the rate for Fecha2's date.
	''' </summary>
	Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated

		Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
		If TextBox19.Text = "" Then
			MonedaPredeterminada()
		Else
			DecimalMoneda()
			MonedaCotizacion()

		End If
	End Sub

	''' <summary>
	''' Maps the options to byte flags, then builds a new viewer and report on every call, so
	''' several report windows can be open at once.
	''' </summary>
	Sub f()
		Dim grupo As Byte
		If FlatCheckBox1.Checked = True Then
			grupo = 1
		Else
			grupo = 0
		End If

		Dim costo As Byte
		' Costo: Promedio (RadioButton3) gives 0, and anything else, such as Unitario, gives 1.
		If RadioButton3.Checked Then
			costo = 0
		Else
			costo = 1
		End If

		Dim compras As Byte
		' Gives 0 for RadioButton1, 1 for RadioButton2 and 2 otherwise. These match
		' ArmarCondicion, where 2 adds no VERIFICADO filter.
		If RadioButton1.Checked Then
			compras = 0
		ElseIf RadioButton2.Checked Then
			compras = 1
		Else : compras = 2
		End If

		Dim pda As Byte
		If FlatCheckBox2.Checked = True Then
			pda = 1
		Else
			pda = 0
		End If

		Ver = New VerInformes
		reporte = New Reportes.infControlCargaCompras
		' Passes the report currency's key (Tag, not its number), the rate text, the decimals, and
		' each range as typed text with its label. Dates, condiciones and the option flags follow,
		' together with TARJETAS, ESN and SIMCARD.
		reporte.SetDataSource(informe.infControlCargaCompras(TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, _
		TextBox3.Text, Label19.Text, TextBox4.Text, Label31.Text, _
		TextBox5.Text, Label20.Text, _
		TextBox6.Text, Label32.Text, _
		TextBox9.Text, Label22.Text, _
		TextBox10.Text, Label34.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, TARJETAS, ESN, SIMCARD, CheckBox2.Checked, grupo, costo, pda, compras))

		Ver.MyCrystalReportViewer1.DisplayGroupTree = False

		Ver.MyCrystalReportViewer1.ReportSource = reporte
		Ver.WindowState = FormWindowState.Maximized
		Ver.Show()
	End Sub

	''' <summary>
	''' Rebuilds condiciones from scratch. Every fragment starts with AND, so the result is either
	''' empty or begins with AND. Each range adds both bounds, one bound or nothing, depending on
	''' which boxes are filled.
	''' </summary>
	Private Sub ArmarCondicion()

		condiciones = ""

		' Example: branch from "3" to "7" gives "AND S.NUMSUCURSAL >= '3' AND S.NUMSUCURSAL <= '7'
		' ". With only "3" it gives "AND S.NUMSUCURSAL >= '3'". The values are quoted, so they are
		' compared as text.
		If (TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0) Then condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + ValorSQL(TextBox1.Text) + "' AND S.NUMSUCURSAL <= '" + ValorSQL(TextBox2.Text) + "' "
		If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + ValorSQL(TextBox1.Text) + "'"
		If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then condiciones = condiciones + "AND S.NUMSUCURSAL <= '" + ValorSQL(TextBox2.Text) + "' "

		If (TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0) Then condiciones = condiciones + "AND PRO.NUMPROVEEDOR >= '" + ValorSQL(TextBox3.Text) + "' AND PRO.NUMPROVEEDOR <= '" + ValorSQL(TextBox4.Text) + "' "
		If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then condiciones = condiciones + "AND PRO.NUMPROVEEDOR >= '" + ValorSQL(TextBox3.Text) + "'"
		If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then condiciones = condiciones + "AND PRO.NUMPROVEEDOR <= '" + ValorSQL(TextBox4.Text) + "' "

		If (TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0) Then condiciones = condiciones + "AND C.NUMCOMPRA >= '" + ValorSQL(TextBox7.Text) + "' AND C.NUMCOMPRA <= '" + ValorSQL(TextBox8.Text) + "' "
		If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then condiciones = condiciones + "AND C.NUMCOMPRA >= '" + ValorSQL(TextBox7.Text) + "'"
		If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then condiciones = condiciones + "AND C.NUMCOMPRA <= '" + ValorSQL(TextBox8.Text) + "' "

		If (TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0) Then condiciones = condiciones + "AND T.NUMTIPOCOMPRO >= '" + ValorSQL(TextBox5.Text) + "' AND T.NUMTIPOCOMPRO <= '" + ValorSQL(TextBox6.Text) + "' "
		If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then condiciones = condiciones + "AND T.NUMTIPOCOMPRO >= '" + ValorSQL(TextBox5.Text) + "'"
		If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then condiciones = condiciones + "AND T.NUMTIPOCOMPRO <= '" + ValorSQL(TextBox6.Text) + "' "

		If (TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0) Then condiciones = condiciones + "AND M.NUMMONEDA >= '" + ValorSQL(TextBox9.Text) + "' AND M.NUMMONEDA <= '" + ValorSQL(TextBox10.Text) + "' "
		If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then condiciones = condiciones + "AND M.NUMMONEDA >= '" + ValorSQL(TextBox9.Text) + "'"
		If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then condiciones = condiciones + "AND M.NUMMONEDA <= '" + ValorSQL(TextBox10.Text) + "' "

		' With both dates set, BETWEEN includes both ends. The FechaCadena texts are cast to
		' DATETIME inside the SQL.
		If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "") Then condiciones = condiciones + " AND C.FECHACOMPRA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
		If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then condiciones = condiciones + " AND  C.FECHACOMPRA  >= CAST('" + Fecha1.FechaCadena + "' AS DATETIME ) "
		If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then condiciones = condiciones + " AND C.FECHACOMPRA   <= CAST('" + Fecha2.FechaCadena + "' AS DATETIME ) "

		' ISNULL treats a missing VERIFICADO as 0, so unverified rows include NULLs. With neither
		' button checked, no VERIFICADO filter is added.
		If RadioButton1.Checked Then
			condiciones = condiciones + " AND ISNULL(C.VERIFICADO,0) = 0 "
		ElseIf RadioButton2.Checked Then
			condiciones = condiciones + " AND ISNULL(C.VERIFICADO,0) = 1 "
		End If

		' RadioButton7 excludes family '002', RadioButton8 keeps only that family, and neither
		' adds no family filter.
		If RadioButton7.Checked Then
			condiciones = condiciones + " AND f.numfamilia <> '002' "
		ElseIf RadioButton8.Checked Then
			condiciones = condiciones + " AND f.numfamilia = '002'  "
		End If

	End Sub

	''' <summary>
	''' Doubles single quotes so a value cannot end the quoted literal early; for example O'Neil
	''' becomes O''Neil.
	''' </summary>
	Private Function ValorSQL(ByVal valor As String) As String
		Return Replace(valor, "'", "''")
	End Function

	''' <summary>
	''' Checks run in a fixed order, and the first failure shows a message, focuses the offending
	''' box and returns False. A range is checked only when both of its ends are non-blank.
	''' </summary>
	Function Validaciones() As Boolean

		If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
			' This compares strings, not numbers, under the project's Option Compare setting. For
			' example, "10" > "9" is False as text, because the character '1' sorts before '9'.
			If TextBox1.Text > TextBox2.Text Then
				Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
				TextBox2.Focus()
				Return False
			End If
		End If

		If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
			If TextBox3.Text > TextBox4.Text Then
				Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
				TextBox4.Focus()
				Return False
			End If
		End If

		If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
			If TextBox5.Text > TextBox6.Text Then
				Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
				TextBox6.Focus()
				Return False
			End If
		End If

		If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
			If TextBox9.Text > TextBox10.Text Then
				Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
				TextBox10.Focus()
				Return False
			End If
		End If

		' A report currency and a rate are both required. The rate is checked only once the
		' currency is present.
		If TextBox19.Text.Trim = "" Then
			Mensaje("Debe ingresar una moneda para el informe", Nothing)
			TextBox19.Focus()
			Return False
		ElseIf TxtMoneda1.Text.Trim = "" Then
			Mensaje("Debe ingresar una cotizacion", Nothing)
			TxtMoneda1.Focus()
			Return False
		End If

		If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
			' The dates are compared as FechaDate values, not as text, and only when both dates
			' are filled.
			If Fecha2.FechaDate < Fecha1.FechaDate Then
				Mensaje("La fecha desde debe ser Menor", Nothing)
				Fecha2.Focus()
				Return False
			End If
		End If
		Return True
	End Function

	''' <summary>
	''' Takes the first row of the default-currency query, ranked by PRIORIDAD. An empty result
	''' makes Rows(0) throw, and the empty Catch swallows the error, leaving the fields as they
	''' were.
	''' </summary>
	Private Sub MonedaPredeterminada()
		Try
			Dim dt As New DataTable
			dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
			TextBox19.Tag = dt.Rows(0)("CODMONEDA")
			TextBox19.Text = dt.Rows(0)("NUMMONEDA")
			Label12.Text = dt.Rows(0)("DESMONEDA")
			DecimalMoneda()
			MonedaCotizacion()

		Catch

		Finally

			' The warning depends only on TextBox19 being empty afterwards. If the lookup fails
			' while the box still holds an earlier currency, no message is shown.
			If TextBox19.Text = "" Then
				Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
			End If
		End Try


	End Sub

	''' <summary>
	''' Fetches COTIZACION1VENTA for the currency key in TextBox19.Tag on Fecha2's date and loads it
	''' through TextoSQL. A missing row or any other error is swallowed, and the Finally block
	''' reports an absent rate.
	''' </summary>
	Private Sub MonedaCotizacion()

		Try
			Dim dt As New DataTable
			dt = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
			TxtMoneda1.TextoSQL(dt.Rows(0)("COTIZACION1VENTA"))
		Catch ex As Exception
		Finally
			' OrElse stops at an empty string, so the numeric comparison runs only on non-empty
			' text. A text that converts to 0, such as "0", also triggers the message.
			If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
				Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una", Nothing)
			End If
		End Try
	End Sub
	''' <summary>
	''' Sets two separate precisions. The rate box follows the company-wide DecimalPrincipal flag,
	''' while canDecimales follows the selected currency's DECIMALES column. Either one is 0 or
	''' CANDECIMALESIMPORTE.
	''' </summary>
	Private Sub DecimalMoneda()

		If funcion.DecimalPrincipal(EmpCodigo) = False Then
			TxtMoneda1.TxtMonedaDecimales = 0
		Else
			TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
		End If

		If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
			canDecimales = 0
		Else
			canDecimales = CANDECIMALESIMPORTE
		End If

	End Sub


	Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

	End Sub

	Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click

	End Sub
End Class
