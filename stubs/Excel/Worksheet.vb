' Stand-in for Excel (Microsoft.Office.Interop.Excel): workbooks, the sheets collection and
' worksheets holding their cells in memory. Workbooks are read from disk with ExcelDataReader.
Imports System.Globalization

Namespace Microsoft.Office.Interop.Excel

    Public Class Workbooks
        Private ReadOnly App As Application

        Friend Sub New(app As Application)
            Me.App = app
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Workbook
            Get
                Return App.Books(CInt(Index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return App.Books.Count
            End Get
        End Property

        ''' <summary>Loads .xlsx, .xls or .csv: one sheet per worksheet, numbers as Double, text as String.</summary>
        Public Function Open(FileName As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional Format As Object = Nothing, Optional Password As Object = Nothing, Optional WriteResPassword As Object = Nothing, Optional IgnoreReadOnlyRecommended As Object = Nothing, Optional Origin As Object = Nothing, Optional Delimiter As Object = Nothing, Optional Editable As Object = Nothing, Optional Notify As Object = Nothing, Optional Converter As Object = Nothing, Optional AddToMru As Object = Nothing, Optional Local As Object = Nothing, Optional CorruptLoad As Object = Nothing) As Workbook
            ' Every argument but FileName is ignored here, so Password, Delimiter, ReadOnly and
            ' the rest have no effect, unlike Excel, which honours them.
            Dim book As New Workbook(App, IO.Path.GetFileName(FileName))
            Dim csv = IO.Path.GetExtension(FileName).Equals(".csv", StringComparison.OrdinalIgnoreCase)
            Using stream = IO.File.Open(FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                Using reader = If(csv, ExcelDataReader.ExcelReaderFactory.CreateCsvReader(stream), ExcelDataReader.ExcelReaderFactory.CreateReader(stream))
                    Do
                        Dim sheet = book.AddSheet(book.SheetList.Count, If(String.IsNullOrEmpty(reader.Name), IO.Path.GetFileNameWithoutExtension(FileName), reader.Name))
                        Dim r = 0
                        While reader.Read()
                            r += 1
                            For c = 0 To reader.FieldCount - 1
                                If csv Then sheet.SetCell(r, c + 1, reader.GetValue(c)) Else sheet.Store(r, c + 1, reader.GetValue(c))
                            Next
                        End While
                    Loop While reader.NextResult()
                End Using
            End Using
            App.Books.Add(book)
            book.Activate()
            Return book
        End Function

        Public Function Add(Optional Template As Object = Nothing) As Workbook
            ' Excel's Workbooks.Add creates a new workbook; this stub throws instead.
            Throw Range.Unsupported("Workbooks.Add")
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly App As Application
        Friend ReadOnly SheetList As New List(Of Worksheet)
        Friend ActiveSheet As Worksheet
        Private ReadOnly BookName As String
        Private SheetsMade As Integer

        Friend Sub New(app As Application, name As String)
            Me.App = app
            BookName = name
        End Sub

        ''' <summary>Inserts a sheet at a 0-based position; with no name it gets Excel's default one.</summary>
        Friend Function AddSheet(position As Integer, Optional name As String = Nothing) As Worksheet
            SheetsMade += 1
            If name Is Nothing Then
                name = "Лист" & SheetsMade
                While SheetList.Any(Function(s) s.Name.Equals(name, StringComparison.OrdinalIgnoreCase))
                    SheetsMade += 1
                    name = "Лист" & SheetsMade
                End While
            End If
            Dim sheet As New Worksheet(Me, name)
            SheetList.Insert(position, sheet)
            If ActiveSheet Is Nothing Then ActiveSheet = sheet
            App.Changed()
            Return sheet
        End Function

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me, False)
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return New Sheets(Me, False)
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return BookName
            End Get
        End Property

        Public Sub Activate()
            App.Book = Me
            App.Changed()
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return App
            End Get
        End Property
    End Class

    ''' <summary>The sheets of a workbook, or with ForCharts its charts (Application.Charts).</summary>
    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly Book As Workbook
        Private ReadOnly ForCharts As Boolean

        Friend Sub New(book As Workbook, forCharts As Boolean)
            Me.Book = book
            Me.ForCharts = forCharts
        End Sub

        ''' <summary>By 1-based position or by name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then Return Book.SheetList.First(Function(s) String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return Book.SheetList(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>Right before Before, right after After, or before the active sheet; the new sheet becomes active.</summary>
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing, Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Object
            ' Excel's Charts.Add inserts a chart sheet into the workbook; here only ActiveChart is
            ' set and SheetList is left unchanged.
            If ForCharts Then
                Book.App.ActiveChart = New Chart(Book)
                Return Book.App.ActiveChart
            End If
            Dim position As Integer
            If Not Range.Omitted(Before) Then
                position = Book.SheetList.IndexOf(Before)
            ElseIf Not Range.Omitted(After) Then
                position = Book.SheetList.IndexOf(After) + 1
            Else
                position = Book.SheetList.IndexOf(Book.ActiveSheet)
            End If
            ' Count and Type are ignored: one worksheet is inserted, whereas Excel adds Count
            ' sheets of the given Type.
            Dim sheet = Book.AddSheet(position)
            sheet.Activate()
            Return sheet
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Book.SheetList.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Book.SheetList.GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        Private SheetName As String
        ''' <summary>Values by row * Stride + column.</summary>
        Private ReadOnly Data As New Dictionary(Of Long, Object)
        Private Const Stride As Long = Range.MaxColumn + 1
        Friend ReadOnly Widths As New Dictionary(Of Integer, Double)
        Friend ReadOnly Charts As New DrawingObjects()
        Friend Selected, ActiveCell As Range

        Friend Sub New(book As Workbook, name As String)
            Me.Book = book
            SheetName = name
            Selected = New Range(Me, 1, 1, 1, 1)
            ActiveCell = Selected
        End Sub

        Friend Shared Function ColumnName(column As Integer) As String
            Dim name = ""
            While column > 0
                name = ChrW(AscW("A"c) + (column - 1) Mod 26) & name
                column = (column - 1) \ 26
            End While
            Return name
        End Function

        Friend Function GetCell(row As Integer, column As Integer) As Object
            Dim value As Object = Nothing
            Data.TryGetValue(CLng(row) * Stride + column, value)
            Return value
        End Function

        ''' <summary>Keeps a value as it comes; Nothing or "" empties the cell.</summary>
        Friend Sub Store(row As Integer, column As Integer, value As Object)
            Dim key = CLng(row) * Stride + column
            If value Is Nothing OrElse TypeOf value Is DBNull OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                Data.Remove(key)
            Else
                Data(key) = value
            End If
        End Sub

        ''' <summary>As Excel takes an entry: numbers, and text that reads as a number, become Double.</summary>
        Friend Sub SetCell(row As Integer, column As Integer, value As Object)
            Dim number As Double
            ' Excel also turns entries such as 50% or a date into numbers or dates; here only text
            ' that Double.TryParse accepts is converted, and the rest stays a String.
            If TypeOf value Is String AndAlso Double.TryParse(CStr(value), NumberStyles.Float, CultureInfo.CurrentCulture, number) Then
                value = number
            ElseIf value IsNot Nothing AndAlso Not TypeOf value Is String AndAlso Not TypeOf value Is Boolean AndAlso Not TypeOf value Is Date AndAlso IsNumeric(value) Then
                value = CDbl(value)
            End If
            Store(row, column, value)
            Book.App.Changed()
        End Sub

        Friend Function UsedBounds() As Rect
            If Data.Count = 0 Then Return New Rect(1, 1, 1, 1)
            Dim rows = Data.Keys.Select(Function(k) CInt(k \ Stride))
            Dim columns = Data.Keys.Select(Function(k) CInt(k Mod Stride))
            Return New Rect(rows.Min(), columns.Min(), rows.Max(), columns.Max())
        End Function

        Friend Function ColumnWidth(column As Integer) As Double
            Dim width As Double
            Return If(Widths.TryGetValue(column, width), width, 8.43)
        End Function

        Friend Function ColumnPoints(column As Integer) As Double
            Return (ColumnWidth(column) * 7 + 5) * 0.75
        End Function

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, Range.MaxRow, Range.MaxColumn)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, Range.MaxRow, Range.MaxColumn, Range.RowsView)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, Range.MaxRow, Range.MaxColumn, Range.ColumnsView)
            End Get
        End Property

        Public ReadOnly Property UsedRange As Range
            Get
                Return New Range(Me, {UsedBounds()})
            End Get
        End Property

        ''' <summary>Refuses an empty name, one over 31 characters, one with : \ / ? * [ ] or one another sheet has.</summary>
        Public Property Name As String
            Get
                Return SheetName
            End Get
            Set(value As String)
                If value = SheetName Then Return
                If value = "" OrElse value.Length > 31 OrElse value.IndexOfAny(":\/?*[]".ToCharArray()) >= 0 OrElse
                    Book.SheetList.Any(Function(s) s IsNot Me AndAlso s.Name.Equals(value, StringComparison.OrdinalIgnoreCase)) Then
                    Throw New ArgumentException("Excel stand-in: the sheet name '" & value & "' cannot be used")
                End If
                SheetName = value
                Book.App.Changed()
            End Set
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return Book.SheetList.IndexOf(Me) + 1
            End Get
        End Property

        ''' <summary>Makes this sheet, and its workbook, the active ones.</summary>
        Public Sub Activate()
            Dim previous = Book.ActiveSheet
            Book.ActiveSheet = Me
            Book.Activate()
            If previous IsNot Me Then Book.App.SheetSwitched(previous, Me)
        End Sub

        Public Sub [Select](Optional Replace As Object = Nothing)
            ' Replace is ignored: in Excel, Replace False adds the sheet to the selected group,
            ' but here the sheet is only activated.
            Activate()
        End Sub

        Public Sub Paste(Optional Destination As Object = Nothing, Optional Link As Object = Nothing)
            ' Excel pastes the clipboard onto the sheet; this stub throws.
            Throw Range.Unsupported("Worksheet.Paste")
        End Sub

        ''' <summary>No index: the collection of embedded charts; an index: that chart's frame.</summary>
        Public Function DrawingObjects(Optional Index As Object = Nothing) As Object
            If Range.Omitted(Index) Then Return Charts
            Return Charts(Index)
        End Function

        Public Function ChartObjects(Optional Index As Object = Nothing) As Object
            ' Excel returns the sheet's ChartObjects collection or one chart object; this stub
            ' throws.
            Throw Range.Unsupported("Worksheet.ChartObjects")
        End Function

        Public ReadOnly Property Application As Application
            Get
                Return Book.App
            End Get
        End Property
    End Class
End Namespace
