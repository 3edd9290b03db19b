' Lets the user split a sale's exempt and taxed amounts into debit (DEBE) and credit (HABER)
' accounting lines, each with an account, branch, expense type and cost centre, and keeps them in
' the public dtDetalle table. Before the form loads, the caller sets the four public totals, the
' existing lines in DtDatos, optional per-client rows in dtDetalleAux, modificar and canDecimales.
' Load rebuilds dtDetalle and loads DtDatos through MakeDataset. When editing with no lines, Load
' also generates one DEBE line for the client's account plus one HABER line per dtDetalleAux row.
' Each add, edit or delete goes through MakeDataset or EliminarLinea; both call Totales to show
' the remaining differences in TxtMoneda3 to TxtMoneda6 and MostrarDataGrid to rebind the grid.
' Gradient background colours are read from, and saved back to, ElriVo.xml beside the executable.
Option Strict Off
Option Explicit On 

Imports System.Data.SqlClient
Imports System.Xml
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports SentFacturaAPagar

Public Class VentasTipoIngreso
    Dim sentFacturaPagar As New SentFacturaAPagar.FacturaAPagar
    ''' <summary>
    ''' With 1, clicking a grid row loads it into the editors, and Load generates lines when none
    ''' were passed in. With 0, grid clicks only move focus to Accept.
    ''' </summary>
    Public modificar As Integer
    ''' <summary>
    ''' Decimal places given to the money boxes in Load and used to round the dtDetalleAux amounts,
    ''' so it must be set before the form is shown.
    ''' </summary>
    Public canDecimales As Integer

	Public Moneda As Long
	Public TotalImporte As Decimal
	''' <summary>
	''' Lines being edited; amounts are stored as text and MOVIMIENTO is 0 for DEBE and 1 for HABER.
	''' The constructor, Load and CargarDetalle each assign a new instance, so read it only after
	''' the form has loaded.
	''' </summary>
	Public dtDetalle As New DataTable("DETALLE")
    ''' <summary>
    ''' Per-client configuration rows. The constructor gives it the detail columns, and Load turns
    ''' each of its rows into a HABER line when editing a sale that has no lines.
    ''' </summary>
    Public dtDetalleAux As New DataTable("DETALLE")
    ''' <summary>
    ''' Written into CODVENTA of every line added from the editors.
    ''' </summary>
    Public Codigo As Long
    Public Origen As Long
    ''' <summary>
    ''' Existing lines handed in by the caller; CargarDetalle copies them into dtDetalle and then
    ''' disposes this table.
    ''' </summary>
    Public DtDatos As New DataTable("DETALLE")
    ''' <summary>
    ''' Target totals set by the caller. Totales subtracts the summed lines of each movement from
    ''' these to get the differences still to assign.
    ''' </summary>
    Public TotalExentaDebe As Decimal
    Public TotalGravadaDebe As Decimal
    Public TotalExentaHaber As Decimal
    Public TotalGravadaHaber As Decimal
    ''' <summary>
    ''' Scratch values that hold the current dtDetalleAux row's amounts while Load builds its HABER
    ''' lines.
    ''' </summary>
    Public TotalExentaHaberAux As Decimal
    Public TotalGravadaHaberAux As Decimal


	Public precioventaNeto As Decimal
	''' <summary>
	''' Row counter used by MakeDataset's append path.
	''' </summary>
	Private i As Integer
	Private Linea As Integer
	Private EstadoDetalle As Integer
	Private count As Integer

	Private newRow1 As DataRow

    ''' <summary>
    ''' Lookup helper, called here as (column, table, key column, key value, company). A returned
    ''' key of 0 is treated as not found.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Matched against CLIENTES.CODCLIENTE in Load to find the account for the generated DEBE line.
    ''' </summary>
    Public codProveedor As Long

    Public detVentas As DataTable

	''' <summary>
	''' Gives dtDetalleAux its columns, sets captions and clears the editors; dtDetalle gets its
	''' real columns later, in Load.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
        detVentas = New DataTable
        MakeTableDetalleAux()

		Texto()
		Limpiar()
	End Sub

    ''' <summary>
    ''' Colour names recorded by ColorChanged and written back to ElriVo.xml when the form closes.
    ''' </summary>
    Private Color1 As String, Color2 As String
	''' <summary>
	''' Refresh repaints the gradient at once with the newly picked colours.
	''' </summary>
	Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
		Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the client area
    ''' instead of a flat background colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim LinearGradientBrush As Drawing.Brush
        Try
            LinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                                  Me.TopLeftColor.Color, Me.BottomRightColor.Color, _
                                  System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LinearGradientBrush, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            ' The brush is disposed in Finally so each paint releases it; the Nothing check covers
            ' a constructor that threw before the variable was assigned.
            If LinearGradientBrush IsNot Nothing Then LinearGradientBrush.Dispose()
        End Try
    End Sub
	''' <summary>
	''' The gradient is sized from ClientRectangle, so the whole form is repainted after each
	''' resize.
	''' </summary>
	Private Sub VentasTipoIngreso_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		Me.Refresh()
	End Sub

	''' <summary>
	''' Reads the saved gradient colours from each add entry under configuration/Usuario whose key
	''' is the form's Name followed by Color1 or Color2. ColorGuardado turns the stored text into a
	''' colour. Called from Load.
	''' </summary>
	Private Sub Configuraciones()
		Dim AssemblyFileSource As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
		' The settings file is looked up in the executable's folder, not in the working directory.
		Dim F As New FileInfo(Path.GetDirectoryName(AssemblyFileSource.Location) & "\ElriVo.xml")
        Dim doc As New XmlDocument
        ' With no resolver, loading the file does not fetch DTDs or external entities.
        doc.XmlResolver = Nothing
        doc.Load(F.FullName)
        For Each n As XmlNode In doc("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
	End Sub
	''' <summary>
	''' Writes Color1 and Color2 into the matching add entries and saves the file. Missing keys are
	''' not created, so the entries must already exist in ElriVo.xml.
	''' </summary>
	Private Sub VentasTipoIngreso_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		Dim AssemblyFileSource As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
		Dim F As New FileInfo(Path.GetDirectoryName(AssemblyFileSource.Location) & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(F.FullName)
        For Each n As XmlNode In doc("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    n.Attributes.GetNamedItem("value").Value = Color1
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    n.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(F.FullName)
	End Sub

	''' <summary>
	''' Attached to the form's KeyPress in Texto. Esc (27) closes the form without setting
	''' DialogResult, so a modal caller sees Cancel.
	''' </summary>
	Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Short = Asc(e.KeyChar)

		If KeyAscii = 27 Then
			Me.Close()
		End If
    End Sub


    ''' <summary>
    ''' Clears the editor fields. TxtConta1.Reset with Tag 0 means no account is chosen, which
    ''' AgregarDetalle rejects.
    ''' </summary>
    Private Sub Limpiar()

		TextBox1.Text = ""
        TxtConta1.Tag = 0
        TextBox17.Text = ""
        Label12.Text = ""

		TxtConta1.Reset = True
		Label2.Text = ""
		Label2.Tag = 0
		Label6.Text = ""
        Label15.Text = ""
		TxtMoneda1.Text = ""
		TxtMoneda2.Text = ""
		TxtMoneda3.Text = ""
		TxtMoneda4.Text = ""
		TxtMoneda5.Text = ""
		TxtMoneda6.Text = ""
		EstadoDetalle = 0
		Linea = 0
	End Sub

	''' <summary>
	''' Sets captions and makes the four difference boxes bold and read-only; only Totales and
	''' CargarLineaDetalle write them.
	''' </summary>
	Private Sub Texto()
		Label7.Text = "Cuenta Contable*"
		Label3.Text = "Exenta"
		Label4.Text = "Gravada"
		Label5.Text = "Movimiento"
		Label1.Text = "Ingreso*"
		Label9.Text = "Exenta"
		Label8.Text = "Gravada"
		Label11.Text = "Exenta"
		Label10.Text = "Gravada + Iva"
		Label14.Text = "Centro de Costo*"

        LinkLabel1.Text = "Agregar"
        LinkLabel2.Text = "Eliminar"

		cmdAceptar.Text = "&Aceptar"
		Tool1.SetToolTip(cmdAceptar, "Acepta un registro")

		Label9.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
		TxtMoneda3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
		Label8.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
		TxtMoneda4.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
		Label11.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
		TxtMoneda5.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
		Label10.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
		TxtMoneda6.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

		TxtMoneda3.ReadOnly = True
		TxtMoneda4.ReadOnly = True
		TxtMoneda5.ReadOnly = True
		TxtMoneda6.ReadOnly = True
		' Esc handling is attached here instead of through a Handles clause.
		AddHandler Me.KeyPress, AddressOf Salir
	End Sub

    ''' <summary>
    ''' Order matters here. canDecimales must reach the money boxes before CargarDetalle formats
    ''' amounts through them, and dtDetalle must be rebuilt before any line is added.
    ''' </summary>
    Private Sub VentasTipoIngreso_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
		Configuraciones()
        TxtMoneda7.SendToBack()
        TxtMoneda8.SendToBack()
        TxtMoneda9.SendToBack()
        TxtMoneda1.TxtMonedaDecimales = canDecimales
        TxtMoneda2.TxtMonedaDecimales = canDecimales
        TxtMoneda3.TxtMonedaDecimales = canDecimales
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        ' Clearing the old instance and calling MakeTableDetalle leave an empty table with the
        ' detail columns; CargarDetalle repeats both steps.
        dtDetalle.Rows.Clear()
        MakeTableDetalle()
        ' Resets the movement selector to HABER (Tag 1) before lines are loaded.
        CargarComboBox()
		CargarDetalle(DtDatos)
        ' Focus goes to the movement box only when editing and no lines exist yet; otherwise
        ' Accept is focused.
        If dtDetalle.Rows.Count = 0 Then
            If modificar = 1 Then
                ComboBox1.Focus()
            Else
                cmdAceptar.Focus()
            End If
        Else
            cmdAceptar.Focus()
        End If
        ' If all three code boxes already hold values, their Validated handlers are run by hand.
        ' This resolves keys, descriptions and the expense type's account.
        If TextBox17.Text <> "" And TextBox2.Text <> "" And TextBox1.Text <> "" Then
            TextBox17_Validated(Nothing, Nothing)
            TextBox2_Validated(Nothing, Nothing)
            TextBox1_Validated(Nothing, Nothing)

        End If

        'se agrega info del cliente a detalle
        If dtDetalle.Rows.Count = 0 And modificar = 1 Then

            ' Generation block: runs only when editing and no lines were loaded. It creates one
            ' DEBE line for the client's account and the full DEBE differences, then one HABER
            ' line per configured row.
            Dim NUMTIPOGASTODET As String
            Dim NUMCENTRODET, SUCURSAL As String

            NUMTIPOGASTODET = TextBox1.Text.Trim
            NUMCENTRODET = TextBox2.Text.Trim
            ' The branch is saved now because AgregarDetalle clears TextBox17 through
            ' AgregarNuevoDetalle. The loop types it back in for each HABER line.
            SUCURSAL = TextBox17.Text.Trim
            ' Tag 0 selects DEBE, so AgregarDetalle skips the branch and expense-type checks,
            ' which apply only when Tag is 1.
            ComboBox1.Tag = 0
            ComboBox1.Text = "DEBE"

            ' The DEBE line's account is the one configured on the client whose CODCLIENTE equals
            ' codProveedor.
            TxtConta1.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "CLIENTES", "CODCLIENTE", codProveedor, EmpCodigo)

            TxtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
            Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
            TxtConta1.SetText(TxtConta1.Text)

            ' CargarDetalle ran Totales with no lines, so TxtMoneda3 and TxtMoneda4 hold the whole
            ' DEBE totals and the line takes all of them. For example, TotalExentaDebe 1000 gives
            ' an exempt amount of 1000, which passes the not-greater-than-difference check
            ' exactly.
            TxtMoneda1.Text = TxtMoneda3.Text
            TxtMoneda2.Text = TxtMoneda4.Text

            ' On success this appends the row and reruns Totales, leaving the DEBE differences at
            ' 0. It then resets the editors to HABER.
            AgregarDetalle()

            'se crea un detalle por cada detalle que tenga el cliente en su configuracion
            count = 0
            Dim i As Integer
            ' For each configured row, the expense type, cost centre and branch are typed into
            ' their boxes and validated by hand, just as if the user had entered them.
            For i = 0 To dtDetalleAux.Rows.Count - 1

                NUMTIPOGASTODET = dtDetalleAux.Rows(i)("NUMTIPOGASTO")
                NUMCENTRODET = dtDetalleAux.Rows(i)("NUMCENTRO")
                TotalExentaHaberAux = dtDetalleAux.Rows(i)("IMPORTEEXENTA")
                TotalGravadaHaberAux = dtDetalleAux.Rows(i)("IMPORTEGRAVADA")

                TextBox1.Text = NUMTIPOGASTODET
                TextBox1_Validated(Nothing, Nothing)

                TextBox2.Text = NUMCENTRODET
                TextBox2_Validated(Nothing, Nothing)

                TextBox17.Text = SUCURSAL
                TextBox17_Validated(Nothing, Nothing)


                ' TxtMoneda3 and TxtMoneda4 are borrowed to format the rounded amounts. The HABER
                ' check in AgregarDetalle compares against TxtMoneda5 and TxtMoneda6, and Totales
                ' rewrites all four boxes once the line is added. For example, 123.456 with
                ' canDecimales 2 becomes 123.46.
                TxtMoneda3.Text = Math.Round(TotalExentaHaberAux, canDecimales)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.Text = Math.Round(TotalGravadaHaberAux, canDecimales)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)

                ComboBox1.Tag = 1
                ComboBox1.Text = "HABER"

                ' The HABER line's account is the one configured on the expense type just resolved
                ' into TextBox1.Tag.
                TxtConta1.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "TIPOGASTODET", "CODTIPOGASTODET", TextBox1.Tag, EmpCodigo)
                TxtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
                Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
                TxtConta1.SetText(TxtConta1.Text)
                TxtMoneda1.Text = TxtMoneda3.Text
                TxtMoneda2.Text = TxtMoneda4.Text
                ' A row whose amounts exceed the remaining HABER difference, or are both 0, gets a
                ' message and is not added; the loop carries on with the next row.
                AgregarDetalle()

            Next

        End If

	End Sub

	''' <summary>
	''' Characters outside StringCadena are swallowed. On Enter, HABER goes to the branch box, since
	''' those lines need branch and expense type, while DEBE goes straight to the account.
	''' </summary>
	Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
                If ComboBox1.Text = "HABER" Then
                    TextBox17.Focus()
                Else
                    TxtConta1.Focus()
                End If
			End If
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Enter goes to the account when an expense type is typed, or to Accept when the box is empty.
	''' The '*' key (42) opens the expense-type search, which returns its choice in
	''' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas; a key of 0 means
	''' nothing was chosen.
	''' </summary>
	Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				If Not TextBox1.Text.Trim = "" Then
                    TxtConta1.Focus()
				Else
					cmdAceptar.Focus()
				End If
			End If
			If KeyAscii = 42 Then
				Buscar_Tabla("TIPOGASTODET", "DESTIPOGASTODET", "CODTIPOGASTODET", "NUMTIPOGASTODET", "Buscar Tipo de Gasto", "", "", "", "", "", "", "", "", "", "", "", "")
				If Not Campo_clave_tablas = 0 Then
					TextBox1.Tag = Campo_clave_tablas
					TextBox1.Text = Campo_numero_tablas
					Label2.Text = Campo_descripcion_tablas

                    ' Choosing a type also proposes its configured account. ISNULL makes a type
                    ' without one yield 0, and a description of "0" is blanked just below.
                    TxtConta1.Tag = sentFuncion.Validar_Tabla("ISNULL(CODPLANCUENTA, 0)", "TIPOGASTODET", "CODTIPOGASTODET", Val(TextBox1.Tag), EmpCodigo)
                    TxtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
                    Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
                    TxtConta1.SetText(TxtConta1.Text)

                    If Label6.Text.Trim = "0" Then
                        Label6.Text = ""
                    End If
                End If
                ' Zeroing the key keeps the '*' itself out of the box.
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the exempt amount. The '*' key searches only postable accounts (ASENTABLE =
    ''' 1), stores the key in Tag and shows the number through SetText.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()

            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TxtConta1.Tag = Campo_clave_tablas
                    TxtConta1.SetText(Campo_numero_tablas)
                    Label6.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
	End Sub

	''' <summary>
	''' Enter moves on to the taxed amount.
	''' </summary>
	Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TxtMoneda2.Focus()
			End If
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
    End Sub

    ''' <summary>
    ''' Enter on the taxed amount focuses LinkLabel1, whose Enter event runs AgregarDetalle, so the
    ''' keyboard path adds the line without a click.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                LinkLabel1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down walk a ring of editors: ComboBox1, TextBox17, TextBox2, TextBox1, TxtConta1,
    ''' TxtMoneda1, TxtMoneda2, then back to ComboBox1.
    ''' </summary>
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

	Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
                Me.TxtConta1.Focus()
				e.Handled = True
			Case Keys.Down
				Me.TxtMoneda2.Focus()
				e.Handled = True
		End Select
	End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.ComboBox1.Focus()
                e.Handled = True
        End Select
    End Sub

	Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox17.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Me.ComboBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
	''' <summary>
	''' Up from the expense type goes back to the cost centre, keeping the ring consistent with
	''' TextBox2_KeyDown.
	''' </summary>
	Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
		Select Case e.KeyCode

			Case Keys.Up
                Me.TextBox2.Focus()
				e.Handled = True
			Case Keys.Down
				Me.TxtConta1.Focus()
				e.Handled = True
		End Select
	End Sub

    ''' <summary>
    ''' A Cuenta of "0" means no account was entered, so Tag is cleared. Otherwise the typed number
    ''' is looked up among postable accounts, with the extra condition carried on the company
    ''' argument. An unknown number shows a message, empties the box and returns focus to it.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        If Not TxtConta1.Cuenta = "0" Then
            Dim codplanct As Long
            codplanct = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo & "  and asentable = 1")
            If Not codplanct = 0 Then
                TxtConta1.Tag = codplanct
                Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", codplanct, EmpCodigo)

            Else

                Principal.Mensaje("La cuenta contable no existe, ingrese otra", Nothing)

                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()
            End If
        Else
            TxtConta1.Tag = 0
        End If

    End Sub

	''' <summary>
	''' An emptied amount becomes 0, so the CDec comparisons in AgregarDetalle always get a number.
	''' </summary>
	Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If TxtMoneda1.Text = "" Then
            TxtMoneda1.TextoSQL("0")
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the taxed amount.
    ''' </summary>
    Private Sub TxtMoneda2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.Validated
        If TxtMoneda2.Text = "" Then
            TxtMoneda2.TextoSQL("0")
        End If
    End Sub

	''' <summary>
	''' The dependent-code check receives the box, its description label and Accept, and its message
	''' feeds the popup. The account is then replaced with the expense type's configured one, so an
	''' account picked earlier is overwritten each time this box validates.
	''' </summary>
	Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        WinPopup1.WinPopupMensaje = sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptar, TextBox1, Label2, "CODTIPOGASTODET", "TIPOGASTODET", "DESTIPOGASTODET", "NUMTIPOGASTODET", EmpCodigo)

		TxtConta1.Tag = sentFuncion.Validar_Tabla("ISNULL(CODPLANCUENTA, 0)", "TIPOGASTODET", "CODTIPOGASTODET", Val(TextBox1.Tag), EmpCodigo)
		TxtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
		Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
		TxtConta1.SetText(TxtConta1.Text)

		If Label6.Text.Trim = "0" Then
			Label6.Text = ""
		End If
	End Sub
    ''' <summary>
    ''' Creates a fresh dtDetalle. Its name must stay "dtDetalle" because MakeStyle maps the grid
    ''' style by that name. Amounts are text columns holding the money boxes' formatted values,
    ''' which Totales converts with CDec.
    ''' </summary>
    Private Sub MakeTableDetalle()
        dtDetalle = New DataTable("dtDetalle")
        dtDetalle.Clear()

        Dim LIN As New DataColumn("LIN", GetType(System.Int64))
        Dim CODVENTA As New DataColumn("CODVENTA", GetType(System.Int64))
        Dim CODPLANCUENTA As New DataColumn("CODPLANCUENTA", GetType(System.Int64))
        Dim NUMPLANCUENTA As New DataColumn("NUMPLANCUENTA", GetType(System.String))
        Dim DESPLANCUENTA As New DataColumn("DESPLANCUENTA", GetType(System.String))

        Dim IMPORTEEXENTA As New DataColumn("IMPORTEEXENTA", GetType(System.String))
        Dim IMPORTEGRAVADA As New DataColumn("IMPORTEGRAVADA", GetType(System.String))

        Dim MOVIMIENTO As New DataColumn("MOVIMIENTO", GetType(System.Byte))
        Dim DESMOVIMIENTO As New DataColumn("DESMOVIMIENTO", GetType(System.String))

        Dim CODTIPOGASTO As New DataColumn("CODTIPOGASTO", GetType(System.Int64))
        Dim NUMTIPOGASTO As New DataColumn("NUMTIPOGASTO", GetType(System.String))
        Dim DESTIPOGASTO As New DataColumn("DESTIPOGASTO", GetType(System.String))

        Dim CODCENTRO As New DataColumn("CODCENTRO", GetType(System.Int64))
        Dim NUMCENTRO As New DataColumn("NUMCENTRO", GetType(System.String))
        Dim DESCENTRO As New DataColumn("DESCENTRO", GetType(System.String))

        Dim CODSUCURSAL As New DataColumn("CODSUCURSAL", GetType(System.Int64))
        Dim NUMSUCURSAL As New DataColumn("NUMSUCURSAL", GetType(System.String))

        dtDetalle.Columns.Add(LIN)
        dtDetalle.Columns.Add(CODVENTA)
        dtDetalle.Columns.Add(CODPLANCUENTA)
        dtDetalle.Columns.Add(NUMPLANCUENTA)
        dtDetalle.Columns.Add(DESPLANCUENTA)
        dtDetalle.Columns.Add(IMPORTEEXENTA)
        dtDetalle.Columns.Add(IMPORTEGRAVADA)
        dtDetalle.Columns.Add(MOVIMIENTO)
        dtDetalle.Columns.Add(DESMOVIMIENTO)
        dtDetalle.Columns.Add(CODTIPOGASTO)
        dtDetalle.Columns.Add(NUMTIPOGASTO)
        dtDetalle.Columns.Add(DESTIPOGASTO)
        dtDetalle.Columns.Add(CODCENTRO)
        dtDetalle.Columns.Add(NUMCENTRO)
        dtDetalle.Columns.Add(DESCENTRO)
        dtDetalle.Columns.Add(CODSUCURSAL)
        dtDetalle.Columns.Add(NUMSUCURSAL)
    End Sub
    ''' <summary>
    ''' Called from the constructor. Besides giving dtDetalleAux the detail columns, it points
    ''' dtDetalle at a new table without columns, which Load later replaces through
    ''' MakeTableDetalle.
    ''' </summary>
    Private Sub MakeTableDetalleAux()
        dtDetalle = New DataTable("dtDetalle")
        dtDetalle.Clear()

        Dim LIN As New DataColumn("LIN", GetType(System.Int64))
        Dim CODVENTA As New DataColumn("CODVENTA", GetType(System.Int64))
        Dim CODPLANCUENTA As New DataColumn("CODPLANCUENTA", GetType(System.Int64))
        Dim NUMPLANCUENTA As New DataColumn("NUMPLANCUENTA", GetType(System.String))
        Dim DESPLANCUENTA As New DataColumn("DESPLANCUENTA", GetType(System.String))

        Dim IMPORTEEXENTA As New DataColumn("IMPORTEEXENTA", GetType(System.String))
        Dim IMPORTEGRAVADA As New DataColumn("IMPORTEGRAVADA", GetType(System.String))

        Dim MOVIMIENTO As New DataColumn("MOVIMIENTO", GetType(System.Byte))
        Dim DESMOVIMIENTO As New DataColumn("DESMOVIMIENTO", GetType(System.String))

        Dim CODTIPOGASTO As New DataColumn("CODTIPOGASTO", GetType(System.Int64))
        Dim NUMTIPOGASTO As New DataColumn("NUMTIPOGASTO", GetType(System.String))
        Dim DESTIPOGASTO As New DataColumn("DESTIPOGASTO", GetType(System.String))

        Dim CODCENTRO As New DataColumn("CODCENTRO", GetType(System.Int64))
        Dim NUMCENTRO As New DataColumn("NUMCENTRO", GetType(System.String))
        Dim DESCENTRO As New DataColumn("DESCENTRO", GetType(System.String))

        Dim CODSUCURSAL As New DataColumn("CODSUCURSAL", GetType(System.Int64))
        Dim NUMSUCURSAL As New DataColumn("NUMSUCURSAL", GetType(System.String))

        ' dtDetalleAux gets the same columns as dtDetalle. VentasTipoIngreso_Load reads NUMTIPOGASTO, NUMCENTRO,
        ' IMPORTEEXENTA and IMPORTEGRAVADA from each of its rows.
        dtDetalleAux.Columns.Add(LIN)
        dtDetalleAux.Columns.Add(CODVENTA)
        dtDetalleAux.Columns.Add(CODPLANCUENTA)
        dtDetalleAux.Columns.Add(NUMPLANCUENTA)
        dtDetalleAux.Columns.Add(DESPLANCUENTA)
        dtDetalleAux.Columns.Add(IMPORTEEXENTA)
        dtDetalleAux.Columns.Add(IMPORTEGRAVADA)
        dtDetalleAux.Columns.Add(MOVIMIENTO)
        dtDetalleAux.Columns.Add(DESMOVIMIENTO)
        dtDetalleAux.Columns.Add(CODTIPOGASTO)
        dtDetalleAux.Columns.Add(NUMTIPOGASTO)
        dtDetalleAux.Columns.Add(DESTIPOGASTO)
        dtDetalleAux.Columns.Add(CODCENTRO)
        dtDetalleAux.Columns.Add(NUMCENTRO)
        dtDetalleAux.Columns.Add(DESCENTRO)
        dtDetalleAux.Columns.Add(CODSUCURSAL)
        dtDetalleAux.Columns.Add(NUMSUCURSAL)
    End Sub
    ''' <summary>
    ''' Writes one line. If the grid has a selected current row, which only dgDetalle_MouseUp
    ''' selects, that row of dtDetalle is overwritten; otherwise a row is appended. Grid and table
    ''' positions match because MakeStyle disables sorting. Callers must pass numsucursal between
    ''' numTipoGasto and desTipoGasto.
    ''' </summary>
    Private Sub MakeDataset(ByVal CodCompra As Long, ByVal Codsucursal As Long, ByVal codPlanCuentas As Long, _
    ByVal numPlanCuentas As String, ByVal desPlanCuentas As String, ByVal ImporteExenta As String, ByVal ImporteGravada As String, _
    ByVal movimiento As Byte, ByVal desMovimiento As String, ByVal codTipoGasto As Long, ByVal numTipoGasto As String, ByVal numsucursal As String, _
    ByVal desTipoGasto As String, ByVal codCentro As Long, ByVal numCentro As String, ByVal desCentro As String)

        Dim insert As Integer

        ' A negative index means the grid has no current row, so the line is appended.
        If dgDetalle.CurrentRowIndex < 0 Then
            insert = 0
        Else
            If dgDetalle.IsSelected(dgDetalle.CurrentRowIndex) = False Then
                insert = 0
            Else
                insert = 1
            End If
        End If

        If insert > 0 Then
            ' Edit path: LIN keeps its value and every other column is replaced.
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CODVENTA") = CodCompra
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CODPLANCUENTA") = codPlanCuentas
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("NUMPLANCUENTA") = numPlanCuentas
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("DESPLANCUENTA") = desPlanCuentas

            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("IMPORTEEXENTA") = ImporteExenta
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("IMPORTEGRAVADA") = ImporteGravada

            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("MOVIMIENTO") = movimiento
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("DESMOVIMIENTO") = desMovimiento

            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CODTIPOGASTO") = codTipoGasto
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("NUMTIPOGASTO") = numTipoGasto
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("DESTIPOGASTO") = desTipoGasto

            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CODSUCURSAL") = Codsucursal
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("NUMSUCURSAL") = numsucursal

            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("DESCENTRO") = desCentro
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CODCENTRO") = codCentro
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("NUMCENTRO") = numCentro
        Else

            ' Append path: with 2 rows present, i becomes 3, the row gets LIN 3 and sits at index
            ' 2, which is what Rows(i - 1) addresses.
            i = dtDetalle.Rows.Count + 1
            newRow1 = dtDetalle.NewRow()
            newRow1("LIN") = i
            dtDetalle.Rows.Add(newRow1)

            dtDetalle.Rows(i - 1)("CODVENTA") = CodCompra
            dtDetalle.Rows(i - 1)("CODSUCURSAL") = Codsucursal

            dtDetalle.Rows(i - 1)("CODPLANCUENTA") = codPlanCuentas
            dtDetalle.Rows(i - 1)("NUMPLANCUENTA") = numPlanCuentas
            dtDetalle.Rows(i - 1)("DESPLANCUENTA") = desPlanCuentas

            dtDetalle.Rows(i - 1)("IMPORTEEXENTA") = ImporteExenta
            dtDetalle.Rows(i - 1)("IMPORTEGRAVADA") = ImporteGravada

            dtDetalle.Rows(i - 1)("MOVIMIENTO") = movimiento
            dtDetalle.Rows(i - 1)("DESMOVIMIENTO") = desMovimiento

            dtDetalle.Rows(i - 1)("CODTIPOGASTO") = codTipoGasto
            dtDetalle.Rows(i - 1)("NUMTIPOGASTO") = numTipoGasto
            dtDetalle.Rows(i - 1)("NUMSUCURSAL") = numsucursal
            dtDetalle.Rows(i - 1)("DESTIPOGASTO") = desTipoGasto

            dtDetalle.Rows(i - 1)("DESCENTRO") = desCentro
            dtDetalle.Rows(i - 1)("CODCENTRO") = codCentro
            dtDetalle.Rows(i - 1)("NUMCENTRO") = numCentro

        End If
        ' Differences are recalculated first, then the grid is rebound, then the editors are
        ' cleared for the next line.
        Totales()
        MostrarDataGrid()
        AgregarNuevoDetalle()
    End Sub
    ''' <summary>
    ''' Defines the read-only grid layout. Sorting stays off so CurrentRowIndex keeps matching the
    ''' dtDetalle positions used by MakeDataset, CargarLineaDetalle and EliminarLinea.
    ''' </summary>
    Private Sub MakeStyle()

        Dim columnStyle As DataGridTextBoxColumn

        Dim tableStyle As New DataGridTableStyle
        ' Must equal dtDetalle's TableName, or the grid ignores this style.
        tableStyle.MappingName = "dtDetalle"
        tableStyle.AlternatingBackColor = System.Drawing.Color.LightGray
        tableStyle.AllowSorting = False
        tableStyle.ReadOnly = True

        'Se inician los generadores de columnas y dejan que el datagrid haga lo suyo.

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.MappingName = "DESMOVIMIENTO"
        columnStyle.HeaderText = "Mov."
        columnStyle.Width = 70
        tableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.MappingName = "NUMSUCURSAL"
        columnStyle.HeaderText = "Sucursal"
        columnStyle.Width = 55
        tableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.MappingName = "NUMTIPOGASTO"
        columnStyle.HeaderText = "Gasto"
        columnStyle.Width = 50
        tableStyle.GridColumnStyles.Add(columnStyle)


        columnStyle = New DataGridTextBoxColumn()
        columnStyle.MappingName = "DESTIPOGASTO"
        ' Description columns have empty headers and sit beside their code column.
        columnStyle.HeaderText = ""
        columnStyle.Width = 140
        tableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.MappingName = "NUMCENTRO"
        columnStyle.HeaderText = "Centro"
        columnStyle.Width = 50
        tableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.MappingName = "DESCENTRO"
        columnStyle.HeaderText = ""
        columnStyle.Width = 140
        tableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.MappingName = "NUMPLANCUENTA"
        columnStyle.HeaderText = "Cuenta"
        columnStyle.Width = 85
        tableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.MappingName = "DESPLANCUENTA"
        columnStyle.HeaderText = ""
        columnStyle.Width = 140
        tableStyle.GridColumnStyles.Add(columnStyle)


        columnStyle = New DataGridTextBoxColumn()
        columnStyle.MappingName = "IMPORTEEXENTA"
        columnStyle.HeaderText = "Exenta "
        columnStyle.Width = 90
        columnStyle.Alignment = HorizontalAlignment.Right
        tableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.MappingName = "IMPORTEGRAVADA"
        columnStyle.HeaderText = "Gravada "
        columnStyle.Width = 90
        columnStyle.Alignment = HorizontalAlignment.Right
        tableStyle.GridColumnStyles.Add(columnStyle)

        tableStyle.SelectionBackColor = System.Drawing.Color.PaleGreen
        tableStyle.HeaderFont = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)

        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tableStyle)

    End Sub
    ''' <summary>
    ''' Rebinds only when there are lines, rebuilding the style each time and moving the current
    ''' cell to the last row. With no lines, the style and binding are removed so the grid is empty.
    ''' </summary>
    Private Sub MostrarDataGrid()


        If dtDetalle.Rows.Count <> 0 Then
            MakeStyle()
            dgDetalle.DataSource = dtDetalle
            Dim i As Integer = dtDetalle.Rows.Count - 1
            Dim cell As DataGridCell = New DataGridCell(i, 0)
            dgDetalle.CurrentCell = cell
            ' Focus follows the mode: Accept when viewing, the movement box when editing.
            If modificar = 0 Then
                cmdAceptar.Focus()
            Else
                ComboBox1.Focus()
            End If
        Else

            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

        End If

    End Sub
    ''' <summary>
    ''' When editing, a click selects the current row and loads it into the editors. That selection
    ''' makes the next AgregarDetalle overwrite the row instead of appending. Exceptions are
    ''' ignored, and focus still ends on the movement box.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If modificar = 0 Then
            cmdAceptar.Focus()
        Else
            Try
                dgDetalle.Select(dgDetalle.CurrentRowIndex())
                CargarLineaDetalle()
                ComboBox1.Focus()
            Catch ey As Exception

            Finally
                ComboBox1.Focus()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Checks the editors in order and stops at the first problem with a message and focus. Branch
    ''' and expense type are required only for HABER (Tag 1); an account is required for both
    ''' movements. When a row is being edited, CargarLineaDetalle has added that row's own amounts
    ''' back into the differences, so keeping its amounts passes.
    ''' </summary>
    Private Sub AgregarDetalle()
        If TextBox17.Text = "" And ComboBox1.Tag = 1 Then
            Principal.Mensaje("Ingrese una Sucursal", WinPopup1)
            TextBox17.Focus()
        ElseIf TextBox1.Text = "" And ComboBox1.Tag = 1 Then
            Principal.Mensaje("Ingrese un Tipo de Gasto", WinPopup1)
            TextBox1.Focus()
        ElseIf Val(TxtConta1.Tag) = 0 Then
            Principal.Mensaje("Ingrese una Cuenta", WinPopup1)
            TxtConta1.Focus()
        Else

            Dim Debe As Decimal = 0
            Dim Haber As Decimal = 0
            Dim ImporteExenta As Decimal = 0
            Dim ImporteGravada As Decimal = 0
            Dim ImporteExentaDebe As Decimal = 0
            Dim ImporteGravadaDebe As Decimal = 0
            Dim ImporteExentaHaber As Decimal = 0
            Dim ImporteGravadaHaber As Decimal = 0

            ' DEBE compares exact values against TxtMoneda3 and TxtMoneda4.
            If Val(ComboBox1.Tag) = 0 Then 'DEBE
                If CDec(TxtMoneda1.Text) > CDec(TxtMoneda3.Text) Then
                    Principal.Mensaje("El importe Exento del Debe no puede ser mayor a la diferencia", WinPopup1)
                    TxtMoneda1.Focus()
                    Exit Sub
                End If
                If CDec(TxtMoneda2.Text) > CDec(TxtMoneda4.Text) Then
                    Principal.Mensaje("El importe Gravado del Debe no puede ser mayor a la diferencia", WinPopup1)
                    TxtMoneda2.Focus()
                    Exit Sub
                End If
            Else 'HABER
                ' HABER compares values rounded to whole units with Math.Round's default banker's
                ' rounding. For example, 100.40 against a difference of 100.10 both round to 100
                ' and pass.
                If Math.Round(CDec(TxtMoneda1.Text)) > Math.Round(CDec(TxtMoneda5.Text)) Then
                    Principal.Mensaje("El importe Exento del Haber no puede ser mayor a la diferencia", WinPopup1)
                    TxtMoneda1.Focus()
                    Exit Sub
                End If
                If Math.Round(CDec(TxtMoneda2.Text)) > Math.Round(CDec(TxtMoneda6.Text)) Then
                    Principal.Mensaje("El importe Gravado del Haber no puede ser mayor a la diferencia", WinPopup1)
                    TxtMoneda2.Focus()
                    Exit Sub
                End If
            End If

            ' At least one amount must be nonzero; a line of 0 and 0 is refused.
            If CDec(TxtMoneda1.Text) = 0 And CDec(TxtMoneda2.Text) = 0 Then
                Principal.Mensaje("Ingrese el importe Exento o Gravado", WinPopup1)
                TxtMoneda1.Focus()
            Else
                ' Codigo supplies CODVENTA, ComboBox1.Tag supplies MOVIMIENTO and ComboBox1.Text
                ' the DESMOVIMIENTO caption.
                MakeDataset(Codigo, _
                Val(TextBox17.Tag), Val(TxtConta1.Tag), _
                TxtConta1.Text, Label6.Text, _
                TxtMoneda1.Text, _
                TxtMoneda2.Text, _
                ComboBox1.Tag, _
                ComboBox1.Text, _
                Val(TextBox1.Tag), _
                TextBox1.Text, TextBox17.Text, _
                Label2.Text, _
                Val(TextBox2.Tag), _
                TextBox2.Text, _
                Label15.Text)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Clears every editor and resets the movement to HABER for the next line; the grid and the
    ''' difference boxes are left as they are.
    ''' </summary>
    Private Sub AgregarNuevoDetalle()
        TxtConta1.Reset = True
        TxtConta1.Tag = 0
        Label6.Text = ""
        TextBox1.Text = ""
        TextBox1.Tag = 0
        TextBox17.Text = ""
        TextBox17.Tag = 0
        Label12.Text = ""
        Label2.Text = ""
        Label2.Tag = 0
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        CargarComboBox()
        ComboBox1.Focus()
        TextBox2.Text = ""
        TextBox2.Tag = 0
        Label15.Text = ""
    End Sub
    ''' <summary>
    ''' Rebuilds dtDetalle from dt. Each stored amount passes through TxtMoneda1 and TxtMoneda2, so
    ''' it is saved in the boxes' canDecimales format. Each row then goes through MakeDataset, which
    ''' recalculates totals and rebinds the grid after every row.
    ''' </summary>
    Private Sub CargarDetalle(ByVal dt As DataTable)
        dtDetalle.Rows.Clear()
        MakeTableDetalle()
        Try
            Dim i As Integer
            Dim importe As Decimal
            For i = 0 To dt.Rows.Count - 1

                importe = dt.Rows(i)("IMPORTEEXENTA")
                TxtMoneda1.TextoSQL(importe)
                importe = dt.Rows(i)("IMPORTEGRAVADA")
                TxtMoneda2.TextoSQL(importe)

                MakeDataset(CLng(dt.Rows(i)("CODVENTA")), _
                CLng(dt.Rows(i)("CODSUCURSAL")), _
                CLng(dt.Rows(i)("CODPLANCUENTA")), _
                dt.Rows(i)("NUMPLANCUENTA"), _
                CStr(dt.Rows(i)("DESPLANCUENTA")), _
                TxtMoneda1.Text, _
                TxtMoneda2.Text, _
                CByte(dt.Rows(i)("MOVIMIENTO")), _
                CStr(dt.Rows(i)("DESMOVIMIENTO")), _
                CLng(dt.Rows(i)("CODTIPOGASTO")), _
                dt.Rows(i)("NUMTIPOGASTO"), _
                CStr(dt.Rows(i)("NUMSUCURSAL")), _
                CStr(dt.Rows(i)("DESTIPOGASTO")), _
                CLng(dt.Rows(i)("CODCENTRO")), _
                dt.Rows(i)("NUMCENTRO"), _
                dt.Rows(i)("DESCENTRO"))

            Next
            ' MakeDataset, and so Totales, never ran for an empty table, so Totales is called here
            ' to fill the difference boxes with the full totals.
            If dt.Rows.Count = 0 Then
                Totales()
            End If
        Catch ex As Exception
            ' A failure, such as a missing column or a DBNull that CLng or CStr cannot convert, is
            ' shown with its full text, and loading stops at that row.
            MsgBox(ex.ToString)
        Finally
            ' The caller's table is disposed whether or not loading succeeded.
            dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the selected grid row from dtDetalle, then clears the editors, recalculates the
    ''' differences and rebinds. With no selection, or when the delete throws, the same "Seleccione
    ''' un Detalle" message appears.
    ''' </summary>
    Private Sub EliminarLinea()
        Try
            If dgDetalle.IsSelected(dgDetalle.CurrentRowIndex) = False Then
                Principal.Mensaje("Seleccione un Detalle", WinPopup1)
            Else
                dtDetalle.Rows(dgDetalle.CurrentRowIndex()).Delete()
                AgregarNuevoDetalle()
                Totales()
                MostrarDataGrid()
            End If
        Catch ex As Exception
            Principal.Mensaje("Seleccione un Detalle", WinPopup1)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the current grid row into the editors, then recalculates the differences so this
    ''' row's own amounts count as still available. For example, TotalExentaDebe 1000 with DEBE
    ''' lines summing 800, this one being 300, gives 1000 - 800 + 300 = 500 in TxtMoneda3. Only the
    ''' box pair of the row's movement gets values; the other pair is set to 0.
    ''' </summary>
    Private Sub CargarLineaDetalle()
        Dim l As Integer
        l = Me.dgDetalle.CurrentRowIndex
        Me.Label7.Tag = dtDetalle.Rows(l)("CODVENTA")
        TxtConta1.Tag = dtDetalle.Rows(l)("CODPLANCUENTA")
        TxtConta1.Text = dtDetalle.Rows(l)("NUMPLANCUENTA")
        Me.Label6.Text = dtDetalle.Rows(l)("DESPLANCUENTA")

        Dim importe As Decimal
        importe = dtDetalle.Rows(l)("IMPORTEEXENTA")
        TxtMoneda1.TextoSQL(importe)
        importe = dtDetalle.Rows(l)("IMPORTEGRAVADA")
        TxtMoneda2.TextoSQL(importe)

        Me.ComboBox1.Tag = dtDetalle.Rows(l)("MOVIMIENTO")
        Me.ComboBox1.Text = dtDetalle.Rows(l)("DESMOVIMIENTO")

        Me.TextBox1.Tag = dtDetalle.Rows(l)("CODTIPOGASTO")
        Me.TextBox1.Text = dtDetalle.Rows(l)("NUMTIPOGASTO")
        Me.Label2.Text = dtDetalle.Rows(l)("DESTIPOGASTO")

        Me.TextBox2.Tag = dtDetalle.Rows(l)("CODCENTRO")
        Me.TextBox2.Text = dtDetalle.Rows(l)("NUMCENTRO")
        Me.Label15.Text = dtDetalle.Rows(l)("DESCENTRO")

        Me.TextBox17.Tag = dtDetalle.Rows(l)("CODSUCURSAL")
        Me.TextBox17.Text = dtDetalle.Rows(l)("NUMSUCURSAL")
        ' The branch description is looked up again by number because dtDetalle stores none.
        Me.Label12.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)

        Dim ImporteExentaDebe As Decimal = 0
        Dim ImporteGravadaDebe As Decimal = 0
        Dim ImporteExentaHaber As Decimal = 0
        Dim ImporteGravadaHaber As Decimal = 0
        Dim ImporteExentaDebeAux As Decimal = 0
        Dim ImporteGravadaDebeAux As Decimal = 0
        Dim ImporteExentaHaberAux As Decimal = 0
        Dim ImporteGravadaHaberAux As Decimal = 0

        For lin = 0 To dtDetalle.Rows.Count - 1
            If dtDetalle.Rows(lin)("MOVIMIENTO") = 0 Then 'DEBE
                ImporteExentaDebeAux = ImporteExentaDebeAux + CDec(dtDetalle.Rows(lin)("IMPORTEEXENTA"))
                ImporteGravadaDebeAux = ImporteGravadaDebeAux + CDec(dtDetalle.Rows(lin)("IMPORTEGRAVADA"))
            Else 'HABER
                ImporteExentaHaberAux = ImporteExentaHaberAux + CDec(dtDetalle.Rows(lin)("IMPORTEEXENTA"))
                ImporteGravadaHaberAux = ImporteGravadaHaberAux + CDec(dtDetalle.Rows(lin)("IMPORTEGRAVADA"))
            End If
        Next

        If ComboBox1.Tag = 0 Then
            ImporteExentaDebe = TotalExentaDebe - ImporteExentaDebeAux + CDec(TxtMoneda1.Text)
            ImporteGravadaDebe = TotalGravadaDebe - ImporteGravadaDebeAux + CDec(TxtMoneda2.Text)
        Else
            ImporteExentaHaber = TotalExentaHaber - ImporteExentaHaberAux + CDec(TxtMoneda1.Text)
            ImporteGravadaHaber = TotalGravadaHaber - ImporteGravadaHaberAux + CDec(TxtMoneda2.Text)
        End If

        TxtMoneda3.TextoSQL(ImporteExentaDebe)
        TxtMoneda4.TextoSQL(ImporteGravadaDebe)
        TxtMoneda5.TextoSQL(ImporteExentaHaber)
        TxtMoneda6.TextoSQL(ImporteGravadaHaber)
	End Sub

	''' <summary>
	''' Clicking and reaching the link by keyboard (see TxtMoneda2_KeyPress) both add the line.
	''' </summary>
	Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        AgregarDetalle()
	End Sub
    Private Sub LinkLabel2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel2.Click
        EliminarLinea()
    End Sub

	Private Sub LinkLabel1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel1.Enter
		AgregarDetalle()
	End Sub

	''' <summary>
	''' Accept is refused while any of the four differences is positive; TxtMoneda4 at 0.01 alone
	''' blocks it. cmdAceptar sets DialogResult OK only after this check passes.
	''' </summary>
	Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
		If CDec(TxtMoneda3.Text) > 0 Or CDec(TxtMoneda4.Text) > 0 Or CDec(TxtMoneda5.Text) > 0 Or CDec(TxtMoneda6.Text) > 0 Then
			Principal.Mensaje("Existen diferencias", WinPopup1)
            ComboBox1.Focus()
			Exit Sub
		End If
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub
    ''' <summary>
    ''' Sums exempt and taxed amounts of DEBE and HABER lines separately and shows each target total
    ''' minus its sum. For example, TotalGravadaDebe 500 with DEBE taxed lines of 200 and 150 leaves
    ''' 150 in TxtMoneda4; an over-assigned total would show as a negative difference.
    ''' </summary>
    Private Sub Totales()

        Dim ImporteExenta As Decimal = 0
        Dim ImporteGravada As Decimal = 0
        Dim ImporteExentaDebe As Decimal = 0
        Dim ImporteGravadaDebe As Decimal = 0
        Dim ImporteExentaHaber As Decimal = 0
        Dim ImporteGravadaHaber As Decimal = 0

        For lin = 0 To dtDetalle.Rows.Count - 1
            ' MOVIMIENTO 0 is DEBE; any other value is counted as HABER.
            If dtDetalle.Rows(lin)("MOVIMIENTO") = 0 Then 'DEBE
                ImporteExentaDebe = ImporteExentaDebe + CDec(dtDetalle.Rows(lin)("IMPORTEEXENTA"))
				ImporteGravadaDebe = ImporteGravadaDebe + CDec(dtDetalle.Rows(lin)("IMPORTEGRAVADA"))
			Else 'HABER
				ImporteExentaHaber = ImporteExentaHaber + CDec(dtDetalle.Rows(lin)("IMPORTEEXENTA"))
				ImporteGravadaHaber = ImporteGravadaHaber + CDec(dtDetalle.Rows(lin)("IMPORTEGRAVADA"))
            End If
        Next

        ImporteExenta = (TotalExentaDebe - ImporteExentaDebe)
        ImporteGravada = (TotalGravadaDebe - ImporteGravadaDebe)
        ImporteExentaHaber = (TotalExentaHaber - ImporteExentaHaber)
        ImporteGravadaHaber = (TotalGravadaHaber - ImporteGravadaHaber)

		TxtMoneda3.TextoSQL(ImporteExenta)
		TxtMoneda4.TextoSQL(ImporteGravada)
		TxtMoneda5.TextoSQL(ImporteExentaHaber)
		TxtMoneda6.TextoSQL(ImporteGravadaHaber)

	End Sub
	''' <summary>
	''' Refills the two movement choices and defaults to HABER. Tag (0 DEBE, 1 HABER) is kept in
	''' step with the selection because AgregarDetalle reads Tag, not the text.
	''' </summary>
	Private Sub CargarComboBox()
		ComboBox1.Items.Clear()
		ComboBox1.Items.Add("DEBE")
		ComboBox1.Items.Add("HABER")
		ComboBox1.SelectedIndex = 1
		ComboBox1.Tag = 1

	End Sub
	''' <summary>
	''' Tag follows the chosen text when focus leaves. Choosing DEBE also clears the expense type,
	''' so the DEBE line passes a type key of 0.
	''' </summary>
	Private Sub ComboBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Validated
		If Me.ComboBox1.Text = "DEBE" Then
			ComboBox1.Tag = 0
			TextBox1.Tag = 0
            TextBox1.Text = ""
            Label2.Text = ""
		Else
			ComboBox1.Tag = 1
		End If

	End Sub
    ''' <summary>
    ''' An empty branch is accepted and leaves Tag unchanged. Otherwise the number is resolved to
    ''' CODSUCURSAL, where 0 means unknown and keeps focus here, and the description is shown in
    ''' Label12.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If TextBox17.Text.Length = 0 Then

        Else
                TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
                If TextBox17.Tag = 0 Then
                    Principal.Mensaje("Codigo no existe...Verifique!!!", WinPopup1)
                    TextBox17.Focus()
                Else
                    Label12.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
                End If
        End If
    End Sub
    ''' <summary>
    ''' Branch numbers may contain letters (including ñ and accented vowels), digits, space and /
    ''' &amp; # @; any other character is swallowed. The '*' key opens the branch search, and
    ''' cancelling it, which returns key 0, clears the branch.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        Dim CadenaCBarra
        CadenaCBarra = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "/" & "&" & "#" & "@" & "0123456789" & vbBack & vbCr & " " & "*"

        If InStr(CadenaCBarra, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()

            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox17.Tag = 0
                    TextBox17.Text = ""
                    Label12.Text = ""

                Else
                    TextBox17.Tag = Campo_clave_tablas
                    ' The displayed number is read back from SUCURSAL by key rather than taken
                    ' from Campo_numero_tablas.
                    TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                    Label12.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)

                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down continue the editor ring between the branch and the expense type.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox17.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to the expense type. The '*' key opens the cost-centre search, and a cancelled
    ''' search leaves the box unchanged.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label15.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The cost-centre code goes through the same dependent-code check as the expense type, and its
    ''' message feeds the popup.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        WinPopup1.WinPopupMensaje = sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptar, TextBox2, Label15, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo)
    End Sub

    ''' <summary>
    ''' Amount checks run in KeyPress, Validated and AgregarDetalle, not on each text change.
    ''' </summary>
    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    ''' <summary>
    ''' Adding is driven by LinkLabel1_Click and LinkLabel1_Enter.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

    End Sub

    Private Sub Label12_Click(sender As System.Object, e As System.EventArgs) Handles Label12.Click

    End Sub

    ''' <summary>
    ''' The movement Tag is synced in ComboBox1_Validated and CargarComboBox, not here, so a new
    ''' choice takes effect once focus leaves the box.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' TxtConta1.Tag changes only on Validated or after a '*' search, not while typing.
    ''' </summary>
    Private Sub TxtConta1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtConta1.TextChanged

    End Sub

    ''' <summary>
    ''' TextBox1.Tag and the proposed account are likewise refreshed only on Validated or after a
    ''' search.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Deletion is driven by LinkLabel2_Click.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

    End Sub
End Class
