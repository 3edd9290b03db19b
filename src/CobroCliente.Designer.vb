Partial Public Class CobroCliente
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents dgFacturas As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdGrabar2 As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CmdNuevo2 As cmdNuevo.cmdNuevo
    Friend WithEvents CmdCargar1 As cmdCargar.cmdCargar
    Friend WithEvents CmdBorrar2 As cmdBorrar.cmdBorrar
    Friend WithEvents CmdCargar2 As cmdCargar.cmdCargar
    Friend WithEvents Linea12 As System.Windows.Forms.Label
    Friend WithEvents linea13 As System.Windows.Forms.Label
    Friend WithEvents linea14 As System.Windows.Forms.Label
    Friend WithEvents linea15 As System.Windows.Forms.Label
    Friend WithEvents linea16 As System.Windows.Forms.Label
    Friend WithEvents label30 As System.Windows.Forms.Label
    Friend WithEvents linea11 As System.Windows.Forms.Label
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Tool As System.Windows.Forms.ToolTip
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox

End Class
