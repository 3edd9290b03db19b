Partial Class DevolucionCompra
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents pbEliminarTarjetas As System.Windows.Forms.PictureBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelarTarjeta As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarTarjeta As System.Windows.Forms.Button
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents dgtarjetas As System.Windows.Forms.DataGrid
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents dgTpy As System.Windows.Forms.DataGrid
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
End Class
