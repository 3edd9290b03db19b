' Applies a customer return against the customer's balance by opening customer collection forms,
' filling them from this form's fields and saving them. Aplicacion is the entry point. It converts
' the return amount with the rate in TxtMoneda1 and checks whether a linked sale is on current
' account. It then splits the amount between a collection against the open balance and a receipt
' on account for any excess. The four apply helpers copy the same fields in the same order, and
' each reports success only when its collection form ends with a positive number in TextBox1.
' saldocliente fills the shared totalsaldo field, which Aplicacion reads right after calling it.
Imports System.Data.SqlClient


Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True on success and False when a helper fails to save. When the user answers
    ''' anything but Yes to the question asked, nothing is saved and the final Return True is
    ''' reached. TxtMoneda12 and TxtMoneda1 must hold numeric text, and the rate in TxtMoneda1 must
    ''' be nonzero on every path that divides by it.
    ''' </summary>
    Public Function Aplicacion() As Boolean
        ' The return amount in TxtMoneda12 times the rate in TxtMoneda1 gives the value compared
        ' against balances: 100 at rate 5 gives 500. The parts handed to the helpers are divided
        ' back by the same rate.
        Dim importeAplicado As Decimal = TxtMoneda12.Text * TxtMoneda1.Text
        ' A positive TextBox7.Tag means a sale is linked. Otherwise the amount goes against the
        ' customer's overall balance in the outer Else branch.
        If TextBox7.Tag > 0 Then
            ' Reads MODALIDADPAGO of the linked sale. The value 1 leads to the current-account
            ' question; any other value leads to the advance-receipt question.
            Dim esCuentaCorriente As Integer = funcion.Validar_Tabla("MODALIDADPAGO", "VENTAS", "CODVENTA", TextBox7.Tag, EmpCodigo)
            If esCuentaCorriente = 1 Then
                Dim msj As New frmMensaje()
                msj.lblMensaje.Text = "Aplicará esta devolución en Cuenta Corriente"
                msj.ShowDialog()
                msj.Dispose()
                ' Only Yes continues. Any other answer skips saving and ends at the final Return
                ' True.
                If (msj.DialogResult = System.Windows.Forms.DialogResult.Yes) Then
                    ' saldofactura runs first, so totalsaldofactura is read only after it has been
                    ' refreshed for this sale.
                    saldofactura()
                    If totalsaldofactura > 0 Then
                        ' This comparison is strict. With the amount at 500 and the sale balance
                        ' at 800, the whole return goes to the sale, passing the unconverted
                        ' TxtMoneda12 amount.
                        If importeAplicado < totalsaldofactura Then
                            Dim importe As Decimal = TxtMoneda12.Text
                            If aplicaCuentaCorrienteAFacturaEspecificada(importe) Then
                                Mensajes("La Devolución se ha aplicado correctamente!")
                                Return True
                            Else
                                Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        Else
                            ' Here the balance does not exceed the converted amount, so only the
                            ' balance is applied to the sale, converted back by the rate. For 500
                            ' at rate 5 against a balance of 300, the sale gets 300 / 5 = 60.
                            Dim dolar As Decimal = TxtMoneda1.Text
                            Dim importe As Decimal = totalsaldofactura / dolar
                            If aplicaCuentaCorrienteAFacturaEspecificada(importe) Then
                                ' Any remainder becomes a receipt on account: (500 - 300) / 5 =
                                ' 40. When the amount equals the balance exactly, no receipt is
                                ' created.
                                If importeAplicado > totalsaldofactura Then
                                    dolar = TxtMoneda1.Text
                                    importe = (importeAplicado - totalsaldofactura) / dolar
                                    ' This runs only after the sale part has been saved. If it
                                    ' fails, that first collection stays saved and False is
                                    ' returned.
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
                        ' The sale has no positive open balance, so the full return amount becomes
                        ' a receipt on account.
                        Dim importe As Decimal = TxtMoneda12.Text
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
                ' The sale is not on current account, so the only option offered is an advance
                ' receipt for the whole amount. Answering No saves nothing.
                Dim msj As New frmMensaje()
                msj.lblMensaje.Text = "Se genera Recibo de Anticipo por esta factura contado?"
                msj.ShowDialog()
                msj.Dispose()
                If (msj.DialogResult = System.Windows.Forms.DialogResult.Yes) Then
                    Dim importe As Decimal = TxtMoneda12.Text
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
            ' No sale is linked, so the return is applied against the customer's overall balance
            ' instead of against a single sale.
            Dim msj As New frmMensaje()
            msj.lblMensaje.Text = "Aplicará esta devolución en Cuenta Corriente"
            msj.ShowDialog()
            msj.Dispose()
            If (msj.DialogResult = System.Windows.Forms.DialogResult.Yes) Then
                ' saldocliente resets totalsaldo and fills it for the customer in TextBox2.Tag as
                ' of the date in Fecha1.
                saldocliente()
                If totalsaldo > 0 Then
                    ' Equality counts as fitting here, unlike the strict test used for a linked
                    ' sale. An amount equal to the balance is therefore applied whole, with no
                    ' receipt on account.
                    If importeAplicado <= totalsaldo Then
                        Dim importe As Decimal = TxtMoneda12.Text
                        ' The form's Tag chooses the helper. AplicaciónFactura opens a collection
                        ' form for the user to finish; any other Tag saves an automatic collection
                        ' without showing a form.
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
                        ' The amount exceeds the balance, so the balance, converted back by the
                        ' rate, is applied first. For 500 at rate 5 against a balance of 200, that
                        ' is 40, and the remainder (500 - 200) / 5 = 60 becomes a receipt on
                        ' account.
                        Dim importe As Decimal = totalsaldo / CDec(TxtMoneda1.Text)
                        If Me.Tag = "AplicaciónFactura" Then
                            If aplicaCuentaCorriente(importe) Then
                                Dim dolar As Decimal = TxtMoneda1.Text
                                importe = (importeAplicado - totalsaldo) / dolar
                                ' This is reached only after the first part saved. If it fails,
                                ' the first collection remains saved and False is returned.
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
                            If aplicaAutomatico(importe) Then
                                Dim dolar As Decimal = TxtMoneda1.Text
                                importe = (importeAplicado - totalsaldo) / dolar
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
                    ' The customer has no positive balance, so the whole amount is saved as a
                    ' receipt on account and the user is told why.
                    Dim importe As Decimal = TxtMoneda12.Text
                    If aplicaReciboaCuenta(importe) Then
                        Mensajes("Este Cliente no tiene saldo pendiente en Cuenta Corriente... se creará un recibo a cuenta")
                        Return True
                    Else
                        Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                        Return False
                    End If

                End If

            Else
                ' Declining the question disposes the dialog again and falls through to Return
                ' True with nothing saved.
                msj.Dispose()
            End If
        End If
        ' This is reached only when a question was not answered Yes, so callers see True even
        ' though nothing was applied.
        Return True

    End Function

    ''' <summary>
    ''' Opens a CobroCliente collection form prefilled for this customer with importe and payment
    ''' method NC, and leaves saving to the user through ShowDialog. It returns True only when,
    ''' after the dialog closes, the form's TextBox1 holds a number above zero. Val yields 0 for
    ''' empty or non-numeric text, so a form closed without saving returns False.
    ''' </summary>
    Public Function aplicaCuentaCorriente(ByVal importe As Decimal) As Boolean
        Dim c As New CobroCliente()
        ' Texto and Nuevo are called before any field is filled, the same order every helper here
        ' uses.
        c.Texto()
        c.Nuevo()
        c.TextBox2.Text = TextBox11.Text
        c.TextBox2.Tag = TextBox11.Tag
        c.Label9.Text = Label30.Text
        c.TextBox3.Text = TextBox2.Text
        c.TextBox3.Tag = TextBox2.Tag
        c.Label10.Text = Label19.Text
        c.TextBox4.Text = TextBox3.Text
        c.TextBox4.Tag = TextBox3.Tag
        c.Label11.Text = Label20.Text

        c.TextBox5.Text = Label61.Text
        c.TextBox9.Text = Fecha1.FechaCadena
        c.TextBox30.Text = Fecha1.FechaCadena
        c.TextBox6.Text = TextBox6.Text
        c.TextBox6.Tag = TextBox6.Tag

        c.Label12.Text = Label21.Text

        ' Both exchange rates are converted to Decimal before TextoSQL. Non-numeric text in
        ' TxtMoneda1 or TxtMoneda2 makes the conversion throw.
        Dim dolar As Decimal = TxtMoneda1.Text
        Dim real As Decimal = TxtMoneda2.Text
        c.TxtMoneda25.TextoSQL(dolar)
        c.TxtMoneda26.TextoSQL(real)

        c.TxtMoneda1.Text = importe
        c.TxtMoneda3.Text = importe

        c.TxtMoneda1.TextoSQL(c.TxtMoneda1.Text)
        c.TxtMoneda3.TextoSQL(c.TxtMoneda3.Text)


        c.TextBox51.Text = "NC"
        c.TextBox24.Text = ""


        ' Looks up the code of payment method NC in TIPOFORMACOBRO, where a result of 0 means it
        ' was not found. The user is then warned and the field focused, but the method carries on
        ' and the form is still shown.
        c.TextBox51.Tag = funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", c.TextBox51.Text, EmpCodigo)
        If c.TextBox51.Tag = 0 Then
            Mensajes("Codigo de forma de cobro no existe...Verifique!!!")
            c.TextBox51.Focus()
        Else
            c.TextBox24.Text = funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", c.TextBox51.Text, EmpCodigo)
        End If

        c.TextBox50.Text = TextBox6.Text
        c.TextBox50.Tag = TextBox6.Tag
        c.TextBox25.Text = Label21.Text
        c.TxtMoneda5.Text = TxtMoneda1.Text
        c.TxtMoneda6.Text = TxtMoneda2.Text
        c.TxtMoneda4.Text = importe


        ' The collector is resolved in two steps. The seller number in TextBox13 gives CODCOBRADOR
        ' from VENDEDOR, and that code gives the collector number and trimmed name from COBRADOR.
        c.TextBox10.Tag = funcion.Validar_Tabla("CODCOBRADOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
        c.TextBox10.Text = funcion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", c.TextBox10.Tag, EmpCodigo)
        c.Label16.Text = funcion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", c.TextBox10.Tag, EmpCodigo)

        c.TextBox26.Visible = True
        c.TextBox27.Visible = True
        c.TextBox28.Visible = True
        c.TextBox26.Text = TextBox3.Text
        c.TextBox26.Tag = TextBox3.Tag
        c.TextBox27.Text = Label20.Text
        c.TextBox28.Text = TextBox4.Text
        c.cargaFormaPago()
        c.ShowDialog()

        ' TextBox1 is read before Dispose, because Dispose releases the form and its controls.
        Dim grabado As Boolean = Val(c.TextBox1.Text) > 0
        c.Dispose()
        If grabado Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Fills a CobroAutomaticoCliente form the same way as aplicaCuentaCorriente, tied to the sale
    ''' in TextBox7.Tag. It saves with Grabar without showing the form.
    ''' </summary>
    Public Function aplicaCuentaCorrienteAFacturaEspecificada(ByVal importe As Decimal) As Boolean
        Dim c As New CobroAutomaticoCliente()
        c.Texto()
        c.Nuevo()
        c.TextBox2.Text = TextBox11.Text
        c.TextBox2.Tag = TextBox11.Tag
        c.Label9.Text = Label30.Text
        c.TextBox3.Text = TextBox2.Text
        c.TextBox3.Tag = TextBox2.Tag
        c.Label10.Text = Label19.Text
        c.TextBox4.Text = TextBox3.Text
        c.TextBox4.Tag = TextBox3.Tag
        c.Label11.Text = Label20.Text

        c.TextBox5.Text = Label61.Text
        c.TextBox9.Text = Fecha1.FechaCadena
        c.TextBox30.Text = Fecha1.FechaCadena
        c.TextBox6.Text = TextBox6.Text
        c.TextBox6.Tag = TextBox6.Tag

        c.Label12.Text = Label21.Text

        Dim dolar As Decimal = TxtMoneda1.Text
        Dim real As Decimal = TxtMoneda2.Text
        c.TxtMoneda25.TextoSQL(dolar)
        c.TxtMoneda26.TextoSQL(real)

        c.TxtMoneda1.Text = importe
        c.TxtMoneda3.Text = importe

        c.TxtMoneda1.TextoSQL(c.TxtMoneda1.Text)
        c.TxtMoneda3.TextoSQL(c.TxtMoneda3.Text)


        c.TextBox51.Text = "NC"
        c.TextBox24.Text = ""


        c.TextBox51.Tag = funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", c.TextBox51.Text, EmpCodigo)
        If c.TextBox51.Tag = 0 Then
            Mensajes("Codigo de forma de cobro no existe...Verifique!!!")
            c.TextBox51.Focus()
        Else
            c.TextBox24.Text = funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", c.TextBox51.Text, EmpCodigo)
        End If

        c.TextBox50.Text = TextBox6.Text
        c.TextBox50.Tag = TextBox6.Tag
        c.TextBox25.Text = Label21.Text
        c.TxtMoneda5.Text = TxtMoneda1.Text
        c.TxtMoneda6.Text = TxtMoneda2.Text
        c.TxtMoneda4.Text = importe


        c.TextBox10.Tag = funcion.Validar_Tabla("CODCOBRADOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
        c.TextBox10.Text = funcion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", c.TextBox10.Tag, EmpCodigo)
        c.Label16.Text = funcion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", c.TextBox10.Tag, EmpCodigo)

        c.TextBox26.Visible = True
        c.TextBox27.Visible = True
        c.TextBox28.Visible = True
        c.TextBox26.Text = TextBox3.Text
        c.TextBox26.Tag = TextBox3.Tag
        c.TextBox27.Text = Label20.Text
        c.TextBox28.Text = TextBox4.Text
        c.cargaFormaPago()
        ' The sale code goes into TextBox1.Tag before cargaFacturasAplicadas and Grabar run. This
        ' step is the only one that distinguishes this method from aplicaAutomatico.
        c.TextBox1.Tag = TextBox7.Tag
        c.cargaFacturasAplicadas()

        c.Grabar()

        ' Success follows the same rule as the other helpers: a positive number in TextBox1 after
        ' Grabar.
        Dim grabado As Boolean = Val(c.TextBox1.Text) > 0
        c.Dispose()
        If grabado Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Saves an automatic collection of importe for the customer without naming a sale, since
    ''' TextBox1.Tag is not assigned here before cargaFacturasAplicadas.
    ''' </summary>
    Public Function aplicaAutomatico(ByVal importe As Decimal) As Boolean
        Dim c As New CobroAutomaticoCliente()
        c.Texto()
        c.Nuevo()
        c.TextBox2.Text = TextBox11.Text
        c.TextBox2.Tag = TextBox11.Tag
        c.Label9.Text = Label30.Text
        c.TextBox3.Text = TextBox2.Text
        c.TextBox3.Tag = TextBox2.Tag
        c.Label10.Text = Label19.Text
        c.TextBox4.Text = TextBox3.Text
        c.TextBox4.Tag = TextBox3.Tag

        c.Label11.Text = Label20.Text


        c.TextBox5.Text = Label61.Text
        c.TextBox9.Text = Fecha1.FechaCadena
        c.TextBox30.Text = Fecha1.FechaCadena
        c.TextBox6.Text = TextBox6.Text
        c.TextBox6.Tag = TextBox6.Tag

        c.Label12.Text = Label21.Text


        Dim dolar As Decimal = TxtMoneda1.Text
        Dim real As Decimal = TxtMoneda2.Text
        c.TxtMoneda25.TextoSQL(dolar)
        c.TxtMoneda26.TextoSQL(real)

        c.TxtMoneda1.Text = importe
        c.TxtMoneda3.Text = importe

        c.TxtMoneda1.TextoSQL(c.TxtMoneda1.Text)
        c.TxtMoneda3.TextoSQL(c.TxtMoneda3.Text)


        c.TextBox51.Text = "NC"
        c.TextBox24.Text = ""


        c.TextBox51.Tag = funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", c.TextBox51.Text, EmpCodigo)
        If c.TextBox51.Tag = 0 Then
            Mensajes("Codigo de forma de cobro no existe...Verifique!!!")
            c.TextBox51.Focus()
        Else
            c.TextBox24.Text = funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", c.TextBox51.Text, EmpCodigo)
        End If


        c.TextBox50.Text = TextBox6.Text
        c.TextBox50.Tag = TextBox6.Tag
        c.TextBox25.Text = Label21.Text
        c.TxtMoneda5.Text = TxtMoneda1.Text
        c.TxtMoneda6.Text = TxtMoneda2.Text
        c.TxtMoneda4.Text = importe


        c.TextBox10.Tag = funcion.Validar_Tabla("CODCOBRADOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
        c.TextBox10.Text = funcion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", c.TextBox10.Tag, EmpCodigo)
        c.Label16.Text = funcion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", c.TextBox10.Tag, EmpCodigo)

        c.TextBox26.Visible = True
        c.TextBox27.Visible = True
        c.TextBox28.Visible = True
        c.TextBox26.Text = TextBox3.Text
        c.TextBox26.Tag = TextBox3.Tag
        c.TextBox27.Text = Label20.Text
        c.TextBox28.Text = TextBox4.Text
        c.cargaFormaPago()
        c.cargaFacturasAplicadas()

        c.Grabar()

        Dim grabado As Boolean = Val(c.TextBox1.Text) > 0
        c.Dispose()
        If grabado Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Saves a receipt on account for importe on a CobroCliente form without showing it. Aplicacion
    ''' uses it for amounts that no open balance absorbs.
    ''' </summary>
    Public Function aplicaReciboaCuenta(ByVal importe As Decimal) As Boolean


        Dim c As New CobroCliente()
        c.Texto()
        c.Nuevo()
        c.TextBox2.Text = TextBox11.Text
        c.TextBox2.Tag = TextBox11.Tag
        c.Label9.Text = Label30.Text
        c.TextBox3.Text = TextBox2.Text
        c.TextBox3.Tag = TextBox2.Tag
        c.Label10.Text = Label19.Text
        c.TextBox4.Text = TextBox3.Text
        c.TextBox4.Tag = TextBox3.Tag
        c.Label11.Text = Label20.Text

        c.TextBox5.Text = Label61.Text
        c.TextBox9.Text = Fecha1.FechaCadena
        c.TextBox30.Text = Fecha1.FechaCadena
        c.TextBox6.Text = TextBox6.Text
        c.TextBox6.Tag = TextBox6.Tag

        c.Label12.Text = Label21.Text

        Dim dolar As Decimal = TxtMoneda1.Text
        Dim real As Decimal = TxtMoneda2.Text
        c.TxtMoneda25.TextoSQL(dolar)
        c.TxtMoneda26.TextoSQL(real)

        c.TxtMoneda1.Text = importe
        c.TxtMoneda3.Text = importe

        c.TxtMoneda1.TextoSQL(c.TxtMoneda1.Text)
        c.TxtMoneda3.TextoSQL(c.TxtMoneda3.Text)


        c.TextBox51.Text = "NC"
        c.TextBox24.Text = ""


        c.TextBox51.Tag = funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", c.TextBox51.Text, EmpCodigo)
        If c.TextBox51.Tag = 0 Then
            Mensajes("Codigo de forma de cobro no existe...Verifique!!!")
            c.TextBox51.Focus()
        Else
            c.TextBox24.Text = funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", c.TextBox51.Text, EmpCodigo)
        End If


        c.TextBox50.Text = TextBox6.Text
        c.TextBox50.Tag = TextBox6.Tag
        c.TextBox25.Text = Label21.Text
        c.TxtMoneda5.Text = TxtMoneda1.Text
        c.TxtMoneda6.Text = TxtMoneda2.Text
        c.TxtMoneda4.Text = importe


        c.TextBox10.Tag = funcion.Validar_Tabla("CODCOBRADOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
        c.TextBox10.Text = funcion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", c.TextBox10.Tag, EmpCodigo)
        c.Label16.Text = funcion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", c.TextBox10.Tag, EmpCodigo)

        c.TextBox26.Visible = True
        c.TextBox27.Visible = True
        c.TextBox28.Visible = True
        c.TextBox26.Text = TextBox3.Text
        c.TextBox26.Tag = TextBox3.Tag
        c.TextBox27.Text = Label20.Text
        c.TextBox28.Text = TextBox4.Text
        ' Clears the first two list items, then checks only the first and selects the second.
        ' CheckedListBox1 must already hold at least two items, or SetItemChecked(1, ...) throws
        ' ArgumentOutOfRangeException.
        c.CheckedListBox1.SetItemChecked(0, False)
        c.CheckedListBox1.SetItemChecked(1, False)
        c.CheckedListBox1.SetItemChecked(0, True)
        c.CheckedListBox1.SelectedIndex = 1
        ' TextBox12 is set to zero before cargaFormaPago and Grabar run.
        c.TextBox12.Text = "0"
        c.cargaFormaPago()
        c.Grabar()

        Dim grabado As Boolean = Val(c.TextBox1.Text) > 0
        c.Dispose()
        If grabado Then
            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Adds up SALDOCLIENTE over every row returned for the customer in TextBox2.Tag, the company
    ''' and the date in Fecha1. The sum goes into the shared totalsaldo field that Aplicacion reads.
    ''' </summary>
    Private Sub saldocliente()
        ' Reset first so that repeated calls do not accumulate. With no rows the total stays 0,
        ' which Aplicacion treats as no balance.
        totalsaldo = 0
        ' This call sits outside the Try. A failing query, or a Tag that CLng cannot convert,
        ' therefore propagates to the caller instead of reaching the message box.
        dr = SentDevolucion.SaldoCliente(CLng(TextBox2.Tag), EmpCodigo, Fecha1.FechaCadena)


        Try


            Do While dr.Read
                totalsaldo += dr("SALDOCLIENTE")


            Loop

        Catch ex As Exception
            ' A read error is only shown. totalsaldo keeps the partial sum reached so far, and
            ' Aplicacion continues with it.
            MsgBox(ex.ToString)


        Finally

            ' The reader is closed on every path that reached the Try.
            dr.Close()
        End Try

    End Sub
End Class
