' Stand-in for the vbWindowsUI control library (a third-party library that can't be had here):
' its flat controls are Windows Forms' own with a flat style, and its menu painter keeps the
' menus as Windows Forms draws them.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace vbWindowsUI
    Public Class FlatCheckBox
        Inherits System.Windows.Forms.CheckBox

        Public Sub New()
            FlatStyle = FlatStyle.Flat
        End Sub
    End Class

    Public Class FlatComboBox
        Inherits System.Windows.Forms.ComboBox

        Public Sub New()
            FlatStyle = FlatStyle.Flat
        End Sub

        ''' <summary>
        ''' A member written "Table.Column" over a DataSet follows the table, as Windows Forms does;
        ''' Mono's ComboBox does not follow such paths, so the table itself becomes the source.
        ''' </summary>
        Public Shadows Property DisplayMember() As String
            Get
                Return MyBase.DisplayMember
            End Get
            Set(ByVal value As String)
                MyBase.DisplayMember = Miembro(value)
            End Set
        End Property

        Public Shadows Property ValueMember() As String
            Get
                Return MyBase.ValueMember
            End Get
            Set(ByVal value As String)
                MyBase.ValueMember = Miembro(value)
            End Set
        End Property

        ''' <summary>
        ''' The value is taken in the type of the value column, as Windows Forms finds it (a code
        ''' given as Double still picks an Integer row); Mono's ComboBox compares without converting.
        ''' </summary>
        Public Shadows Property SelectedValue() As Object
            Get
                Return MyBase.SelectedValue
            End Get
            Set(ByVal value As Object)
                Dim dt As System.Data.DataTable = TryCast(DataSource, System.Data.DataTable)
                If dt Is Nothing AndAlso TypeOf DataSource Is System.Data.DataView Then dt = CType(DataSource, System.Data.DataView).Table
                If dt IsNot Nothing AndAlso value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso dt.Columns.Contains(ValueMember) Then
                    Try
                        value = Convert.ChangeType(value, dt.Columns(ValueMember).DataType)
                    Catch ex As Exception
                    End Try
                End If
                MyBase.SelectedValue = value
            End Set
        End Property

        Private Function Miembro(ByVal ruta As String) As String
            If ruta Is Nothing OrElse ruta.IndexOf("."c) < 0 Then Return ruta
            Dim tabla As String = ruta.Substring(0, ruta.IndexOf("."c))
            Dim ds As System.Data.DataSet = TryCast(DataSource, System.Data.DataSet)
            If ds IsNot Nothing AndAlso ds.Tables.Contains(tabla) Then DataSource = ds.Tables(tabla)
            Dim dt As System.Data.DataTable = TryCast(DataSource, System.Data.DataTable)
            If dt IsNot Nothing AndAlso String.Compare(dt.TableName, tabla, True) = 0 Then Return ruta.Substring(tabla.Length + 1)
            Return ruta
        End Function
    End Class

    Public Class FlatRadioButton
        Inherits System.Windows.Forms.RadioButton

        Public Sub New()
            FlatStyle = FlatStyle.Flat
        End Sub
    End Class

    ''' <summary>
    ''' Painted menus in the Visual Studio .NET look. Here it only records each item's image
    ''' index; the menus stay as Windows Forms draws them.
    ''' </summary>
    Public Class VSNetMenuProvider
        Inherits System.ComponentModel.Component

        Private ReadOnly indices As New Hashtable

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Sub SetImageIndex(ByVal item As MenuItem, ByVal indice As Integer)
            indices(item) = indice
        End Sub
    End Class
End Namespace
