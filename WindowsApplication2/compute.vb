' Holds the program's shared state for driving Excel and provides the routines that act on it.
' Initialize starts Excel, registers the form instances in Forms by Forms_ index, and resets the
' selected ranges and bad-cell state; it must run before any form or handler uses them. The timer
' ticks defer the two heavy steps. timer1 runs CheckData, which collects blank, text and formula
' cells into a bad-cell range and then shows NextForm_ or NextNextForm_. timerForAlg3 creates the
' result sheets, copies the analysed data, fills the threshold arrays and calls comp. The Excel
' event handlers refresh UserForm22 and UserForm3 so they stay in step with the current selection.
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Threading
Imports System.Delegate
Imports Microsoft.Office.Interop

Partial Module compute

    ''' <summary>
    ''' Created in Initialize with CreateObject; later used to add result sheets and to select
    ''' ranges. It is declared WithEvents so the application's events can be handled.
    ''' </summary>
    Public WithEvents xlApp As Excel.Application
    ''' <summary>
    ''' A second, hidden Excel instance. It is created only when Algorithm equals Algorithm1, and
    ''' UnloadAllFormsExcept quits it.
    ''' </summary>
    Public xlApp2 As Excel.Application
    ''' <summary>
    ''' The alg_1.xls workbook and its first worksheet, opened in xlApp2.
    ''' </summary>
    Public oExcelWorkbook As Excel.Workbook
    Public oExcelWorksheet As Excel.Worksheet

    Public NewWSWithDataForLame As Excel.Worksheet
    Public WSForDataOfHistogram As Excel.Worksheet
    Public CurrentCht As Excel.Chart
    Public CurrentCht2 As Excel.Chart
    Public idcht As Integer
    Public idcht2 As Integer
    ''' <summary>
    ''' Initialize recreates this with an initial capacity of 100.
    ''' </summary>
    Public RangeHashTable As Hashtable
    Public newDataInNewWS As Excel.Range
    Public procentInRows() As Double

    ''' <summary>
    ''' Sizes Forms and bounds both form loops, so every Forms_ value used as an index must be below
    ''' 21.
    ''' </summary>
    Public Const CountForms As Integer = 21
    ''' <summary>
    ''' Set to a Double 0.0 when CheckData starts and to an Integer 0 before CheckData shows the
    ''' next form.
    ''' </summary>
    Public procent As Object
    Public EnteredEDYForEach As Boolean
    Public EnteredRLForEach As Boolean
    Public Algorithm As Algorithm_
    Public OpenedFile As String
    Public IndexWorkBook As Integer
    Public CurrentWorkBook As Excel.Workbook
    Public CurrentWorkSheet As Excel.Worksheet
    Public resultWorkSheet As Excel.Worksheet
    Public resultWorkBook As Excel.Workbook
    Public WSResultDA As Excel.Worksheet
    Public firstEmptyRowWSResultDA As Long
    Public firstGroupRows() As Long
    Public lastGroupRows() As Long
    Public IDOfData As Long
    Public PressBeginOfDataButton As Boolean
    ''' <summary>
    ''' Initialize clears all of these except RangeOfMarks, and clears the matching Local ranges
    ''' except RangeOfMarksLocal.
    ''' </summary>
    Public RangeOfData, RangeOfGroup, RangeOfNames, RangeOfIndexes, RangeOfFactors, RangeOfMarks As Excel.Range
    Public RangeOfDataForCheck As Excel.Range
    Public RangeOfDataLocal, RangeOfGroupLocal, RangeOfNamesLocal, RangeOfIndexesLocal, RangeOfFactorsLocal, RangeOfMarksLocal As Excel.Range
    Public NamesAsNamesOfRowsPublic As Boolean
    Public FileFromDisk As Boolean

    ''' <summary>
    ''' These values match the Windows virtual-key codes for the arrow keys (37 to 40) and the space
    ''' bar (32).
    ''' </summary>
    Public Const LEFT_TAS As Integer = 37
    Public Const RIGHT_TAS As Integer = 39
    Public Const UP_TAS As Integer = 38
    Public Const DOWN_TAS As Integer = 40
    Public Const SPACE_TAS As Integer = 32

    ''' <summary>
    ''' RLInIndexes has one slot per index column and EDYInFactors one per factor column.
    ''' timerForAlg3_Tick_1 writes from index 0 upward, so both arrays must already be sized before
    ''' that tick fires.
    ''' </summary>
    Public RLInIndexes() As Double
    Public EDYInFactors() As Double
    Public ItIsRL As Boolean
    Public ProgramTimer As System.Windows.Forms.Timer

    Public DeactiveUserForm3 As Boolean
    ''' <summary>
    ''' Delegate slots typed to match the handler subs below, for example WorkbookActivate and
    ''' SheetSelectionChangeForUF8.
    ''' </summary>
    Public myEvent_WorkbookActivate As Excel.AppEvents_WorkbookActivateEventHandler
    Public myEvent_WindowActivate As Excel.AppEvents_WindowActivateEventHandler
    Public myEvent_WorkbookDeactivate As Excel.AppEvents_WorkbookDeactivateEventHandler
    Public myEvent_WindowDeactivate As Excel.AppEvents_WindowDeactivateEventHandler
    Public myEvent_SheetDeactivate As Excel.AppEvents_SheetDeactivateEventHandler
    Public myEvent_SheetActivate As Excel.AppEvents_SheetActivateEventHandler
    Public myEvent_SheetChange As Excel.AppEvents_SheetChangeEventHandler
    Public myEvent_SheetSelectionChange As Excel.AppEvents_SheetSelectionChangeEventHandler
    Public myEvent_SheetSelectionChangeForUF8 As Excel.AppEvents_SheetSelectionChangeEventHandler

    Public Mark As MarkOfData

#Region "Переменные"

#Region "Переменные, связанные с разнообразием значений, помечающих столбцы"
    Public MarkColumns As MarkColumn()
    Public countMarkColumns, curCountMarkColumn As Long
#End Region

#Region "Переменные, связанные с разнообразием значений в столбцах группировки"
    Public GroupColumns As GroupColumn()
    Public countGroupColumns, curCountGroupColumn As Long

#End Region

#Region "Переменные, связанные с группами данных"
    Public Groups As GroupOfData()
    Public countGroups, curCountGroup As Long
#End Region

#End Region

    Public ComputeIsOver As Boolean = False
    Public numRowsForChart As Long = 26
    ''' <summary>
    ''' Indexed by Forms_ values. Initialize registers 19 forms into these 21 slots, and any slot it
    ''' leaves unassigned stays Nothing, which is why both unload loops test for Nothing.
    ''' </summary>
    Public Forms(CountForms - 1) As Object

    ''' <summary>
    ''' The instances are created when the module is initialized, so Initialize only stores
    ''' references to them in Forms.
    ''' </summary>
    Public uf1 As New UserForm1
    Public uf2 As New UserForm2
    Public uf22 As New UserForm22
    Public uf3 As New UserForm3
    Public uf4 As New UserForm4
    Public uf5 As New UserForm5
    Public uf7 As New UserForm7
    Public uf8 As New UserForm8
    Public uf9 As New UserForm9
    Public uf10 As New UserForm10
    Public uf11 As New UserForm11
    Public uf12 As New UserForm12
    Public uf13 As New UserForm13
    Public uf14 As New UserForm14
    Public uf7_10 As New UserForm7_10
    Public uf4_7 As New UserForm4_7
    Public uff As New UserFormF
    Public wait As New UserFormWait
    Public ufp As New UserFormProcess

    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 66001 rows of 2 columns.
    ''' </summary>
    Public dataPoints(66000, 1) As Double

    ''' <summary>
    ''' Algorithm is assigned before the xlApp2 check, so the hidden instance is opened only when
    ''' that assignment is Algorithm1.
    ''' </summary>
    Public Sub Initialize()
        xlApp = CreateObject("Excel.Application")
        Forms(Forms_.UserForm1_) = uf1
        Forms(Forms_.UserForm2_) = uf2
        Forms(Forms_.UserForm22_) = uf22
        Forms(Forms_.UserForm3_) = uf3
        Forms(Forms_.UserForm4_) = uf4
        Forms(Forms_.UserForm5_) = uf5
        Forms(Forms_.UserForm7_) = uf7
        Forms(Forms_.UserForm8_) = uf8
        Forms(Forms_.UserFormWorkOfProcedure_) = ufp
        Forms(Forms_.UserForm9_) = uf9
        Forms(Forms_.UserForm10_) = uf10
        Forms(Forms_.UserForm11_) = uf11
        Forms(Forms_.UserForm12_) = uf12
        Forms(Forms_.UserForm13_) = uf13
        Forms(Forms_.UserForm14_) = uf14
        Forms(Forms_.UserForm7_10_) = uf7_10
        Forms(Forms_.UserForm4_7) = uf4_7
        Forms(Forms_.UserFormF_) = uff
        Forms(Forms_.UserFormWait) = wait

        Algorithm = Algorithm_.Algorithm3_3

        If (xlApp2 Is Nothing) And (Algorithm = Algorithm_.Algorithm1) Then
            Dim constr As String
            constr = AppDomain.CurrentDomain.BaseDirectory & "alg_1.xls"
            xlApp2 = New Excel.ApplicationClass
            xlApp2.Visible = False
            ' Opens alg_1.xls from the application's base directory without updating links and not
            ' read-only. The True in the seventh position is IgnoreReadOnlyRecommended, and the
            ' remaining optional arguments are passed as Missing.
            oExcelWorkbook = xlApp2.Workbooks.Open(constr, False, False, _
            System.Reflection.Missing.Value, _
            System.Reflection.Missing.Value, System.Reflection.Missing.Value, _
            True, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, _
            System.Reflection.Missing.Value)
            oExcelWorksheet = _
            oExcelWorkbook.Worksheets(1)
            ' Builds a macro reference to Auto_Open in SOLVER.xla under the Excel install path and
            ' runs it in the hidden instance. Application.Run takes the macro name plus 30
            ' optional arguments, all passed as Missing here.
            constr = "'" & xlApp2.Path & "\Library\SOLVER\SOLVER.xla'!Auto_Open"
            xlApp2.Run(constr, _
           System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, _
           System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, _
           System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, _
           System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, _
           System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, _
           System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value)
        End If

        ' These first-time setups run after every form has been registered in Forms.
        InitializeForms.FirstInitializeUserForm9()
        InitializeForms.FirstInitializeUserForm14()

        ' IndexWorkBook -1 together with a Nothing workbook and sheet means no workbook has been
        ' chosen yet.
        OpenedFile = ""
        IndexWorkBook = -1
        CurrentWorkBook = Nothing
        CurrentWorkSheet = Nothing
        RangeHashTable = New Hashtable(100)
        RangeOfDataForCheck = Nothing
        RangeOfData = Nothing
        RangeOfIndexes = Nothing
        RangeOfFactors = Nothing
        RangeOfGroup = Nothing
        RangeOfNames = Nothing
        RangeOfDataLocal = Nothing
        RangeOfIndexesLocal = Nothing
        RangeOfFactorsLocal = Nothing
        RangeOfGroupLocal = Nothing
        RangeOfNamesLocal = Nothing
        NamesAsNamesOfRowsPublic = False

        BreakCompute = False
        BreakFunction = False

        ' Clearing all three bad-cell ranges lets SheetChange go back to refreshing UserForm22 and
        ' UserForm3.
        BadCells = Nothing
        BadCells_1 = Nothing
        BadCells_2 = Nothing

    End Sub

    ''' <summary>
    ''' Hides each form rather than disposing it, so the same instances can be shown again later.
    ''' </summary>
    Public Sub UnloadAllForms()
        Dim i As Integer
        For i = 0 To CountForms - 1
            If Not Forms(i) Is Nothing Then
                Forms(i).hide()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Disposes every registered form except the one at index form. It then closes xlApp2's window
    ''' without saving and quits it, ignoring errors so shutdown continues even when that instance
    ''' has no active window.
    ''' </summary>
    Public Sub UnloadAllFormsExcept(ByVal form As Forms_)
        Dim i As Integer
        For i = 0 To CountForms - 1
            If i = form Then
            ElseIf Not Forms(i) Is Nothing Then
                Forms(i).Dispose()
            End If
        Next
        If Not xlApp2 Is Nothing Then
            Try
                xlApp2.ActiveWindow.Close(False)
                xlApp2.Quit()
            Catch
            End Try
        End If
    End Sub

    Public BadCells, BadCells_1, BadCells_2 As Excel.Range
    ''' <summary>
    ''' CurrentBadCell is a 1-based position in the bad-cell range; CheckData sets it to 1 when any
    ''' bad cell is found. CountRealBadCells is filled by recalculateRealBadCells.
    ''' </summary>
    Public CurrentBadCell, CountRealBadCells As Long
    Public IgnoreBadCells(), IgnoreBadCells_1(), IgnoreBadCells_2() As Boolean
    Public DontClickOnCheckBoxIgnoreCurrentCell As Boolean
    Public BreakCompute, BreakFunction As Boolean
    ''' <summary>
    ''' CheckData shows NextForm_ when bad cells are found and NextNextForm_ otherwise, so both must
    ''' be set before timer1 fires.
    ''' </summary>
    Public ParentForm_, NextForm_, NextNextForm_ As Forms_

    Public Sub CheckData(ByRef RangeOfData_ As Excel.Range)
        Dim badcells_spec_2 As Excel.Range
        Dim error_, errorcell_2, Query, ActiveCell1, ActiveCell2 As Object
        Dim nochislo_, pusto_, oshibki_, pustocell_, nochislocell_, LR_, errorcell_, badcell As Excel.Range
        Dim ignorecells() As Boolean
        Dim i, j As Long
        Dim testR, testL, testRL, testUD, testRLUD As Single
        Dim factor, mintr As Single
        Dim transit, transit2 As String
        Dim beginTime As DateTime
        Const beginNum As Long = 0
        procent = 0.0R
        j = 0
        i = 0
        errorcell_ = Nothing
        beginTime = DateTime.Now
        If Not RangeOfData_ Is Nothing Then
            j = RangeOfData_.Count
        End If
        ' SpecialCells raises an error when no cell matches, and a Nothing range raises a
        ' NullReferenceException. Each search therefore maps both cases to Nothing.
        Try
            pusto_ = RangeOfData_.SpecialCells(Excel.XlCellType.xlCellTypeBlanks)
        Catch
            pusto_ = Nothing
        End Try
        Try
            ' Selects only constant cells holding text; numeric constants are not picked up.
            nochislo_ = RangeOfData_.SpecialCells(Excel.XlCellType.xlCellTypeConstants, Excel.XlSpecialCellsValue.xlTextValues)
        Catch
            nochislo_ = Nothing
        End Try
        Try
            ' Selects every formula cell, whatever its result.
            oshibki_ = RangeOfData_.SpecialCells(Excel.XlCellType.xlCellTypeFormulas)
        Catch
            oshibki_ = Nothing
        End Try
        ' Merges formula, blank and text cells into errorcell_, which becomes the candidate
        ' bad-cell range.
        badcells_spec_2 = MyUnion(oshibki_, pusto_)
        errorcell_ = MyUnion(badcells_spec_2, nochislo_)
        If Not errorcell_ Is Nothing Then
            CurrentBadCell = 1
        End If
        If Not errorcell_ Is Nothing Then
            errorcell_.Select()
        End If

        ' The rest of CheckData depends only on the range returned by SetBadCells for the current
        ' IDOfData.
        badcell = SetBadCells(IDOfData, errorcell_)

        If badcell Is Nothing Then
            SetAllIgnoreBadCells(IDOfData, Nothing)
        Else
            ' Creates one ignore flag per bad cell, zero-based; for example, 3 bad cells give
            ' indices 0 to 2. Every flag starts False, so no cell is ignored at first.
            ReDim ignorecells(badcell.Count - 1)
            SetAllIgnoreBadCells(IDOfData, ignorecells)
            SetAllIgnoreBadCellsValueAll(IDOfData, False)
            badcell.Select()
        End If

        ufp.Hide()
        procent = 0
        If Not badcell Is Nothing Then
            InitializeForms.InitializeForm(NextForm_)
            Forms(NextForm_).Show()
        Else
            InitializeForms.InitializeForm(NextNextForm_)
            Forms(NextNextForm_).Show()
        End If
    End Sub

    ''' <summary>
    ''' Joins the two arguments with a colon into an address such as "A1:C5" and selects that range
    ''' in xlApp.
    ''' </summary>
    Public Sub ViewData(ByVal cell_1, ByVal cell_2)
        MsgBox(VarType(cell_2))
        xlApp.Range(cell_1 & ":" & cell_2).Select()

    End Sub

    ''' <summary>
    ''' Both the row and the column must strictly increase. B2 and D5 give True, but B2 and B5 (same
    ''' column) give False, because a function that never assigns its result returns False.
    ''' </summary>
    Public Function IsCorrectBorderOfData(ByVal cell_1, ByVal cell_2) As Boolean
        If cell_1 Is Nothing Or cell_2 Is Nothing Then
            IsCorrectBorderOfData = False
        ElseIf (cell_1.Row < cell_2.Row) And (cell_1.Column < cell_2.Column) Then
            IsCorrectBorderOfData = True
        End If
    End Function

    Public Function CombinedCorrectOfDataLocal() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Projects remaining seconds from the average time per item. For example, 10 s elapsed after
    ''' 20 of 100 items gives 10/20*80 = 40 s. num must be above zero, and the result is clamped to
    ''' 0 when num exceeds allnum.
    ''' </summary>
    Public Function RemainTime(ByVal beginTime As DateTime, ByVal num As Long, ByVal allnum As Long) As Double
        RemainTime = Date.Now.Subtract(beginTime).TotalSeconds / num * (allnum - num)
        If RemainTime < 0 Then
            RemainTime = 0
        End If
    End Function

    Public Function TrueByInteger(ByVal val As Integer, ByVal val_true As Integer) As Boolean
        If val = val_true Then
            TrueByInteger = True
        Else
            TrueByInteger = False
        End If
    End Function

    Public Const DEBUG_ = False

    ''' <summary>
    ''' Returns CurrentBadCell + 1 when CurrentBadCell is below the bad-cell count, otherwise -1.
    ''' With 5 bad cells, a current value of 2 gives 3 and a current value of 5 gives -1.
    ''' </summary>
    Public Function NextBadCell(ByVal IDOfData_ As Long) As Long
        Dim curnum, i As Long
        Dim curbcell As Excel.Range
        curbcell = GetBadCells(IDOfData_)
        curnum = CurrentBadCell
        For i = curnum To curbcell.Count - 1
            Return i + 1
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Returns CurrentBadCell - 1 when CurrentBadCell is at least 2, otherwise -1; for example, a
    ''' current value of 1 gives -1.
    ''' </summary>
    Public Function PrevBadCell(ByVal IDOfData_ As Long) As Long
        Dim curnum, i As Long
        Dim curbcell As Excel.Range
        curbcell = GetBadCells(IDOfData_)
        curnum = CurrentBadCell
        For i = curnum - 2 To 0 Step -1
            Return i + 1
        Next
        Return -1
    End Function

    ''' <summary>
    ''' numcell is 1-based, while the ignore flags are 0-based, hence numcell - 1. A cell counts as
    ''' bad only if it is not ignored and its current value is not numeric, so typing a number into
    ''' it clears it.
    ''' </summary>
    Public Function IsBadCellByNum(ByVal IDOfData_ As Long, ByVal numcell As Long) As Boolean
        Dim bcell As Excel.Range
        bcell = GetBadCells(IDOfData_)
        If GetAllIgnoreBadCells(IDOfData_, numcell - 1) Then
            Return False
        End If
        If IsNumeric(GetCellFromRangeByNum(bcell, numcell).value()) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The Yes/No question defaults to Yes; the caller compares the returned DialogResult.
    ''' </summary>
    Public Function QuitMessage() As DialogResult
        Return MessageBox.Show("Вы действительно хотите завершить работу с приложением?", "Завершение работы", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
    End Function

    ''' <summary>
    ''' This handler and the ones below refresh UserForm22 and UserForm3 whenever the active
    ''' workbook, window, sheet or selection changes.
    ''' </summary>
    Public Sub WorkbookActivate(ByVal wb As Excel.Workbook)
        InitializeForms.InitializeUserForm22()
        InitializeForms.InitializeUserForm3()
    End Sub

    Public Sub WindowActivate(ByVal wb As Excel.Workbook, ByVal Wn As Excel.Window)
        InitializeForms.InitializeUserForm22()
        InitializeForms.InitializeUserForm3()
    End Sub

    Public Sub WorkbookDeactivate(ByVal wb As Excel.Workbook)
        InitializeForms.InitializeUserForm22()
        InitializeForms.InitializeUserForm3()
    End Sub

    Public Sub WindowDeactivate(ByVal wb As Excel.Workbook, ByVal Wn As Excel.Window)
        InitializeForms.InitializeUserForm22()
        InitializeForms.InitializeUserForm3()
    End Sub

    Public Sub SheetDeactivate(ByVal Sh)
        InitializeForms.InitializeUserForm22()
        InitializeForms.InitializeUserForm3()
    End Sub

    Public Sub SheetActivate(ByVal Sh)
        InitializeForms.InitializeUserForm22()
        InitializeForms.InitializeUserForm3()
    End Sub

    Public Sub SheetSelectionChange(ByVal Sh As Object, ByVal Target As Excel.Range)
        InitializeForms.InitializeUserForm22()
        InitializeForms.InitializeUserForm3()
    End Sub

    ''' <summary>
    ''' Only a single-cell selection triggers an update of UserForm8.
    ''' </summary>
    Public Sub SheetSelectionChangeForUF8(ByVal Sh As Object, ByVal Target As Excel.Range)
        If Target.Count = 1 Then
            InitializeForms.UpdateUserForm8()
        End If

    End Sub

    ''' <summary>
    ''' The forms are refreshed only while no bad-cell range is stored, so edits made during
    ''' bad-cell review do not reinitialize them.
    ''' </summary>
    Public Sub SheetChange(ByVal Sh As Object, ByVal Source As Excel.Range)
        If BadCells Is Nothing And BadCells_1 Is Nothing And BadCells_2 Is Nothing Then
            InitializeForms.InitializeUserForm22()
            InitializeForms.InitializeUserForm3()
        End If
    End Sub

#Region "Код, отвечающий за работу с таймерами"


    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach to whatever timer is assigned here.
    ''' </summary>
    Public WithEvents timerForAlg3 As System.Windows.Forms.Timer
    Public WithEvents timer1 As System.Windows.Forms.Timer


    ''' <summary>
    ''' Stops the timer first so this work runs once per start.
    ''' </summary>
    Public Sub timerForAlg3_Tick_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerForAlg3.Tick
        Dim Count_c As Long
        Dim ModCount_c As Long
        Dim Overcount, k As Long
        Dim Count_w As Long
        Dim ModCount_w As Long
        Dim c As Double
        Dim IsDensity_ As Boolean
        timerForAlg3.Stop()
        timerForAlg3.Enabled = False
        ' The data sheet goes after the current sheet. If the name "_" is taken, "_" is appended
        ' to the default name; if that also fails, the name is reassigned unchanged so the sheet
        ' keeps its default.
        If uf7_10.sheetForDataOfResults Is Nothing Then
            uf7_10.sheetForDataOfResults = xlApp.Worksheets.Add(After:=CurrentWorkSheet)
            Try
                uf7_10.sheetForDataOfResults.Name = "_"
            Catch
                Try
                    uf7_10.sheetForDataOfResults.Name = uf7_10.sheetForDataOfResults.Name & "_"
                Catch
                    uf7_10.sheetForDataOfResults.Name = uf7_10.sheetForDataOfResults.Name
                End Try
            End Try
        End If

        ' The results sheet is inserted before the data sheet, with the same fallback naming.
        If uf7_10.sheetForResults Is Nothing Then
            uf7_10.sheetForResults = xlApp.Worksheets.Add(Before:=uf7_10.sheetForDataOfResults)
            Try
                uf7_10.sheetForResults.Name = "Результаты"
            Catch
                Try
                    uf7_10.sheetForResults.Name = uf7_10.sheetForResults.Name & "Результаты"
                Catch
                    uf7_10.sheetForResults.Name = uf7_10.sheetForResults.Name
                End Try
            End Try
        End If

        Dim CountAllColumnsRangeOfFactors As Long

        CountAllColumnsRangeOfFactors = CountAllColumns(RangeOfFactors)
        Dim CountAllColumnsRangeOfIndexes As Long

        CountAllColumnsRangeOfIndexes = CountAllColumns(RangeOfIndexes)
        Dim FirstEmptyRow_, FirstEmptyColumn_ As Long
        ' The width passed is at least 3; for example, 1 factor and 1 index column give 3, while 4
        ' factor and 3 index columns give 7.
        GetEmptyRowColumnForDataForResult( _
            MaximumFromTwo(CountAllColumnsRangeOfFactors + CountAllColumnsRangeOfIndexes, 3), _
            FirstEmptyRow_, FirstEmptyColumn_)
        CopyDataOfAnalysis(RangeOfIndexes, RangeOfFactors, RangeOfNames, _
            FirstEmptyRow_, FirstEmptyColumn_)
        SaveInfForDataForResult( _
            MaximumFromTwo(CountAllColumnsRangeOfFactors + CountAllColumnsRangeOfIndexes, 3), _
            RangeOfIndexes.Rows.Count + 1, RangeOfIndexes.Rows.Count, CountAllColumns(RangeOfFactors), CountAllColumns(RangeOfIndexes))
        ' Records the row just above the first empty row, and the first empty column, as the
        ' starting point of the chart's main data.
        uf7_10.FirstRowMainDataForChart = FirstEmptyRow_ - 1
        uf7_10.FirstColumnMainDataForChart = FirstEmptyColumn_

        CurrentWorkSheet.Activate()
        Dim i As Long
        ' With the box checked and numeric text, every factor column gets the same value; for
        ' example, 0.5 with 3 factor columns gives 0.5, 0.5, 0.5.
        If uf7_10.CheckBoxComputeRL.Checked Then
            If IsNumeric(uf7_10.TextBoxBorderForRL.Text) Then
                CountAllColumnsRangeOfIndexes = CountAllColumns(RangeOfIndexes)
                c = CDbl(uf7_10.TextBoxBorderForRL.Text)
                ' EDYInFactors holds one value per factor column. Non-numeric text leaves its
                ' earlier values unchanged.
                For i = 1 To CountAllColumnsRangeOfFactors
                    EDYInFactors(i - 1) = c
                Next
            End If
        End If
        CurrentWorkSheet.Activate()
        ' Fills RLInIndexes with one value per index column, taken from the EDY text box, under
        ' the same numeric check.
        If uf7_10.CheckBoxComputeEDY.Checked Then
            If IsNumeric(uf7_10.TextBoxBorderForEDY.Text) Then
                CountAllColumnsRangeOfIndexes = CountAllColumns(RangeOfIndexes)
                c = CDbl(uf7_10.TextBoxBorderForEDY.Text)
                For i = 1 To CountAllColumnsRangeOfIndexes
                    RLInIndexes(i - 1) = c
                Next
            End If
        End If

        ' Selects border method 2 when the density option is chosen and method 1 otherwise, for
        ' use by comp.
        If uf7_10.RadioButtonWithDensity.Checked Then
            uf7_10.MethodForComputeBorders = 2
        Else
            uf7_10.MethodForComputeBorders = 1
        End If

        comp()

        ' Assigning Nothing to a WithEvents field detaches its Tick handler, so a new timer must
        ' be assigned and started for the next run.
        timerForAlg3 = Nothing
    End Sub

    ''' <summary>
    ''' Defers CheckData to a timer tick and then detaches this timer the same way.
    ''' </summary>
    Public Sub timer1_Tick_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer1.Tick
        timer1.Stop()
        timer1.Enabled = False
        CheckData(RangeOfDataForCheck)
        timer1 = Nothing
    End Sub
#End Region

#Region "Преобразование ячейкодиапазона в номер игнорируемой ячейки"

    Public Function BadCell2Num(ByVal IDOfData_ As Long, ByRef badcell As Excel.Range) As Long
        Dim bcells As Excel.Range
        Dim col, row As Long
        bcells = GetBadCells(IDOfData_)
        col = badcell.Column
        row = badcell.Row
        BadCell2Num = -1

    End Function

#End Region

#Region "Пересчет кол-ва реальных ошибок"

    ''' <summary>
    ''' Counts the stored bad cells that IsBadCellByNum still reports. For example, 4 cells with one
    ''' ignored and one now numeric leave CountRealBadCells at 2.
    ''' </summary>
    Public Function recalculateRealBadCells(ByVal IDOfData_ As Long)
        Dim i As Long
        Dim curbcell As Excel.Range
        curbcell = GetBadCells(IDOfData_)
        CountRealBadCells = 0
        For i = 1 To curbcell.Cells.Count
            If IsBadCellByNum(IDOfData_, i) Then
                CountRealBadCells += 1
            End If
        Next
    End Function

#End Region

#Region "Получение ячейки диапазона по ее номеру"

    ''' <summary>
    ''' Numbers cells area by area, and column by column within each area, top to bottom. For areas
    ''' A1:B3 and D1:D2, num 5 gives B2, num 7 gives D1, and num 9 gives Nothing. IsBadCellByNum
    ''' relies on this numbering when it pairs cells with ignore flags.
    ''' </summary>
    Public Function GetCellFromRangeByNum(ByRef rng As Excel.Range, ByVal num As Long) As Excel.Range
        Dim maxcount As Long = 0
        Dim i, j As Long
        For i = 1 To rng.Areas.Count
            For j = 1 To rng.Areas.Item(i).Columns.Count
                If maxcount + rng.Areas.Item(i).Columns(j).Cells.Count >= num Then
                    Return rng.Areas.Item(i).Columns(j).Cells(num - maxcount)
                Else
                    maxcount += rng.Areas.Item(i).Columns(j).Cells.Count
                End If
            Next
        Next
        Return Nothing
    End Function

#End Region

#Region "Проверка на значение ошибки"

    ''' <summary>
    ''' Returns True only for the seven listed integer values. CInt raises an error for an argument
    ''' that cannot be converted to an integer.
    ''' </summary>
    Function IsCVErr(ByVal obj) As Boolean
        Select Case CInt(obj)
            Case _
                -2146826281, _
                -2146826246, _
                -2146826259, _
                -2146826265, _
                -2146826288, _
                -2146826273, _
                -2146826252
                Return True
            Case Else
                Return False
        End Select
    End Function

#End Region

End Module
