Option Strict Off
Option Explicit On

Imports BD.clsConexion
Imports vb = Microsoft.VisualBasic
Imports System.Data.SqlClient
Partial Public Class DevolucionCompra
    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "

#End Region

End Class
