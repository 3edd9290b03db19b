Partial Class AjustesNuevo
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton

End Class
