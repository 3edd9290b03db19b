Partial Class Ventas
    Inherits System.Windows.Forms.Form

    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
	Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
	Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
	Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
	Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox

    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Linea5 As System.Windows.Forms.Label
	Friend WithEvents Linea3 As System.Windows.Forms.Label
	Friend WithEvents Linea4 As System.Windows.Forms.Label
	Friend WithEvents Linea6 As System.Windows.Forms.Label
	Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
	Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
	Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion1Venta As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion2Venta As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
End Class
