' Settles a merchandise return against the customer's receivables by filling and saving collection
' forms from this form's fields. Aplicacion picks the path: the balance of a linked invoice or of
' the customer, and whether to show prompts. It then calls one or two of the aplica helpers,
' dividing amounts by TxtMoneda1 before passing them. Each helper copies the same header data into
' a new CobroCliente or CobroAutomaticoCliente, saves it, and reports success when that form's
' TextBox1 ends with a positive number. The balance fields totalsaldo and totalsaldofactura are
' shared with the rest of the class, so saldocliente or saldofactura must run before Aplicacion
' reads them.
Imports BD.Nexo
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

#Region " Metodos Generador "

    ''' <summary>
    ''' Returns False only when a collection helper reports failure, after showing an error message.
    ''' Every successful path returns True, and so does every path where the user declines a prompt,
    ''' so the result alone cannot tell a declined application from a completed one.
    ''' </summary>
    Public Function Aplicacion() As Boolean
        Dim importe, porcentaje As Decimal
        ' The two control texts are converted implicitly and multiplied, so for example
        ' TxtMoneda12 100 and TxtMoneda1 2 give 200. The balances below are compared against this
        ' scaled product, while the amounts handed to the helpers are divided back by TxtMoneda1.
        Dim ImporteDevolucion As Decimal = TxtMoneda12.Text * TxtMoneda1.Text
        Dim TipoFactura As Integer
        ' A positive TextBox7.Tag means a specific invoice is linked to this return; otherwise the
        ' customer-level branch at the outer Else is taken.
        If TextBox7.Tag > 0 Then
            ' The invoice's MODALIDADPAGO value from VENTAS is read through Validar_Tabla, keyed
            ' by CODVENTA. Only the value 1 leads to the current-account prompt; any other value
            ' leads to the advance-receipt prompt.
            TipoFactura = Principal.funcion.Validar_Tabla("MODALIDADPAGO", "VENTAS", "CODVENTA", TextBox7.Tag, Principal.EmpCodigo)
            If TipoFactura = 1 Then
                Dim mensaje As New frmMensaje
                mensaje.lblMensaje.Text = "Aplicará esta devolución en Cuenta Corriente"
                Dim resultadoFactura As Windows.Forms.DialogResult = mensaje.ShowDialog()
                mensaje.Dispose()
                ' If the user answers anything but Yes, no branch below runs and execution falls
                ' through to the final Return True.
                If resultadoFactura = Windows.Forms.DialogResult.Yes Then
                    ' saldofactura has to run before totalsaldofactura is read, because the
                    ' comparisons below use whatever that shared field holds afterwards.
                    saldofactura()
                    If totalsaldofactura > 0 Then
                        ' The comparison is strict here. A scaled return exactly equal to the
                        ' invoice balance goes to the Else, which applies it in full and then
                        ' finds no remainder.
                        If ImporteDevolucion < totalsaldofactura Then
                            ' The unscaled TxtMoneda12 amount is passed, not ImporteDevolucion,
                            ' because the helpers receive amounts before the TxtMoneda1 factor.
                            importe = TxtMoneda12.Text
                            If aplicaCuentaCorrienteAFacturaEspecificada(importe) Then
                                Mensajes("La Devolución se ha aplicado correctamente!")
                                Return True
                            Else
                                Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        Else
                            ' aplica a la factura el total de saldo y el restante a anticipo
                            ' calculamos la cantidad para aplicar a cuenta corriente
                            porcentaje = TxtMoneda1.Text
                            ' Example: with TxtMoneda12 100, TxtMoneda1 2 and an invoice balance
                            ' of 150, ImporteDevolucion is 200 and 150 / 2 = 75 is applied to the
                            ' invoice. A zero TxtMoneda1 makes this Decimal division throw.
                            importe = totalsaldofactura / porcentaje
                            If aplicaCuentaCorrienteAFacturaEspecificada(importe) Then
                                ' A remainder exists only when the return strictly exceeds the
                                ' balance; when they are equal, the invoice application alone
                                ' completes the return.
                                If ImporteDevolucion > totalsaldofactura Then
                                    ' aun queda una diferencia a anticipos
                                    porcentaje = TxtMoneda1.Text
                                    ' Continuing the example, (200 - 150) / 2 = 25 becomes a
                                    ' receipt on account, so 75 + 25 restores the original 100. If
                                    ' this receipt fails, nothing here undoes the invoice
                                    ' application already saved.
                                    importe = (ImporteDevolucion - totalsaldofactura) / porcentaje
                                    If aplicaReciboaCuenta(importe) Then
                                        Mensajes("La Devolución se ha aplicado correctamente!")
                                        Return True
                                    Else
                                        Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                        Return False
                                    End If
                                Else
                                    Mensajes("La Devolución se ha aplicado correctamente!")
                                    Return True
                                End If
                            Else
                                Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        End If
                    Else
                        ' la factura no tiene saldo. se hace recibo a cuenta
                        importe = TxtMoneda12.Text
                        If aplicaReciboaCuenta(importe) Then
                            Mensajes("La Devolución se ha aplicado correctamente!")
                            Return True
                        Else
                            Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                            Return False
                        End If
                    End If
                End If
            Else
                ' Invoices whose modality is not 1 only offer an advance receipt for the full
                ' amount, with no balance check.
                Dim mensajeContado As New frmMensaje
                mensajeContado.lblMensaje.Text = "Se genera Recibo de Anticipo?"
                Dim resultadoContado As Windows.Forms.DialogResult = mensajeContado.ShowDialog()
                mensajeContado.Dispose()
                ' Declining this prompt also falls through to Return True.
                If resultadoContado = Windows.Forms.DialogResult.Yes Then
                    importe = TxtMoneda12.Text
                    If aplicaReciboaCuenta(importe) Then
                        Mensajes("La Devolución se ha aplicado correctamente!")
                        Return True
                    Else
                        Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                        Return False
                    End If
                End If
            End If
        Else
            ' With no linked invoice, the return is measured against the customer's overall
            ' balance instead of a single invoice.
            Dim mensaje As New frmMensaje
            mensaje.lblMensaje.Text = "Aplicará esta devolución en Cuenta Corriente"
            Dim resultadoCliente As Windows.Forms.DialogResult = mensaje.ShowDialog()
            mensaje.Dispose()
            If resultadoCliente = Windows.Forms.DialogResult.Yes Then
                ' saldocliente resets totalsaldo and sums the customer's balance rows, so the
                ' comparison below always sees a freshly computed total.
                saldocliente()
                If totalsaldo > 0 Then
                    ' Unlike the invoice branch, this comparison is inclusive: a return equal to
                    ' the customer balance is applied entirely to the current account, with no
                    ' receipt.
                    If ImporteDevolucion <= totalsaldo Then
                        importe = TxtMoneda12.Text
                        ' The form's Tag picks the mode. "AplicaciónFactura" opens a CobroCliente
                        ' dialog through aplicaCuentaCorriente for the user to complete; any other
                        ' Tag saves through aplicaAutomatico without showing a form.
                        If Me.Tag = "AplicaciónFactura" Then
                            If aplicaCuentaCorriente(importe) Then
                                Mensajes("La Devolución se ha aplicado correctamente!")
                                Return True
                            Else
                                Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        Else
                            If aplicaAutomatico(importe) Then
                                Mensajes("La Devolución se ha aplicado correctamente!")
                                Return True
                            Else
                                Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        End If
                    Else
                        'la devolucion supera el saldo del cliente, entonces se hace cuenta corriente
                        'y luego un recibo a cuenta por el restante
                        porcentaje = TxtMoneda1.Text
                        ' Example: TxtMoneda12 100, TxtMoneda1 2 and totalsaldo 150 give 150 / 2 =
                        ' 75 for the current account. A zero TxtMoneda1 throws here.
                        importe = totalsaldo / porcentaje
                        If Me.Tag = "AplicaciónFactura" Then
                            ' The receipt for the remainder is attempted only after the
                            ' current-account application succeeds.
                            If aplicaCuentaCorriente(importe) Then
                                'calculamos el importe a aplicar a cuenta
                                porcentaje = TxtMoneda1.Text
                                ' Continuing the example, (200 - 150) / 2 = 25 goes to a receipt
                                ' on account.
                                importe = (ImporteDevolucion - totalsaldo) / porcentaje
                                If aplicaReciboaCuenta(importe) Then
                                    Mensajes("La Devolución se ha aplicado correctamente!")
                                    Return True
                                Else
                                    Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                    Return False
                                End If
                            Else
                                Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        Else
                            ' The same split as the interactive branch, but the current-account
                            ' part is saved without a dialog.
                            If aplicaAutomatico(importe) Then
                                'calculamos el importe a aplicar a cuenta
                                porcentaje = TxtMoneda1.Text
                                importe = (ImporteDevolucion - totalsaldo) / porcentaje
                                If aplicaReciboaCuenta(importe) Then
                                    Mensajes("La Devolución se ha aplicado correctamente!")
                                    Return True
                                Else
                                    Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                    Return False
                                End If
                            Else
                                Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        End If
                    End If
                Else
                    'el cliente no tiene saldo a cobrar
                    'hago recibo a cuenta, sin aplicacion
                    importe = TxtMoneda12.Text
                    If aplicaReciboaCuenta(importe) Then
                        Mensajes("Este Cliente no tiene saldo pendiente en Cuenta Corriente... se creará un recibo a cuenta")
                        Return True
                    Else
                        Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                        Return False
                    End If
                End If
            Else
                ' Declining at the customer-level prompt skips every application, and the method
                ' then reaches Return True.
                mensaje.Dispose()
            End If
        End If
        ' Reached only when one of the three prompts was declined, since every other path returns
        ' earlier.
        Return True
    End Function

    ''' <summary>
    ''' Builds a CobroCliente from this form, shows it modally so the user finishes the collection,
    ''' and reads the outcome after it closes. Val yields 0 for empty or non-numeric text, so a
    ''' dialog closed without a positive number in TextBox1 counts as failure.
    ''' </summary>
    Public Function aplicaCuentaCorriente(ByVal importe As Decimal) As Boolean
        Dim objCobro As New CobroCliente
        Dim porcentaje, valor As Decimal
        ' Texto and Nuevo run before any field is filled, so the values copied below are set on
        ' top of whatever Nuevo prepares.
        objCobro.Texto()
        ' Cargo los datos visibles 
        objCobro.Nuevo()
        ' Each TextBox is copied with both Text and Tag. The Tags travel as keys: this class
        ' itself passes TextBox2.Tag to SaldoCliente and compares TextBox7.Tag with zero.
        objCobro.TextBox2.Text = Me.TextBox11.Text
        objCobro.TextBox2.Tag = Me.TextBox11.Tag
        objCobro.Label9.Text = Me.Label30.Text
        objCobro.TextBox3.Text = Me.TextBox2.Text
        objCobro.TextBox3.Tag = Me.TextBox2.Tag
        objCobro.Label10.Text = Me.Label19.Text
        objCobro.TextBox4.Text = Me.TextBox3.Text
        objCobro.TextBox4.Tag = Me.TextBox3.Tag
        objCobro.Label11.Text = Me.Label20.Text
        objCobro.TextBox5.Text = Me.Label61.Text
        objCobro.TextBox9.Text = Me.Fecha1.FechaCadena
        objCobro.TextBox30.Text = Me.Fecha1.FechaCadena
        objCobro.TextBox6.Text = Me.TextBox6.Text
        objCobro.TextBox6.Tag = Me.TextBox6.Tag
        objCobro.Label12.Text = Me.Label21.Text
        porcentaje = TxtMoneda1.Text
        valor = TxtMoneda2.Text
        ' TxtMoneda1, the same divisor Aplicacion uses, and TxtMoneda2 are passed to the target's
        ' TxtMoneda25 and TxtMoneda26 through TextoSQL.
        objCobro.TxtMoneda25.TextoSQL(porcentaje)
        objCobro.TxtMoneda26.TextoSQL(valor)
        ' importe fills both TxtMoneda1 and TxtMoneda3, and each is then fed back through TextoSQL
        ' from its own text.
        objCobro.TxtMoneda1.Text = importe
        objCobro.TxtMoneda3.Text = importe
        objCobro.TxtMoneda1.TextoSQL(objCobro.TxtMoneda1.Text)
        objCobro.TxtMoneda3.TextoSQL(objCobro.TxtMoneda3.Text)
        ' The payment method is fixed to code "NC". A Validar_Tabla result of 0 is treated as a
        ' missing code: the message is shown and the field focused, but execution continues
        ' regardless.
        objCobro.TextBox51.Text = "NC"
        objCobro.TextBox24.Text = ""
        objCobro.TextBox51.Tag = Principal.funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", objCobro.TextBox51.Text, Principal.EmpCodigo)
        If objCobro.TextBox51.Tag = 0 Then
            Mensajes("Codigo de forma de cobro no existe...Verifique!!!")
            objCobro.TextBox51.Focus()
        Else
            objCobro.TextBox24.Text = Principal.funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", objCobro.TextBox51.Text, Principal.EmpCodigo)
        End If
        objCobro.TextBox50.Text = TextBox6.Text
        objCobro.TextBox50.Tag = Me.TextBox6.Tag
        objCobro.TextBox25.Text = Me.Label21.Text
        objCobro.TxtMoneda5.Text = TxtMoneda1.Text
        objCobro.TxtMoneda6.Text = TxtMoneda2.Text
        objCobro.TxtMoneda4.Text = importe
        ' The collector code is found in VENDEDOR from this form's TextBox13 number. Its number
        ' and description are then read from COBRADOR, keyed by this form's own TextBox10.Tag.
        objCobro.TextBox10.Tag = Principal.funcion.Validar_Tabla("CODCOBRADOR", "VENDEDOR", "NUMVENDEDOR", Me.TextBox13.Text, Principal.EmpCodigo)
        objCobro.TextBox10.Text = Principal.funcion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", Me.TextBox10.Tag, Principal.EmpCodigo)
        objCobro.Label16.Text = Principal.funcion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", Me.TextBox10.Tag, Principal.EmpCodigo)
        ' These three fields are made visible and filled from TextBox3, Label20 and TextBox4
        ' before the payment setup runs.
        objCobro.TextBox26.Visible = True
        objCobro.TextBox27.Visible = True
        objCobro.TextBox28.Visible = True
        objCobro.TextBox26.Text = TextBox3.Text
        objCobro.TextBox26.Tag = Me.TextBox3.Tag
        objCobro.TextBox27.Text = Me.Label20.Text
        objCobro.TextBox28.Text = Me.TextBox4.Text
        ' cargaFormaPago runs after every field is filled and before the dialog opens.
        objCobro.cargaFormaPago()
        objCobro.ShowDialog()
        ' After the modal dialog closes, its TextBox1 is the only signal of success.
        If Val(objCobro.TextBox1.Text) > 0 Then
            aplicaCuentaCorriente = True
        Else
            aplicaCuentaCorriente = False
        End If
        objCobro.Dispose()
    End Function

    ''' <summary>
    ''' Performs the same fill as aplicaCuentaCorriente but on a CobroAutomaticoCliente that is
    ''' never shown. It passes the linked invoice's key and saves directly with Grabar, succeeding
    ''' when TextBox1 ends up positive.
    ''' </summary>
    Public Function aplicaCuentaCorrienteAFacturaEspecificada(ByVal importe As Decimal) As Boolean
        Dim objCobro As New CobroAutomaticoCliente
        Dim porcentaje, valor As Decimal
        objCobro.Texto()
        'Cargo Datos Visibles
        objCobro.Nuevo()
        objCobro.TextBox2.Text = Me.TextBox11.Text
        objCobro.TextBox2.Tag = Me.TextBox11.Tag
        objCobro.Label9.Text = Me.Label30.Text
        objCobro.TextBox3.Text = Me.TextBox2.Text
        objCobro.TextBox3.Tag = Me.TextBox2.Tag
        objCobro.Label10.Text = Me.Label19.Text
        objCobro.TextBox4.Text = Me.TextBox3.Text
        objCobro.TextBox4.Tag = Me.TextBox3.Tag
        objCobro.Label11.Text = Me.Label20.Text
        objCobro.TextBox5.Text = Me.Label61.Text
        objCobro.TextBox9.Text = Me.Fecha1.FechaCadena
        objCobro.TextBox30.Text = Me.Fecha1.FechaCadena
        objCobro.TextBox6.Text = Me.TextBox6.Text
        objCobro.TextBox6.Tag = Me.TextBox6.Tag
        objCobro.Label12.Text = Me.Label21.Text
        porcentaje = TxtMoneda1.Text
        valor = TxtMoneda2.Text
        objCobro.TxtMoneda25.TextoSQL(porcentaje)
        objCobro.TxtMoneda26.TextoSQL(valor)
        objCobro.TxtMoneda1.Text = importe
        objCobro.TxtMoneda3.Text = importe
        objCobro.TxtMoneda1.TextoSQL(objCobro.TxtMoneda1.Text)
        objCobro.TxtMoneda3.TextoSQL(objCobro.TxtMoneda3.Text)
        objCobro.TextBox51.Text = "NC"
        objCobro.TextBox24.Text = ""
        objCobro.TextBox51.Tag = Principal.funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", objCobro.TextBox51.Text, Principal.EmpCodigo)
        If objCobro.TextBox51.Tag = 0 Then
            Mensajes("Codigo de forma de cobro no existe...Verifique!!!")
            objCobro.TextBox51.Focus()
        Else
            objCobro.TextBox24.Text = Principal.funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", objCobro.TextBox51.Text, Principal.EmpCodigo)
        End If
        objCobro.TextBox50.Text = TextBox6.Text
        objCobro.TextBox50.Tag = Me.TextBox6.Tag
        objCobro.TextBox25.Text = Me.Label21.Text
        objCobro.TxtMoneda5.Text = TxtMoneda1.Text
        objCobro.TxtMoneda6.Text = TxtMoneda2.Text
        objCobro.TxtMoneda4.Text = importe
        objCobro.TextBox10.Tag = Principal.funcion.Validar_Tabla("CODCOBRADOR", "VENDEDOR", "NUMVENDEDOR", Me.TextBox13.Text, Principal.EmpCodigo)
        objCobro.TextBox10.Text = Principal.funcion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", Me.TextBox10.Tag, Principal.EmpCodigo)
        objCobro.Label16.Text = Principal.funcion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", Me.TextBox10.Tag, Principal.EmpCodigo)
        objCobro.TextBox26.Visible = True
        objCobro.TextBox27.Visible = True
        objCobro.TextBox28.Visible = True
        objCobro.TextBox26.Text = TextBox3.Text
        objCobro.TextBox26.Tag = Me.TextBox3.Tag
        objCobro.TextBox27.Text = Me.Label20.Text
        objCobro.TextBox28.Text = Me.TextBox4.Text
        objCobro.cargaFormaPago()
        ' The invoice key must be in TextBox1.Tag before cargaFacturasAplicadas runs right after.
        ' The same control later carries the outcome in its Text.
        objCobro.TextBox1.Tag = TextBox7.Tag
        objCobro.cargaFacturasAplicadas()
        objCobro.Grabar()
        ' Success is judged only from the number Grabar leaves in TextBox1.
        If Val(objCobro.TextBox1.Text) > 0 Then
            aplicaCuentaCorrienteAFacturaEspecificada = True
        Else
            aplicaCuentaCorrienteAFacturaEspecificada = False
        End If
    End Function

    ''' <summary>
    ''' Same fill and save as aplicaCuentaCorrienteAFacturaEspecificada, except that TextBox1.Tag is
    ''' not set before cargaFacturasAplicadas, so no particular invoice is handed to it.
    ''' </summary>
    Public Function aplicaAutomatico(ByVal importe As Decimal) As Boolean
        Dim objCobro As New CobroAutomaticoCliente
        Dim porcentaje, valor As Decimal
        objCobro.Texto()
        'Cargo Datos Visibles
        objCobro.Nuevo()
        objCobro.TextBox2.Text = Me.TextBox11.Text
        objCobro.TextBox2.Tag = Me.TextBox11.Tag
        objCobro.Label9.Text = Me.Label30.Text
        objCobro.TextBox3.Text = Me.TextBox2.Text
        objCobro.TextBox3.Tag = Me.TextBox2.Tag
        objCobro.Label10.Text = Me.Label19.Text
        objCobro.TextBox4.Text = Me.TextBox3.Text
        objCobro.TextBox4.Tag = Me.TextBox3.Tag
        objCobro.Label11.Text = Me.Label20.Text
        objCobro.TextBox5.Text = Me.Label61.Text
        objCobro.TextBox9.Text = Me.Fecha1.FechaCadena
        objCobro.TextBox30.Text = Me.Fecha1.FechaCadena
        objCobro.TextBox6.Text = Me.TextBox6.Text
        objCobro.TextBox6.Tag = Me.TextBox6.Tag
        objCobro.Label12.Text = Me.Label21.Text
        porcentaje = TxtMoneda1.Text
        valor = TxtMoneda2.Text
        objCobro.TxtMoneda25.TextoSQL(porcentaje)
        objCobro.TxtMoneda26.TextoSQL(valor)
        objCobro.TxtMoneda1.Text = importe
        objCobro.TxtMoneda3.Text = importe
        objCobro.TxtMoneda1.TextoSQL(objCobro.TxtMoneda1.Text)
        objCobro.TxtMoneda3.TextoSQL(objCobro.TxtMoneda3.Text)
        objCobro.TextBox51.Text = "NC"
        objCobro.TextBox24.Text = ""
        objCobro.TextBox51.Tag = Principal.funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", objCobro.TextBox51.Text, Principal.EmpCodigo)
        If objCobro.TextBox51.Tag = 0 Then
            Mensajes("Codigo de forma de cobro no existe...Verifique!!!")
            objCobro.TextBox51.Focus()
        Else
            objCobro.TextBox24.Text = Principal.funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", objCobro.TextBox51.Text, Principal.EmpCodigo)
        End If
        objCobro.TextBox50.Text = TextBox6.Text
        objCobro.TextBox50.Tag = Me.TextBox6.Tag
        objCobro.TextBox25.Text = Me.Label21.Text
        objCobro.TxtMoneda5.Text = TxtMoneda1.Text
        objCobro.TxtMoneda6.Text = TxtMoneda2.Text
        objCobro.TxtMoneda4.Text = importe
        objCobro.TextBox10.Tag = Principal.funcion.Validar_Tabla("CODCOBRADOR", "VENDEDOR", "NUMVENDEDOR", Me.TextBox13.Text, Principal.EmpCodigo)
        objCobro.TextBox10.Text = Principal.funcion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", Me.TextBox10.Tag, Principal.EmpCodigo)
        objCobro.Label16.Text = Principal.funcion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", Me.TextBox10.Tag, Principal.EmpCodigo)
        objCobro.TextBox26.Visible = True
        objCobro.TextBox27.Visible = True
        objCobro.TextBox28.Visible = True
        objCobro.TextBox26.Text = TextBox3.Text
        objCobro.TextBox26.Tag = Me.TextBox3.Tag
        objCobro.TextBox27.Text = Me.Label20.Text
        objCobro.TextBox28.Text = Me.TextBox4.Text
        objCobro.cargaFormaPago()
        ' cargaFacturasAplicadas runs after cargaFormaPago and before Grabar, in the same order as
        ' in the invoice-specific variant.
        objCobro.cargaFacturasAplicadas()
        objCobro.Grabar()
        If Val(objCobro.TextBox1.Text) > 0 Then
            aplicaAutomatico = True
        Else
            aplicaAutomatico = False
        End If
    End Function

    ''' <summary>
    ''' Creates a receipt on account: a CobroCliente filled like the others, with its list and
    ''' TextBox12 preset, then saved with Grabar without showing the form.
    ''' </summary>
    Public Function aplicaReciboaCuenta(ByVal importe As Decimal) As Boolean
        Dim objCobro As New CobroCliente
        objCobro.Texto()
        objCobro.Nuevo()
        objCobro.TextBox2.Text = Me.TextBox11.Text
        objCobro.TextBox2.Tag = Me.TextBox11.Tag
        objCobro.Label9.Text = Me.Label30.Text
        objCobro.TextBox3.Text = Me.TextBox2.Text
        objCobro.TextBox3.Tag = Me.TextBox2.Tag
        objCobro.Label10.Text = Me.Label19.Text
        objCobro.TextBox4.Text = Me.TextBox3.Text
        objCobro.TextBox4.Tag = Me.TextBox3.Tag
        objCobro.Label11.Text = Me.Label20.Text
        objCobro.TextBox5.Text = Me.Label61.Text
        objCobro.TextBox9.Text = Me.Fecha1.FechaCadena
        objCobro.TextBox30.Text = Me.Fecha1.FechaCadena
        objCobro.TextBox6.Text = Me.TextBox6.Text
        objCobro.TextBox6.Tag = Me.TextBox6.Tag
        objCobro.Label12.Text = Me.Label21.Text
        Dim porcentaje, valor As Decimal
        porcentaje = TxtMoneda1.Text
        valor = TxtMoneda2.Text
        objCobro.TxtMoneda25.TextoSQL(porcentaje)
        objCobro.TxtMoneda26.TextoSQL(valor)
        objCobro.TxtMoneda1.Text = importe
        objCobro.TxtMoneda3.Text = importe
        objCobro.TxtMoneda1.TextoSQL(objCobro.TxtMoneda1.Text)
        objCobro.TxtMoneda3.TextoSQL(objCobro.TxtMoneda3.Text)
        objCobro.TextBox51.Text = "NC"
        objCobro.TextBox24.Text = ""
        objCobro.TextBox51.Tag = Principal.funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", objCobro.TextBox51.Text, Principal.EmpCodigo)
        If objCobro.TextBox51.Tag = 0 Then
            Mensajes("Codigo de forma de cobro no existe...Verifique!!!")
            objCobro.TextBox51.Focus()
        Else
            objCobro.TextBox24.Text = Principal.funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", objCobro.TextBox51.Text, Principal.EmpCodigo)
        End If
        objCobro.TextBox50.Text = TextBox6.Text
        objCobro.TextBox50.Tag = Me.TextBox6.Tag
        objCobro.TextBox25.Text = Me.Label21.Text
        objCobro.TxtMoneda5.Text = TxtMoneda1.Text
        objCobro.TxtMoneda6.Text = TxtMoneda2.Text
        objCobro.TxtMoneda4.Text = importe
        objCobro.TextBox10.Tag = Principal.funcion.Validar_Tabla("CODCOBRADOR", "VENDEDOR", "NUMVENDEDOR", Me.TextBox13.Text, Principal.EmpCodigo)
        objCobro.TextBox10.Text = Principal.funcion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", Me.TextBox10.Tag, Principal.EmpCodigo)
        objCobro.Label16.Text = Principal.funcion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", Me.TextBox10.Tag, Principal.EmpCodigo)
        objCobro.TextBox26.Visible = True
        objCobro.TextBox27.Visible = True
        objCobro.TextBox28.Visible = True
        objCobro.TextBox26.Text = TextBox3.Text
        objCobro.TextBox26.Tag = Me.TextBox3.Tag
        objCobro.TextBox27.Text = Me.Label20.Text
        objCobro.TextBox28.Text = Me.TextBox4.Text
        ' Both of the first two items are cleared, then item 0 is checked and item 1 selected. The
        ' list must hold at least two items, or SetItemChecked(1) throws
        ' ArgumentOutOfRangeException.
        objCobro.CheckedListBox1.SetItemChecked(0, False)
        objCobro.CheckedListBox1.SetItemChecked(1, False)
        objCobro.CheckedListBox1.SetItemChecked(0, True)
        objCobro.CheckedListBox1.SelectedIndex = 1
        ' TextBox12 is set to "0" before cargaFormaPago, so the payment setup sees that value.
        objCobro.TextBox12.Text = "0"
        objCobro.cargaFormaPago()
        objCobro.Grabar()
        ' As in the other helpers, a positive TextBox1 after Grabar means the receipt was created.
        If Val(objCobro.TextBox1.Text) > 0 Then
            aplicaReciboaCuenta = True
        Else
            aplicaReciboaCuenta = False
        End If
    End Function

    ''' <summary>
    ''' Fills the shared totalsaldo from the customer's balance rows for the current date.
    ''' Aplicacion reads totalsaldo right after calling it.
    ''' </summary>
    Private Sub saldocliente()
        totalsaldo = 0
        ' This call sits outside the Try, so an exception raised while fetching the reader reaches
        ' Aplicacion unhandled. The reader is held in the shared dr field.
        dr = sentDevolucion.SaldoCliente(TextBox2.Tag, Principal.EmpCodigo, Fecha1.FechaCadena)
        Try
            Do While dr.Read = True
                ' Every row's SALDOCLIENTE adds to the total, so several rows combine into one
                ' customer balance.
                totalsaldo = totalsaldo + dr.Item("SALDOCLIENTE")
            Loop
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' The reader is closed whether the loop finishes or fails.
            dr.Close()
        End Try
    End Sub
#End Region

End Class
