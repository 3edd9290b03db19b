Imports System.Data.SqlClient
Imports Stock.BD
Imports System.Data.OleDb
Imports System.io
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

#End Region

End Class
