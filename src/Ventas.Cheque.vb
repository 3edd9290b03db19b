' Keeps in-memory tables of the cheques, cards and credit notes tied to a sale's payment lines,
' and clears every payment line when the sale is being modified. Each detail table is keyed by
' Linea, which links a detail row to a row of dtFormaCobro. The field lineaCobro and the
' modificarCheque, modificarTarjeta and modificarNotaCredito flags choose which payment line is
' touched and whether a MakeDataset method appends a row or overwrites one. Loading and the
' Agregar methods both copy values into shared fields such as codBanco or Tarjeta and then call
' the matching MakeDataset method, so those fields must be filled first. After each change the
' grid style is rebuilt and MostrarDataGridCaja refreshes the display.
#Region " Imports "

Imports System.Data.SqlClient

#End Region

Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

#Region " Declaraciones "


    ' Declaracion de la Variable para validar la los datos de la ventana

    ' Se aumenta la cantidad de decimales al redondear

#End Region

#Region " FormaCobro "

    ''' <summary>
    ''' Removes every payment line and its cheque, card or credit note detail, then recomputes the
    ''' entered total and puts the form back in add mode.
    ''' </summary>
    Private Sub EliminarFormaCobroParaModificar()
        Dim i As Integer
        ' The loop runs backwards because Delete on a row in Added state drops it from Rows at
        ' once, which shifts the indexes of the rows after it.
        For i = Me.dtFormaCobro.Rows.Count - 1 To 0 Step -1
            ' The first three characters of the FormaCobro text pick which detail table also loses
            ' its row. Other prefixes only delete the payment line itself.
            Select Case Mid(Me.dtFormaCobro.Rows.Item(i).Item("FormaCobro"), 1, 3)
                Case "CHE"
                    ' The detail removal comes before the payment row's Delete, because it reads
                    ' that row's Linea and a deleted row's values can no longer be read.
                    Me.EliminaChequeParaModificar(i)
                Case "TAR"
                    Me.EliminaTarjetaParaModificar(i)
                Case "NC"
                    Me.EliminaNotaCreditoParaModificar(i)
            End Select
            Me.dtFormaCobro.Rows.Item(i).Delete()
        Next
        ' acomodando el monto ingresado con las modificaciones
        Me.importeIngresado = 0
        ' Rows marked Deleted are skipped, since reading their current values throws. Each
        ' remaining amount is converted with its rate into the sale's currency and rounded.
        For i = 0 To Me.dtFormaCobro.Rows.Count - 1
            If Me.dtFormaCobro.Rows.Item(i).RowState <> DataRowState.Deleted Then
            Me.cotizacion1.Text = Me.dtFormaCobro.Rows.Item(i).Item("Cotizacion1")
            Me.importeFormaCobro.Text = Me.dtFormaCobro.Rows.Item(i).Item("ImporteFormaCobro")
            ' For example, 100 at Cotizacion1 3.5 with TxtMoneda1 at 7 adds 100 * 3.5 / 7 = 50.
            ' The text values are converted to numbers implicitly, so they must parse as numbers.
            Me.importeIngresado += Math.Round(Me.importeFormaCobro.Text * Me.cotizacion1.Text / Me.TxtMoneda1.Text, Me.canDecimalesRedondeo)
            End If
        Next
        Me.TxtMoneda25.Text = Me.importeIngresado
        Me.TxtMoneda25.TextoSQL(Me.TxtMoneda25.Text)
        ' The new total must be in TxtMoneda25 before CalcularVuelto runs.
        Me.CalcularVuelto()
        ' Clearing the flags means the next Agregar call appends a new detail row and does not
        ' overwrite one.
        Me.modificarFormaCobro = False
        Me.modificarCheque = False
        Me.modificarTarjeta = False
        Me.modificarNotaCredito = False 'Agregado x sistemas [07/06/04]
        Me.LimpiarFormaCobro()
        Me.LimpiarCheque()
        Me.LimpiarTarjeta()
        Me.TextBox23.Focus()
        Me.cmdEliminaFormaCobro.Enabled = False
    End Sub

#End Region

