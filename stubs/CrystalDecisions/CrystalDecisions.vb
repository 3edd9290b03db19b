' Stand-in for the Crystal Reports runtime (a report renderer that can't be had here): a report
' keeps the data it was given (DataSource), prints it as plain text pages through
' System.Drawing.Printing, exports it to PDF, and the viewer shows it table by table.
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace CrystalDecisions.Shared
    Public Structure PageMargins
        Public leftMargin, topMargin, rightMargin, bottomMargin As Integer  ' twips
        Public Sub New(ByVal leftMargin As Integer, ByVal topMargin As Integer, ByVal rightMargin As Integer, ByVal bottomMargin As Integer)
            Me.leftMargin = leftMargin : Me.topMargin = topMargin : Me.rightMargin = rightMargin : Me.bottomMargin = bottomMargin
        End Sub
    End Structure
    Public Enum PaperOrientation
        DefaultPaperOrientation = 0
        Portrait = 1
        Landscape = 2
    End Enum
    Public Enum PaperSize  ' the values of System.Drawing.Printing.PaperKind
        DefaultPaperSize = 0
        PaperLetter = 1
        PaperLegal = 5
        PaperA3 = 8
        PaperA4 = 9
        PaperA5 = 11
    End Enum
    Public Enum ExportFormatType
        NoFormat = 0
        PortableDocFormat = 5
        Text = 9
    End Enum
End Namespace

