' Adds validated detail lines to a transfer and prepares the form for new or modified receipts.
' agregarDetalle checks the entered quantity, cost, limit and expiry before rebuilding the grid
' bound to detTransferencias; for certain product lines it locks the form and opens an extra entry
' panel. txtFocus works as a text-keyed dispatcher: its GotFocus handler reads a marker string to
' choose between agregarDetalle, agregarNuevoDetalle or just refocusing. Nuevo sets that marker
' and resets the form. Modificar checks dates against the period and the receipt's validity, then
' switches the save button to modify mode.
#Region "Imports"

Imports System.Data.OleDb
Imports Funcion
Imports BD
#End Region

Partial Public Class Transferencias
    Inherits System.Windows.Forms.Form


#Region " Código generado por el Diseñador de Windows Forms "
#End Region

#Region "Variables"

    'variables para la impresion del comprobante
    'variables para verificar el stock
#End Region

#Region "Procedimientos"

    ''' <summary>
    ''' Each validation failure shows a message, moves focus and exits before the table or grid is
    ''' touched, so a rejected line leaves detTransferencias unchanged.
    ''' </summary>
    Sub agregarDetalle()
        'Verifico el codigo del Producto
        If TextBox6.Text = "" Then
            Mensajes("El codigo ingresado no existe")
            TextBox6.Focus()
            Exit Sub
        End If

        'Verifico el cantidad logica y el costo del producto.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0

        ' Blank quantity and cost were turned into 0 just above, so CDbl cannot fail on empty
        ' text; a zero in either field stops the add.
        If CDbl(TxtMoneda3.Text) = 0 Then
            Mensajes("Ingrese la cantidad")
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If CDbl(TxtMoneda4.Text) = 0 Then
            Mensajes("Atención...No ha ingresado el Costo")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        'SI EL PRODUCTO LLEGA A TENER UN LIMITE.
        If TxtMoneda9.Text = "" Then TxtMoneda9.Text = 0
        ' The limit applies only when cantidadmaxima is not "0". For example, quantity 12 against
        ' a limit of 10 in TxtMoneda9 is rejected.
        If cantidadmaxima <> "0" Then
            If CDec(TxtMoneda3.Text) > CDec(TxtMoneda9.Text) Then
                Mensajes("El Límite de Cantidad que tiene " & Label3.Text & " es de unid. :" & TxtMoneda9.Text & " ")
                txtFocus.Text = "nolimpia"
                TextBox6.Focus()
                Exit Sub
            End If
        End If

        'Parte que verifica el manejo de vencimientos
        If manejavenc = 1 Then
            Dim j As Integer
            ' The loop runs from 1 to Count, so rows are read at j - 1. A duplicate needs both the
            ' same code and the same expiry as Fecha3, so the same product with another expiry
            ' date is accepted.
            For j = 1 To detTransferencias.Rows.Count
                If detTransferencias.Rows.Item(j - 1).Item("Codigo") = TextBox6.Text And Fecha3.Text = detTransferencias.Rows(j - 1).Item("vencimiento") Then
                    Mensajes("Este producto ya fue ingresado")
                    TextBox6.Focus()
                    Exit Sub
                End If
            Next
        End If

        ' The table and grid are rebuilt only after every check has passed, then rebound and
        ' restyled.
        MakeDataSet()

        dgDetalle.DataSource = detTransferencias

        MakeDataStyle()

        'Estado de habilitación de textbox
        If detTransferencias.Rows.Count > 0 Then
            ' Once any row exists, the header fields become read-only so they cannot change under
            ' existing lines; with no rows the grid is unbound and its styles cleared.
            TextBox5.ReadOnly = True
            TxtMoneda1.ReadOnly = True
            TxtMoneda2.ReadOnly = True

        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        ' Quantity and product id are copied before limpiarDetalle clears the inputs, so they
        ' remain available after the fields are reset.
        CantidadAux = CDec(TxtMoneda3.Text)
        CodigoProducto = CLng(TextBox6.Tag)

        limpiarDetalle()


        ' Selects the last row, column 0; with 3 rows the current cell becomes row 2.
        Dim a As Integer = detTransferencias.Rows.Count - 1
        Dim celdaactual As New DataGridCell(a, 0)
        dgDetalle.CurrentCell = celdaactual

        ' Line codes are compared with Val, so "007" matches "7". The card branch is skipped when
        ' the product Tag equals Principal.CARGAEXPRES. These three checks are separate Ifs, and
        ' each one that matches disables the main controls and opens its own panel with a cleared,
        ' focused input.
        If Val(CodigoLinea.Text.Trim) = Val(CodLineaTarjeta) And TextBox6.Tag <> Principal.CARGAEXPRES Then
            Mensajes("Estas Ingresando la Linea Tarjeta...")
            Call DeshabilitarPaneles()
            Panel1.Visible = True
            TextBox9.Text = ""
            TextBox20.Text = ""
            TextBox9.Enabled = True
            TextBox20.Enabled = True
            TextBox9.Focus()
        End If

        If Val(CodigoLinea.Text.Trim) = Val(CodLineaDsn) Then
            Mensajes("Estas Ingresando la Linea Aparatos")
            Call DeshabilitarPaneles()
            Panel7.Visible = True
            TextBox21.Text = ""
            TextBox21.Enabled = True
            TextBox21.Focus()
        End If

        If Val(CodigoLinea.Text.Trim) = Val(CodLineaSimCard) Then
            Mensajes("Estas Ingresando la Linea SIMCARD")
            Call DeshabilitarPaneles()
            Panel8.Visible = True
            TextBox22.Text = ""
            TextBox22.Enabled = True
            TextBox22.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Disables the header, the detail inputs, the grid, Panel2 and the three show buttons, so only
    ''' the panel just opened accepts input.
    ''' </summary>
    Private Sub DeshabilitarPaneles()
        TextBox1.Enabled = False
        TextBox2.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        TextBox5.Enabled = False
        Fecha1.Enabled = False
        TxtMoneda1.Enabled = False
        TxtMoneda2.Enabled = False
        TextBox6.Enabled = False
        TextBox7.Enabled = False
        TxtMoneda3.Enabled = False
        TxtMoneda4.Enabled = False
        TxtMoneda5.Enabled = False
        TxtMoneda6.Enabled = False
        TxtMoneda7.Enabled = False
        dgDetalle.Enabled = False
        Panel2.Enabled = False
        cmdMostrarTPY.Enabled = False
        CmdMostrarESN.Enabled = False
        cmdMostrarSimcard.Enabled = False

    End Sub

    ''' <summary>
    ''' Re-enables exactly the controls that DeshabilitarPaneles turns off.
    ''' </summary>
    Private Sub HabilitarPaneles()
        TextBox1.Enabled = True
        TextBox2.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox5.Enabled = True
        Fecha1.Enabled = True
        TxtMoneda1.Enabled = True
        TxtMoneda2.Enabled = True
        TextBox6.Enabled = True
        TextBox7.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda5.Enabled = True
        TxtMoneda6.Enabled = True
        TxtMoneda7.Enabled = True
        dgDetalle.Enabled = True
        Panel2.Enabled = True
        cmdMostrarTPY.Enabled = True
        CmdMostrarESN.Enabled = True
        cmdMostrarSimcard.Enabled = True
    End Sub

    ''' <summary>
    ''' The Ifs test the current Text in sequence. "linea" is first rewritten to
    ''' "agregarNuevoDetalle()", so the second If also matches, and one focus event runs
    ''' agregarDetalle and then agregarNuevoDetalle.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            Call agregarDetalle()
            TextBox6.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            Call agregarNuevoDetalle()
            TextBox6.Focus()
        End If

        If txtFocus.Text = "nolimpiar" Then
            TextBox6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Draws a six-segment outline around control a, reading Location, Width and Height through
    ''' late binding on Object. For a control at (100,50) with width 80, Linea2 runs from (98,69)
    ''' with width 84, and Linea6 sits at (98,25) with width 64. All segments are shown or hidden
    ''' together by Mostrar.
    ''' </summary>
    Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)

    End Sub

    ''' <summary>
    ''' Resets the form for a new receipt. Setting the marker means the next txtFocus focus calls
    ''' agregarNuevoDetalle, and MakeTable gives detail lines a fresh table.
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        DesHabilitarShow()
        txtFocus.Text = "agregarNuevoDetalle()"
        Estado = 0
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"

        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        MakeTable()

        ' SucCodigo fills three places: the Tag gets the code, the Text gets the branch number and
        ' Label2 gets the description.
        TextBox1.Tag = SucCodigo
        TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)

        TextBox1.Focus()

    End Sub

    Private Sub Modificar()
        ' "0" in either period value means no period is configured. Every failure re-enables
        ' cmdCancelar and exits before the confirmation dialog.
        If (PERIODO1 <> "0") And (PERIODO2 <> "0") Then
            FechaPeriodo1 = PERIODO1
            FechaPeriodo2 = PERIODO2
            FECHA = Fecha1.Text
            If (FECHA < FechaPeriodo1) Or (FECHA > FechaPeriodo2) Then
                Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Mensajes("No se cuenta con el periodo de validez de comprobantes")
            cmdCancelar.Enabled = True
            Exit Sub
        End If
        If TextBox3.Text = "TR" Then
            ' The condition selects an active range whose RANGO1..RANGO2 contains the receipt
            ' number in TextBox4; for example, 150 falls in 100-200. A result of "0" is treated as
            ' no validity date.
            validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)
            If validez <> "0" Then
                FechaValidez = CDate(validez)
                HOY = Fecha1.Text
                If FechaValidez < HOY Then
                    Mensajes("El timbrado del comprobante ya vencio")
                    cmdCancelar.Enabled = True
                    Exit Sub
                End If
            Else
                Mensajes("El comprobante no tiene fecha de validez")
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        End If

        FEC_TEM1 = Fecha1.Text

        Dim a As New frmMensaje
        a.lblMensaje.Text = "Desea Modificar el Comprobante"

        a.ShowDialog()
        ' Only on Yes are the buttons disabled, the header locked (when lines exist) and the
        ' caption switched to modify mode. The dialog is disposed in either case.
        If a.DialogResult = DialogResult.Yes Then
            DeshabilitarBotones()

            If detTransferencias.Rows.Count > 0 Then
                TextBox5.ReadOnly = True
                TxtMoneda1.ReadOnly = True
                TxtMoneda2.ReadOnly = True
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If

            Me.cmdGrabar.Text = "&Grabar Mod."
            TextBox1.Focus()
        End If

        a.Dispose()
    End Sub

#End Region

End Class
