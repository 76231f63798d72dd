' Stand-in for Microsoft.Office.Interop.Excel (Excel, the host program, is not available here). It keeps in
' memory the cells the program gives it and, on SaveAs, writes the workbook as SpreadsheetML 2003 XML (one
' Worksheet per sheet with its rows and cells), which Excel and LibreOffice open and which Workbooks.Open
' reads back. A file it can't read (e.g. an .xlsm workbook with macros, like the program's forecast workbook) opens as an empty
' workbook whose sheets are created when first named. Application.Run does nothing: the macros are the
' host's, and what they would compute is not computed here.
' CreateObject("Excel.Application") finds Application through its ProgId under Mono.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlFileFormat
        xlWorkbookNormal = -4143
    End Enum

    Public Enum XlSaveAsAccessMode
        xlExclusive = 3
    End Enum

    Public Enum XlSheetType
        xlWorksheet = -4167
    End Enum

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Private ReadOnly _workbooks As Workbooks

        Public Sub New()
            _workbooks = New Workbooks(Me)
        End Sub

        ''' <summary>
        ''' Visible is only stored here and no window appears, unlike Excel, where setting it to
        ''' True shows the application.
        ''' </summary>
        Public Property Visible As Boolean

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        ''' <summary>The sheets of the active workbook (the one last added or opened).</summary>
        Public ReadOnly Property Worksheets As Sheets
            Get
                If _workbooks.Active Is Nothing Then Throw New COMException("No workbook is open.")
                Return _workbooks.Active.Worksheets
            End Get
        End Property

        ''' <summary>Macros belong to the host program; this runs none and returns Nothing.</summary>
        Public Function Run(ByVal Macro As Object, ByVal ParamArray Args() As Object) As Object
            Return Nothing
        End Function

        ''' <summary>Closes every workbook without saving.</summary>
        Public Sub Quit()
            _workbooks.CloseAll()
        End Sub

        Friend Shared Function Missing(ByVal value As Object) As Boolean
            Return value Is Nothing OrElse TypeOf value Is System.Reflection.Missing
        End Function

        ''' <summary>Paths written with "\" are turned into this system's separator.</summary>
        Friend Shared Function LocalPath(ByVal file As String) As String
            If Path.DirectorySeparatorChar <> "\"c Then file = file.Replace("\"c, Path.DirectorySeparatorChar)
            Return file
        End Function
    End Class

    Public Class Workbooks
        Private ReadOnly _app As Application
        Private ReadOnly _open As New List(Of Workbook)

        Friend Sub New(ByVal app As Application)
            _app = app
        End Sub

        Friend ReadOnly Property Active As Workbook
            Get
                If _open.Count = 0 Then Return Nothing
                Return _open(_open.Count - 1)
            End Get
        End Property

        ''' <summary>A new workbook with one empty sheet, "Sheet1".</summary>
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            ' Template is ignored, so the new workbook always starts with one empty Sheet1. Excel
            ' would base it on the given template file or sheet type, and otherwise on its own
            ' setting for how many sheets a new workbook has.
            Dim wb As New Workbook(_app, Nothing, False)
            wb.Worksheets.AddSheet(Nothing, 0)
            _open.Add(wb)
            Return wb
        End Function

        ''' <summary>
        ''' Reads a SpreadsheetML file (as SaveAs writes it); any other existing file opens as an empty
        ''' workbook whose sheets are created when first named.
        ''' </summary>
        Public Function Open(ByVal Filename As String) As Workbook
            Dim file As String = Application.LocalPath(Filename)
            If Not System.IO.File.Exists(file) Then Throw New COMException("'" & Filename & "' could not be found.")
            Dim wb As Workbook = SpreadsheetML.Read(_app, file)
            If wb Is Nothing Then wb = New Workbook(_app, file, True)
            _open.Add(wb)
            Return wb
        End Function

        Friend Sub Remove(ByVal wb As Workbook)
            _open.Remove(wb)
        End Sub

        Friend Sub CloseAll()
            _open.Clear()
        End Sub
    End Class

    Public Class Workbook
        Private ReadOnly _app As Application
        Private ReadOnly _sheets As Sheets
        ' The file this workbook is saved to; Nothing until SaveAs for a new one.
        Private _file As String
        ' True when opened from a file this stand-in can't read: Close(True) does not overwrite it.
        Private ReadOnly _foreign As Boolean

        Friend Sub New(ByVal app As Application, ByVal file As String, ByVal foreign As Boolean)
            _app = app
            _file = file
            _foreign = foreign
            _sheets = New Sheets(Me, foreign)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return _app
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return _sheets
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return _sheets
            End Get
        End Property

        ''' <summary>Writes the workbook as SpreadsheetML 2003 XML to Filename, whatever FileFormat says.</summary>
        Public Sub SaveAs(Optional ByVal Filename As Object = Nothing, Optional ByVal FileFormat As Object = Nothing,
                          Optional ByVal Password As Object = Nothing, Optional ByVal WriteResPassword As Object = Nothing,
                          Optional ByVal ReadOnlyRecommended As Object = Nothing, Optional ByVal CreateBackup As Object = Nothing,
                          Optional ByVal AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlExclusive,
                          Optional ByVal ConflictResolution As Object = Nothing, Optional ByVal AddToMru As Object = Nothing,
                          Optional ByVal TextCodepage As Object = Nothing, Optional ByVal TextVisualLayout As Object = Nothing,
                          Optional ByVal Local As Object = Nothing)
            ' Password, WriteResPassword, ReadOnlyRecommended, CreateBackup, AccessMode,
            ' ConflictResolution and the remaining arguments are ignored as well, unlike Excel,
            ' which applies them when saving.
            Dim file As String
            If Application.Missing(Filename) Then
                If _file Is Nothing Then Throw New COMException("SaveAs needs a file name.")
                file = _file
            Else
                file = Path.GetFullPath(Application.LocalPath(CStr(Filename)))
            End If
            SpreadsheetML.Write(Me, file)
            _file = file
        End Sub

        ''' <summary>
        ''' Saves first when SaveChanges is True (to Filename if given, else to the file it was saved to or
        ''' read from; an unreadable file it was opened from is left as it is), then closes.
        ''' </summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing,
                         Optional ByVal RouteWorkbook As Object = Nothing)
            ' When SaveChanges is omitted this closes without saving, whereas Excel asks the user
            ' about unsaved changes when alerts are shown. RouteWorkbook is ignored.
            If Not Application.Missing(SaveChanges) AndAlso CBool(SaveChanges) Then
                If Not Application.Missing(Filename) Then
                    SaveAs(Filename)
                ElseIf _file IsNot Nothing AndAlso Not _foreign Then
                    SaveAs()
                End If
            End If
            _app.Workbooks.Remove(Me)
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly _book As Workbook
        Private ReadOnly _list As New List(Of Worksheet)
        Private ReadOnly _createOnDemand As Boolean

        Friend Sub New(ByVal book As Workbook, ByVal createOnDemand As Boolean)
            _book = book
            _createOnDemand = createOnDemand
        End Sub

        Friend ReadOnly Property List As List(Of Worksheet)
            Get
                Return _list
            End Get
        End Property

        ''' <summary>A sheet by 1-based position or by name (case-insensitive).</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                If TypeOf Index Is String Then
                    Dim ws As Worksheet = Find(CStr(Index))
                    If ws Is Nothing AndAlso _createOnDemand Then
                        ws = AddSheet(CStr(Index), _list.Count)
                    End If
                    If ws Is Nothing Then Throw New COMException("Invalid index.", &H8002000B)
                    Return ws
                End If
                Dim i As Integer = CInt(Index)
                If i < 1 OrElse i > _list.Count Then Throw New COMException("Invalid index.", &H8002000B)
                Return _list(i - 1)
            End Get
        End Property

        ''' <summary>
        ''' Adds Count new sheets before Before, or after After, or else before the first sheet; returns the
        ''' last one added.
        ''' </summary>
        Public Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing,
                            Optional ByVal Count As Object = Nothing, Optional ByVal Type As Object = Nothing) As Object
            Dim n As Integer = If(Application.Missing(Count), 1, CInt(Count))
            ' With neither Before nor After, pos 0 puts the new sheets first. Excel puts them
            ' before the active sheet, so the results match only when the first sheet is active.
            ' Type is ignored, so only worksheets are ever made.
            Dim pos As Integer = 0
            If Not Application.Missing(Before) Then
                pos = _list.IndexOf(CType(Before, Worksheet))
                If pos < 0 Then Throw New COMException("Before is not a sheet of this workbook.")
            ElseIf Not Application.Missing(After) Then
                pos = _list.IndexOf(CType(After, Worksheet))
                If pos < 0 Then Throw New COMException("After is not a sheet of this workbook.")
                pos += 1
            End If
            Dim ws As Worksheet = Nothing
            For k As Integer = 1 To n
                ws = AddSheet(Nothing, pos)
                pos += 1
            Next
            Return ws
        End Function

        Friend Function Find(ByVal name As String) As Worksheet
            For Each ws As Worksheet In _list
                If String.Equals(ws.Name, name, StringComparison.OrdinalIgnoreCase) Then Return ws
            Next
            Return Nothing
        End Function

        ''' <summary>Inserts a sheet at pos (0-based); with no name it gets the next free "SheetN".</summary>
        Friend Function AddSheet(ByVal name As String, ByVal pos As Integer) As Worksheet
            If name Is Nothing Then
                Dim k As Integer = 1
                Do While Find("Sheet" & k) IsNot Nothing
                    k += 1
                Loop
                name = "Sheet" & k
            End If
            Dim ws As New Worksheet(Me, name)
            _list.Insert(pos, ws)
            Return ws
        End Function
    End Class

    Public Class Worksheet
        Friend Const MaxRows As Integer = 1048576
        Friend Const MaxColumns As Integer = 16384

        Private ReadOnly _sheets As Sheets
        Private _name As String
        ' Cells by (row, column), 1-based; an empty cell has no entry.
        Friend ReadOnly Cells As New SortedDictionary(Of Long, Object)
        Friend ReadOnly BoldCells As New HashSet(Of Long)
        Friend ReadOnly BoldRows As New HashSet(Of Integer)

        Friend Sub New(ByVal sheets As Sheets, ByVal name As String)
            _sheets = sheets
            _name = name
        End Sub

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                ' The same rules Excel applies to a sheet name.
                If String.IsNullOrEmpty(value) OrElse value.Length > 31 OrElse value.IndexOfAny("[]:*?/\".ToCharArray()) >= 0 Then
                    Throw New COMException("'" & value & "' is not a valid sheet name.")
                End If
                Dim other As Worksheet = _sheets.Find(value)
                If other IsNot Nothing AndAlso other IsNot Me Then
                    Throw New COMException("A sheet named '" & value & "' already exists.")
                End If
                _name = value
            End Set
        End Property

        ''' <summary>Range("A1"), Range("A1:D5") or Range("B11", "B45") (the corners, as text or ranges).</summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Dim a As Range = ToRange(Cell1)
                If Application.Missing(Cell2) Then Return a
                Dim b As Range = ToRange(Cell2)
                Return New Range(Me, Math.Min(a.Row1, b.Row1), Math.Min(a.Col1, b.Col1), Math.Max(a.Row2, b.Row2), Math.Max(a.Col2, b.Col2), False)
            End Get
        End Property

        ''' <summary>All rows; Rows(n) is row n.</summary>
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxColumns, True)
            End Get
        End Property

        Private Function ToRange(ByVal cell As Object) As Range
            If TypeOf cell Is Range Then Return CType(cell, Range)
            ' Only A1-style cells and two-corner ranges are parsed. Whole columns such as "A:A",
            ' whole rows such as "1:1", defined names and comma-separated unions throw here,
            ' though Excel accepts them.
            Dim parts() As String = CStr(cell).Split(":"c)
            If parts.Length > 2 Then Throw New COMException("'" & CStr(cell) & "' is not a range.")
            Dim r1, c1, r2, c2 As Integer
            ParseCell(parts(0), r1, c1)
            If parts.Length = 2 Then ParseCell(parts(1), r2, c2) Else r2 = r1 : c2 = c1
            Return New Range(Me, Math.Min(r1, r2), Math.Min(c1, c2), Math.Max(r1, r2), Math.Max(c1, c2), False)
        End Function

        ''' <summary>"B11" or "$B$11" to row 11, column 2.</summary>
        Private Shared Sub ParseCell(ByVal text As String, ByRef row As Integer, ByRef col As Integer)
            Dim s As String = text.Replace("$", "").Trim().ToUpperInvariant()
            Dim i As Integer = 0
            col = 0
            Do While i < s.Length AndAlso s(i) >= "A"c AndAlso s(i) <= "Z"c
                col = col * 26 + (AscW(s(i)) - AscW("A"c) + 1)
                i += 1
            Loop
            If i = 0 OrElse i = s.Length OrElse Not Integer.TryParse(s.Substring(i), NumberStyles.None, CultureInfo.InvariantCulture, row) _
               OrElse row < 1 OrElse row > MaxRows OrElse col > MaxColumns Then
                Throw New COMException("'" & text & "' is not a cell address.")
            End If
        End Sub

        Friend Shared Function Key(ByVal row As Integer, ByVal col As Integer) As Long
            Return CLng(row) * (MaxColumns + 1) + col
        End Function

        Friend Shared Sub SplitKey(ByVal k As Long, ByRef row As Integer, ByRef col As Integer)
            row = CInt(k \ (MaxColumns + 1))
            col = CInt(k Mod (MaxColumns + 1))
        End Sub

        Friend Function GetCell(ByVal row As Integer, ByVal col As Integer) As Object
            Dim v As Object = Nothing
            Cells.TryGetValue(Key(row, col), v)
            Return v
        End Function

        ''' <summary>Stores a value as Excel keeps it: numbers as Double; Nothing, DBNull and "" leave the cell empty.</summary>
        Friend Sub SetCell(ByVal row As Integer, ByVal col As Integer, ByVal value As Object)
            Dim k As Long = Key(row, col)
            If value Is Nothing OrElse TypeOf value Is DBNull OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                Cells.Remove(k)
                Return
            End If
            Select Case System.Type.GetTypeCode(value.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    value = Convert.ToDouble(value, CultureInfo.InvariantCulture)
                ' Strings are stored as given, so "00123" stays text. Excel converts text that
                ' looks like a number or date when it is assigned to Value, so there it would
                ' become 123.
                Case TypeCode.Boolean, TypeCode.DateTime, TypeCode.String
                Case Else
                    value = Convert.ToString(value, CultureInfo.InvariantCulture)
            End Select
            Cells(k) = value
        End Sub

        Friend Function IsBold(ByVal row As Integer, ByVal col As Integer) As Boolean
            Return BoldRows.Contains(row) OrElse BoldCells.Contains(Key(row, col))
        End Function
    End Class

    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly Row1, Col1, Row2, Col2 As Integer
        ' True for whole rows (Worksheet.Rows and Rows(n)).
        Private ReadOnly _wholeRows As Boolean

        Friend Sub New(ByVal sheet As Worksheet, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer, ByVal wholeRows As Boolean)
            Me.Sheet = sheet
            Me.Row1 = row1
            Me.Col1 = col1
            Me.Row2 = row2
            Me.Col2 = col2
            _wholeRows = wholeRows
        End Sub

        ''' <summary>On rows, Item(n) is the n-th row; otherwise the cell at (RowIndex, ColumnIndex) from the top-left.</summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Object
            Get
                Dim r As Integer = CInt(RowIndex)
                If _wholeRows AndAlso Application.Missing(ColumnIndex) Then
                    Return New Range(Sheet, Row1 + r - 1, 1, Row1 + r - 1, Worksheet.MaxColumns, True)
                End If
                Dim c As Integer
                If Application.Missing(ColumnIndex) Then
                    ' A single index counts the cells row by row.
                    Dim width As Integer = Col2 - Col1 + 1
                    c = Col1 + (r - 1) Mod width
                    r = Row1 + (r - 1) \ width
                Else
                    c = Col1 + CInt(ColumnIndex) - 1
                    r = Row1 + r - 1
                End If
                Return New Range(Sheet, r, c, r, c, False)
            End Get
        End Property

        ''' <summary>One cell gives its value; more give a 1-based 2-D Object array.</summary>
        Public Property Value As Object
            Get
                Return GetValues(False)
            End Get
            Set(value As Object)
                SetValues(value)
            End Set
        End Property

        ''' <summary>As Value, but dates come back as serial numbers (Double).</summary>
        Public Property Value2 As Object
            Get
                Return GetValues(True)
            End Get
            Set(value As Object)
                SetValues(value)
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public Function ClearContents() As Object
            Dim gone As New List(Of Long)
            For Each k As Long In Sheet.Cells.Keys
                Dim r, c As Integer
                Worksheet.SplitKey(k, r, c)
                If Contains(r, c) Then gone.Add(k)
            Next
            For Each k As Long In gone
                Sheet.Cells.Remove(k)
            Next
            Return True
        End Function

        Friend Function Contains(ByVal r As Integer, ByVal c As Integer) As Boolean
            Return r >= Row1 AndAlso r <= Row2 AndAlso c >= Col1 AndAlso c <= Col2
        End Function

        Friend ReadOnly Property WholeRows As Boolean
            Get
                Return _wholeRows
            End Get
        End Property

        Private Function GetValues(ByVal serialDates As Boolean) As Object
            If Row1 = Row2 AndAlso Col1 = Col2 Then Return Convert2(Sheet.GetCell(Row1, Col1), serialDates)
            Dim nr As Integer = Row2 - Row1 + 1, nc As Integer = Col2 - Col1 + 1
            Dim arr As Array = Array.CreateInstance(GetType(Object), New Integer() {nr, nc}, New Integer() {1, 1})
            For Each kv As KeyValuePair(Of Long, Object) In Sheet.Cells
                Dim r, c As Integer
                Worksheet.SplitKey(kv.Key, r, c)
                If Contains(r, c) Then arr.SetValue(Convert2(kv.Value, serialDates), r - Row1 + 1, c - Col1 + 1)
            Next
            Return arr
        End Function

        Private Shared Function Convert2(ByVal v As Object, ByVal serialDates As Boolean) As Object
            If serialDates AndAlso TypeOf v Is Date Then Return CDate(v).ToOADate()
            Return v
        End Function

        ''' <summary>
        ''' A 2-D array fills the range from its top-left element (cells past the array's end are left
        ''' empty), a 1-D array fills each row of the range, any other value goes into every cell.
        ''' </summary>
        Private Sub SetValues(ByVal value As Object)
            Dim arr As Array = TryCast(value, Array)
            For r As Integer = Row1 To Row2
                For c As Integer = Col1 To Col2
                    If arr Is Nothing Then
                        Sheet.SetCell(r, c, value)
                    ElseIf arr.Rank = 2 Then
                        Dim i As Integer = arr.GetLowerBound(0) + r - Row1, j As Integer = arr.GetLowerBound(1) + c - Col1
                        ' Cells past the array's end get Nothing and so are cleared, both here and
                        ' for a 1-D array below. Excel fills such cells with #N/A instead.
                        Sheet.SetCell(r, c, If(i <= arr.GetUpperBound(0) AndAlso j <= arr.GetUpperBound(1), arr.GetValue(i, j), Nothing))
                    Else
                        Dim j As Integer = arr.GetLowerBound(0) + c - Col1
                        Sheet.SetCell(r, c, If(j <= arr.GetUpperBound(0), arr.GetValue(j), Nothing))
                    End If
                Next
            Next
        End Sub
    End Class

    Public Class Font
        Private ReadOnly _range As Range

        Friend Sub New(ByVal range As Range)
            _range = range
        End Sub

        Public Property Bold As Object
            Get
                ' Only the top-left cell is read, so a range with mixed bold gives that cell's
                ' state. Excel returns Null for a mixed range.
                Return _range.Sheet.IsBold(_range.Row1, _range.Col1)
            End Get
            Set(value As Object)
                Dim isOn As Boolean = CBool(value)
                If _range.WholeRows Then
                    For r As Integer = _range.Row1 To _range.Row2
                        If isOn Then _range.Sheet.BoldRows.Add(r) Else _range.Sheet.BoldRows.Remove(r)
                    Next
                Else
                    For r As Integer = _range.Row1 To _range.Row2
                        For c As Integer = _range.Col1 To _range.Col2
                            If isOn Then _range.Sheet.BoldCells.Add(Worksheet.Key(r, c)) Else _range.Sheet.BoldCells.Remove(Worksheet.Key(r, c))
                        Next
                    Next
                End If
            End Set
        End Property
    End Class

    ''' <summary>Writes and reads the SpreadsheetML 2003 XML form.</summary>
    Friend NotInheritable Class SpreadsheetML
        Private Const Ns As String = "urn:schemas-microsoft-com:office:spreadsheet"

        Private Sub New()
        End Sub

        Friend Shared Sub Write(ByVal wb As Workbook, ByVal file As String)
            Dim settings As New XmlWriterSettings With {.Indent = True, .Encoding = New System.Text.UTF8Encoding(False)}
            Using w As XmlWriter = XmlWriter.Create(file, settings)
                w.WriteStartDocument()
                w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
                w.WriteStartElement("", "Workbook", Ns)
                w.WriteAttributeString("xmlns", "ss", Nothing, Ns)
                w.WriteStartElement("", "Styles", Ns)
                WriteStyle(w, "b", True, False)
                WriteStyle(w, "d", False, True)
                WriteStyle(w, "bd", True, True)
                w.WriteEndElement()
                For Each ws As Worksheet In wb.Worksheets.List
                    w.WriteStartElement("", "Worksheet", Ns)
                    w.WriteAttributeString("ss", "Name", Ns, ws.Name)
                    w.WriteStartElement("", "Table", Ns)
                    Dim rows As New SortedSet(Of Integer)(ws.BoldRows)
                    For Each k As Long In ws.Cells.Keys
                        Dim r, c As Integer
                        Worksheet.SplitKey(k, r, c)
                        rows.Add(r)
                    Next
                    For Each r As Integer In rows
                        w.WriteStartElement("", "Row", Ns)
                        w.WriteAttributeString("ss", "Index", Ns, r.ToString(CultureInfo.InvariantCulture))
                        If ws.BoldRows.Contains(r) Then w.WriteAttributeString("ss", "StyleID", Ns, "b")
                        For Each kv As KeyValuePair(Of Long, Object) In ws.Cells
                            Dim rr, c As Integer
                            Worksheet.SplitKey(kv.Key, rr, c)
                            If rr <> r Then Continue For
                            w.WriteStartElement("", "Cell", Ns)
                            w.WriteAttributeString("ss", "Index", Ns, c.ToString(CultureInfo.InvariantCulture))
                            Dim style As String = If(ws.IsBold(r, c), "b", "") & If(TypeOf kv.Value Is Date, "d", "")
                            If style <> "" Then w.WriteAttributeString("ss", "StyleID", Ns, style)
                            w.WriteStartElement("", "Data", Ns)
                            Select Case True
                                Case TypeOf kv.Value Is Double
                                    w.WriteAttributeString("ss", "Type", Ns, "Number")
                                    w.WriteString(CDbl(kv.Value).ToString("R", CultureInfo.InvariantCulture))
                                Case TypeOf kv.Value Is Boolean
                                    w.WriteAttributeString("ss", "Type", Ns, "Boolean")
                                    w.WriteString(If(CBool(kv.Value), "1", "0"))
                                Case TypeOf kv.Value Is Date
                                    w.WriteAttributeString("ss", "Type", Ns, "DateTime")
                                    w.WriteString(CDate(kv.Value).ToString("yyyy-MM-ddTHH:mm:ss.fff", CultureInfo.InvariantCulture))
                                Case Else
                                    w.WriteAttributeString("ss", "Type", Ns, "String")
                                    w.WriteString(CStr(kv.Value))
                            End Select
                            w.WriteEndElement()
                            w.WriteEndElement()
                        Next
                        w.WriteEndElement()
                    Next
                    w.WriteEndElement()
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
                w.WriteEndDocument()
            End Using
        End Sub

        Private Shared Sub WriteStyle(ByVal w As XmlWriter, ByVal id As String, ByVal bold As Boolean, ByVal isDate As Boolean)
            w.WriteStartElement("", "Style", Ns)
            w.WriteAttributeString("ss", "ID", Ns, id)
            If bold Then
                w.WriteStartElement("", "Font", Ns)
                w.WriteAttributeString("ss", "Bold", Ns, "1")
                w.WriteEndElement()
            End If
            If isDate Then
                w.WriteStartElement("", "NumberFormat", Ns)
                w.WriteAttributeString("ss", "Format", Ns, "General Date")
                w.WriteEndElement()
            End If
            w.WriteEndElement()
        End Sub

        ''' <summary>The workbook in file, or Nothing when file is not SpreadsheetML.</summary>
        Friend Shared Function Read(ByVal app As Application, ByVal file As String) As Workbook
            Dim doc As New XmlDocument()
            Try
                doc.Load(file)
            Catch ex As XmlException
                Return Nothing
            End Try
            If doc.DocumentElement Is Nothing OrElse doc.DocumentElement.LocalName <> "Workbook" OrElse doc.DocumentElement.NamespaceURI <> Ns Then Return Nothing
            Dim wb As New Workbook(app, file, False)
            Dim boldStyles As New HashSet(Of String)
            For Each st As XmlElement In doc.DocumentElement.SelectNodes("*[local-name()='Styles']/*[local-name()='Style']")
                Dim f As XmlElement = TryCast(st.SelectSingleNode("*[local-name()='Font']"), XmlElement)
                If f IsNot Nothing AndAlso f.GetAttribute("Bold", Ns) = "1" Then boldStyles.Add(st.GetAttribute("ID", Ns))
            Next
            For Each wsEl As XmlElement In doc.DocumentElement.SelectNodes("*[local-name()='Worksheet']")
                Dim ws As Worksheet = wb.Worksheets.AddSheet(wsEl.GetAttribute("Name", Ns), wb.Worksheets.List.Count)
                Dim r As Integer = 0
                For Each rowEl As XmlElement In wsEl.SelectNodes("*[local-name()='Table']/*[local-name()='Row']")
                    r = If(rowEl.HasAttribute("Index", Ns), Integer.Parse(rowEl.GetAttribute("Index", Ns), CultureInfo.InvariantCulture), r + 1)
                    If boldStyles.Contains(rowEl.GetAttribute("StyleID", Ns)) Then ws.BoldRows.Add(r)
                    Dim c As Integer = 0
                    For Each cellEl As XmlElement In rowEl.SelectNodes("*[local-name()='Cell']")
                        c = If(cellEl.HasAttribute("Index", Ns), Integer.Parse(cellEl.GetAttribute("Index", Ns), CultureInfo.InvariantCulture), c + 1)
                        If boldStyles.Contains(cellEl.GetAttribute("StyleID", Ns)) Then ws.BoldCells.Add(Worksheet.Key(r, c))
                        ' Only the Data value is kept. A cell's ss:Formula and ss:MergeAcross are
                        ' dropped, while Excel would load the formula and the merge along with the
                        ' cell.
                        Dim data As XmlElement = TryCast(cellEl.SelectSingleNode("*[local-name()='Data']"), XmlElement)
                        If data Is Nothing Then Continue For
                        Dim text As String = data.InnerText
                        Select Case data.GetAttribute("Type", Ns)
                            Case "Number"
                                ws.SetCell(r, c, Double.Parse(text, NumberStyles.Float, CultureInfo.InvariantCulture))
                            Case "Boolean"
                                ws.SetCell(r, c, text = "1")
                            Case "DateTime"
                                ws.SetCell(r, c, Date.Parse(text, CultureInfo.InvariantCulture, DateTimeStyles.None))
                            Case Else
                                ws.SetCell(r, c, text)
                        End Select
                    Next
                Next
            Next
            Return wb
        End Function
    End Class

End Namespace
