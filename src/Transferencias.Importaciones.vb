Imports System.Data.SqlClient
Imports System.IO.File
Imports System.Windows.Forms.DataGridColumnStyle
Imports System.Globalization.CultureInfo
Imports System.Drawing.Drawing2D
Imports System.Exception

Partial Public Class Transferencias
    Inherits System.Windows.Forms.Form

End Class
