Imports System.xml
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Funcion
Imports bd.Cjbd
Imports SentOTTelecel.Orden
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports rows from a worksheet range, each holding a barcode in the first column and a serial
    ''' in the second. Rows whose barcode matches an existing detail line raise its quantity by one,
    ''' and other rows go through the same handlers as manual entry. The message at the end reports
    ''' how many serials were counted as loaded and how many were not.
    ''' </summary>
    Private Sub LeerArchivo(ByVal libro As String, ByVal hoja As String, ByVal rango As String)
        Dim pro As Long
        Dim lineaEncontrada As Long
        Dim i As Integer = 0
        Dim y As Integer = 0
        Dim noIngresados As Integer = 0
        Dim detalleS As DataTable = SentOrdenTrabajo.Importar(libro, hoja, rango)
        CONT = 0
        noIngresados = 0
        Try
            If detalleS.Rows.Count > 0 Then
                For i = 0 To detalleS.Rows.Count - 1
                    ' Rows with a null barcode are skipped entirely and appear in neither count.
                    If Not IsDBNull(detalleS.Rows(i)(0)) Then
                        If IsDBNull(detalleS.Rows(i)(0)) Then
                            codigoBarraImportado = ""
                        Else
                            codigoBarraImportado = detalleS.Rows(i)(0)
                            ' The barcode is cut to 25 characters and the serial to 80, and
                            ' apostrophes become backticks before either value reaches the
                            ' lookups.
                            If codigoBarraImportado.Trim.Length > 25 Then
                                codigoBarraImportado = Funcion.Cadenas.Truncar(codigoBarraImportado, 25)
                            End If
                            codigoBarraImportado = codigoBarraImportado.Replace("'", "`")
                        End If
                        If IsDBNull(detalleS.Rows(i)(1)) Then
                            serieImportada = ""
                        Else
                            serieImportada = detalleS.Rows(i)(1)
                            If serieImportada.Trim.Length > 80 Then
                                serieImportada = Funcion.Cadenas.Truncar(serieImportada, 80)
                            End If
                            serieImportada = serieImportada.Replace("'", "`")
                        End If
                        pro = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", codigoBarraImportado, "" & EmpCodigo)
                        marca = False
                        For y = 0 To detAjustes.Rows.Count - 1

                            ' Only the first detail line with this barcode is updated, so a
                            ' barcode repeated in the sheet adds one per occurrence to that single
                            ' line, for example three rows give a quantity of the old value plus
                            ' 3.
                            If detAjustes.Rows(y)("codigo") = codigoBarraImportado Then
                                lineaEncontrada = y
                                Dim cant As Decimal = detAjustes.Rows(y)("Cantidad")
                                Dim cantp As Decimal = 1
                                TxtMoneda3.Text = cant + cantp
                                detAjustes.Rows(y)("Cantidad") = TxtMoneda3.Text
                                marca = True
                                Exit For
                            End If
                        Next
                        ' An unmatched barcode is typed into TextBox9 and its Validated handler is
                        ' called directly with Nothing arguments, then the quantity is set to 1
                        ' and validated the same way.
                        If marca = False Then
                            marca = True
                            TextBox9.Text = codigoBarraImportado
                            TextBox9_Validated(Nothing, Nothing)
                            TxtMoneda3.Text = 1
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)

                            TxtMoneda3_Validated(Nothing, Nothing)
                            txtFocus.Text = "linea"

                            ' Because txtFocus is reassigned inside the first block, the second
                            ' condition is then true, so agregarDetalle and agregarNuevoDetalle
                            ' both run for every new line.
                            If txtFocus.Text = "linea" Then
                                txtFocus.Text = "agregarNuevoDetalle()"
                                agregarDetalle()
                                TextBox9.Focus()
                            End If
                            If txtFocus.Text = "agregarNuevoDetalle()" Then
                                agregarNuevoDetalle()
                                TextBox9.Focus()
                            End If

                        End If
                        ' The serial is passed through TextBox21's Validated handler, which relies
                        ' on TextBox9.Tag still holding the product chosen for this row.
                        EstadoDetalle6 = 0
                        TextBox21.Text = serieImportada
                        TextBox21_Validated(Nothing, Nothing)
                        ' A lookup result above 0 against EQUIPOSSTOCK for this serial and product
                        ' counts the row as not entered; any other result counts it as loaded.
                        If funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN", TextBox21.Text.Trim & "'AND  CODPRODUCTO = " & TextBox9.Tag & "  AND ESTADO = 0 ----", "" & EmpCodigo) > 0 Then
                            noIngresados = noIngresados + 1
                        Else
                            CONT = CONT + 1
                        End If
                    End If
                Next
                If CONT >= 0 Then
                    MessageBox.Show("Fueron cargados " & CONT & " registros.. y  " & noIngresados & " No fueron ingresados ")
                    CONT = 0
                End If
            Else
                Mensaje("No hay registros.. que procesar.. verifique..")
            End If

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Linea holds the selected detail line as a one-based number, and 0 means no line is selected,
    ''' so nothing is deleted.
    ''' </summary>
    Private Sub EliminarDetalleSinSerie()
        Dim lineaBorrar, n As Integer
        If Me.Linea Then
            lineaBorrar = Me.Linea - 1
            Me.Linea = 0
            Try
                detAjustes.Rows(lineaBorrar).Delete()
            Catch ex As Exception
                Mensaje("Seleccione una linea!", Me.WinPopup1)
            End Try
            ' Lin is renumbered from 1 so that line numbers stay consecutive after the removal.
            For n = 0 To detAjustes.Rows.Count - 1
                detAjustes.Rows(n)("Lin") = n + 1
            Next
            EstadoDetalle = 0
            MakeTotales()
            limpiarDetalle()
        End If
        ' While detail lines remain, the grid moves to the last row and the adjustment type stays
        ' locked; once it is empty, the type can be chosen again.
        If Not detAjustes.Rows.Count = 0 Then
            dgDetalle.DataSource = detAjustes
            Dim dgc As New DataGridCell(detAjustes.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = dgc
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
        End If
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
    End Sub
End Class