Namespace CrystalDecisions.CrystalReports.Engine
    Public Class PrintOptions
        Public Property PrinterName As String = ""
        Public Property PaperOrientation As CrystalDecisions.Shared.PaperOrientation
        Public Property PaperSize As CrystalDecisions.Shared.PaperSize
        Private mMargenes As New CrystalDecisions.Shared.PageMargins(720, 720, 720, 720)
        Public ReadOnly Property PageMargins() As CrystalDecisions.Shared.PageMargins
            Get
                Return mMargenes
            End Get
        End Property
        Public Sub ApplyPageMargins(ByVal margins As CrystalDecisions.Shared.PageMargins)
            mMargenes = margins
        End Sub
    End Class

    Public Class ReportDocument
        Inherits System.ComponentModel.Component
        Private mDatos As DataSet
        Public ReadOnly Property PrintOptions As New PrintOptions

        ''' <summary>The data the report was given by SetDataSource, as a DataSet.</summary>
        Public ReadOnly Property DataSource() As DataSet
            Get
                Return mDatos
            End Get
        End Property

        Public Sub SetDataSource(ByVal dataSource As Object)
            Dim t As DataTable = Nothing
            If dataSource Is Nothing OrElse TypeOf dataSource Is DataSet Then
                mDatos = dataSource : Return
            ElseIf TypeOf dataSource Is DataTable Then
                t = dataSource : If t.DataSet IsNot Nothing Then t = t.Copy()
            ElseIf TypeOf dataSource Is DataView Then
                t = CType(dataSource, DataView).ToTable()
            ElseIf TypeOf dataSource Is IDataReader Then
                t = New DataTable("Tabla") : t.Load(dataSource)
            ElseIf TypeOf dataSource Is IEnumerable Then
                t = New DataTable("Tabla")
                For Each o As Object In CType(dataSource, IEnumerable)
                    Dim ps = o.GetType.GetProperties()
                    If t.Columns.Count = 0 Then
                        For Each p In ps : t.Columns.Add(p.Name, If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)) : Next
                    End If
                    t.Rows.Add(Array.ConvertAll(ps, Function(p) If(p.GetValue(o, Nothing), DBNull.Value)))
                Next
            Else
                Throw New ArgumentException("SetDataSource: tipo de datos no admitido: " & dataSource.GetType.FullName)
            End If
            mDatos = New DataSet : mDatos.Tables.Add(t)
        End Sub

        ''' <summary>The report as text: per table a title, the column names and one line per row
        ''' (columns that are empty in every row are left out).</summary>
        Public Function Lineas() As List(Of String)
            Dim l As New List(Of String) From {Me.GetType.Name}
            If mDatos Is Nothing Then Return l
            For Each t As DataTable In mDatos.Tables
                Dim cols As New List(Of DataColumn), anchos As New List(Of Integer)
                For Each c As DataColumn In t.Columns
                    Dim w As Integer = 0
                    For Each r As DataRow In t.Rows
                        w = Math.Max(w, Texto(r(c)).Length)
                    Next
                    If w > 0 Then cols.Add(c) : anchos.Add(Math.Min(Math.Max(w, c.ColumnName.Length), 40))
                Next
                l.Add("") : l.Add(t.TableName & " (" & t.Rows.Count & ")")
                l.Add(Linea(cols.ConvertAll(Function(c) c.ColumnName), anchos))
                For Each r As DataRow In t.Rows
                    l.Add(Linea(cols.ConvertAll(Function(c) Texto(r(c))), anchos))
                Next
            Next
            Return l
        End Function
        Private Shared Function Linea(ByVal valores As List(Of String), ByVal anchos As List(Of Integer)) As String
            Dim s As New System.Text.StringBuilder
            For i As Integer = 0 To valores.Count - 1
                s.Append(valores(i).PadRight(anchos(i)).Substring(0, anchos(i))).Append(" ")
            Next
            Return s.ToString.TrimEnd
        End Function
        Private Shared Function Texto(ByVal v As Object) As String
            If TypeOf v Is Date Then Return CDate(v).ToString(If(CDate(v).TimeOfDay.Ticks = 0, "dd/MM/yyyy", "dd/MM/yyyy HH:mm"))
            If v Is Nothing OrElse IsDBNull(v) OrElse TypeOf v Is Byte() Then Return ""
            Return Convert.ToString(v).Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
        End Function

        ''' <summary>Prints the report's lines as plain text pages on PrintOptions.PrinterName
        ''' (the default printer when empty); startPageN = endPageN = 0 prints every page.</summary>
        Public Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
            ' The Crystal Reports ReportDocument prints the report's designed layout; here only
            ' the text from Lineas is printed, in a monospaced font wrapped to fit the page.
            Dim lineas = Me.Lineas(), pos As Integer = 0, pag As Integer = 0
            Dim f As New Font(FontFamily.GenericMonospace, 8)
            Using doc As New PrintDocument
                doc.DocumentName = Me.GetType.Name
                Dim nombre = PrintOptions.PrinterName, hay = False
                For Each p As String In PrinterSettings.InstalledPrinters : hay = hay OrElse p = nombre : Next
                If nombre <> "" AndAlso hay Then doc.PrinterSettings.PrinterName = nombre
                If (nombre <> "" AndAlso Not hay) OrElse Not doc.PrinterSettings.IsValid Then Throw New Exception("Impresora no válida: " & nombre)
                doc.PrinterSettings.Copies = CShort(Math.Max(1, nCopies))
                doc.PrinterSettings.Collate = collated
                Dim m = PrintOptions.PageMargins
                doc.DefaultPageSettings.Margins = New Margins(CInt(m.leftMargin / 14.4), CInt(m.rightMargin / 14.4), CInt(m.topMargin / 14.4), CInt(m.bottomMargin / 14.4))  ' twips to 1/100 in
                doc.DefaultPageSettings.Landscape = (PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape)
                For Each p As System.Drawing.Printing.PaperSize In doc.PrinterSettings.PaperSizes
                    If CInt(p.Kind) = CInt(PrintOptions.PaperSize) AndAlso p.Kind <> 0 Then doc.DefaultPageSettings.PaperSize = p
                Next
                AddHandler doc.PrintPage,
                    Sub(s As Object, e As PrintPageEventArgs)
                        If pag = 0 Then
                            ' The widest line shrinks the font to the page, down to 5 points; what still overflows goes on to the next lines.
                            Dim largo = 1
                            For Each t As String In lineas : largo = Math.Max(largo, t.Length) : Next
                            Dim cabe = Function() CInt(Math.Floor(e.MarginBounds.Width * 10 / e.Graphics.MeasureString(New String("M"c, 10), f).Width))
                            Do While cabe() < largo AndAlso f.Size > 5 : f = New Font(f.FontFamily, f.Size - 0.5F) : Loop
                            Dim envueltas As New List(Of String), ancho = Math.Max(10, cabe())
                            For Each t As String In lineas
                                Do : envueltas.Add(t.Substring(0, Math.Min(ancho, t.Length))) : t = t.Substring(Math.Min(ancho, t.Length)) : Loop While t.Length > 0
                            Next
                            lineas = envueltas
                        End If
                        Dim alto = f.GetHeight(e.Graphics), n = Math.Max(1, CInt(Math.Floor(e.MarginBounds.Height / alto)))
                        If pag = 0 AndAlso startPageN > 1 Then pag = startPageN - 1 : pos = pag * n
                        pag += 1
                        For i As Integer = pos To Math.Min(pos + n, lineas.Count) - 1
                            e.Graphics.DrawString(lineas(i), f, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top + (i - pos) * alto)
                        Next
                        pos += n
                        e.HasMorePages = pos < lineas.Count AndAlso (endPageN <= 0 OrElse pag < endPageN)
                    End Sub
                doc.Print()
            End Using
        End Sub

        ''' <summary>Writes the report's lines to fileName: a PDF (Courier, A4) for
        ''' PortableDocFormat, plain text otherwise.</summary>
        Public Sub ExportToDisk(ByVal formatType As CrystalDecisions.Shared.ExportFormatType, ByVal fileName As String)
            ' Crystal Reports writes each ExportFormatType in its own format. Here every format
            ' other than PortableDocFormat gives a plain text file, and the PDF holds only the
            ' lines from Lineas, set in Courier.
            Dim l = Lineas()
            If formatType <> CrystalDecisions.Shared.ExportFormatType.PortableDocFormat Then IO.File.WriteAllLines(fileName, l) : Return
            Dim apaisado = (PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape)
            Dim ancho = If(apaisado, 842, 595), alto = If(apaisado, 595, 842), porPag = (alto - 60) \ 10
            Dim paginas = Math.Max(1, (l.Count + porPag - 1) \ porPag)
            Dim objs As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", "",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>"}
            Dim kids As New System.Text.StringBuilder
            For p As Integer = 0 To paginas - 1
                Dim c As New System.Text.StringBuilder("BT /F1 8 Tf 10 TL 30 " & (alto - 30) & " Td")
                For i As Integer = p * porPag To Math.Min((p + 1) * porPag, l.Count) - 1
                    c.Append(" (").Append(l(i).Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")).Append(") Tj T*")
                Next
                c.Append(" ET")
                kids.Append(objs.Count + 1).Append(" 0 R ")
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & ancho & " " & alto & "] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (objs.Count + 2) & " 0 R >>")
                objs.Add("<< /Length " & c.Length & " >>" & vbLf & "stream" & vbLf & c.ToString & vbLf & "endstream")
            Next
            objs(1) = "<< /Type /Pages /Kids [" & kids.ToString & "] /Count " & paginas & " >>"
            Dim pdf As New System.Text.StringBuilder("%PDF-1.4" & vbLf), offs As New List(Of Integer)
            For i As Integer = 0 To objs.Count - 1
                offs.Add(pdf.Length) : pdf.Append(i + 1).Append(" 0 obj" & vbLf).Append(objs(i)).Append(vbLf & "endobj" & vbLf)
            Next
            Dim xref = pdf.Length
            pdf.Append("xref" & vbLf & "0 " & objs.Count + 1 & vbLf & "0000000000 65535 f " & vbLf)
            For Each o In offs : pdf.Append(o.ToString("0000000000") & " 00000 n " & vbLf) : Next
            pdf.Append("trailer" & vbLf & "<< /Size " & objs.Count + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            IO.File.WriteAllText(fileName, pdf.ToString, System.Text.Encoding.GetEncoding("iso-8859-1"))
        End Sub
    End Class

    Public Class ReportClass
        Inherits ReportDocument
    End Class
End Namespace

Namespace CrystalDecisions.Windows.Forms
    ''' <summary>Shows each table of the report's data in a grid, one tab per table, under the
    ''' report's name; a toolbar (print) on top and a StatusBar (row count) below.</summary>
    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.UserControl
        Private ReadOnly Barra As New ToolStrip, Titulo As New ToolStripLabel, Hojas As New TabControl, Estado As New StatusBar
        Private mFuente As Object, mBarra As Boolean = True
        ''' <summary>
        ''' Crystal Reports' viewer uses these five properties to show or hide the group tree and
        ''' its buttons, or to pick a view. Here they are only stored and nothing reads them.
        ''' </summary>
        Public Property DisplayGroupTree As Boolean
        Public Property ShowGroupTreeButton As Boolean
        Public Property ShowRefreshButton As Boolean
        Public Property ShowCloseButton As Boolean
        Public Property ActiveViewIndex As Integer

        Public Sub New()
            Dim imprimir As New ToolStripButton("Imprimir")
            AddHandler imprimir.Click, Sub() PrintReport()
            Barra.Items.AddRange(New ToolStripItem() {imprimir, New ToolStripSeparator, Titulo})
            Hojas.Dock = DockStyle.Fill
            Controls.AddRange(New Control() {Hojas, Barra, Estado})
            Visores.RemoveAll(Function(w) Not w.IsAlive)
            Visores.Add(New WeakReference(Me))
            If Filtro Is Nothing Then Filtro = New FiltroMovimientos : Application.AddMessageFilter(Filtro)
        End Sub

        ' On Windows a mouse move goes only to the control under the pointer; Mono also hands the
        ' first move into a window to every control around it. For the viewer and the controls
        ' that hold it those moves are dropped, so that their MouseMove handlers see what they
        ' would see on Windows: nothing, the viewer's parts covering them.
        Private Shared ReadOnly Visores As New List(Of WeakReference)
        Private Shared Filtro As FiltroMovimientos

        Private Class FiltroMovimientos
            Implements IMessageFilter
            Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                If m.Msg <> &H200 Then Return False   ' WM_MOUSEMOVE
                Dim c As Control = Control.FromHandle(m.HWnd)
                If c Is Nothing OrElse c.GetChildAtPoint(c.PointToClient(Control.MousePosition)) Is Nothing Then Return False
                For Each w As WeakReference In Visores
                    Dim v As Control = TryCast(w.Target, Control)
                    Do While v IsNot Nothing
                        If v Is c Then Return True
                        v = v.Parent
                    Loop
                Next
                Return False
            End Function
        End Class

        Public Property ReportSource() As Object
            Get
                Return mFuente
            End Get
            Set(ByVal value As Object)
                mFuente = value : RefreshReport()
            End Set
        End Property

        Public Property DisplayToolbar() As Boolean
            Get
                Return mBarra
            End Get
            Set(ByVal value As Boolean)
                mBarra = value : Barra.Visible = value
            End Set
        End Property

        Public Sub RefreshReport()
            ' Crystal Reports' viewer also accepts a .rpt file path as ReportSource. Here any
            ' source that is neither a ReportDocument nor a DataSet shows no tables, and its type
            ' name becomes the title.
            Dim ds As DataSet = If(TypeOf mFuente Is CrystalReports.Engine.ReportDocument, CType(mFuente, CrystalReports.Engine.ReportDocument).DataSource, TryCast(mFuente, DataSet))
            Dim n As New List(Of String)
            Hojas.TabPages.Clear()
            Titulo.Text = If(mFuente Is Nothing, "", mFuente.GetType.Name)
            If ds IsNot Nothing Then
                For Each t As DataTable In ds.Tables
                    Dim p As New TabPage(t.TableName)
                    p.Controls.Add(New DataGridView With {.Name = t.TableName, .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells, .DataSource = t})
                    Hojas.TabPages.Add(p) : n.Add(t.TableName & ": " & t.Rows.Count & " registros")
                Next
            End If
            Estado.Text = Titulo.Text & " - " & String.Join(", ", n)
        End Sub

        Public Sub Zoom(ByVal zoomLevel As Integer)
            ' Crystal Reports' viewer reads 1 as page width and 2 as whole page. Here any level
            ' under 25 is ignored, and the others scale the grid font from the control's own font
            ' rather than zooming a page.
            If zoomLevel >= 25 Then Hojas.Font = New Font(Font.FontFamily, Font.Size * zoomLevel / 100)
        End Sub

        Public Sub PrintReport()
            Dim r = TryCast(mFuente, CrystalReports.Engine.ReportDocument)
            If r Is Nothing Then Return
            Using d As New PrintDialog With {.UseEXDialog = True}
                If d.ShowDialog(Me) = DialogResult.OK Then
                    r.PrintOptions.PrinterName = d.PrinterSettings.PrinterName
                    ' Only the printer, copies and collation come from the dialog, and 0, 0 prints
                    ' every page. The Crystal Reports viewer's print dialog also offers a page
                    ' range.
                    r.PrintToPrinter(d.PrinterSettings.Copies, d.PrinterSettings.Collate, 0, 0)
                End If
            End Using
        End Sub
    End Class
End Namespace