#Region " Cheque "

    ''' <summary>
    ''' Rebuilds dtCheque from the stored cheques of the sale numbered in TextBox1, one row per
    ''' record read.
    ''' </summary>
    Private Sub CargarCheque()

        Dim lector As SqlDataReader

        Me.MakeTableCheque()
        Me.dtCheque.Rows.Clear()
        ' The query runs outside the Try, so an error here leaves this method before the reader,
        ' style or grid code runs.
        lector = Me.sentVentas.DsRecorrerCheque(Principal.funcion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(Me.TextBox1.Text) & " --", Val(Me.TextBox1.Text), Principal.EmpCodigo))

        Try
            While lector.Read
                ' Guardado de datos del registro en las variables
                Me.lineaCobro = lector.Item("CODFORMACOBRO")
                Me.codBanco = lector.Item("CODBANCO")
                Me.Banco = lector.Item("DESBANCO")
                Me.Cheque = lector.Item("NUMCHEQUE")
                Me.codEstado = lector.Item("CODESTADO")
                Me.Librador = lector.Item("LIBRADOR")
                Me.Fecha = lector.Item("VENCIMIENTO")

                ' With modificarCheque False this appends one row per record. If it is True, the
                ' existing row is overwritten instead.
                Me.MakeDatasetCheque()
            End While
            Me.dgCheque.CaptionText = "Cheques Recibidos"
        Catch ex As Exception
            ' Errors while reading are shown and not rethrown. The Finally block still closes the
            ' reader and redraws the grid.
            MsgBox(ex.ToString)
        Finally
            lector.Close()
            Me.MakeStyleCheque()
            Me.MostrarDataGridCaja()
        End Try

    End Sub

    ''' <summary>
    ''' Creating a new table drops any earlier rows and any link to an older table object.
    ''' </summary>
    Private Sub MakeTableCheque()
        ' Creacion de la tabla en memoria que almacenara los cheques
        Me.dtCheque = New DataTable("dtCheque")
        Me.dtCheque.Clear()

        Dim dcLinea As New DataColumn("Linea", GetType(Integer))
        Dim dcCodBanco As New DataColumn("CodBanco", GetType(Integer))
        Dim dcBanco As New DataColumn("Banco", GetType(String))
        Dim dcNumero As New DataColumn("Numero", GetType(String))
        Dim dcCodEstado As New DataColumn("CodEstado", GetType(Integer))
        Dim dcLibrador As New DataColumn("Librador", GetType(String))
        ' The due date is kept as text, exactly as typed or as read.
        Dim dcFecha As New DataColumn("Vencimiento", GetType(String))

        Me.dtCheque.Columns.Add(dcLinea)
        Dim col(1) As DataColumn
        col(0) = dcLinea
        ' Linea is the primary key, so Rows.Find in SeleccionaCheque can look rows up by it.
        ' Adding a second row with the same Linea raises a constraint error.
        Me.dtCheque.PrimaryKey = col
        Me.dtCheque.Columns.Add(dcCodBanco)
        Me.dtCheque.Columns.Add(dcBanco)
        Me.dtCheque.Columns.Add(dcNumero)
        Me.dtCheque.Columns.Add(dcCodEstado)
        Me.dtCheque.Columns.Add(dcLibrador)
        Me.dtCheque.Columns.Add(dcFecha)
    End Sub

    ''' <summary>
    ''' Writes the shared cheque fields either over the row tied to the current payment line or into
    ''' a new row.
    ''' </summary>
    Private Sub MakeDatasetCheque()
        Dim i As Integer
        If Me.modificarCheque Then
            For i = 0 To Me.dtCheque.Rows.Count - 1
                ' In modify mode lineaCobro is used as a row index into dtFormaCobro, and that
                ' row's Linea finds the cheque. If no cheque matches, nothing is written.
                If Me.dtFormaCobro.Rows.Item(lineaCobro).Item("Linea") = Me.dtCheque.Rows.Item(i).Item("Linea") Then
                    Me.dtCheque.Rows.Item(i).Item("Linea") = Me.dtFormaCobro.Rows.Item(lineaCobro).Item("Linea")
                    Me.dtCheque.Rows.Item(i).Item("CodBanco") = Me.codBanco
                    Me.dtCheque.Rows.Item(i).Item("Banco") = Me.Banco
                    Me.dtCheque.Rows.Item(i).Item("Numero") = Me.Cheque
                    Me.dtCheque.Rows.Item(i).Item("CodEstado") = Me.codEstado
                    Me.dtCheque.Rows.Item(i).Item("Librador") = Me.Librador
                    Me.dtCheque.Rows.Item(i).Item("Vencimiento") = Me.Fecha
                    Exit For
                End If
            Next
        Else
            Dim nrofila As Integer
            ' Conteo del numero de registro
            nrofila = Me.dtCheque.Rows.Count + 1

            ' Creacion del nuevo registro
            Dim drFila As DataRow
            drFila = Me.dtCheque.NewRow
            ' In add mode lineaCobro itself becomes the key. A value already used by another
            ' cheque makes Rows.Add throw.
            drFila.Item("Linea") = lineaCobro
            Me.dtCheque.Rows.Add(drFila)

            ' Guardado de datos del registro en el dataset que almacenara el nuevo registro
            Me.dtCheque.Rows.Item(nrofila - 1).Item("Linea") = lineaCobro
            Me.dtCheque.Rows.Item(nrofila - 1).Item("CodBanco") = Me.codBanco
            Me.dtCheque.Rows.Item(nrofila - 1).Item("Banco") = Me.Banco
            Me.dtCheque.Rows.Item(nrofila - 1).Item("Numero") = Me.Cheque
            Me.dtCheque.Rows.Item(nrofila - 1).Item("CodEstado") = Me.codEstado
            Me.dtCheque.Rows.Item(nrofila - 1).Item("Librador") = Me.Librador
            Me.dtCheque.Rows.Item(nrofila - 1).Item("Vencimiento") = Me.Fecha

        End If
    End Sub

    ''' <summary>
    ''' Builds the display style for dgCheque. Bank code, state and drawer stay in the table but get
    ''' no column.
    ''' </summary>
    Private Sub MakeStyleCheque()
        ' Estilo del DataGrid en el cual se muestra la lista de cheques
        Dim tsListadoCheque As New DataGridTableStyle
        ' The style only applies when MappingName equals the table name given in MakeTableCheque.
        tsListadoCheque.MappingName = "dtCheque"
        tsListadoCheque.AlternatingBackColor = Color.LightGray

        Dim tcLinea As New DataGridTextBoxColumn
        tcLinea.MappingName = "Linea"
        tcLinea.HeaderText = "Linea"
        ' A zero width hides Linea while keeping it in the grid's data.
        tcLinea.Width = 0
        tsListadoCheque.GridColumnStyles.Add(tcLinea)

        Dim tcBanco As New DataGridTextBoxColumn
        tcBanco.MappingName = "Banco"
        tcBanco.HeaderText = "Banco"
        tcBanco.Width = 100
        tsListadoCheque.GridColumnStyles.Add(tcBanco)

        Dim tcNumero As New DataGridTextBoxColumn
        tcNumero.MappingName = "Numero"
        tcNumero.HeaderText = "Numero"
        tcNumero.Width = 110
        tsListadoCheque.GridColumnStyles.Add(tcNumero)

        Dim tcVencimiento As New DataGridTextBoxColumn
        tcVencimiento.MappingName = "Vencimiento"
        tcVencimiento.HeaderText = "Vcto"
        tcVencimiento.Width = 95
        tsListadoCheque.GridColumnStyles.Add(tcVencimiento)

        ' Estilo de seleccion de fila
        tsListadoCheque.SelectionBackColor = Color.PaleGreen

        Me.dgCheque.ReadOnly = True
        ' Clearing first keeps repeated calls from adding a second style with the same mapping
        ' name.
        Me.dgCheque.TableStyles.Clear()
        Me.dgCheque.TableStyles.Add(tsListadoCheque)
    End Sub

    ''' <summary>
    ''' Checks the cheque inputs, rejects a bank and number pair that is already present, then
    ''' stores the cheque through MakeDatasetCheque.
    ''' </summary>
    Private Sub AgregarCheque()
        Dim i As Integer
        ' Each missing field stops the method at the first failure. It shows the cheque tab,
        ' reports the field, focuses it and sets aceptar to False so the caller can tell the
        ' cheque was not stored.
        If Me.TextBox30.Text.Trim = "" Then     ' Verifica que se haya ingresado un Banco
            Me.TabControl1.SelectedTab = Me.TabPage3
            Me.Mensajes("Ingrese un Banco")
            Me.aceptar = False
            Me.TextBox30.Focus()
            Exit Sub
        End If
        If Me.TextBox27.Text.Trim = "" Then     ' Verifica que se haya ingresado un Numero
            Me.TabControl1.SelectedTab = Me.TabPage3
            Me.Mensajes("Ingrese un Numero")
            Me.aceptar = False
            Me.TextBox27.Focus()
            Exit Sub
        End If
        If Me.TextBox29.Text.Trim = "" Then     ' Verifica que se haya ingresado un Estado
            Me.TabControl1.SelectedTab = Me.TabPage3
            Me.Mensajes("Ingrese un Estado")
            Me.aceptar = False
            Me.TextBox29.Focus()
            Exit Sub
        End If
        If Me.TextBox26.Text.Trim = "" Then     ' Verifica que se haya ingresado un Librador
            Me.TabControl1.SelectedTab = Me.TabPage3
            Me.Mensajes("Ingrese un Librador")
            Me.aceptar = False
            Me.TextBox26.Focus()
            Exit Sub
        End If
        If Me.TextBox28.Text.Trim = "" Then     ' Verifica que se haya ingresado un Vencimiento
            Me.TabControl1.SelectedTab = Me.TabPage3
            Me.Mensajes("Ingrese un Vencimiento")
            Me.aceptar = False
            Me.TextBox28.Focus()
            Exit Sub
        End If
        ' Guardado de datos del registro en las variables
        Me.codBanco = CLng(Me.TextBox30.Tag)
        Me.Banco = Me.Label55.Text.Trim
        Me.Cheque = Me.TextBox27.Text.Trim

        ' Bloque de codigo para detectar si el cheque se ha ingresado antes
        For i = 0 To Me.dtCheque.Rows.Count - 1
            ' When modifying, the cheque of the line being edited is skipped, so re-saving it with
            ' the same bank and number is not reported as a duplicate.
            If Me.modificarCheque Then
                ' In case we are modifying
                If Me.dtFormaCobro.Rows.Item(lineaCobro).Item("Linea") <> Me.dtCheque.Rows.Item(i).Item("Linea") Then
                    ' A duplicate needs both the same bank code and the same number. The same
                    ' number at another bank is accepted.
                    If Me.codBanco = Me.dtCheque.Rows.Item(i).Item("CodBanco") Then
                        If Me.Cheque = Me.dtCheque.Rows.Item(i).Item("Numero") Then
                            Me.TabControl1.SelectedTab = Me.TabPage3
                            Me.Mensajes("Ya ha ingresado este Cheque")
                            Me.aceptar = False
                            Me.TextBox27.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Else    ' When we are not modifying
                If Me.codBanco = Me.dtCheque.Rows.Item(i).Item("CodBanco") Then
                    If Me.Cheque = Me.dtCheque.Rows.Item(i).Item("Numero") Then
                        Me.TabControl1.SelectedTab = Me.TabPage3
                        Me.Mensajes("Ya ha ingresado este Cheque")
                        Me.aceptar = False
                        Me.TextBox27.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' The remaining fields are read before LimpiarCheque empties the controls, and
        ' MakeDatasetCheque runs after, using the saved values.
        Me.codEstado = CLng(Me.TextBox29.Tag)
        Me.Librador = Me.TextBox26.Text.Trim
        Me.Fecha = Me.TextBox28.Text.Trim
        Me.LimpiarCheque()
        Me.MakeDatasetCheque()
        Me.MakeStyleCheque()
        Me.MostrarDataGridCaja()
    End Sub

    ''' <summary>
    ''' Deletes the cheque tied to the payment row at index lineaCobro, at most one row, and leaves
    ''' modify mode.
    ''' </summary>
    Private Sub EliminaCheque()
        Dim lineaCheque As Integer
        Dim i As Integer

        lineaCheque = Me.dtFormaCobro.Rows.Item(lineaCobro).Item("Linea")
        For i = 0 To Me.dtCheque.Rows.Count - 1
            If Me.dtCheque.Rows.Item(i).Item("Linea") = lineaCheque Then
                Me.dtCheque.Rows.Item(i).Delete()
                Exit For
            End If
        Next
        Me.modificarCheque = False

    End Sub

    ''' <summary>
    ''' Same as EliminaCheque but for an explicit dtFormaCobro row index. It is called while that
    ''' payment row still holds readable values.
    ''' </summary>
    Private Sub EliminaChequeParaModificar(ByVal LineaElimina As Integer)


        Dim lineaCheque As Integer
        Dim i As Integer

        lineaCheque = Me.dtFormaCobro.Rows.Item(LineaElimina).Item("Linea")
        For i = 0 To Me.dtCheque.Rows.Count - 1
            If Me.dtCheque.Rows.Item(i).Item("Linea") = lineaCheque Then
                Me.dtCheque.Rows.Item(i).Delete()
                Exit For
            End If
        Next
        Me.modificarCheque = False

    End Sub

    ''' <summary>
    ''' Fills the cheque controls from the cheque whose Linea matches the payment row at index
    ''' lineaCobro. Such a cheque must exist.
    ''' </summary>
    Private Sub SeleccionaCheque()
        ' Se carga los controles con los datos de la fila seleccionada
        Dim dfila As DataRow
        ' Busqueda del registro que se ha hecho click
        dfila = Me.dtCheque.Rows.Find(Me.dtFormaCobro.Rows.Item(lineaCobro).Item("Linea"))
        Me.TextBox30.Tag = dfila.Item("CodBanco")
        ' The bank and state codes are turned back into their displayed number and description by
        ' table lookups for the current company.
        Me.TextBox30.Text = Principal.funcion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", Me.TextBox30.Tag, Principal.EmpCodigo)
        Me.Label55.Text = dfila.Item("Banco")
        Me.TextBox27.Text = dfila.Item("Numero")
        Me.TextBox29.Tag = dfila.Item("CodEstado")
        Me.TextBox29.Text = Principal.funcion.Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", Me.TextBox29.Tag, Principal.EmpCodigo)
        Me.Label51.Text = Principal.funcion.Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", Me.TextBox29.Tag, Principal.EmpCodigo)
        Me.TextBox26.Text = dfila.Item("Librador")
        Me.TextBox28.Text = dfila.Item("Vencimiento")

    End Sub

#End Region

#Region " Tarjeta "

    ''' <summary>
    ''' Rebuilds dtTarjeta from the stored cards of the sale numbered in TextBox1, in the same way
    ''' as CargarCheque.
    ''' </summary>
    Private Sub CargarTarjeta()
        Dim lector As SqlDataReader

        Me.MakeTableTarjeta()
        Me.dtTarjeta.Rows.Clear()
        lector = Me.sentVentas.DsRecorrerTarjeta(Principal.funcion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(Me.TextBox1.Text) & " --", Val(Me.TextBox1.Text), Principal.EmpCodigo))

        Try
            While lector.Read
                ' Guardado de datos del registro en las variables
                Me.lineaCobro = lector.Item("CODFORMACOBRO")
                Me.codTarjeta = lector.Item("CODTARJETA")
                Me.TipoTarjeta = lector.Item("DESTARJETA")
                Me.Tarjeta = lector.Item("NUMTARJETA")

                ' One row is appended per record while modificarTarjeta is False.
                Me.MakeDatasetTarjeta()
            End While
            Me.dgTarjeta.CaptionText = "Tarjetas"
        Catch ex As Exception
            ' Reading errors are shown and swallowed. The reader is still closed and the grid
            ' still redrawn.
            MsgBox(ex.ToString)
        Finally
            lector.Close()
            Me.MakeStyleTarjeta()
            Me.MostrarDataGridCaja()
        End Try
    End Sub

    Private Sub MakeTableTarjeta()
        ' Creacion de la tabla en memoria que almacenara las tarjetas
        Me.dtTarjeta = New DataTable("dtTarjeta")
        Me.dtTarjeta.Clear()

        Dim dcLinea As New DataColumn("Linea", GetType(Integer))
        Dim dcCodTarjeta As New DataColumn("CodTarjeta", GetType(Integer))
        Dim dcTipoTarjeta As New DataColumn("TipoTarjeta", GetType(String))
        Dim dcNumero As New DataColumn("Numero", GetType(String))

        Me.dtTarjeta.Columns.Add(dcLinea)
        Dim col(1) As DataColumn
        col(0) = dcLinea
        ' Linea is the primary key, which SeleccionaTarjeta relies on for Rows.Find and which
        ' rejects two cards on one line.
        Me.dtTarjeta.PrimaryKey = col
        Me.dtTarjeta.Columns.Add(dcCodTarjeta)
        Me.dtTarjeta.Columns.Add(dcTipoTarjeta)
        Me.dtTarjeta.Columns.Add(dcNumero)

    End Sub

    ''' <summary>
    ''' Overwrites the card of the current payment line in modify mode, or appends a new card row
    ''' keyed by lineaCobro.
    ''' </summary>
    Private Sub MakeDatasetTarjeta()
        Dim i As Integer
        If Me.modificarTarjeta Then
            For i = 0 To Me.dtTarjeta.Rows.Count - 1
                ' lineaCobro is a dtFormaCobro row index here. Linea is left unchanged and only
                ' the three card fields are replaced.
                If Me.dtFormaCobro.Rows.Item(lineaCobro).Item("Linea") = Me.dtTarjeta.Rows.Item(i).Item("Linea") Then
                    Me.dtTarjeta.Rows.Item(i).Item("CodTarjeta") = Me.codTarjeta
                    Me.dtTarjeta.Rows.Item(i).Item("TipoTarjeta") = Me.TipoTarjeta
                    Me.dtTarjeta.Rows.Item(i).Item("Numero") = Me.Tarjeta
                    Exit For
                End If
            Next
        Else

            Dim nrofila As Integer
            ' Conteo del numero de registro
            nrofila = Me.dtTarjeta.Rows.Count + 1

            ' Creacion del nuevo registro
            Dim drFila As DataRow
            drFila = Me.dtTarjeta.NewRow
            drFila.Item("Linea") = lineaCobro
            Me.dtTarjeta.Rows.Add(drFila)

            ' Guardado de datos del registro en el dataset que almacenara el nuevo registro
            Me.dtTarjeta.Rows.Item(nrofila - 1).Item("Linea") = Me.lineaCobro
            Me.dtTarjeta.Rows.Item(nrofila - 1).Item("CodTarjeta") = Me.codTarjeta
            Me.dtTarjeta.Rows.Item(nrofila - 1).Item("TipoTarjeta") = Me.TipoTarjeta
            Me.dtTarjeta.Rows.Item(nrofila - 1).Item("Numero") = Me.Tarjeta
        End If
    End Sub

    ''' <summary>
    ''' Builds the dgTarjeta style. The card code stays in the table but has no column.
    ''' </summary>
    Private Sub MakeStyleTarjeta()
        ' Estilo del DataGrid en el cual se muestra la lista de tarjetas
        Dim tsListadoTarjeta As New DataGridTableStyle
        tsListadoTarjeta.MappingName = "dtTarjeta"
        tsListadoTarjeta.AlternatingBackColor = Color.LightGray

        Dim tcLinea As New DataGridTextBoxColumn
        tcLinea.MappingName = "Linea"
        tcLinea.HeaderText = "Linea"
        ' Linea is kept in the style but hidden with zero width.
        tcLinea.Width = 0
        tsListadoTarjeta.GridColumnStyles.Add(tcLinea)

        Dim tcTipoTarjeta As New DataGridTextBoxColumn
        tcTipoTarjeta.MappingName = "TipoTarjeta"
        tcTipoTarjeta.HeaderText = "Tipo"
        tcTipoTarjeta.Width = 150
        tsListadoTarjeta.GridColumnStyles.Add(tcTipoTarjeta)

        Dim tcNumero As New DataGridTextBoxColumn
        tcNumero.MappingName = "Numero"
        tcNumero.HeaderText = "Numero"
        tcNumero.Width = 150
        tsListadoTarjeta.GridColumnStyles.Add(tcNumero)


        ' Estilo de seleccion de fila
        tsListadoTarjeta.SelectionBackColor = Color.PaleGreen

        Me.dgTarjeta.ReadOnly = True
        ' Old styles are removed first, so calling this after every change leaves exactly one
        ' style.
        Me.dgTarjeta.TableStyles.Clear()
        Me.dgTarjeta.TableStyles.Add(tsListadoTarjeta)
    End Sub

    ''' <summary>
    ''' Checks the card inputs, rejects a type and number pair already present, then stores the card
    ''' through MakeDatasetTarjeta.
    ''' </summary>
    Private Sub AgregarTarjeta()
        ' Verifica que se haya seleccionado un TipoTarjeta
        Dim i As Integer
        ' A failed check switches to the card tab, reports the missing field, focuses it, sets
        ' aceptar to False and stops.
        If Me.TextBox32.Text.Trim = "" Then
            Me.TabControl1.SelectedTab = Me.TabPage4
            Me.Mensajes("Ingrese un Tipo de Tarjeta")
            Me.aceptar = False
            Me.TextBox32.Focus()
            Exit Sub
        End If
        If Me.TextBox31.Text.Trim = "" Then     ' Verifica que se haya ingresado un Numero
            Me.TabControl1.SelectedTab = Me.TabPage4
            Me.Mensajes("Ingrese un Numero")
            Me.aceptar = False
            Me.TextBox31.Focus()
            Exit Sub
        End If
        ' Guardado de datos del registro en las variables
        Me.codTarjeta = CLng(Me.TextBox32.Tag)
        Me.TipoTarjeta = Me.Label56.Text.Trim
        Me.Tarjeta = Me.TextBox31.Text.Trim

        ' Bloque de codigo para detectar si la variable de tarjeta se ha ingresado antes
        For i = 0 To Me.dtTarjeta.Rows.Count - 1
            ' Short-circuit evaluation means dtFormaCobro is only indexed in modify mode. There,
            ' the row being edited is excluded so it can be saved unchanged.
            If (Not Me.modificarTarjeta OrElse Me.dtFormaCobro.Rows.Item(lineaCobro).Item("Linea") <> Me.dtTarjeta.Rows.Item(i).Item("Linea")) AndAlso Me.codTarjeta = Me.dtTarjeta.Rows.Item(i).Item("CodTarjeta") Then
                If Me.Tarjeta = Me.dtTarjeta.Rows.Item(i).Item("Numero") Then
                    Me.TabControl1.SelectedTab = Me.TabPage4
                    Me.Mensajes("Ya ha ingresado esta Tarjeta")
                    Me.aceptar = False
                    Me.TextBox31.Focus()
                    Exit Sub
                End If
            End If
        Next

        ' The values are already in the shared fields, so the controls can be cleared before the
        ' row is written.
        Me.LimpiarTarjeta()
        Me.MakeDatasetTarjeta()
        Me.MakeStyleTarjeta()
        Me.MostrarDataGridCaja()
    End Sub

    ''' <summary>
    ''' Deletes the card tied to the payment row at index lineaCobro, at most one row. Unlike
    ''' EliminaCheque, it leaves the modify flag as it is.
    ''' </summary>
    Private Sub EliminaTarjeta()
        Dim lineaTarjeta As Integer
        Dim i As Integer

        lineaTarjeta = Me.dtFormaCobro.Rows.Item(lineaCobro).Item("Linea")
        For i = 0 To Me.dtTarjeta.Rows.Count - 1
            If Me.dtTarjeta.Rows.Item(i).Item("Linea") = lineaTarjeta Then
                Me.dtTarjeta.Rows.Item(i).Delete()
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Deletes the card tied to the given dtFormaCobro row index. It is used while that payment row
    ''' still holds readable values.
    ''' </summary>
    Private Sub EliminaTarjetaParaModificar(ByVal lineaEliminar As Integer)
        Dim lineaTarjeta As Integer
        Dim i As Integer

        lineaTarjeta = Me.dtFormaCobro.Rows.Item(lineaEliminar).Item("Linea")
        For i = 0 To Me.dtTarjeta.Rows.Count - 1
            If Me.dtTarjeta.Rows.Item(i).Item("Linea") = lineaTarjeta Then
                Me.dtTarjeta.Rows.Item(i).Delete()
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Fills the card controls from the card whose Linea matches the payment row at index
    ''' lineaCobro. Such a card must exist.
    ''' </summary>
    Private Sub SeleccionaTarjeta()
        ' Se carga los controles con los datos de la fila seleccionada
        Dim dfila As DataRow
        ' Busqueda del registro que se ha hecho click
        dfila = Me.dtTarjeta.Rows.Find(Me.dtFormaCobro.Rows.Item(lineaCobro).Item("Linea"))
        Me.TextBox32.Tag = dfila.Item("CodTarjeta")
        ' The textbox shows the stored type name, while Label56 is filled again from the card type
        ' table by code.
        Me.TextBox32.Text = dfila.Item("TipoTarjeta")
        Me.Label56.Text = Principal.funcion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", Me.TextBox32.Tag, Principal.EmpCodigo)
        Me.TextBox31.Text = dfila.Item("Numero")

    End Sub

