' A Windows form that collects optional from/to ranges for a sales statistic grouped by seller,
' checks them, turns them into an SQL filter and opens the result as a Crystal report.
' Validaciones rejects any pair whose "to" value sorts before its "from" value, and any dates in
' different years. ArmarCondicion rebuilds the shared condicion field from the same boxes.
' infEstadisticoVentas then passes that field, the descriptive labels and the radio-button flags
' to informe.infEstadisticoVentasVendedor and shows the report in a maximized VerInformes window.
' The keyboard handlers for the voucher-type boxes limit keystrokes, open a "*" lookup and move
' focus with the arrow keys.
Partial Public Class EstadisticoVentasVendedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ArmarCondicion pairs these boxes as from/to: TextBox9/10 branch, 13/14 seller, 15/16 seller
    ''' type, 17/18 voucher type, 1/2 bar code, 20/21 and 5/6 line, 3/4 family, 7/8 category, 11/12
    ''' measure.
    ''' </summary>
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    ''' <summary>
    ''' Fecha1 is the start and Fecha2 the end of the sale-date range; either may be left empty.
    ''' </summary>
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' The text of this box goes to the report as its own argument and plays no part in condicion.
    ''' </summary>
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' When checked, infEstadisticoVentas sends SinDetalle = 0 to the report; otherwise 1.
    ''' </summary>
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    ''' <summary>
    ''' When checked, infEstadisticoVentas sends Analitico = 0 to the report; otherwise 1.
    ''' </summary>
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Holds the filter text last built by ArmarCondicion, as a chain of clauses that each begin
    ''' with "AND ". An empty string means no filter. infEstadisticoVentas reads it as it stands, so
    ''' ArmarCondicion must run first or the report gets a stale or empty filter.
    ''' </summary>
    Dim condicion As String

