Imports System.Data.SqlClient
Imports SentAjustes.Ajustes


Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

#End Region


#Region "TELECEL TPY"
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim dec As Long
        Dim SaldoStockTpy As Decimal
        Dim inicio As Long
        Dim NumTPYExistente As String
        Dim fin As Long

        Dim cont As Long

        Dim index As Long

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''alta
        If Not RadioButton1.Checked = True Then

            If TextBox5.Text.Trim.Length > 0 Then
                'Validar la Existencia de tpy la primera vez
                If funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND ESTADO = 0 AND  CODPRODUCTO = " & TextBox9.Tag & " ----- ", "", "") > 0 Then
                    'validar si el tpy pertenece a la sucursal 
                    TextBox5.Tag = funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & TextBox2.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo)
                    If TextBox5.Tag = 0 Then Mensaje("Tpy Nº " & TextBox5.Text.Trim & "  no pertenece a la Sucursal " & Label1.Text, WinPopup1) : TextBox5.Focus() : Exit Sub
                Else
                    Mensaje("Tpy Nº " & TextBox5.Text.Trim & " no existe o no se encuentra en la Sucursal " & Label1.Text, WinPopup1) : TextBox5.Focus() : Exit Sub
                End If

                SaldoStockTpy = 0
                'buscamos la cantidad en la ventana
                If TextBox5.Text.Trim.Length > 0 And TextBox20.Text.Trim.Length = 0 And EstadoDetalle8 = ESt_Detalle.Llenar Then
                    'si es un estado llenar cargamos en la lista yasignamos la cantidad llenada en cantidad
                    If IsNumeric(TextBox5.Text.Trim) Then

                        Me.detTarjetas.DefaultView.RowFilter = "CodProducto = " & Me.TextBox9.Tag & " "
                        'BUSCAR EN LA LISTA SI YA CARGAMOS EL PRODUCTO TPY QUE ESTAMOS QUERIENDO CARGAR
                        For cont = 0 To Me.detTarjetas.DefaultView.Count - 1

                            SaldoStockTpy = SaldoStockTpy + Me.detTarjetas.DefaultView(cont).Item("Cantidad")

                        Next
                        'QUITAMOS EL FILTRO
                        Me.detTarjetas.DefaultView.RowFilter = ""

                        'ASIGNAR LA CANTIDAD
                        TextBox20.Text = Val(TextBox5.Text) + (CantidadAux - 1 - (SaldoStockTpy))

                        'PARA QUE COINCIDA EN NRO DE CARACTERES
                        If TextBox20.Text.Trim.Length <> TextBox5.Text.Trim.Length Then
                            'AGREGAR UN CARACTER
                            For dec = 1 To TextBox5.Text.Trim.Length - TextBox20.Text.Trim.Length
                                TextBox20.Text = "0" & TextBox20.Text
                            Next

                        End If

                    End If
                End If
            End If

        Else    ' MODIFICACION Y BAJAS 
            If TextBox5.Text.Trim.Length > 0 Then
                'Validar la Existencia de tpy la primera vez
                If funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY", TextBox5.Text.Trim.Replace("'", "''") & "' AND  CODPRODUCTO = " & TextBox9.Tag & " AND ESTADO = 0 ----", EmpCodigo) > 0 Then Mensaje("Número de Tpy ya se encuentra cargado en el Stock de Tpy...", WinPopup1) : TextBox5.Focus() : Exit Sub
            End If
            SaldoStockTpy = 0
            'buscamos la cantidad en la ventana
            If TextBox5.Text.Trim.Length > 0 And TextBox20.Text.Trim.Length = 0 And EstadoDetalle8 = ESt_Detalle.Llenar Then
                'si es un estado llenar cargamos en la lista yasignamos la cantidad llenada en cantidad
                If IsNumeric(TextBox5.Text.Trim) Then

                    Me.detTarjetas.DefaultView.RowFilter = "CodProducto = " & Me.TextBox9.Tag & " "
                    'BUSCAR EN LA LISTA SI YA CARGAMOS EL PRODUCTO TPY QUE ESTAMOS QUERIENDO CARGAR
                    For cont = 0 To Me.detTarjetas.DefaultView.Count - 1

                        SaldoStockTpy = SaldoStockTpy + Me.detTarjetas.DefaultView(cont).Item("Cantidad")

                    Next
                    'QUITAMOS EL FILTRO
                    Me.detTarjetas.DefaultView.RowFilter = ""

                    'ASIGNAR LA CANTIDAD
                    TextBox20.Text = Val(TextBox5.Text) + (CantidadAux - 1 - SaldoStockTpy)

                    If TextBox20.Text.Length > 0 Then
                        NumTPYExistente = ""
                        inicio = Val(TextBox5.Text)
                        fin = Convert.ToInt64(CDec(TextBox20.Text))


                        For index = inicio To fin
                            NumTPYExistente = funcion.Validar_Tabla("NUMPTY", "TPYSTOCK", "NUMPTY = '" & index & "'  AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo)
                            If Not NumTPYExistente = "0" Then
                                Mensaje("El número de TPY " & NumTPYExistente & " ya existe en su stock")

                                Dim codAux As Long = index - 1
                                If funcion.Validar_Tabla("NUMPTY", "TPYSTOCK", "NUMPTY = '" & codAux & "' AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo) = "0" Then
                                    TextBox20.Text = codAux
                                Else
                                    TextBox20.Text = ""
                                    TextBox5.Focus()
                                End If
                                Exit Sub
                            End If
                        Next

                    End If

                    'PARA QUE COINCIDA EN NRO DE CARACTERES
                    If TextBox20.Text.Trim.Length <> TextBox5.Text.Trim.Length Then
                        'AGREGAR UN CARACTER
                        For dec = 1 To TextBox5.Text.Trim.Length - TextBox20.Text.Trim.Length
                            TextBox20.Text = "0" & TextBox20.Text
                        Next

                    End If

                End If
            End If


        End If ' verifica si es alta to en modificacion o bajas

    End Sub
#End Region

#Region "PROVEEDOR SIMCARD DETALLE 8 "
    ''' <summary>
    ''' Cargar DSN
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CargarDsnBinds()

        If Me.TextBox1.Text.Trim.Length > 0 Then
            'hacemos la consulta y llenamos la tabla y alimentamos el datagrid
            detDsn = sentAjustes.CargarDsn(Me.TextBox1.Text)
            If detDsn.Rows.Count > 0 Then
                dgDsn.DataSource = detDsn
                MakeStyleDSN()
            Else
                dgDsn.DataSource = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cargar Simcard
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CargarSimCardBinds()

        If Me.TextBox1.Text.Trim.Length > 0 Then
            'hacemos la consulta y llenamos la tabla y alimentamos el datagrid
            detSimcard = sentAjustes.CargarSimCard(Me.TextBox1.Text)
            If detSimcard.Rows.Count > 0 Then
                dgSimcard.DataSource = detSimcard
                MakeStyleSimcard()
            Else
                dgSimcard.DataSource = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    '''  Carga de Tarjetas 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CargarTpyBinds()

        If Me.TextBox1.Text.Trim.Length > 0 Then
            'hacemos la consulta y llenamos la tabla y alimentamos el datagrid
            detTarjetas = sentAjustes.CargarTpy(Me.TextBox1.Text)
            If detTarjetas.Rows.Count > 0 Then
                dgTarjeta.DataSource = detTarjetas
                MakeStyleTarjeta()
            Else
                dgTarjeta.DataSource = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Funciones de Deshabilitar los botones Mostrar Tpy,Simcard,Esn 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DesHabilitarShow()
        Me.cmdMostrarTPY.Enabled = False
        Me.cmdMostrarSimcard.Enabled = False
        Me.CmdMostrarESN.Enabled = False
    End Sub
    ''' <summary>
    '''  Funciones de Habilitar los botones Mostrar Tpy,Simcard,Esn 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HabilitarShow()
        Me.cmdMostrarTPY.Enabled = True
        Me.cmdMostrarSimcard.Enabled = True
        Me.CmdMostrarESN.Enabled = True
    End Sub

    Private Sub cmdCancelarTpy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelarTpy.Click
        'Habilitar Varios Label
        Call HabilitarPaneles()

        Me.Panel1.Visible = False
        Me.Panel1.BringToFront()
        TextBox9.Focus()
    End Sub

    Private Sub cmdMostrarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click

        DeshabilitarPaneles()
        Panel9.Visible = True
        Panel9.BringToFront()
        TextBox19.Enabled = False
        Button6.Focus()

    End Sub


    Private Sub CmdMostrarESN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click


        DeshabilitarPaneles()
        Panel8.Visible = True
        Panel8.BringToFront()
        TextBox21.Enabled = False
        Button4.Focus()

    End Sub

#End Region

End Class
