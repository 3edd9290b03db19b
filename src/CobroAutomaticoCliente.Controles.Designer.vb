Partial Class CobroAutomaticoCliente
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents dgFacturas As System.Windows.Forms.DataGrid
    Friend WithEvents linea11 As System.Windows.Forms.Label
    Friend WithEvents Linea12 As System.Windows.Forms.Label
    Friend WithEvents linea13 As System.Windows.Forms.Label
    Friend WithEvents linea14 As System.Windows.Forms.Label
    Friend WithEvents linea15 As System.Windows.Forms.Label
    Friend WithEvents linea16 As System.Windows.Forms.Label
    Friend WithEvents cmdFormaCobro As System.Windows.Forms.Button
    Friend WithEvents cmdDebitos As System.Windows.Forms.Button
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Tool As System.Windows.Forms.ToolTip
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents CmdBorrar1 As cmdBorrar.cmdBorrar
End Class
