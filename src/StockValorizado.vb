' Builds the filter screen for a valued stock report and starts it when Mostrar is pressed, but
' only after Validaciones returns True. Load runs Texto, Limpiar, AsignarEventos and
' Configuraciones in that order. The window state and two gradient colours are read from
' ElriVo.xml at load and written back on close. The key-press handlers share one pattern: they
' drop characters that are not in StringCadena, move focus on Enter, and open Buscar_Tabla on '*'.
' A lookup result goes into the box's Tag (key), its Text (number) and a neighbouring label
' (description), all read from the shared Campo_*_tablas values.
Option Strict Off
Option Explicit On
Imports System.Xml
Partial Public Class StockValorizado
	Inherits System.Windows.Forms.Form

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        '// Update the form colors
        Refresh()

        ' The colour names are kept for StockValorizado_Closing, which writes them as the Color1 and Color2
        ' values. Configuraciones reads them back with ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Overrides the default fill without calling the base method, so the diagonal gradient from
    ''' TopLeftColor to BottomRightColor is the whole background. The empty Catch swallows any
    ''' exception from building the brush or filling, so a failed paint leaves the background
    ''' unpainted instead of raising.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        '// Paint the background with the choosen colors
        Dim b As Brush

        Try

            b = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(b, ClientRectangle)

        Catch

        Finally

            ' b stays Nothing when the brush constructor throws, so this check is needed before
            ' Dispose in the Finally.
            If Not b Is Nothing Then b.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so the whole form is redrawn on resize;
    ''' otherwise the old gradient would remain in the newly exposed areas.
    ''' </summary>
    Private Sub StockValorizado_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        '// Repaint the form as soon as it is resized.
        Refresh()

    End Sub

    ''' <summary>
    ''' Restores this form's window state and gradient colours from ElriVo.xml, keyed by the form's
    ''' Name. Nothing here catches a missing file or a missing configuration/Usuario section, so the
    ''' exception reaches StockValorizado_Load.
    ''' </summary>
    Private Sub Configuraciones()

        Dim ThisDllFileInfo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly

        ' The settings file is looked up in the folder of the executing assembly, not the working
        ' directory.
        Dim myFileInfo As System.IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(ThisDllFileInfo.Location) + "\ElriVo.xml")

        Dim myXmlDocument As New XmlDocument

        myXmlDocument.Load(myFileInfo.FullName)

        Dim xmlnode As XmlNode

        ' Only the direct children of configuration/Usuario are scanned. Nodes that are not "add"
        ' elements are skipped by the name test below.
        For Each xmlnode In myXmlDocument.Item("configuration").Item("Usuario")

            If xmlnode.Name = "add" Then

                ' GetNamedItem returns Nothing for a missing attribute, so an "add" node without
                ' key or value throws here.
                If xmlnode.Attributes.GetNamedItem("key").Value = Name.ToString Then

                    ' Any value other than "1", including "0" or an empty string, restores a
                    ' Normal window.
                    If xmlnode.Attributes.GetNamedItem("value").Value = "1" Then

                        WindowState = Windows.Forms.FormWindowState.Maximized

                    Else

                        WindowState = Windows.Forms.FormWindowState.Normal

                    End If

                End If

                ' The keys are built from the form's Name. For a Name of "StockValorizado" the
                ' three entries read are "StockValorizado", "StockValorizadoColor1" and
                ' "StockValorizadoColor2".
                If xmlnode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then

                    TopLeftColor.Color = ColorGuardado(xmlnode.Attributes.GetNamedItem("value").Value.ToString)

                End If

                If xmlnode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then

                    BottomRightColor.Color = ColorGuardado(xmlnode.Attributes.GetNamedItem("value").Value.ToString)

                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Rewrites only the "add" entries that already exist under Usuario. A key that is missing from
    ''' the file is never created, so that setting is not persisted.
    ''' </summary>
    Private Sub StockValorizado_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim ThisDllFileInfo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly

        Dim myFileInfo As System.IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(ThisDllFileInfo.Location) + "\ElriVo.xml")

        Dim myXmlDocument As New XmlDocument

        myXmlDocument.Load(myFileInfo.FullName)

        Dim xmlnode As XmlNode

        For Each xmlnode In myXmlDocument.Item("configuration").Item("Usuario")

            If xmlnode.Name = "add" Then

                If xmlnode.Attributes.GetNamedItem("key").Value = Name.ToString Then

                    ' Only Maximized is stored as "1"; both Normal and Minimized are stored as
                    ' "0", which Configuraciones restores as Normal.
                    If WindowState = Windows.Forms.FormWindowState.Maximized Then

                        xmlnode.Attributes.GetNamedItem("value").Value = "1"

                    Else

                        xmlnode.Attributes.GetNamedItem("value").Value = "0"

                    End If

                End If

                If xmlnode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then

                    ' Color1 and Color2 hold the names recorded by ColorChanged, and
                    ' Configuraciones turns them back into colours through ColorGuardado.
                    xmlnode.Attributes.GetNamedItem("value").Value = Color1

                End If

                If xmlnode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then

                    xmlnode.Attributes.GetNamedItem("value").Value = Color2

                End If

            End If

        Next

        ' The file is saved in place. A failed Load above throws out of the Closing handler before
        ' this line runs.
        myXmlDocument.Save(myFileInfo.FullName)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Code 27 is Escape, which closes the form and so
    ''' triggers StockValorizado_Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

	''' <summary>
	''' Returns every filter to its default state. Only the Text of the boxes is blanked; their Tag
	''' values are not reassigned here.
	''' </summary>
	Private Sub Limpiar()
		TextBox1.Text = ""
		TextBox2.Text = ""
		Label2.Text = ""
		Label4.Text = ""
		TextBox3.Text = ""
		TextBox4.Text = ""
		Label6.Text = "" 
		Label8.Text = ""
		TextBox5.Text = ""
		TextBox6.Text = ""
		Label10.Text = ""
        Label12.Text = ""
		TextBox7.Text = ""
		TextBox8.Text = ""
		Label14.Text = ""
        Label16.Text = ""
		TextBox9.Text = ""
		TextBox10.Text = ""
		Label18.Text = ""
		Label20.Text = ""
		TextBox19.Text = ""
		Label21.Text = ""
		TextBox11.Text = ""
        Label24.Text = ""
		TextBox14.Text = ""
        Label25.Text = ""
		TextBox15.Text = ""
		Label30.Text = ""
        TextBox16.Text = ""
        Label31.Text = ""
        TextBox13.Text = ""
        Label131.Text = ""
        TextBox12.Text = ""
        Label121.Text = ""
        ' The date must be reset before MonedaPredeterminada runs, because MonedaCotizacion looks
        ' up the exchange rate for Fecha1.FechaCadena.
        Fecha1.ResetText()
        Fecha1.Text = Now.ToShortDateString
        FlatCheckBox1.Checked = True
        FlatCheckBox2.Checked = False
        FlatCheckBox3.Checked = False
        FlatCheckBox4.Checked = True
        CheckBox4.Checked = True
        RadioButton1.Checked = True
        RadioButton4.Checked = True
		' Refills TextBox19 and Label21, which were blanked above, with the default currency.
		MonedaPredeterminada()
        FlatRadioButton2.Checked = True
		' TextBox9 starts the Enter chain TextBox9, TextBox10, TextBox3, TextBox4, TextBox13.
		' Other chains are TextBox5 to TextBox6, TextBox7, TextBox8, TextBox15, TextBox16,
		' TextBox11, and TextBox1 to TextBox2, Fecha1, TextBox19.
		TextBox9.Focus()
	End Sub

	Private Sub Texto()
		Label17.Text = "Desde Sucursal"

		Label19.Text = "Hasta Sucursal"

		Label1.Text = "Desde Producto"

		Label3.Text = "Hasta Producto"

		' PRODUCTO1, PRODUCTO2 and PRODUCTO3 supply part of these captions. PRODUCTO1 is also used
		' in the FAMILIA lookup title for TextBox3/TextBox4, and PRODUCTO3 in the RUBRO lookup
		' title for TextBox7/TextBox8.
		Label5.Text = "Desde " & PRODUCTO1

		Label7.Text = "Hasta " & PRODUCTO1

		Label9.Text = "Desde " & PRODUCTO2

		Label11.Text = "Hasta " & PRODUCTO2

		Label13.Text = "Desde " & PRODUCTO3

		Label15.Text = "Hasta " & PRODUCTO3

		Label28.Text = "Desde Línea Negocio"

		Label29.Text = "Hasta Linea Negocio"

        Label41.Text = "Hasta Fecha"

		Label38.Text = "Moneda"

		Label39.Text = "Cotización"

		Label22.Text = "Desde IVA"

		Label23.Text = "Hasta IVA"

		FlatCheckBox1.Text = "Título en Todas las Páginas"

        FlatCheckBox2.Text = "Mostrar Stock Cero(0)"

        FlatCheckBox3.Text = "Mostrar Resumen"

        RadioButton1.Text = "Orden Alfabético"

        RadioButton2.Text = "Orden Numerico"

        GroupBox1.Text = "Importe"

        RadioButton3.Text = "Último Costo"

        RadioButton4.Text = "Costo Promedio"

		cmdMostrar.Text = "&Mostrar"

		cmdLimpiar.Text = "&Limpiar"

		Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")

		Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

		' Texto runs once from StockValorizado_Load. Calling it again would attach Salir a second time.
		AddHandler Me.KeyPress, AddressOf Salir
	End Sub

	Private Sub MonedaPredeterminada()
		'MONEDA PREDETERMINADA
		Try
			Dim ds As New DataTable
			' Only row 0 of the returned table is used. An empty table throws inside the Try, and
			' the empty Catch skips DecimalMoneda and MonedaCotizacion.
			ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
			TextBox19.Tag = ds.Rows(0).Item("CODMONEDA")
			TextBox19.Text = ds.Rows(0).Item("NUMMONEDA")
			Label21.Text = ds.Rows(0).Item("DESMONEDA")
			DecimalMoneda()
			MonedaCotizacion()
        Catch
		Finally
			' The Finally block also runs on success, but then TextBox19 holds a number. The
			' message appears only when no currency row was loaded, because Limpiar had already
			' cleared the box.
			If TextBox19.Text = "" Then Call Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
		End Try

	End Sub

	Private Sub MonedaCotizacion()
		'COTIZACION DE LA MONEDA
		Try
			Dim ds As New DataTable

			' The rate is looked up with the currency key in TextBox19.Tag, not its displayed
			' number, on the date currently in Fecha1.
			ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha1.FechaCadena).Tables("Table")


			TxtMoneda1.TextoSQL(ds.Rows(0).Item("COTIZACION1VENTA"))
		Catch ex As Exception

		Finally
			' With Option Strict Off, comparing Text = 0 converts the text to a number. OrElse
			' stops an empty string from reaching that conversion, which would throw. A missing
			' row and a zero rate both produce the message.
			If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then Call Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", Nothing)
		End Try
	End Sub

	''' <summary>
	''' Sets two separate values. TxtMoneda1's decimals depend on the company-wide DecimalPrincipal
	''' flag, while canDecimales depends on the chosen currency's DECIMALES column. For example, a
	''' currency whose DECIMALES is "0" gives canDecimales 0 even when TxtMoneda1 shows
	''' CANDECIMALESIMPORTE places.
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

	''' <summary>
	''' Texto must run only once, since it attaches Salir. Limpiar sets the defaults and may already
	''' show the currency or exchange-rate messages. Configuraciones runs last, so the saved window
	''' state and colours override anything set before it.
	''' </summary>
	Private Sub StockValorizado_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Call Texto()
		Call Limpiar()
		Call AsignarEventos(Me)
		Configuraciones()
	End Sub

	Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The report is built only when Validaciones returns True.
        If Validaciones() = True Then
            Call ArmarCondicion()
            Call infStockValorizado()
        End If
	End Sub

	Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
		Call Limpiar()
	End Sub

	Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		' InStr returns 0 when the typed character is not in StringCadena. Such a key is swallowed
		' by setting KeyAscii to 0, which becomes e.Handled at the end.
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TextBox10.Focus()
			End If
			' In the two branch handlers the '*' test sits inside the Else, so a lookup opens only
			' if StringCadena contains '*'. From TextBox3 onward the test sits outside, so '*'
			' opens the lookup either way.
			If KeyAscii = 42 Then
				Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

				' A key of "0" leaves the fields unchanged. This handler compares as a string,
				' while most later handlers compare with the number 0.
				If Not Campo_clave_tablas = "0" Then
					TextBox9.Tag = Campo_clave_tablas
					TextBox9.Text = Campo_numero_tablas
					Label18.Text = Campo_descripcion_tablas
				End If

				' Setting KeyAscii to 0 swallows the '*' so it never appears in the box.
				KeyAscii = 0
			End If
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TextBox3.Focus()
			End If
			If KeyAscii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

				If Not Campo_clave_tablas = "0" Then
					TextBox10.Tag = Campo_clave_tablas
					TextBox10.Text = Campo_numero_tablas
					Label20.Text = Campo_descripcion_tablas
				End If

				KeyAscii = 0
			End If
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TextBox4.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			Call Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")

			' With Option Strict Off, this numeric comparison converts Campo_clave_tablas to a
			' number before testing it.
			If Not Campo_clave_tablas = 0 Then
				TextBox3.Tag = Campo_clave_tablas
				TextBox3.Text = Campo_numero_tablas
				Label6.Text = Campo_descripcion_tablas
			End If

			KeyAscii = 0
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TextBox13.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			Call Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")

			If Not Campo_clave_tablas = 0 Then
				TextBox4.Tag = Campo_clave_tablas
				TextBox4.Text = Campo_numero_tablas
				Label8.Text = Campo_descripcion_tablas
			End If

			KeyAscii = 0
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TextBox6.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Línea", "", "", "", "", "", "", "", "", "", "", "", "")

			If Not Campo_clave_tablas = 0 Then
				TextBox5.Tag = Campo_clave_tablas
				TextBox5.Text = Campo_numero_tablas
				Label10.Text = Campo_descripcion_tablas
			End If

			KeyAscii = 0
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TextBox7.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Línea", "", "", "", "", "", "", "", "", "", "", "", "")

			If Not Campo_clave_tablas = 0 Then
				TextBox6.Tag = Campo_clave_tablas
				TextBox6.Text = Campo_numero_tablas
				Label12.Text = Campo_descripcion_tablas
			End If

			KeyAscii = 0
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TextBox8.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			Call Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")

			If Not Campo_clave_tablas = 0 Then
				TextBox7.Tag = Campo_clave_tablas
				TextBox7.Text = Campo_numero_tablas
				Label14.Text = Campo_descripcion_tablas
			End If

			KeyAscii = 0
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TextBox15.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			Call Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")

			If Not Campo_clave_tablas = 0 Then
				TextBox8.Tag = Campo_clave_tablas
				TextBox8.Text = Campo_numero_tablas
				Label16.Text = Campo_descripcion_tablas
			End If

			KeyAscii = 0
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0

        Else
            If KeyAscii = 13 Then

                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            ' The product lookup passes CODIGOBARRA as the number column, so the box shows the
            ' barcode. It also shows CODIGOORIGINAL and the entry date, which SQL Server formats
            ' with style 103 (dd/mm/yyyy).
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
	End Sub

	Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0

        Else
            If KeyAscii = 13 Then

                ' The product range hands Enter over to the date field. Fecha1 then passes focus
                ' on to the currency box TextBox19.
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

	Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TextBox16.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			Call Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")

			If Not Campo_clave_tablas = 0 Then
				TextBox15.Tag = Campo_clave_tablas
				TextBox15.Text = Campo_numero_tablas
				Label30.Text = Campo_descripcion_tablas
			End If

			KeyAscii = 0
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TextBox11.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			Call Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")

			If Not Campo_clave_tablas = 0 Then
				TextBox16.Tag = Campo_clave_tablas
				TextBox16.Text = Campo_numero_tablas
				Label31.Text = Campo_descripcion_tablas
			End If

			KeyAscii = 0
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Nothing is filtered here and e.Handled is never set, so every key, including '*', still
	''' reaches the date control. '*' also shows Fecha1.Mensaje through Mensaje.
	''' </summary>
	Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If KeyAscii = 13 Then
			TextBox19.Focus()
		End If
        If KeyAscii = 42 Then
            Call Mensaje(Fecha1.Mensaje, Nothing)
        End If
	End Sub
End Class
