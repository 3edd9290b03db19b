' Stand-in for Microsoft.Office.Interop.Excel (Excel, a host program that can't be had here): the
' members the screens call, over real .xls/.xlsx files read and written with NPOI. CreateObject
' ("Excel.Application") finds Application by its ProgId. Excel can't be shown: setting Visible =
' True saves the open workbooks in the folder named by OndaNet.xml (Usuario, key CarpetaExcel;
' default ~/Documents) and tells the user where.
Imports System.IO
Imports System.Runtime.InteropServices
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel

Namespace Microsoft.Office.Interop.Excel
    <ComVisible(True), ProgId("Excel.Application"), Guid("00024500-0000-0000-C000-000000000046")>
    Public Class Application
        Public ReadOnly Property Workbooks As Workbooks
        ''' <summary>
        ''' In Excel, DisplayAlerts turns off prompts and alerts. Here it is only stored, and the
        ''' message that Visible shows after saving appears even when it is False.
        ''' </summary>
        Public Property DisplayAlerts As Boolean = True
        Private mVisible As Boolean
        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub
        Public Property Visible() As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso Not mVisible Then
                    For Each w As Workbook In Workbooks.Lista
                        Mostrar(w)
                    Next
                End If
                mVisible = value
            End Set
        End Property
        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return If(Workbooks.Lista.Count = 0, Nothing, Workbooks.Lista(Workbooks.Lista.Count - 1))
            End Get
        End Property
        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return ActiveWorkbook.ActiveSheet
            End Get
        End Property
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return ActiveWorkbook.Worksheets
            End Get
        End Property
        Public ReadOnly Property Sheets As Sheets
            Get
                Return ActiveWorkbook.Sheets
            End Get
        End Property
        Public Sub Quit()
            ' Excel asks about unsaved workbooks on Quit unless DisplayAlerts is False. Here the
            ' open workbooks are simply dropped, along with any unsaved changes.
            Workbooks.Lista.Clear()
        End Sub

        Private Shared Sub Mostrar(ByVal w As Workbook)
            Dim carpeta As String = Nothing
            Try
                Dim x As New System.Xml.XmlDocument
                x.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OndaNet.xml"))
                carpeta = x.SelectSingleNode("configuration/Usuario/add[@key='CarpetaExcel']/@value").Value
            Catch
            End Try
            If String.IsNullOrEmpty(carpeta) Then carpeta = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Documents")
            Directory.CreateDirectory(carpeta)
            Dim ext = If(w.W.GetType Is GetType(HSSFWorkbook), ".xls", ".xlsx")
            Dim archivo = Path.Combine(carpeta, Path.GetFileNameWithoutExtension(w.Name) & Now.ToString("_yyyyMMdd_HHmmss") & ext)
            w.Escribir(archivo)
            System.Windows.Forms.MessageBox.Show("El libro de Excel se guardó en:" & vbCrLf & archivo, "Excel", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Lista As New List(Of Workbook)
        Private ReadOnly App As Application
        Private n As Integer
        Friend Sub New(ByVal app As Application)
            Me.App = app
        End Sub
        Public Function Add() As Workbook
            Dim x As New XSSFWorkbook
            x.CreateSheet("Hoja1")
            n += 1
            Lista.Add(New Workbook(App, x, "Libro" & n, ""))
            Return Lista(Lista.Count - 1)
        End Function
        Public Function Open(ByVal Filename As String) As Workbook
            ' A missing file raises FileNotFoundException here, where Excel raises a COMException.
            Using f = File.OpenRead(Filename)
                Lista.Add(New Workbook(App, WorkbookFactory.Create(f), Path.GetFileName(Filename), Path.GetFullPath(Filename)))
            End Using
            Return Lista(Lista.Count - 1)
        End Function
    End Class

    Public Class Workbook
        Friend W As IWorkbook
        Friend ReadOnly Hojas As New List(Of Worksheet), Estilos As New Dictionary(Of String, ICellStyle)
        Public ReadOnly Property Application As Application
        Public ReadOnly Property Name As String
        Public ReadOnly Property FullName As String
        Public ReadOnly Property Worksheets As Sheets
        Friend Sub New(ByVal app As Application, ByVal w As IWorkbook, ByVal nombre As String, ByVal ruta As String)
            Application = app : Me.W = w : Name = nombre : FullName = ruta : Worksheets = New Sheets(Me)
        End Sub
        Public ReadOnly Property Sheets As Sheets
            Get
                Return Worksheets
            End Get
        End Property
        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return Hoja(W.ActiveSheetIndex)
            End Get
        End Property
        Friend Function Hoja(ByVal i As Integer) As Worksheet
            Dim s = W.GetSheetAt(i)
            Dim h = Hojas.Find(Function(x) x.S Is s)
            If h Is Nothing Then h = New Worksheet(Me, s) : Hojas.Add(h)
            Return h
        End Function
        Friend Function Estilo(ByVal formato As String) As ICellStyle
            If Not Estilos.ContainsKey(formato) Then
                Estilos(formato) = W.CreateCellStyle()
                Estilos(formato).DataFormat = W.CreateDataFormat().GetFormat(formato)
            End If
            Return Estilos(formato)
        End Function

        ''' <summary>Saves as Filename; no extension means .xlsx, as Excel does.</summary>
        Public Sub SaveAs(ByVal Filename As Object)
            Dim f As String = Filename
            If Path.GetExtension(f) = "" Then f &= ".xlsx"
            ' An existing file is overwritten without asking, while Excel asks first when
            ' DisplayAlerts is True.
            Escribir(f)
            _Name = Path.GetFileName(f) : _FullName = Path.GetFullPath(f)
        End Sub
        Public Sub Save()
            Escribir(FullName)
        End Sub
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing)
            ' Excel asks whether to save when SaveChanges is omitted and the workbook has changes.
            ' Here omitting it closes the workbook without saving.
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then
                If Filename IsNot Nothing Then SaveAs(Filename) Else Save()
            End If
            Application.Workbooks.Lista.Remove(Me)
        End Sub

        ''' <summary>Writes the workbook to archivo, as .xls (HSSF) or .xlsx (XSSF) by its extension.</summary>
        Friend Sub Escribir(ByVal archivo As String)
            Dim xls = archivo.EndsWith(".xls", StringComparison.OrdinalIgnoreCase), dest = W
            ' Converting between .xls and .xlsx keeps only values, formulas and number formats.
            ' Fonts, fills, column widths and merged cells are lost, which Excel keeps when it
            ' saves in the other format.
            If xls <> (TypeOf W Is HSSFWorkbook) Then dest = Copia(If(xls, CType(New HSSFWorkbook, IWorkbook), New XSSFWorkbook))
            Using f = File.Create(archivo)
                dest.Write(f)
            End Using
        End Sub
        Private Function Copia(ByVal d As IWorkbook) As IWorkbook
            Dim estilos As New Dictionary(Of String, ICellStyle)
            For i As Integer = 0 To W.NumberOfSheets - 1
                Dim s = W.GetSheetAt(i), ds = d.CreateSheet(s.SheetName)
                For Each r As IRow In s
                    Dim dr = ds.CreateRow(r.RowNum)
                    For Each c As ICell In r
                        Dim dc = dr.CreateCell(c.ColumnIndex), fmt = c.CellStyle.GetDataFormatString()
                        If c.CellType = CellType.Formula Then
                            dc.SetCellFormula(c.CellFormula)
                        Else
                            Range.Poner(dc, Range.Leer(c, False), Nothing)
                        End If
                        If fmt <> "General" Then
                            If Not estilos.ContainsKey(fmt) Then estilos(fmt) = d.CreateCellStyle() : estilos(fmt).DataFormat = d.CreateDataFormat().GetFormat(fmt)
                            dc.CellStyle = estilos(fmt)
                        End If
                    Next
                Next
            Next
            Return d
        End Function
    End Class

    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly Libro As Workbook
        Friend Sub New(ByVal libro As Workbook)
            Me.Libro = libro
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Libro.W.NumberOfSheets
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                Dim i As Integer = If(TypeOf Index Is String, Libro.W.GetSheetIndex(CStr(Index)), CInt(Index) - 1)
                If i < 0 OrElse i >= Count Then Throw New COMException("Subíndice fuera del intervalo", &H8002000B)
                Return Libro.Hoja(i)
            End Get
        End Property
        Public Function Add() As Worksheet
            Dim n = Count + 1
            ' Excel inserts the new sheet before the active one and makes it active. Here the new
            ' sheet goes last and the active sheet stays the same.
            While Libro.W.GetSheetIndex("Hoja" & n) >= 0 : n += 1 : End While
            Libro.W.CreateSheet("Hoja" & n)
            Return Libro.Hoja(Count - 1)
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim l As New List(Of Worksheet)
            For i As Integer = 0 To Count - 1 : l.Add(Libro.Hoja(i)) : Next
            Return l.GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly S As ISheet, Libro As Workbook
        Friend Sub New(ByVal libro As Workbook, ByVal s As ISheet)
            Me.Libro = libro : Me.S = s
        End Sub
        Friend ReadOnly Property MaxFila As Integer
            Get
                Return Libro.W.SpreadsheetVersion.MaxRows
            End Get
        End Property
        Friend ReadOnly Property MaxColumna As Integer
            Get
                Return Libro.W.SpreadsheetVersion.MaxColumns
            End Get
        End Property
        Public ReadOnly Property Application As Application
            Get
                Return Libro.Application
            End Get
        End Property
        Public Property Name As String
            Get
                Return S.SheetName
            End Get
            Set(ByVal value As String)
                Libro.W.SetSheetName(Libro.W.GetSheetIndex(S), value)
            End Set
        End Property
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, MaxFila, MaxColumna)
            End Get
        End Property
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, MaxFila, MaxColumna, 1)
            End Get
        End Property
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, MaxFila, MaxColumna, 2)
            End Get
        End Property
        ''' <summary>Range("A1"), Range("A1:C5"), Range("A1", "C5") or Range(Cells(1, 1), Cells(5, 3)).</summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Dim a = Zona(Cell1), b = If(Cell2 Is Nothing, a, Zona(Cell2))
                Return New Range(Me, Math.Min(a(0), b(0)), Math.Min(a(1), b(1)), Math.Max(a(2), b(2)), Math.Max(a(3), b(3)))
            End Get
        End Property
        Private Shared Function Zona(ByVal c As Object) As Integer()
            If TypeOf c Is Range Then
                Dim r As Range = c
                Return {r.R1, r.C1, r.R2, r.C2}
            End If
            Dim z = CellRangeAddress.ValueOf(CStr(c).Replace("$", ""))
            Return {z.FirstRow + 1, z.FirstColumn + 1, z.LastRow + 1, z.LastColumn + 1}
        End Function
        ''' <summary>From the first to the last cell in use (A1 on an empty sheet).</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                Dim c1 = Integer.MaxValue, c2 = 0
                For Each r As IRow In S
                    If r.LastCellNum > 0 Then c1 = Math.Min(c1, r.FirstCellNum) : c2 = Math.Max(c2, r.LastCellNum)
                Next
                If c2 = 0 Then Return New Range(Me, 1, 1, 1, 1)
                Return New Range(Me, S.FirstRowNum + 1, c1 + 1, S.LastRowNum + 1, c2)
            End Get
        End Property
        Public Sub [Select]()
            Libro.W.SetActiveSheet(Libro.W.GetSheetIndex(S))
        End Sub
        Public Sub SaveAs(ByVal Filename As String)
            Libro.SaveAs(Filename)
        End Sub
        Friend Function Celda(ByVal fila As Integer, ByVal col As Integer, ByVal crear As Boolean) As ICell
            Dim r = S.GetRow(fila - 1)
            If r Is Nothing AndAlso crear Then r = S.CreateRow(fila - 1)
            If r Is Nothing Then Return Nothing
            Dim c = r.GetCell(col - 1)
            If c Is Nothing AndAlso crear Then
                c = r.CreateCell(col - 1)
                If S.GetColumnStyle(col - 1) IsNot Nothing Then c.CellStyle = S.GetColumnStyle(col - 1)
            End If
            Return c
        End Function
    End Class

    ''' <summary>A block of cells R1..R2 x C1..C2 (1-based); Modo 1 = a set of rows, 2 = of columns
    ''' (what Item(n) and Count step through).</summary>
    Public Class Range
        Friend ReadOnly Hoja As Worksheet, R1, C1, R2, C2, Modo As Integer
        Friend Sub New(ByVal hoja As Worksheet, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer, Optional ByVal modo As Integer = 0)
            Me.Hoja = hoja : Me.R1 = r1 : Me.C1 = c1 : Me.R2 = r2 : Me.C2 = c2 : Me.Modo = modo
        End Sub

        ''' <summary>Cells(row, column) relative to the range; with one index, the n-th row, column
        ''' or cell. Assigning sets that cell's Value.</summary>
        Default Public Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Object
            Get
                If ColumnIndex IsNot Nothing Then
                    Dim c = If(TypeOf ColumnIndex Is String, CellReference.ConvertColStringToIndex(ColumnIndex) + 1, CInt(ColumnIndex))
                    Return New Range(Hoja, R1 + CInt(RowIndex) - 1, C1 + c - 1, R1 + CInt(RowIndex) - 1, C1 + c - 1)
                End If
                Dim n = CInt(RowIndex) - 1, w = C2 - C1 + 1
                If Modo = 1 Then Return New Range(Hoja, R1 + n, C1, R1 + n, C2, 1)
                If Modo = 2 Then Return New Range(Hoja, R1, C1 + n, R2, C1 + n, 2)
                Return New Range(Hoja, R1 + n \ w, C1 + n Mod w, R1 + n \ w, C1 + n Mod w)
            End Get
            Set(ByVal value As Object)
                CType(Item(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Hoja, R1, C1, R2, C2)
            End Get
        End Property
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Hoja, R1, C1, R2, C2, 1)
            End Get
        End Property
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Hoja, R1, C1, R2, C2, 2)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return If(Modo = 1, R2 - R1 + 1, If(Modo = 2, C2 - C1 + 1, (R2 - R1 + 1) * (C2 - C1 + 1)))
            End Get
        End Property
        Public ReadOnly Property Row As Integer
            Get
                Return R1
            End Get
        End Property
        Public ReadOnly Property Column As Integer
            Get
                Return C1
            End Get
        End Property
        Public ReadOnly Property Application As Application
            Get
                Return Hoja.Application
            End Get
        End Property

        ''' <summary>One cell: its value (Date for date cells, Double, String, Boolean or Nothing);
        ''' several: a 1-based (rows, columns) array. Assigning a 2-D array fills the range from it,
        ''' anything else goes into every cell.</summary>
        Public Property Value As Object
            Get
                Return Valores(True)
            End Get
            Set(ByVal v As Object)
                Asignar(v)
            End Set
        End Property
        ''' <summary>Value, with dates as their serial numbers.</summary>
        Public Property Value2 As Object
            Get
                Return Valores(False)
            End Get
            Set(ByVal v As Object)
                Asignar(v)
            End Set
        End Property
        Public ReadOnly Property Text As String
            Get
                Dim c = Hoja.Celda(R1, C1, False)
                Return If(c Is Nothing, "", New DataFormatter().FormatCellValue(c))
            End Get
        End Property
        Public Property NumberFormat As Object
            Get
                Dim c = Hoja.Celda(R1, C1, False)
                ' When several cells have different formats, Excel returns Null. Here the result
                ' is always the first cell's format.
                Return If(c Is Nothing, "General", c.CellStyle.GetDataFormatString())
            End Get
            Set(ByVal value As Object)
                Dim st = Hoja.Libro.Estilo(CStr(value)), crear = R2 < Hoja.MaxFila AndAlso C2 < Hoja.MaxColumna
                If R2 >= Hoja.MaxFila Then  ' whole columns: the columns' style, and the cells in use
                    If Hoja.S.GetColumnStyle(C1 - 1)?.Index = st.Index Then Return
                    For c As Integer = C1 To C2 : Hoja.S.SetDefaultColumnStyle(c - 1, st) : Next
                End If
                For r As Integer = R1 To If(crear, R2, Math.Min(R2, Hoja.S.LastRowNum + 1))
                    Dim f = Hoja.S.GetRow(r - 1)
                    For c As Integer = C1 To If(crear, C2, Math.Min(C2, If(f Is Nothing, 0, CInt(f.LastCellNum))))
                        Dim x = Hoja.Celda(r, c, crear)
                        If x IsNot Nothing Then x.CellStyle = st
                    Next
                Next
            End Set
        End Property

        Private Function Valores(ByVal fechas As Boolean) As Object
            If R1 = R2 AndAlso C1 = C2 Then Return Leer(Hoja.Celda(R1, C1, False), fechas)
            Dim a = Array.CreateInstance(GetType(Object), {R2 - R1 + 1, C2 - C1 + 1}, {1, 1})
            For r As Integer = R1 To R2
                For c As Integer = C1 To C2
                    a.SetValue(Leer(Hoja.Celda(r, c, False), fechas), r - R1 + 1, c - C1 + 1)
                Next
            Next
            Return a
        End Function
        Private Sub Asignar(ByVal v As Object)
            Dim a = TryCast(v, Array)
            If a IsNot Nothing AndAlso a.Rank <> 2 Then a = Nothing
            ' When the array is smaller than the range, Excel writes #N/A into the extra cells;
            ' here those cells keep their old values. Excel spreads a one-dimensional array across
            ' a row, but here it is passed as one value to every cell.
            For r As Integer = R1 To If(a Is Nothing, R2, Math.Min(R2, R1 + a.GetLength(0) - 1))
                For c As Integer = C1 To If(a Is Nothing, C2, Math.Min(C2, C1 + a.GetLength(1) - 1))
                    Poner(Hoja.Celda(r, c, True), If(a Is Nothing, v, a.GetValue(a.GetLowerBound(0) + r - R1, a.GetLowerBound(1) + c - C1)), Hoja.Libro.Estilo("dd/mm/yyyy"))
                Next
            Next
        End Sub

        Friend Shared Function Leer(ByVal c As ICell, ByVal fechas As Boolean) As Object
            If c Is Nothing Then Return Nothing
            Dim t = If(c.CellType = CellType.Formula, c.CachedFormulaResultType, c.CellType)
            Select Case t
                Case CellType.Numeric
                    If fechas AndAlso DateUtil.IsCellDateFormatted(c) Then Return c.DateCellValue
                    Return c.NumericCellValue
                Case CellType.String : Return c.StringCellValue
                Case CellType.Boolean : Return c.BooleanCellValue
            End Select
            Return Nothing
        End Function
        ''' <summary>Writes v as Excel does: text that reads as a number becomes one unless the cell's
        ''' format is text ("@"); "=..." is a formula; a Date gets the style fecha if it has none.</summary>
        Friend Shared Sub Poner(ByVal c As ICell, ByVal v As Object, ByVal fecha As ICellStyle)
            Dim d As Double
            If v Is Nothing OrElse IsDBNull(v) Then
                c.SetBlank()
            ElseIf c.CellStyle.GetDataFormatString() = "@" Then
                c.SetCellValue(Convert.ToString(v))
            ElseIf TypeOf v Is Boolean Then
                c.SetCellValue(CBool(v))
            ElseIf TypeOf v Is Date Then
                c.SetCellValue(CDate(v))
                If c.CellStyle.DataFormat = 0 AndAlso fecha IsNot Nothing Then c.CellStyle = fecha
            ElseIf TypeOf v Is String AndAlso CStr(v).StartsWith("=") Then
                ' Excel calculates the formula at once. Here it is only stored with no result
                ' calculated, so reading Value back does not give what Excel would show.
                c.SetCellFormula(CStr(v).Substring(1))
            ElseIf TypeOf v Is IConvertible AndAlso Not TypeOf v Is String AndAlso Not TypeOf v Is Char Then
                c.SetCellValue(Convert.ToDouble(v))
            ElseIf Double.TryParse(Convert.ToString(v), Globalization.NumberStyles.Float, Nothing, d) Then
                c.SetCellValue(d)
            Else
                c.SetCellValue(Convert.ToString(v))
            End If
        End Sub
    End Class
End Namespace
