' Handles the purchase order form's field navigation, lookups, line-total arithmetic, report
' printing and saved window settings. Lookups go through Buscar_Tabla or Buscar_TablaF9. When the
' user picks a row, Buscar_Tabla leaves it in the shared fields Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas, and a key of 0 means nothing was chosen.
' Configuraciones reads the window state and two gradient colours from an XML file next to the
' executing assembly, and the Closing handler writes the same entries back. Messages go through
' Mensajes, which ignores the text "0".
Imports System.IO
Imports System.Xml
Imports System.Reflection

Partial Public Class OrdenCompra
	Inherits System.Windows.Forms.Form

	Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		If cmdGrabar.Enabled = True And detOrdenCompra.Rows.Count = 0 Then
		ElseIf cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&Grabar Mod." Then
			If detOrdenCompra.Rows.Count > 0 Then
				Mensajes("Solo puede definir antes de cargar el detalle...")
				Exit Sub
			End If

		End If
	End Sub

	Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

		Select Case e.KeyCode
			Case Keys.Up

				TxtMoneda4.Focus()
			Case Keys.Down

		End Select

	End Sub

	''' <summary>
	''' Up and Down arrows walk a fixed chain of fields: TextBox3, then Fecha1, then TextBox18, then
	''' TextBox7. Each neighbour's handler sends focus back the other way.
	''' </summary>
	Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

		Select Case e.KeyCode
			Case Keys.Up

				TextBox3.Focus()
			Case Keys.Down
				TextBox18.Focus()
		End Select

	End Sub

	Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown

		Select Case e.KeyCode
			Case Keys.Up

				Fecha1.Focus()
			Case Keys.Down
				TextBox7.Focus()
		End Select

	End Sub

	''' <summary>
	''' Recomputes the line total only while cmdGrabar is enabled. For example, a quantity of 3 and
	''' a unit price of 12.50 gives 37.50, which is passed to TxtMoneda5.TextoSQL.
	''' </summary>
	Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
		If cmdGrabar.Enabled = False Then Exit Sub

		Dim Cantidad, PrecioUnitario, PreciTotal As Decimal

		' Blank fields become "0" so that the Decimal conversions below have a number to read;
		' non-numeric text still makes the conversion throw.
		If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
		If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0

		Cantidad = TxtMoneda3.Text
		PrecioUnitario = TxtMoneda4.Text
		PreciTotal = Cantidad * PrecioUnitario
		TxtMoneda5.TextoSQL(PreciTotal)
	End Sub

	''' <summary>
	''' Asks for confirmation first, then settles on a printer name, then prints the order report; p
	''' is disposed on every path.
	''' </summary>
	Private Sub ImprimirComprobante()
		Dim ImpresoraDeTicket As System.Drawing.Printing.PrintDocument

		Dim p As New frmMensaje
		p.lblMensaje.Text = "Desea imprimir este Comprobante"
		p.ShowDialog()
		If p.DialogResult = System.Windows.Forms.DialogResult.Yes Then

			' nomImpresora is a form field, so once a name is accepted, later prints skip this
			' loop. Each OK re-reads the printer configured in DETPC for the branch in
			' TextBox17.Tag, the voucher type in TextBox3.Tag and this machine's IpMaquina. A name
			' that PrinterSettings rejects is cleared, so the loop asks again, and Cancel leaves
			' the loop with the name still empty.
			While nomImpresora = ""
				Mensajes("No ha seleccionado una impresora")
				If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
					nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
					ImpresoraDeTicket = New System.Drawing.Printing.PrintDocument()
					ImpresoraDeTicket.PrinterSettings.PrinterName = nomImpresora
					If Not ImpresoraDeTicket.PrinterSettings.IsValid Then
						Mensajes("La impresora especificada no es válida")
						nomImpresora = ""
					End If
					' The PrintDocument exists only to test the name, so it is disposed on each
					' pass.
					ImpresoraDeTicket.Dispose()
				Else
					Exit While
				End If

			End While

			If nomImpresora = "" Then
				Mensajes("Comprobante no impreso")
			Else
				Mensajes("Imprimiendo Comprobante")

				Ver = New VerInformes
				reporte = New Reportes.impOrdenCompra

				' The data comes from informe.ImpOrdenCompra for the order number in TextBox1, and
				' CLng throws if that text is not numeric. PrintToPrinter prints one copy,
				' uncollated, with start and end page 0, which the report engine takes as all
				' pages.
				reporte.SetDataSource(informe.ImpOrdenCompra(CLng(TextBox1.Text)))
				reporte.PrintOptions.PrinterName = nomImpresora
				reporte.PrintToPrinter(1, False, 0, 0)
			End If
		Else
			Mensajes("Comprobante no impreso")
		End If
		p.Dispose()
	End Sub

	''' <summary>
	''' Searching from the button uses the order-number lookup, not the product lookup.
	''' </summary>
	Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
		Me.BuscarXNumero()
	End Sub

	''' <summary>
	''' Looks up products whose description matches the text already typed in TextBox9. On a
	''' selection, the key goes into the Tag and the number code replaces the typed text.
	''' </summary>
	Public Sub buscar()
		Buscar_Tabla("PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA " & _
					 "INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO", _
					   "P.DESPRODUCTO", _
					   "CODPRODUCTO", _
					   "CODIGOBARRA", _
					   "Buscar Productos", _
					   "P.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", TextBox9.Text.Trim)

		If Campo_clave_tablas = 0 Then Exit Sub
		TextBox9.Tag = Campo_clave_tablas.Trim
		TextBox9.Text = Campo_numero_tablas.Trim
	End Sub

	''' <summary>
	''' Lists orders as "number / voucher type" with the order date in dd/mm/yyyy form (style 103),
	''' plus the branch and the supplier's name. A selection fills the header bindings, then sets
	''' CargarDatos before CargarDetalle loads the lines.
	''' </summary>
	Public Sub BuscarXNumero()
		Buscar_Tabla("ORDENCOMPRA OC INNER JOIN TIPOCOMPROBANTE TC ON OC.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
					 "INNER JOIN SUCURSAL S ON OC.CODSUCURSAL = S.CODSUCURSAL " & _
					 "INNER JOIN PROVEEDOR P ON OC.CODPROVEEDOR = P.CODPROVEEDOR", _
					   "CAST(OC.NUMORDENCOMPRA AS VARCHAR)+' / '+ TC.NUMTIPOCOMPRO", _
					   "CODORDENCOMPRA", _
					   "CONVERT(VARCHAR(10), FECHAORDEN, 103)", _
					   "Orden de Compra", _
					   "OC.CODEMPRESA = ", "", "", "NUMSUCURSAL", "Sucursal", "RTRIM(P.APELLIDO)+' '+RTRIM(P.NOMBRE)", "Proveedor", "", "", "", "", "")

		If Campo_clave_tablas = 0 Then Exit Sub
		TextBox1.Text = Campo_clave_tablas
		TextBox9.Text = Campo_numero_tablas
		AsignarDataBindsBuscar(CLng(Campo_clave_tablas))
		CargarDatos = True
		Me.CargarDetalle()
	End Sub

	''' <summary>
	''' Any character not found in StringCadena is turned into 0 and swallowed at the end. This
	''' means Enter (13) and '*' (42) only act if StringCadena contains them.
	''' </summary>
	Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

		If KeyAscii = 13 Then TextBox2.Focus()

		' '*' opens the branch lookup unless the field is read-only. The lookup fills the code,
		' the Tag and the description label Label31.
		If KeyAscii = 42 And TextBox17.ReadOnly = False Then
			Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then
				TextBox17.Tag = Campo_clave_tablas
				TextBox17.Text = Campo_numero_tablas
				Label31.Text = Campo_descripcion_tablas
			End If
			' The '*' itself is never typed into the box, even when the lookup is cancelled.
			e.Handled = True
		End If

		If KeyAscii = 0 Then e.Handled = True
	End Sub

	''' <summary>
	''' Up and Down arrows move between TxtMoneda2 and TextBox2 around the branch field.
	''' </summary>
	Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown

		Select Case e.KeyCode
			Case Keys.Up
				TxtMoneda2.Focus()
			Case Keys.Down
				TextBox2.Focus()
		End Select

	End Sub

	''' <summary>
	''' Checks the branch code against SUCURSAL for the current company, and any result other than
	''' "0" pops up as a message.
	''' </summary>
	Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
		Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
	End Sub

	''' <summary>
	''' Loads ElriVo.xml from the assembly's folder, and Load throws if the file is absent. It scans
	''' the "add" entries under configuration/Usuario. A key equal to the form's Name sets the
	''' window state, where "1" means maximized and any other value means normal. The keys
	''' Name+"Color1" and Name+"Color2" are turned by ColorGuardado into the two gradient colours.
	''' </summary>
	Private Sub Configuraciones()

		Dim RutaAplicacion As String
		Dim AppXML As Assembly
		AppXML = System.Reflection.Assembly.GetExecutingAssembly()

		RutaAplicacion = AppXML.Location

		Dim ArchivoConfiguracion As FileInfo

		Dim a As String = RutaAplicacion
		Dim b As String = a

		b = Path.GetDirectoryName(a)

		ArchivoConfiguracion = New FileInfo(b & "\ElriVo.xml")

		Dim xmlDocumento As New XmlDocument

		xmlDocumento.Load(ArchivoConfiguracion.FullName)

		Dim xmlNodo As XmlNode
		For Each xmlNodo In xmlDocumento("configuration")("Usuario")
			If xmlNodo.Name = "add" Then
				If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
					If xmlNodo.Attributes.GetNamedItem("value").Value = "1" Then
						Me.WindowState = FormWindowState.Maximized
					Else
						Me.WindowState = FormWindowState.Normal
					End If
				End If
				If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
					Me.TopLeftColor.Color = ColorGuardado(xmlNodo.Attributes.GetNamedItem("value").Value.ToString)
				End If
				If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
					Me.BottomRightColor.Color = ColorGuardado(xmlNodo.Attributes.GetNamedItem("value").Value.ToString)
				End If
			End If
		Next
	End Sub


	''' <summary>
	''' Mirrors Configuraciones by writing to the same file and keys. Only entries that already
	''' exist are updated, and missing keys are not created. The maximized state is stored as "1" or
	''' "0", and the Color1 and Color2 fields are written as they are.
	''' </summary>
	Private Sub OrdenCompra_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

		Dim RutaAplicacion As String
		Dim AppXML As Assembly
		AppXML = System.Reflection.Assembly.GetExecutingAssembly()

		RutaAplicacion = AppXML.Location

		Dim ArchivoConfiguracion As FileInfo

		Dim a As String = RutaAplicacion
		Dim b As String = a

		b = Path.GetDirectoryName(a)

		ArchivoConfiguracion = New FileInfo(b & "\ElriVo.xml")

		Dim xmlDocumento As New XmlDocument

		xmlDocumento.Load(ArchivoConfiguracion.FullName)

		Dim xmlNodo As XmlNode
		For Each xmlNodo In xmlDocumento("configuration")("Usuario")
			If xmlNodo.Name = "add" Then
				If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
					If Me.WindowState = FormWindowState.Maximized Then
						xmlNodo.Attributes.GetNamedItem("value").Value = "1"
					Else
						xmlNodo.Attributes.GetNamedItem("value").Value = "0"
					End If
				End If
				If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
					xmlNodo.Attributes.GetNamedItem("value").Value = Color1
				End If
				If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
					xmlNodo.Attributes.GetNamedItem("value").Value = Color2
				End If
			End If
		Next
		' The file is saved on every close, even when no value changed.
		xmlDocumento.Save(ArchivoConfiguracion.FullName)

	End Sub

	''' <summary>
	''' Scrolling the grid pulls focus away from it. Focus goes to the product field while saving is
	''' possible, and otherwise to cmdNuevo.
	''' </summary>
	Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll

		If cmdGrabar.Enabled = True Then
			TextBox9.Focus()
		Else
			cmdNuevo.Focus()
		End If

	End Sub

	''' <summary>
	''' "0" is the value that means "nothing to show"; the validation helpers' results are passed
	''' straight in. Any other text sets WinPopup1's title, message and display options.
	''' </summary>
	Private Sub Mensajes(ByVal Mensajes_desplegar As String)
		If Not Mensajes_desplegar = "0" Then
			WinPopup1.WinPopupTitulo = "ElriVo"
			WinPopup1.WinPopupMensaje = Mensajes_desplegar
			WinPopup1.WinPopupAutoHide = True
			WinPopup1.WinPopupGosthSpeed = 25
			WinPopup1.WinPopupAutoShow = True
			WinPopup1.WinPopupGosth = True
		End If
	End Sub

	''' <summary>
	''' Product search that adds the original code and entry date as columns; ISNULL shows a blank
	''' instead of NULL.
	''' </summary>
	Private Sub consultaproductos()
		'Buscar
		Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'') ", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)

	End Sub

	''' <summary>
	''' Unlike TextBox17, there is no StringCadena filter here, so every character is accepted.
	''' Enter moves focus to TextBox9, and '*' opens the responsible-person lookup.
	''' </summary>
	Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

		If KeyAscii = 13 Then
			TextBox9.Focus()
		End If

		If KeyAscii = 42 Then

			' NUMRESPONSABLE is passed as both the key column and the number column, so the Tag
			' and the Text receive the same code.
			Buscar_Tabla("RESPONSABLE", "DESRESPONSABLE", "NUMRESPONSABLE", "NUMRESPONSABLE", "Buscar Responsable", "", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then
				TextBox5.Tag = Campo_clave_tablas
				TextBox5.Text = Campo_numero_tablas

				TextBox5.Text = TextBox5.Text.Trim
			End If
			e.Handled = True
		End If

		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Up and Down arrows move between TxtMoneda1 and TextBox9 around the responsible-person field.
	''' </summary>
	Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

		Select Case e.KeyCode
			Case Keys.Up
				TxtMoneda1.Focus()
			Case Keys.Down
				TextBox9.Focus()
		End Select

	End Sub

	''' <summary>
	''' Validates the code against RESPONSABLE using NUMRESPONSABLE as the code column, and shows
	''' the description in Label13.
	''' </summary>
	Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
		Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label13, "NUMRESPONSABLE", "RESPONSABLE", "DESRESPONSABLE", "NUMRESPONSABLE", EmpCodigo))
	End Sub

	Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

	End Sub

	Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

	End Sub

	Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

	End Sub

	Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

	End Sub

	Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

	End Sub
End Class