#End Region

    ''' <summary>
    ''' Checks each from/to pair only when both boxes hold text, and stops at the first failure: it
    ''' shows a message, focuses the "to" box and returns False. A pair with one empty side always
    ''' passes.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' The two Text values are compared as strings, character by character, not as numbers,
            ' so "B" < "A" fails while "A" to "B" passes.
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox10.Focus()
                Return False
            End If
        End If

        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length <> 0 Then
            If TextBox14.Text < TextBox13.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox14.Focus()
                Return False
            End If
        End If

        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            If TextBox16.Text < TextBox15.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox16.Focus()
                Return False
            End If
        End If

        If TextBox20.Text.Length <> 0 And TextBox21.Text.Length <> 0 Then
            If TextBox21.Text < TextBox20.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox21.Focus()
                Return False
            End If
        End If

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If

        ' Each date check runs only when both FechaCadena values are non-empty, so a single
        ' open-ended date passes.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Both dates must fall in the same calendar year. For example, mid-December to early
            ' January of the next year is rejected even though the span is only a few weeks.
            If Fecha1.FechaDate.Year <> Fecha2.FechaDate.Year Then
                Mensaje("El rango máximo entre fechas debe ser de un año", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If

        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            If TextBox12.Text < TextBox11.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox12.Focus()
                Return False
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' Doubles every single quote, so O'Hara becomes O''Hara and stays inside the quoted SQL
    ''' literal that ArmarCondicion wraps around it.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' For each filter it adds a range clause when both boxes are filled, a "&gt;=" clause when
    ''' only "from" is filled, and a "&lt;=" clause when only "to" is filled. Empty pairs add
    ''' nothing. Because every clause starts with "AND", the result can only follow an existing
    ''' predicate.
    ''' </summary>
    Private Sub ArmarCondicion()


        ' Resets the shared field on every call, so clauses never pile up across repeated report
        ' requests. Condicion and condicion are the same field, since Visual Basic names ignore
        ' case.
        Condicion = ""
        'SUCURSAL
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            Condicion = Condicion & "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & TextoSql(TextBox10.Text) & "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            Condicion = Condicion & "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            Condicion = Condicion & "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox10.Text) & "' "
        End If

        'VENDEDOR
        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length <> 0 Then
            Condicion = Condicion & "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox13.Text) & "' AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox14.Text) & "' "
        End If

        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length = 0 Then
            Condicion = Condicion & "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox13.Text) & "'"
        End If
        If TextBox13.Text.Length = 0 And TextBox14.Text.Length <> 0 Then
            Condicion = Condicion & "AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox14.Text) & "' "
        End If

        'TIPO DE VENDEDOR
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            Condicion = Condicion & "AND TCL.NUMTIPOVENDEDOR >= '" & TextoSql(TextBox15.Text) & "' AND TCL.NUMTIPOVENDEDOR <= '" & TextoSql(TextBox16.Text) & "' "
        End If

        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0 Then
            Condicion = Condicion & "AND TCL.NUMTIPOVENDEDOR >= '" & TextoSql(TextBox15.Text) & "'"
        End If
        If TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0 Then
            Condicion = Condicion & "AND TCL.NUMTIPOVENDEDOR <= '" & TextoSql(TextBox16.Text) & "' "
        End If

        'TIPO DE COMPROBANTE
        If TextBox17.Text.Length <> 0 And TextBox18.Text.Length <> 0 Then
            Condicion = Condicion & "AND TC.NUMTIPOCOMPRO >= '" & TextoSql(TextBox17.Text) & "' AND TC.NUMTIPOCOMPRO <= '" & TextoSql(TextBox18.Text) & "' "
        End If

        If TextBox17.Text.Length <> 0 And TextBox18.Text.Length = 0 Then
            Condicion = Condicion & "AND TC.NUMTIPOCOMPRO >= '" & TextoSql(TextBox17.Text) & "'"
        End If
        If TextBox17.Text.Length = 0 And TextBox18.Text.Length <> 0 Then
            Condicion = Condicion & "AND TC.NUMTIPOCOMPRO <= '" & TextoSql(TextBox18.Text) & "' "
        End If
        'PRODUCTO
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            Condicion = Condicion & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & TextoSql(TextBox2.Text) & "' "
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            Condicion = Condicion & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            Condicion = Condicion & "AND P.CODIGOBARRA <= '" & TextoSql(TextBox2.Text) & "' "
        End If
        'LINEA 0
        If TextBox20.Text.Length <> 0 And TextBox21.Text.Length <> 0 Then
            ' The TextBox20/21 pair and the TextBox5/6 pair below both constrain L.NUMLINEA. If
            ' both pairs are filled, both clauses are ANDed, and a row must satisfy both ranges.
            Condicion = Condicion & "AND L.NUMLINEA >= '" & TextoSql(TextBox20.Text) & "' AND L.NUMLINEA <= '" & TextoSql(TextBox21.Text) & "' "
        End If

        If TextBox20.Text.Length <> 0 And TextBox21.Text.Length = 0 Then
            Condicion = Condicion & "AND L.NUMLINEA >= '" & TextoSql(TextBox20.Text) & "'"
        End If
        If TextBox20.Text.Length = 0 And TextBox21.Text.Length <> 0 Then
            Condicion = Condicion & "AND L.NUMLINEA <= '" & TextoSql(TextBox21.Text) & "' "
        End If

        'FAMILIA 2
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            Condicion = Condicion & "AND F.NUMFAMILIA >= '" & TextoSql(TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & TextoSql(TextBox4.Text) & "' "
        End If

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            Condicion = Condicion & "AND F.NUMFAMILIA >= '" & TextoSql(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            Condicion = Condicion & "AND F.NUMFAMILIA <= '" & TextoSql(TextBox4.Text) & "' "
        End If
        'LINEA 1
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            Condicion = Condicion & "AND L.NUMLINEA >= '" & TextoSql(TextBox5.Text) & "' AND L.NUMLINEA <= '" & TextoSql(TextBox6.Text) & "' "
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            Condicion = Condicion & "AND L.NUMLINEA >= '" & TextoSql(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            Condicion = Condicion & "AND L.NUMLINEA <= '" & TextoSql(TextBox6.Text) & "' "
        End If
        'RUBRO 3
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            Condicion = Condicion & "AND R.NUMRUBRO >= '" & TextoSql(TextBox7.Text) & "' AND R.NUMRUBRO <= '" & TextoSql(TextBox8.Text) & "' "
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            Condicion = Condicion & "AND R.NUMRUBRO >= '" & TextoSql(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            Condicion = Condicion & "AND R.NUMRUBRO <= '" & TextoSql(TextBox8.Text) & "' "
        End If
        'FECHA

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Adds 00:00:00 to the start date and 23:59:59 to the end date, so every sale on the
            ' last day is included. With both dates equal, the filter covers that whole single
            ' day.
            Condicion = Condicion & "AND V.FECHAVENTA  >= CAST('" & TextoSql(Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) AND V.FECHAVENTA <= CAST('" & TextoSql(Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            Condicion = Condicion & "AND V.FECHAVENTA >= CAST('" & TextoSql(Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            Condicion = Condicion & "AND V.FECHAVENTA <= CAST('" & TextoSql(Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "
        End If

        'MEDIDA
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            Condicion = Condicion & "AND U.NUMMEDIDA >= '" & TextoSql(TextBox11.Text) & "' AND U.NUMMEDIDA <= '" & TextoSql(TextBox12.Text) & "' "
        End If

        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            Condicion = Condicion & "AND U.NUMMEDIDA >= '" & TextoSql(TextBox11.Text) & "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            Condicion = Condicion & "AND U.NUMMEDIDA <= '" & TextoSql(TextBox12.Text) & "' "
        End If
    End Sub

    ''' <summary>
    ''' Builds a new report object and a new viewer on every call, loads the report with the data
    ''' returned by informe.infEstadisticoVentasVendedor, and shows the viewer without blocking.
    ''' </summary>
    Private Sub infEstadisticoVentas()
        ' Orden1, Detallado and UnaPagina are fixed at 0, 1 and 1 here. Graficos is never
        ' assigned, so it is passed as the Byte default of 0.
        Dim Orden1 As Byte = 0
        Dim Detallado As Byte = 1
        Dim SinDetalle As Byte
        Dim Analitico As Byte
        If RadioButton3.Checked = True Then
            SinDetalle = 0
        Else
            SinDetalle = 1
        End If
        If RadioButton1.Checked = True Then
            Analitico = 0
        Else
            Analitico = 1
        End If
        Dim UnaPagina As Byte = 1
        Dim Graficos As Byte
        Ver = New VerInformes
        reporte = New Reportes.infEstadisticoVentasVendedor
        ' The arguments are positional. The label texts, both date strings, the currency text and
        ' condicion must stay in this order to match the parameters of
        ' infEstadisticoVentasVendedor.
        reporte.SetDataSource(informe.infEstadisticoVentasVendedor(Label18.Text, Label20.Text, Label26.Text, Label28.Text, Label30.Text, Label32.Text, Label44.Text, Label45.Text, _
       PRODUCTO1, Label6.Text, Label8.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label21.Text, _
       TxtMoneda1.Text, canDecimales, condicion, Orden1, Detallado, SinDetalle, Analitico, Graficos, UnaPagina))
        ' Hides the group tree so the report takes the whole viewer area.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False

        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub


    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub

    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub TextBox17_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        ' Passes the box, Label36 and the voucher-type table and column names, with EmpCodigo, to
        ' funcion.descripcion_rango, and hands whatever it returns straight to Mensaje. This runs
        ' each time the box passes validation on leaving it.
        Mensaje(funcion.descripcion_rango(TextBox17, Label36, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        ' Same lookup as for TextBox17, but tied to the "to" box and Label37.
        Mensaje(funcion.descripcion_rango(TextBox18, Label37, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Any character not found in StringCadena is set to 0 and swallowed. Enter moves to TextBox18
    ''' only if StringCadena contains character 13, because the ElseIf is reached only for allowed
    ''' characters.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox18.Focus()
        End If
        ' An asterisk (42) opens the Buscar_Tabla lookup on TIPOCOMPROBANTE, but only when
        ' StringCadena allows it. Otherwise it was already zeroed above.
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de COMPROBANTE", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of "0" means nothing was chosen, and the box keeps its old text, tag and
            ' label. Otherwise the key goes to Tag, the number to Text and the description to
            ' Label36.
            If Campo_clave_tablas <> "0" Then
                TextBox17.Tag = Campo_clave_tablas
                TextBox17.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            ' Zeroing the key here keeps the asterisk from being typed into the box after the
            ' lookup.
            KeyAscii = 0
        End If
        ' Marking the event handled is what actually drops a rejected key or a consumed asterisk.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub

    ''' <summary>
    ''' Same filtering and "*" lookup as TextBox17, but Enter moves focus to cmdMostrar and a chosen
    ''' entry fills TextBox18 and Label37.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            cmdMostrar.Focus()

        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de COMPROBANTE", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox18.Tag = Campo_clave_tablas
                TextBox18.Text = Campo_numero_tablas
                Label37.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    ''' <summary>
    ''' Up and Down move between boxes: Up goes back to TextBox12, Down goes on to TextBox18.
    ''' Marking the event handled stops the arrow key from also reaching the text box.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox18.Focus()
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Up returns to TextBox17. Down wraps around to TextBox9, the branch "from" box, which is the
    ''' first filter that ArmarCondicion reads.
    ''' </summary>
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True

        End Select
    End Sub

End Class