#End Region

#Region " Notas de Credito "

    ''' <summary>
    ''' Rebuilds dtNotaCredito from the credit notes of the sale numbered in TextBox1, one row per
    ''' record read.
    ''' </summary>
    Private Sub CargarNotaCredito()
        Dim lector As SqlDataReader

        Me.MakeTableNotaCredito()
        Me.dtNotaCredito.Rows.Clear()
        lector = Me.sentVentas.DsRecorrerNotaCredito(Principal.funcion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(Me.TextBox1.Text) & " --", Val(Me.TextBox1.Text), Principal.EmpCodigo))

        Try
            While lector.Read
                ' Guardado de datos del registro en las variables
                Me.lineaCobro = lector.Item("CODFORMACOBRO")

                Me.NumNotaCredito = lector.Item("NUMNOTACREDITO")

                ' One row is appended per record while modificarNotaCredito is False.
                Me.MakeDatasetNotaCredito()
            End While
            Me.dgNotaCredito.CaptionText = "Notas de Crédito"
        Catch ex As Exception
            ' Reading errors are shown and not rethrown. The reader is closed and the note grid
            ' redrawn either way.
            MsgBox(ex.ToString)
        Finally
            lector.Close()
            Me.MakeStyleNotaCredito()
            Me.MostrarDataGridCaja()
        End Try
    End Sub

    Private Sub MakeTableNotaCredito()
        ' Creacion de la tabla en memoria que almacenara las notas de credito
        Me.dtNotaCredito = New DataTable("dtNotaCredito")
        Me.dtNotaCredito.Clear()

        Dim dcLinea As New DataColumn("Linea", GetType(Integer))
        Dim dcNroNotaCredito As New DataColumn("Numero", GetType(String))

        Me.dtNotaCredito.Columns.Add(dcLinea)
        Dim col(1) As DataColumn
        col(0) = dcLinea
        ' Linea is the primary key, so a payment line can hold at most one credit note.
        Me.dtNotaCredito.PrimaryKey = col
        Me.dtNotaCredito.Columns.Add(dcNroNotaCredito)

    End Sub

    ''' <summary>
    ''' Replaces the number of the note on the current payment line in modify mode, or appends a
    ''' note keyed by lineaCobro.
    ''' </summary>
    Private Sub MakeDatasetNotaCredito()
        Dim i As Integer
        If Me.modificarNotaCredito Then
            For i = 0 To Me.dtNotaCredito.Rows.Count - 1
                ' In this branch lineaCobro is read as a row index into dtFormaCobro. If no note
                ' matches, nothing changes.
                If Me.dtFormaCobro.Rows.Item(lineaCobro).Item("Linea") = Me.dtNotaCredito.Rows.Item(i).Item("Linea") Then
                    Me.dtNotaCredito.Rows.Item(i).Item("Numero") = Me.NumNotaCredito
                    Exit For
                End If
            Next
        Else

            Dim nrofila As Integer
            ' Conteo del numero de registro
            nrofila = Me.dtNotaCredito.Rows.Count + 1

            ' Creacion del nuevo registro
            Dim drFila As DataRow
            drFila = Me.dtNotaCredito.NewRow
            drFila.Item("Linea") = lineaCobro
            Me.dtNotaCredito.Rows.Add(drFila)

            ' Guardado de datos del registro en el dataset que almacenara el nuevo registro
            Me.dtNotaCredito.Rows.Item(nrofila - 1).Item("Linea") = Me.lineaCobro
            Me.dtNotaCredito.Rows.Item(nrofila - 1).Item("Numero") = Me.NumNotaCredito
        End If
    End Sub

#End Region

End Class
