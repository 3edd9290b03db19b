Partial Public Class CobroCliente
    Inherits System.Windows.Forms.Form

#Region "Codigo generado por el Diseñador de Windows Forms "
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox50 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox51 As System.Windows.Forms.TextBox
#End Region
    ''' <summary>
    ''' Set to 2 by CargarLineaFP once the payment type, currency, rates and amount of a row are
    ''' shown.
    ''' </summary>
    Dim EstadoFP As Integer
    ''' <summary>
    ''' One-based line number in detFormaCobro: CargarLineaFP reads row LineaFP - 1, so LineaFP = 1
    ''' loads the first row, and 0 or a value past the row count raises an index error.
    ''' </summary>
    Dim LineaFP As Integer
    ''' <summary>
    ''' Set to 2 by CargarLineaFP after the bank and cheque fields are filled.
    ''' </summary>
    Dim EstadoChe As Integer

    


    ''' <summary>
    ''' Copies every column of the selected detFormaCobro row into the edit controls, assigning each
    ''' value straight to Text or Tag without conversion.
    ''' </summary>
    Sub CargarLineaFP()
        TextBox51.Text = detFormaCobro.Rows(LineaFP - 1)("TipoCobro")
        TextBox50.Text = detFormaCobro.Rows(LineaFP - 1)("Moneda")
        TxtMoneda5.Text = detFormaCobro.Rows(LineaFP - 1)("Cotizacion1")
        TxtMoneda6.Text = detFormaCobro.Rows(LineaFP - 1)("Cotizacion2")
        TxtMoneda4.Text = detFormaCobro.Rows(LineaFP - 1)("Importe")
        EstadoFP = 2
        TextBox7.Text = detFormaCobro.Rows(LineaFP - 1)("NumBanco")
        ' Text shows the bank number while Tag keeps the bank code from the same row.
        TextBox7.Tag = detFormaCobro.Rows(LineaFP - 1)("CodBanco")
        TextBox8.Text = detFormaCobro.Rows(LineaFP - 1)("DesBanco")
        TextBox11.Text = detFormaCobro.Rows(LineaFP - 1)("NumeroCheque")
        TextBox13.Text = detFormaCobro.Rows(LineaFP - 1)("Vencimiento")
        TextBox14.Text = detFormaCobro.Rows(LineaFP - 1)("Librador")
        EstadoChe = 2
        TextBox15.Text = detFormaCobro.Rows(LineaFP - 1)("NumTarjeta")
        ' Like the bank field, the card code is kept in Tag.
        TextBox15.Tag = detFormaCobro.Rows(LineaFP - 1)("CodTarjeta")
        TextBox16.Text = detFormaCobro.Rows(LineaFP - 1)("NumeroTarjeta")
        TextBox26.Text = detFormaCobro.Rows(LineaFP - 1)("TipCom")
        TextBox26.Tag = detFormaCobro.Rows(LineaFP - 1)("CodTipCom")
        TextBox28.Text = detFormaCobro.Rows(LineaFP - 1)("NroCredito")
        TextBox29.Text = detFormaCobro.Rows(LineaFP - 1)("DesDefinido")
        ' Focus goes back to the first field, the payment type.
        TextBox51.Focus()
    End Sub

End Class
