' Loads the row of detFormaCobro picked by LineaFP into the payment-method entry fields, covering
' payment type, currency, rates, amount, bank, cheque, card and credit data, and sets EstadoFP and
' EstadoChe to 2 along the way.
Partial Public Class CobroAutomaticoCliente
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region
    Sub CargarLineaFP()
        ' LineaFP counts from 1, so LineaFP 1 reads row 0; every field below reads the same row.
        Me.TextBox51.Text = detFormaCobro.Rows(LineaFP - 1)("TipoCobro")
        Me.TextBox50.Text = detFormaCobro.Rows(LineaFP - 1)("Moneda")
        Me.TxtMoneda5.Text = detFormaCobro.Rows(LineaFP - 1)("Cotizacion1")
        Me.TxtMoneda6.Text = detFormaCobro.Rows(LineaFP - 1)("Cotizacion2")
        Me.TxtMoneda4.Text = detFormaCobro.Rows(LineaFP - 1)("Importe")
        ' EstadoFP is set to 2 once the type, currency, rate and amount fields are filled.
        EstadoFP = 2
        Me.TextBox7.Text = detFormaCobro.Rows(LineaFP - 1)("NumBanco")
        ' The box shows the bank number in Text and keeps the bank code in Tag.
        Me.TextBox7.Tag = detFormaCobro.Rows(LineaFP - 1)("CodBanco")
        Me.TextBox8.Text = detFormaCobro.Rows(LineaFP - 1)("DesBanco")
        Me.TextBox11.Text = detFormaCobro.Rows(LineaFP - 1)("NumeroCheque")
        Me.TextBox13.Text = detFormaCobro.Rows(LineaFP - 1)("Vencimiento")
        Me.TextBox14.Text = detFormaCobro.Rows(LineaFP - 1)("Librador")
        ' EstadoChe is set to 2 after the bank and cheque fields are filled.
        EstadoChe = 2
        Me.TextBox15.Text = detFormaCobro.Rows(LineaFP - 1)("NumTarjeta")
        TextBox15.Tag = detFormaCobro.Rows(LineaFP - 1)("CodTarjeta")
        Me.TextBox16.Text = detFormaCobro.Rows(LineaFP - 1)("NumeroTarjeta")
        Me.TextBox26.Text = detFormaCobro.Rows(LineaFP - 1)("TipCom")
        Me.TextBox26.Tag = detFormaCobro.Rows(LineaFP - 1)("CodTipCom")
        Me.TextBox28.Text = detFormaCobro.Rows(LineaFP - 1)("NroCredito")
        Me.TextBox29.Text = detFormaCobro.Rows(LineaFP - 1)("DesDefinido")

        ' Focus returns to the first field, the payment type.
        TextBox51.Focus()
    End Sub
  
End Class
