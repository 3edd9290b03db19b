Imports System
Imports System.Math
Imports System.Data.SqlTypes
Imports System.Reflection.Assembly
Imports System.Reflection.MemberTypes

Imports System.Windows.Forms
Imports System.Windows.Forms.DataGridTableStyle
Imports System.Windows.Forms.DataGridTextBoxColumn
Imports System.Data.SqlClient

Partial Public Class ComprasFormaPago
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

#End Region

End Class
