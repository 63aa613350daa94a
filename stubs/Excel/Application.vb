' Stand-in for Excel (Microsoft.Office.Interop.Excel): the application object that CreateObject
' ("Excel.Application") returns. It holds the open workbooks in memory and shows them in a window
' (ExcelView.vb) where the user selects cells. No formulas, macros or drawing of charts.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports XlRange = Microsoft.Office.Interop.Excel.Range

Namespace Microsoft.Office.Interop.Excel

    Public Delegate Sub AppEvents_WorkbookActivateEventHandler(Wb As Workbook)
    Public Delegate Sub AppEvents_WorkbookDeactivateEventHandler(Wb As Workbook)
    Public Delegate Sub AppEvents_WindowActivateEventHandler(Wb As Workbook, Wn As Window)
    Public Delegate Sub AppEvents_WindowDeactivateEventHandler(Wb As Workbook, Wn As Window)
    Public Delegate Sub AppEvents_SheetActivateEventHandler(Sh As Object)
    Public Delegate Sub AppEvents_SheetDeactivateEventHandler(Sh As Object)
    Public Delegate Sub AppEvents_SheetChangeEventHandler(Sh As Object, Target As Range)
    Public Delegate Sub AppEvents_SheetSelectionChangeEventHandler(Sh As Object, Target As Range)

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Friend ReadOnly Books As New List(Of Workbook)
        Friend Book As Workbook
        Private View As ExcelView
        Private Shown As Boolean
        ''' <summary>
        ''' ScreenUpdating and EnableCancelKey only store what is set. The window keeps redrawing
        ''' while ScreenUpdating is False, unlike Excel, which stops updating the screen.
        ''' </summary>
        Public Property ScreenUpdating As Boolean = True
        Public Property EnableCancelKey As XlEnableCancelKey = XlEnableCancelKey.xlInterrupt
        ''' <summary>When set, GetOpenFilename returns it once instead of asking with a file dialog.</summary>
        Public Property NextOpenFilename As Object

        ''' <summary>
        ''' This class's code raises only SheetActivate, SheetDeactivate and SheetSelectionChange.
        ''' WorkbookActivate, WorkbookDeactivate, WindowActivate, WindowDeactivate and SheetChange
        ''' therefore do not fire here, unlike Excel, which raises SheetChange when a cell's value
        ''' changes.
        ''' </summary>
        Public Event WorkbookActivate As AppEvents_WorkbookActivateEventHandler
        Public Event WorkbookDeactivate As AppEvents_WorkbookDeactivateEventHandler
        Public Event WindowActivate As AppEvents_WindowActivateEventHandler
        Public Event WindowDeactivate As AppEvents_WindowDeactivateEventHandler
        Public Event SheetActivate As AppEvents_SheetActivateEventHandler
        Public Event SheetDeactivate As AppEvents_SheetDeactivateEventHandler
        Public Event SheetChange As AppEvents_SheetChangeEventHandler
        Public Event SheetSelectionChange As AppEvents_SheetSelectionChangeEventHandler

        Friend Sub Changed()
            If View IsNot Nothing Then View.Dirty = True
        End Sub

        Friend Sub SheetSwitched(previous As Worksheet, sheet As Worksheet)
            If previous IsNot Nothing Then RaiseEvent SheetDeactivate(previous)
            RaiseEvent SheetActivate(sheet)
        End Sub

        ''' <summary>The user selected cells in the window.</summary>
        Friend Sub UserSelected(selection As XlRange)
            selection.Select()
            RaiseEvent SheetSelectionChange(selection.Sheet, selection)
        End Sub

        Public Property Visible As Boolean
            Get
                Return Shown
            End Get
            Set(value As Boolean)
                Shown = value
                If value AndAlso View Is Nothing Then View = New ExcelView(Me)
                If View IsNot Nothing Then View.Visible = value
                Changed()
            End Set
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return New Workbooks(Me)
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return Book
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Book.Worksheets
            End Get
        End Property

        Public ReadOnly Property Charts As Sheets
            Get
                Return New Sheets(Book, True)
            End Get
        End Property

        Public Property ActiveChart As Chart

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return Book?.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property Selection As Object
            Get
                Return Book?.ActiveSheet?.Selected
            End Get
        End Property

        Public ReadOnly Property ActiveCell As XlRange
            Get
                Return Book?.ActiveSheet?.ActiveCell
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                ' Each call gives a new Window that keeps no state and whose Close throws. In
                ' Excel, ActiveWindow is the window in front, and it can be closed.
                Return New Window()
            End Get
        End Property

        ''' <summary>The rectangle that spans both arguments, on their sheet.</summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As XlRange
            Get
                ' An address string is refused here with NotSupportedException, unlike Excel,
                ' which accepts text such as an A1-style reference.
                If TypeOf Cell1 Is String Then Throw XlRange.Unsupported("Application.Range by address")
                Dim blocks = CType(Cell1, XlRange).Blocks.ToList()
                If Not XlRange.Omitted(Cell2) Then blocks.AddRange(CType(Cell2, XlRange).Blocks)
                Return New XlRange(CType(Cell1, XlRange).Sheet, blocks.Min(Function(b) b.R1), blocks.Min(Function(b) b.C1), blocks.Max(Function(b) b.R2), blocks.Max(Function(b) b.C2))
            End Get
        End Property

        Private Shared Sub CheckPair(Arg1 As XlRange, Arg2 As XlRange)
            If Arg1 Is Nothing OrElse Arg2 Is Nothing Then Throw New ArgumentNullException("Arg1", "Excel stand-in: a range argument is Nothing")
            If Arg1.Sheet IsNot Arg2.Sheet Then Throw New ArgumentException("Excel stand-in: the ranges are on different sheets")
        End Sub

        ''' <summary>The overlap of two ranges, top to bottom; Nothing when they do not overlap.</summary>
        Public Function Intersect(Arg1 As XlRange, Arg2 As XlRange) As XlRange
            ' Intersect and Union take exactly two ranges here, unlike Excel, whose versions
            ' accept up to thirty.
            CheckPair(Arg1, Arg2)
            Dim parts As New List(Of Rect)
            For Each a In Arg1.Blocks
                For Each b In Arg2.Blocks
                    If Math.Max(a.R1, b.R1) <= Math.Min(a.R2, b.R2) AndAlso Math.Max(a.C1, b.C1) <= Math.Min(a.C2, b.C2) Then
                        parts.Add(New Rect(Math.Max(a.R1, b.R1), Math.Max(a.C1, b.C1), Math.Min(a.R2, b.R2), Math.Min(a.C2, b.C2)))
                    End If
                Next
            Next
            If parts.Count = 0 Then Return Nothing
            Return New XlRange(Arg1.Sheet, Merge(parts.OrderBy(Function(p) p.R1).ThenBy(Function(p) p.C1)))
        End Function

        ''' <summary>The first argument's areas first; repeated, contained and adjoining pieces are joined.</summary>
        Public Function Union(Arg1 As XlRange, Arg2 As XlRange) As XlRange
            CheckPair(Arg1, Arg2)
            Return New XlRange(Arg1.Sheet, Merge(Arg1.Blocks.Concat(Arg2.Blocks)), If(Arg1.View = Arg2.View, Arg1.View, XlRange.CellsView))
        End Function

        Friend Shared Function Merge(blocks As IEnumerable(Of Rect)) As List(Of Rect)
            Dim list = blocks.ToList()
            Dim joined = True
            While joined
                joined = False
                For i = 0 To list.Count - 1
                    For j = 0 To list.Count - 1
                        Dim a = list(i), b = list(j)
                        If i = j Then Continue For
                        If a.Contains(b) OrElse
                            (a.C1 = b.C1 AndAlso a.C2 = b.C2 AndAlso b.R1 >= a.R1 AndAlso b.R1 <= a.R2 + 1) OrElse
                            (a.R1 = b.R1 AndAlso a.R2 = b.R2 AndAlso b.C1 >= a.C1 AndAlso b.C1 <= a.C2 + 1) Then
                            list(i) = New Rect(a.R1, a.C1, Math.Max(a.R2, b.R2), Math.Max(a.C2, b.C2))
                            list.RemoveAt(j)
                            joined = True
                            Exit For
                        End If
                    Next
                    If joined Then Exit For
                Next
            End While
            Return list
        End Function

        ''' <summary>A file dialog: the chosen path, or False when cancelled.</summary>
        Public Function GetOpenFilename(Optional FileFilter As Object = Nothing, Optional FilterIndex As Object = Nothing, Optional Title As Object = Nothing, Optional ButtonText As Object = Nothing, Optional MultiSelect As Object = Nothing) As Object
            If NextOpenFilename IsNot Nothing Then
                GetOpenFilename = NextOpenFilename
                NextOpenFilename = Nothing
                Return GetOpenFilename
            End If
            ' FileFilter, FilterIndex, Title, ButtonText and MultiSelect are ignored, and the
            ' dialog always uses its own fixed filter. Excel builds the filter list, the title and
            ' multiple choice from these arguments.
            Using dialog As New OpenFileDialog()
                dialog.Filter = "Книги Excel (*.xlsx;*.xls;*.csv)|*.xlsx;*.xls;*.csv|Все файлы (*.*)|*.*"
                If dialog.ShowDialog() = DialogResult.OK Then Return dialog.FileName
            End Using
            Return False
        End Function

        Public ReadOnly Property Path As String
            Get
                ' Gives the folder of the running program, unlike Excel, which gives the folder
                ' where Excel itself is installed.
                Return AppDomain.CurrentDomain.BaseDirectory
            End Get
        End Property

        Public Sub Quit()
            If View IsNot Nothing Then View.Close()
            View = Nothing
            Books.Clear()
            Book = Nothing
        End Sub

        Public Function Run(Optional Macro As Object = Nothing, Optional Arg1 As Object = Nothing, Optional Arg2 As Object = Nothing, Optional Arg3 As Object = Nothing, Optional Arg4 As Object = Nothing, Optional Arg5 As Object = Nothing, Optional Arg6 As Object = Nothing, Optional Arg7 As Object = Nothing, Optional Arg8 As Object = Nothing, Optional Arg9 As Object = Nothing, Optional Arg10 As Object = Nothing, Optional Arg11 As Object = Nothing, Optional Arg12 As Object = Nothing, Optional Arg13 As Object = Nothing, Optional Arg14 As Object = Nothing, Optional Arg15 As Object = Nothing, Optional Arg16 As Object = Nothing, Optional Arg17 As Object = Nothing, Optional Arg18 As Object = Nothing, Optional Arg19 As Object = Nothing, Optional Arg20 As Object = Nothing, Optional Arg21 As Object = Nothing, Optional Arg22 As Object = Nothing, Optional Arg23 As Object = Nothing, Optional Arg24 As Object = Nothing, Optional Arg25 As Object = Nothing, Optional Arg26 As Object = Nothing, Optional Arg27 As Object = Nothing, Optional Arg28 As Object = Nothing, Optional Arg29 As Object = Nothing, Optional Arg30 As Object = Nothing) As Object
            ' Always throws here, unlike Excel, which runs the named macro with the given
            ' arguments.
            Throw XlRange.Unsupported("Application.Run")
        End Function

        Public ReadOnly Property WorksheetFunction As WorksheetFunction
            Get
                Return New WorksheetFunction()
            End Get
        End Property

        Public Function Average(Arg1 As Object) As Object
            ' These statistics throw here instead of computing over the argument's values as Excel
            ' does.
            Throw XlRange.Unsupported("Application.Average")
        End Function

        Public Function StDevp(Arg1 As Object) As Object
            Throw XlRange.Unsupported("Application.StDevp")
        End Function

        Public Function VarP(Arg1 As Object) As Object
            Throw XlRange.Unsupported("Application.VarP")
        End Function

        Public Function Median(Arg1 As Object) As Object
            Throw XlRange.Unsupported("Application.Median")
        End Function

        Public Function Mode(Arg1 As Object) As Object
            Throw XlRange.Unsupported("Application.Mode")
        End Function
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Window
        Public Function Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing) As Boolean
            Throw XlRange.Unsupported("Window.Close")
        End Function
    End Class

    Public Class WorksheetFunction
        Public Function CountIf(Arg1 As Range, Arg2 As Object) As Double
            ' Every worksheet function here throws NotSupportedException, where Excel computes the
            ' result.
            Throw XlRange.Unsupported("WorksheetFunction.CountIf")
        End Function

        Public Function SumIf(Arg1 As Range, Arg2 As Object, Optional Arg3 As Object = Nothing) As Double
            Throw XlRange.Unsupported("WorksheetFunction.SumIf")
        End Function

        Public Function Sum(Arg1 As Object) As Double
            Throw XlRange.Unsupported("WorksheetFunction.Sum")
        End Function

        Public Function Max(Arg1 As Object) As Double
            Throw XlRange.Unsupported("WorksheetFunction.Max")
        End Function

        Public Function Count(Arg1 As Object) As Double
            Throw XlRange.Unsupported("WorksheetFunction.Count")
        End Function

        Public Function FTest(Arg1 As Object, Arg2 As Object) As Double
            Throw XlRange.Unsupported("WorksheetFunction.FTest")
        End Function

        Public Function Frequency(Arg1 As Object, Arg2 As Object) As Object
            Throw XlRange.Unsupported("WorksheetFunction.Frequency")
        End Function
    End Class
End Namespace
