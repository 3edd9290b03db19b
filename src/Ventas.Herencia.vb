Imports System.Data.SqlClient
Imports System.Windows.Forms.Form
Imports Funcion.CAD
Imports System.Math


Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

End Class
