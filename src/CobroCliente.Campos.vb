Partial Public Class CobroCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The data-access helpers declared in the designer region are created here, after the
    ''' controls exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        sentFuncion = New Funcion.Funcion
        SentCobranzas = New SentCobranzas.Cobranzas
        ds = New System.Data.DataSet
        CargarDatos = True
    End Sub

    Dim Color1 As String
    Dim Color2 As String
    Dim SimboloMonedaRecibo As String
    Dim codMonedaPrincipal As Long
    Dim candecimalMonedaPrincipal As Integer
    Dim LineaChe As Integer

    ''' <summary>
    ''' Draws a frame of six labels around the control a (late bound: Location, Width, Height).
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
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
    ''' The same frame as MoverLinea, drawn with the labels of the debit panel.
    ''' </summary>
    Public Sub MoverLineaDeb(ByVal a As Object, ByVal Mostrar As Boolean)
        linea11.BringToFront()
        Linea12.BringToFront()
        linea13.BringToFront()
        linea14.BringToFront()
        linea15.BringToFront()
        linea16.BringToFront()

        linea11.Visible = Mostrar
        Linea12.Visible = Mostrar
        linea13.Visible = Mostrar
        linea14.Visible = Mostrar
        linea15.Visible = Mostrar
        linea16.Visible = Mostrar

        linea11.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea12.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        linea13.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        linea14.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        linea15.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        linea16.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    Public Sub AceptaFP()
        AgregarFP()
    End Sub

    ''' <summary>
    ''' Adds the payment line typed in the inputs to detFormaCobro (or rewrites line LineaFP when
    ''' EstadoFP is 2) and shows the table in dgformas.
    ''' </summary>
    Public Sub AgregarFP()
        If TextBox51.Text.Length = 0 Then
            Call Mensaje("Ingrese Forma de Cobro")
            TextBox51.Focus()
            Exit Sub
        End If
        If TextBox50.Text.Length = 0 Then
            Call Mensaje("Ingrese la Moneda")
            TextBox50.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text.Length = 0 OrElse Not IsNumeric(TxtMoneda4.Text) OrElse CDec(TxtMoneda4.Text) <= 0 Then
            Call Mensaje("Ingrese Importe de Forma de Cobro")
            TxtMoneda4.Focus()
            Exit Sub
        End If
        If TxtMoneda5.Text.Length = 0 Then
            Call Mensaje("Ingrese Cotizacion")
            TxtMoneda5.Focus()
            Exit Sub
        End If

        MakeDatasetFormaCobro()
        MakeStyleFormaCobro()
        dgformas.DataSource = myDataSet.tables("detFormaCobro")
    End Sub

    ''' <summary>
    ''' Clears the payment-line inputs; rates and amount go back to "0" and the cheque, card,
    ''' credit-note and free-text fields are hidden again.
    ''' </summary>
    Private Sub limpiarFP()
        TextBox50.Text = ""
        TextBox51.Text = ""
        TxtMoneda5.Text = CStr(0)
        TxtMoneda6.Text = CStr(0)
        TxtMoneda4.Text = CStr(0)
        TextBox24.Text = ""
        TextBox25.Text = ""
        Label22.Text = "Total " & SimboloMonedaRecibo
        lblDiferencia.Text = "Vuelto " & SimboloMonedaRecibo

        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox7.Visible = False
        TextBox8.Visible = False
        TextBox11.Visible = False
        TextBox13.Visible = False
        TextBox14.Visible = False
        Label60.Visible = False
        Label61.Visible = False
        Label63.Visible = False
        Label64.Visible = False

        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox22.Text = ""
        TextBox26.Text = ""
        TextBox27.Text = ""
        TextBox28.Text = ""
        TextBox29.Text = ""
        TextBox15.Visible = False
        TextBox16.Visible = False
        TextBox22.Visible = False
        TextBox26.Visible = False
        TextBox27.Visible = False
        TextBox28.Visible = False
        TextBox29.Visible = False
        Label17.Visible = False
        Label18.Visible = False
    End Sub

End Class
