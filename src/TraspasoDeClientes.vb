''' <summary>
''' Transfers clients from one seller record to another. Each of the two code boxes accepts only
''' characters found in StringCadena and opens a seller search when '*' is typed. When a box loses
''' focus, its code is checked by validacion_codigo_tabla_dependiente, and the result is shown
''' through Mensaje. A seller picked in the search has its key stored in the box's Tag, its number
''' in Text and its description in the label. Processing needs two different non-zero Tags and a Yes
''' in the confirmation dialog. It then calls TraspasarPorVendedores with both keys plus the user
''' and company codes, and resets the form.
''' </summary>
Public Class TraspasoDeClientes

    Dim sentCliente As New SentClientes.Clientes

    Private Sub TraspasoDeClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
    End Sub

    Private Sub txtDestino_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDestino.KeyPress
        Dim ascCodigo As Short
        ascCodigo = Asc(e.KeyChar)

        ' A character not found in StringCadena has its code set to 0, which marks the key as
        ' handled so it never reaches the box.
        If InStr(StringCadena, Chr(ascCodigo)) = 0 Then
            ascCodigo = 0
        Else
            If ascCodigo = 13 Then
                btnProcesar.Focus()
            End If
            If ascCodigo = 42 Then
                ' '*' opens the seller search. A non-zero Campo_clave_tablas means a row was
                ' picked. The '*' itself is swallowed whether or not anything was picked.
                Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    txtDestino.Tag = Campo_clave_tablas
                    txtDestino.Text = Campo_numero_tablas
                    lblDestino.Text = Campo_descripcion_tablas
                End If
                ascCodigo = 0
            End If
        End If
        If ascCodigo = 0 Then CType(e, System.Windows.Forms.KeyPressEventArgs).Handled = True
    End Sub

    Private Sub txtOrigen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOrigen.KeyPress
        Dim ascCodigo As Short
        ascCodigo = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(ascCodigo)) = 0 Then
            ascCodigo = 0
        Else
            ' Follows the same flow as txtDestino, except that Enter moves on to txtDestino
            ' instead of the process button.
            If ascCodigo = 13 Then
                txtDestino.Focus()
            End If
            If ascCodigo = 42 Then
                Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    txtOrigen.Tag = Campo_clave_tablas
                    txtOrigen.Text = Campo_numero_tablas
                    lblOrigen.Text = Campo_descripcion_tablas
                End If
                ascCodigo = 0
            End If
        End If
        If ascCodigo = 0 Then CType(e, System.Windows.Forms.KeyPressEventArgs).Handled = True
    End Sub

    Private Sub Limpiar()
        lblOrigen.Text = ""
        txtOrigen.Text = ""
        ' Tags are reset to an empty string, which Val reads as 0, so processing is refused until
        ' both sellers are chosen again.
        txtOrigen.Tag = ""
        lblDestino.Text = ""
        txtDestino.Text = ""
        txtDestino.Tag = ""
        txtOrigen.Focus()
    End Sub

    Private Sub btnProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcesar.Click
        ' Both sellers must be set and must differ. The same key on both sides is rejected
        ' silently, with no message.
        If Val(txtOrigen.Tag) <> 0 And Val(txtDestino.Tag) <> 0 And Val(txtOrigen.Tag) <> Val(txtDestino.Tag) Then
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "¿Seguro que desea traspasar los clientes de este vendedor?"
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.Yes Then
                ProcesarTraspaso()
                Mensaje("Traspaso finalizado..")
                Limpiar()
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here
            ' whatever the answer was.
            frm.Dispose()
        End If
    End Sub

    Private Sub ProcesarTraspaso()
        sentCliente.TraspasarPorVendedores(txtOrigen.Tag, txtDestino.Tag, UsuCodigo, EmpCodigo)
    End Sub

    Private Sub txtOrigen_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOrigen.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(btnProcesar, txtOrigen, lblOrigen, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))
    End Sub

    Private Sub txtDestino_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDestino.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(btnProcesar, txtDestino, lblDestino, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TraspasoDeClientes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' The Escape character's code, 27, equals Keys.Escape, so pressing Escape closes the form.
        If AscW(e.KeyChar) = Keys.Escape Then Me.Close()
    End Sub
End Class
