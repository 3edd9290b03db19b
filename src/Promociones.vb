' Declares the labels, text boxes, picture boxes, color pickers, grid, tooltip and popup of a
' Windows Forms window as Friend WithEvents fields, so code anywhere in this partial class can
' reach them and bind event handlers with Handles clauses.
Partial Public Class Promociones
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Because the field is WithEvents, assigning it a new PictureBox moves Handles-bound handlers
    ''' from the old instance to the new one; every field here behaves this way.
    ''' </summary>
    Friend WithEvents cmdGrilla As System.Windows.Forms.PictureBox
    Friend WithEvents cmdNuevoCoti As System.Windows.Forms.PictureBox
    Friend WithEvents cmdGrabarCoti As System.Windows.Forms.PictureBox
    Friend WithEvents cmdEliminarCoti As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' One ToolTip component can supply hover text for many controls, each set through SetToolTip.
    ''' </summary>
    Friend WithEvents Tool As System.Windows.Forms.ToolTip
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    ''' <summary>
    ''' DataGrid is the older Windows Forms grid, bound through its DataSource and DataMember
    ''' properties.
    ''' </summary>
    Friend WithEvents dGdetalle As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
#End Region


End Class
