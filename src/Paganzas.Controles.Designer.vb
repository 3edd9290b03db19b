Partial Class Paganzas
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents dgformas As System.Windows.Forms.DataGrid
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
End Class
