''' <summary>
''' Collects three selections from the Excel data sheet: a data table, grouping columns and mark
''' columns. They are kept in RangeOfDataLocal, RangeOfGroupLocal and RangeOfMarksLocal, and OK
''' publishes them to the shared ranges and runs the computation. Choosing the data copies its
''' marked rows onto NewWSWithDataForLame, where each row is sorted in descending order and packed
''' to the left. Option text boxes are colored red or green as their values are checked, and
''' UpdateEnableCommandButtons reads those colors to enable the action buttons. Statistics builds
''' frequency tables on WSForDataOfHistogram and puts two column charts on the data sheet. Long
''' steps hide the form and drive BeginUFP, InitUFP, UpdateUFP and EndUFP while ufp is not yet
''' visible.
''' </summary>
Public Class UserForm4_7

    Public Sub New()
        MyBase.New()

        'Этот вызов является обязательным для конструктора форм Windows.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' OK needs a chosen data range. UpdateEnableCommandButtons may change this later from the box
    ''' colors.
    ''' </summary>
    Public Sub EnableCommandButtonOK()
        ' Only RangeOfDataLocal is tested here. The colors of the option boxes are not consulted.
        If RangeOfDataLocal Is Nothing Then
            uf4_7.CommandButtonOK.Enabled = False
        Else
            uf4_7.CommandButtonOK.Enabled = True
        End If
    End Sub

#Region "<Формирование таблицы данных> по выделенной таблице и меткам"
    ''' <summary>
    ''' Public because CommandButtonSelectMark_Click also calls it, with Nothing arguments, after
    ''' selecting RangeOfDataLocal again. Each time the mark columns change, the working copy on
    ''' NewWSWithDataForLame is rebuilt from the current Excel selection.
    ''' </summary>
    Public Sub CommandButtonSelectBeginOfData_Click _
        (ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CommandButtonSelectBeginOfData.Click
        ' A single selected cell is rejected. For example, a click on A1 alone gives a count of 1
        ' and the method exits before any state changes.
        If xlApp.Selection.count = 1 Then
            MsgBox("Выделите таблицу данных!", MsgBoxStyle.Critical, "Ошибка")
            Exit Sub
        End If
        ' The first selection fixes CurrentWorkSheet to the active sheet. Any later selection made
        ' on another sheet is refused, and the data sheet is activated again.
        If CurrentWorkSheet Is Nothing Then CurrentWorkSheet = xlApp.ActiveSheet
        If xlApp.ActiveSheet IsNot CurrentWorkSheet Then
            MsgBox("Выделите таблицу данных в листе с данными!" & _
                   vbNewLine & "FIXME!!!", MsgBoxStyle.Critical, "Ошибка")
            CurrentWorkSheet.Activate()
            Exit Sub
        End If
        ' flagBehindForm records whether this call opened the progress display. Only the opener
        ' shows the form again and calls EndUFP at the end, so nested calls from the mark and OK
        ' paths leave the display running.
        Dim flagBehindForm As Boolean = False
        If ufp.Visible = False Then
            flagBehindForm = True
            uf4_7.Hide()
            BeginUFP(Date.Now, CountAllRows(newDataInNewWS), 2)
            ufp.Refresh()
        End If

        'получаем таблицу данных
        Dim rng As Excel.Range = xlApp.Selection
        ' Spans from the selection to the column of the last cell in the used range's first row.
        ' For example, selecting C2:D10 with UsedRange A1:H50 gives columns C through H; the
        ' intersection below trims this to C1:H50.
        Dim rngColumns As Excel.Range = xlApp.Range(rng, CurrentWorkSheet.UsedRange.Rows(1).Cells(CurrentWorkSheet.UsedRange.Rows(1).Cells.Count).EntireColumn)
        ' With no Mark yet, A1 is selected and the mark-selection path is run, so rows can be
        ' filtered by Mark.rng afterwards. SelectMark_Click leaves the marks status red.
        If Mark Is Nothing Then
            CurrentWorkSheet.Activate()
            CurrentWorkSheet.Cells(1, 1).Select()
            uf4_7.SelectMark_Click()
        End If
        RangeOfDataLocal = xlApp.Intersect(rngColumns, CurrentWorkSheet.UsedRange)
        If RangeOfDataLocal IsNot Nothing Then

            ' The helper sheet is created once, right after CurrentWorkSheet, and then reused. If
            ' the name "__" is taken, the code tries the default name with "__" appended, and
            ' otherwise keeps the name Excel gave it.
            If NewWSWithDataForLame Is Nothing Then
                NewWSWithDataForLame = xlApp.Worksheets.Add(, CurrentWorkSheet)
                Try
                    NewWSWithDataForLame.Name = "__"
                Catch
                    Try
                        NewWSWithDataForLame.Name = NewWSWithDataForLame.Name & "__"
                    Catch
                        Dim NewName As String = NewWSWithDataForLame.Name
                        NewWSWithDataForLame.Name = NewName
                    End Try
                End Try
            End If
            ' Clearing the whole sheet removes rows and columns left over from an earlier, larger
            ' selection before the new paste.
            NewWSWithDataForLame.Cells.Clear()
            CurrentWorkSheet.Activate()
            Dim Rg As Excel.Range

            ' Only rows that also belong to Mark.rng are copied. Without a Mark, the whole data
            ' range is copied.
            If Not Mark Is Nothing Then
                Rg = xlApp.Intersect(Mark.rng.EntireRow, RangeOfDataLocal)
            Else
                Rg = RangeOfDataLocal
            End If
            CurrentWorkSheet.Activate()
            ' The copy goes through the clipboard, so the source sheet is activated before Copy
            ' and the target sheet before Paste. Pasting at B5 puts the first row of Rg in row 5
            ' and the following rows from row 6 down.
            Rg.Copy()
            Dim NumCols As Long
            NewWSWithDataForLame.Activate()
            NewWSWithDataForLame.Cells(5, 2).Select()
            NewWSWithDataForLame.Paste()
            ' Covers the pasted rows after the first one. For example, an Rg of 11 rows by 4
            ' columns gives B6:E15, with its first row left in B5:E5.
            newDataInNewWS = _
                xlApp.Range(NewWSWithDataForLame.Cells(6, 2), NewWSWithDataForLame.Cells(6 + CountAllRows(Rg) - 1 - 1, 2 + _
            CountAllColumns(Rg) - 1))
            NumCols = CountAllColumns(Rg)
            'ремонтируем заголовки столбцов для newDataInNewWS
            'и умашиваем newDataInNewWS (убираем строки (наблюдения), в котрых пропуски)
            CurrentWorkSheet.Activate()
            ' Overwrites the pasted top row with 1 and 2, and AutoFill continues the series across
            ' the columns. With 4 columns, B5:E5 becomes 1, 2, 3, 4.
            NewWSWithDataForLame.Cells(5, 2).Value = 1
            NewWSWithDataForLame.Cells(5, 3).Value = 2
            xlApp.Range(NewWSWithDataForLame.Cells(5, 2), _
               NewWSWithDataForLame.Cells(5, 3)).AutoFill(xlApp.Range _
                    (NewWSWithDataForLame.Cells(5, 2), NewWSWithDataForLame.Cells( _
                        5, 2 + NumCols - 1)), Excel.XlAutoFillType.xlFillDefault)
            NewWSWithDataForLame.Activate()

            Dim row As Excel.Range
            ' The progress counter is reset to the number of copied rows, and UpdateUFP is called
            ' once per row.
            InitUFP(Date.Now, CountAllRows(newDataInNewWS))
            For i As Long = 1 To CountAllRows(newDataInNewWS)
                UpdateUFP()
                row = GetRow(newDataInNewWS, i)
                ' Sorts the single row left to right (xlSortRows) in descending order, with the
                ' row itself as the key and no header.
                row.Sort(row, Excel.XlSortOrder.xlDescending, _
                                , , Excel.XlSortOrder.xlAscending, Header:= _
                Excel.XlYesNoGuess.xlNo, OrderCustom:=1, _
                MatchCase:=False, Orientation:=Excel.XlSortOrientation _
                    .xlSortRows, SortMethod:=Excel.XlSortMethod.xlPinYin)
                Dim rng_tmp As Excel.Range
                ' CStr turns an empty cell into "". When the first cell is empty, j scans right to
                ' the first non-empty cell, and the tail from j onward is cut to the start of the
                ' row. For example, empty, empty, 5, 3 becomes 5, 3 followed by blanks. If every
                ' cell is empty, the whole row is cut onto itself.
                If CStr(row.Cells(1).Value) = "" Then
                    Dim j As Long = 2
                    Do While CStr(row.Cells(j).Value) = ""
                        j = j + 1
                        If j > row.Cells.Count Then Exit Do
                    Loop
                    If j > row.Cells.Count Then
                        rng_tmp = xlApp.Range(row.Cells(1), row.Cells(row.Cells.Count))
                    Else
                        rng_tmp = xlApp.Range(row.Cells(j), row.Cells(row.Cells.Count))
                    End If
                Else
                    rng_tmp = xlApp.Range(row.Cells(1), row.Cells(row.Cells.Count))
                End If
                rng_tmp.Cut(row.Cells(1))

                Dim flagSumIsOne As Boolean = False
                If flagSumIsOne = False Then
                    Dim tmps As Double = xlApp.WorksheetFunction.Sum(rng_tmp)
                Else
                    Dim tmps As Double
                    tmps = row.Cells(row.Cells.Count).Value
                End If

            Next
        End If

        ' This runs whether or not an intersection was found. The green color is what
        ' UpdateEnableCommandButtons later reads as data having been chosen.
        uf4_7.TextBoxStatusSelectBeginOfData.Text = "Выбрано"
        uf4_7.TextBoxStatusSelectBeginOfData.BackColor = Color.FromArgb(0, 255, 0)
        ' EnableCommandButtonOK sets OK from the range alone. The later UpdateEnableCommandButtons
        ' call can turn it off again if any checked box is red.
        EnableCommandButtonOK()
        uf4_7.GroupBox3.Enabled = True
        uf4_7.GroupBox4.Enabled = True
        uf4_7.GroupBox5.Enabled = True
        uf4_7.CommandButtonStatistics.Enabled = True
        CurrentWorkSheet.Activate()
        UpdateEnableCommandButtons()
        CurrentWorkSheet.Cells(1, 1).Select()
        ' Only the call that opened the progress display restores the form and closes the display.
        If flagBehindForm Then
            uf4_7.Show()
            EndUFP()
        End If
    End Sub

    ''' <summary>
    ''' Sets the status to red and drops the data range. Disabling GroupBox3, GroupBox4 and
    ''' GroupBox5 fires their EnabledChanged handlers, which disable the dependent check boxes,
    ''' radio buttons and the Statistics button. NewWSWithDataForLame keeps its contents.
    ''' </summary>
    Private Sub CommandButtonClearBeginOfData_Click _
        (ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CommandButtonClearBeginOfData.Click
        uf4_7.TextBoxStatusSelectBeginOfData.Text = "Не выбрано"
        uf4_7.TextBoxStatusSelectBeginOfData.BackColor = Color.FromArgb(255, 0, 0)
        RangeOfDataLocal = Nothing
        uf4_7.GroupBox3.Enabled = False
        uf4_7.GroupBox4.Enabled = False
        uf4_7.GroupBox5.Enabled = False
        ' The status box is now red, so this turns off OK, Statistics and both status buttons.
        UpdateEnableCommandButtons()
        uf4_7.Refresh()
    End Sub
#End Region

#Region "<Выделение подходящих групп>"
    ''' <summary>
    ''' Takes the columns of the current selection, limited to rows 2 through the last row of the
    ''' used range. For example, UsedRange A1:H50 with C5:D7 selected gives C2:D50.
    ''' </summary>
    Private Sub CommandButtonSelectGroupsOfData_Click _
        (ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CommandButtonSelectGroupsOfData.Click
        If CurrentWorkSheet Is Nothing Then CurrentWorkSheet = xlApp.ActiveSheet
        If xlApp.ActiveSheet IsNot CurrentWorkSheet Then
            MsgBox("Выделите элементы группировки в листе с данными!", MsgBoxStyle.Critical, "Ошибка")
            CurrentWorkSheet.Activate()
            Exit Sub
        End If
        ' The late-bound calls throw when the selection is not a cell range, and the user is then
        ' asked to pick columns.
        Try
            RangeOfGroupLocal = xlApp.Intersect(xlApp.Selection. _
                                           EntireColumn, _
                                           xlApp.Intersect(CurrentWorkSheet. _
                                           UsedRange, xlApp.Range(CurrentWorkSheet.Cells(2, 1), _
                                           CurrentWorkSheet.UsedRange.Cells( _
                                           CurrentWorkSheet.UsedRange. _
                                           Cells.Count)).EntireRow))
        Catch ex As Exception
            MsgBox("Выберите столбцы!")
            Exit Sub
        End Try
        ' Earlier group definitions are dropped in this order, so that the next identification
        ' starts from the new columns. The clear handler uses the same order.
        RemoveGroupColumns()
        RemoveGroups()
        UninitializeUserForm14()
        uf4_7.TextBoxStatusGroupsOfData.Text = "Выбрано"
        uf4_7.TextBoxStatusGroupsOfData.BackColor = Color.FromArgb(0, 255, 0)
        ' Identification is the next step and needs RangeOfGroupLocal, so its button is enabled
        ' only here. The clear handler disables it.
        uf4_7.CommandButtonIdetifyGroups.Enabled = True
        CurrentWorkSheet.Cells(1, 1).Select()
    End Sub

    ''' <summary>
    ''' Mirrors the select handler. The status turns red, the range is dropped and the same three
    ''' removal calls run.
    ''' </summary>
    Private Sub CommandButtonClearGroupsOfData_Click _
        (ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CommandButtonClearGroupsOfData.Click
        uf4_7.TextBoxStatusGroupsOfData.Text = "Не выбрано"
        uf4_7.TextBoxStatusGroupsOfData.BackColor = Color.FromArgb(255, 0, 0)
        RangeOfGroupLocal = Nothing
        uf4_7.CommandButtonIdetifyGroups.Enabled = False
        RemoveGroupColumns()
        RemoveGroups()
        UninitializeUserForm14()
        CurrentWorkSheet.Activate()
        CurrentWorkSheet.Cells(1, 1).Select()
    End Sub
#End Region

#Region "<Очистка всех выделенных элементов>"
    ''' <summary>
    ''' The order matters. The data range is cleared first, so the mark reset below finds
    ''' RangeOfDataLocal set to Nothing and does not rebuild the copy.
    ''' </summary>
    Private Sub CommandButtonClearAll_Click _
        (ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CommandButtonClearAll.Click

        CommandButtonClearBeginOfData_Click(Nothing, Nothing)

        CommandButtonClearGroupsOfData_Click(Nothing, Nothing)

        ' This handler ends by calling SelectMark_Click, so the marks are reset to their default
        ' from A1, not left empty.
        CommandButtonClearMarks_Click(Nothing, Nothing)

        CurrentWorkSheet.Cells(1, 1).Select()
    End Sub
#End Region

#Region "<Приведение таблицы данных к удобному виду (сборка)>"
    ''' <summary>
    ''' Publishes the local selections and runs the computation. Before publishing, the mark
    ''' selection is run again, which also rebuilds the working copy when a data range exists.
    ''' </summary>
    Private Sub CommandButtonOK_Click _
                (ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles CommandButtonOK.Click
        ' CombinedCorrectOfDataLocal must return True, or nothing is published.
        If CombinedCorrectOfDataLocal() = False Then
            MsgBox("Данные не согласуются!", MsgBoxStyle.Critical, "Ошибка")
            Exit Sub
        End If
        Dim flagBehindForm As Boolean = False
        If Not ufp.Visible Then
            flagBehindForm = True
            uf4_7.Hide()
            ' The progress total grows with the group count: 5 plus the number of groups, or 4
            ' when there are none.
            If GetCountGroups() <> 0 Then
                BeginUFP(DateTime.Now, CountAllRows(newDataInNewWS), 5 + GetCountGroups())
            Else
                BeginUFP(DateTime.Now, CountAllRows(newDataInNewWS), 4)
            End If
            ufp.Refresh()
        End If
        ' With no stored marks, A1 is selected, so the mark path works from column A. Otherwise
        ' the stored mark range is selected again, so the mark path sees the same columns.
        If RangeOfMarksLocal Is Nothing Then
            CurrentWorkSheet.Activate()
            CurrentWorkSheet.Cells(1, 1).Select()
            CommandButtonSelectMark_Click(Nothing, Nothing)
        Else
            CurrentWorkSheet.Activate()
            RangeOfMarksLocal.Select()
            CommandButtonSelectMark_Click(Nothing, Nothing)
        End If
        ' Only the Local ranges change while the form is used. From here on, the shared ranges
        ' hold the user's choice.
        RangeOfData = RangeOfDataLocal
        RangeOfGroup = RangeOfGroupLocal
        RangeOfMarks = RangeOfMarksLocal

        If Algorithm = Algorithm_.Algorithm1 Then
            Dim num_vid As Long
            num_vid = uf4_7.GetNumVid()
            InitUFP(DateTime.Now, CountAllRows(newDataInNewWS))
            ' Rows that fail CheckRow are cleared in place rather than deleted, so each row of the
            ' copy stays in the same position.
            For i As Long = 1 To CountAllRows(newDataInNewWS)
                UpdateUFP()
                Dim row As Excel.Range = GetRow(newDataInNewWS, i)
                If Not CheckRow(row) Then
                    row.Cells.Clear()
                End If
            Next 'i
            ' Copies the mark columns for the marked rows plus sheet row 1, and pastes them just
            ' right of the data. With 4 data columns (B to E) the paste starts in column F. It
            ' starts in row 5 when the used range begins at row 1, because row 1 is then part of
            ' the copy, and in row 6 otherwise.
            If Not Mark Is Nothing Then
                CurrentWorkSheet.Activate()
                xlApp.Intersect(RangeOfMarks, xlApp.Union(Mark.rng.EntireRow, _
                                                      CurrentWorkSheet.cells(1, 1). _
                                                      EntireRow)).Copy()
                NewWSWithDataForLame.Activate()
                If CurrentWorkSheet.UsedRange.cells(1, 1).row = 1 Then
                    NewWSWithDataForLame.cells(5, 2 + CountAllColumns _
                                                   (newDataInNewWS)).select()
                Else
                    NewWSWithDataForLame.cells(6, 2 + CountAllColumns _
                                                   (newDataInNewWS)).select()
                End If
                NewWSWithDataForLame.paste()

            End If
            ' Runs after the shared ranges and the helper sheet are set up above.
            ComputeAlgorithm1()
        End If
    End Sub
#End Region

#Region "<Идентификация групп>"
    ''' <summary>
    ''' Fills uf14's group list with the names of the existing groups and sets NextForm_ so that
    ''' uf14 can return here. The form is not shown again in this method.
    ''' </summary>
    Private Sub CommandButtonIdetifyGroups_Click _
        (ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CommandButtonIdetifyGroups.Click
        Dim flagBehindForm As Boolean = False
        If ufp.Visible = False Then
            flagBehindForm = True
            uf4_7.Hide()
            BeginUFP(Date.Now, 1000, 1)
            ufp.Refresh()
        End If
        For iGroup As Integer = 1 To GetCountGroups()
            uf14.ListBoxGroups.Items.Add(Groups(iGroup - 1).name)
            uf14.AddedGroups = Nothing
        Next
        NextForm_ = Forms_.UserForm4_7
        ' InitializeUserForm14 runs only while uf14 still has its original control count, so its
        ' added controls are not created twice.
        If uf14.Controls.Count = uf14.countControlsInClearForm Then _
InitializeUserForm14(RangeOfGroupLocal, "Выберите группы")
        ' uf14 is shown, and the progress display closed, only when this call opened the display.
        If flagBehindForm Then uf14.Show()
        If flagBehindForm Then EndUFP()
        CurrentWorkSheet.Cells(1, 1).Select()
    End Sub
#End Region

    ''' <summary>
    ''' Hides this form and shows uf9. InitializeUserForm9 runs only while uf9 still has its
    ''' original control count.
    ''' </summary>
    Private Sub CommandButtonIdentifyMarks_Click _
        (ByVal sender As System.Object, ByVal e As System.EventArgs)
        uf4_7.Hide()
        If uf9.Controls.Count = uf9.countControlsInClearForm Then _
    InitializeUserForm9(RangeOfMarksLocal, "Выберите метки")
        uf9.Show()
    End Sub

    ''' <summary>
    ''' Selects the stored data range in Excel and minimizes the form so the highlighted cells can
    ''' be seen. It does nothing when no range is stored.
    ''' </summary>
    Private Sub TextBoxStatusSelectBeginOfData_DoubleClick( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles TextBoxStatusSelectBeginOfData.DoubleClick
        uf4_7.TextBoxStatusSelectBeginOfData.SelectAll()
        If RangeOfDataLocal IsNot Nothing Then
            CurrentWorkSheet.Activate()
            RangeOfDataLocal.Select()
            uf4_7.WindowState = FormWindowState.Minimized
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the grouping range.
    ''' </summary>
    Private Sub TextBoxStatusGroupsOfData_DoubleClick( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles TextBoxStatusGroupsOfData.DoubleClick
        uf4_7.TextBoxStatusGroupsOfData.SelectAll()
        If RangeOfGroupLocal IsNot Nothing Then
            CurrentWorkSheet.Activate()
            RangeOfGroupLocal.Select()
            uf4_7.WindowState = FormWindowState.Minimized
        End If
    End Sub

    ''' <summary>
    ''' The form is minimized whenever a marks range exists, but the range is selected only when a
    ''' Mark exists.
    ''' </summary>
    Private Sub TextBoxStatusSelectMarksOfData_DoubleClick( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles TextBoxStatusSelectMarksOfData.DoubleClick
        uf4_7.TextBoxStatusSelectMarksOfData.SelectAll()
        If RangeOfMarksLocal IsNot Nothing Then
            CurrentWorkSheet.Activate()
            If Not Mark Is Nothing Then
                RangeOfMarksLocal.Select()
            End If
            uf4_7.WindowState = FormWindowState.Minimized
        End If
    End Sub

    ''' <summary>
    ''' Closing is always cancelled. Ending the program goes through the Cancel confirmation, which
    ''' exits the application on Yes. On No the form stays open.
    ''' </summary>
    Private Sub UserForm4_7_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        CommandButtonCancel_Click(Nothing, Nothing)
        e.Cancel = True
    End Sub

#Region "<Выделение столбцов представляющих метки>"
    Private Sub CommandButtonSelectMark_Click _
                (ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles CommandButtonSelectMarks.Click
        'Выделение обязательно в текущем рабочем листе
        If CurrentWorkSheet Is Nothing Then CurrentWorkSheet = xlApp.ActiveSheet
        'Проверяем правильность выделения
        If xlApp.ActiveSheet IsNot CurrentWorkSheet Then
            MsgBox("Выделите элементы группировки в листе с данными!", MsgBoxStyle.Critical, "Ошибка")
            CurrentWorkSheet.Activate()
            Exit Sub
        End If
        'Сохраняем выделенное в RangeOfMarksLocal
        RangeOfMarksLocal = xlApp.Intersect _
        (xlApp.Union(xlApp.Selection, CurrentWorkSheet.Cells(1, 1)).EntireColumn, CurrentWorkSheet.UsedRange)
        RemoveMarkColumns()
        RemoveMark()
        Dim flagBehindForm As Boolean = False
        If ufp.Visible = False Then
            flagBehindForm = True
            uf4_7.Hide()
            BeginUFP(Date.Now, CountAllRows(newDataInNewWS), 2)
            ufp.Refresh()
        End If
        'Устанавливаем обзервер
        InitializeUserForm9(RangeOfMarksLocal, "Выберите метки")
        If RangeOfDataLocal IsNot Nothing Then
            CurrentWorkSheet.Activate()
            RangeOfDataLocal.Select()
            uf4_7.CommandButtonSelectBeginOfData_Click(Nothing, Nothing)
        End If

        uf4_7.TextBoxStatusSelectMarksOfData.Text = "Выбрано"
        uf4_7.TextBoxStatusSelectMarksOfData.BackColor = Color.FromArgb(0, 255, 0)
        CurrentWorkSheet.Cells(1, 1).Select()
        If flagBehindForm Then
            uf4_7.Show()
            EndUFP()
        End If
    End Sub

    Private Sub CommandButtonClearMarks_Click _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles CommandButtonClearMarks.Click
        uf4_7.TextBoxStatusSelectMarksOfData.Text = "Не выбрано"
        uf4_7.TextBoxStatusSelectMarksOfData.BackColor = Color.FromArgb(255, 0, 0)
        RangeOfMarksLocal = Nothing
        RemoveMarkColumns()
        RemoveMark()
        CurrentWorkSheet.Activate()
        CurrentWorkSheet.Cells(1, 1).Select()
        SelectMark_Click()
        UpdateEnableCommandButtons()
    End Sub

    ''' <summary>
    ''' MsgBox returns a MsgBoxResult, which is stored as a DialogResult. Yes and No have the same
    ''' numeric values (6 and 7) in both enums, so the comparisons below match.
    ''' </summary>
    Private Sub CommandButtonCancel_Click _
                (ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles CommandButtonCancel.Click
        uf4_7.Refresh()
        Dim fres As DialogResult = MsgBox("Вы действительно хотите завершить" + _
                         vbNewLine + "работу с приложением?", vbQuestion + vbYesNo, "Завершение работы")
        ' On Yes, the other forms are unloaded first, then Excel quits, then the application
        ' exits.
        If fres = DialogResult.Yes Then
            UnloadAllFormsExcept(Forms_.UserForm4_7)
            uf4_7.Hide()
            uf4_7.Finalize()
            xlApp.Quit()
            Application.Exit()
        ElseIf fres = DialogResult.No Then
            Exit Sub
        Else
            MsgBox("Ошибка программы", MsgBoxStyle.Critical, "Ошибка")
        End If
    End Sub

    ''' <summary>
    ''' The box turns green only for a number from 0 to 1 inclusive. For example, "0.5" is green
    ''' while "1.5", "-0.1" and "abc" are red. IsNumeric and CDbl follow the current culture's
    ''' decimal separator.
    ''' </summary>
    Private Sub TextBoxDeleteElements_TextChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles TextBoxDeleteElements.TextChanged
        If IsNumeric(uf4_7.TextBoxDeleteElements.Text) Then
            If CDbl(uf4_7.TextBoxDeleteElements.Text) > 1 Or _
                CDbl(uf4_7.TextBoxDeleteElements.Text) < 0 Then
                uf4_7.TextBoxDeleteElements.BackColor = Color.FromArgb(255, 0, 0)
            Else
                uf4_7.TextBoxDeleteElements.BackColor = Color.FromArgb(0, 255, 0)
            End If
        Else
            uf4_7.TextBoxDeleteElements.BackColor = Color.FromArgb(255, 0, 0)
        End If

        UpdateEnableCommandButtons()
    End Sub

    ''' <summary>
    ''' When the box is enabled, its text is checked again. When disabled, it becomes gray, and
    ''' UpdateEnableCommandButtons no longer treats it as red.
    ''' </summary>
    Private Sub TextBoxDeleteElements_EnabledChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles TextBoxDeleteElements.EnabledChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.TextBoxDeleteElements.Enabled Then
            TextBoxDeleteElements_TextChanged(Nothing, Nothing)
        Else
            uf4_7.TextBoxDeleteElements.BackColor = SystemColors.Control
        End If
        UpdateEnableCommandButtons()
    End Sub

    ''' <summary>
    ''' When enabled, the box is green for any numeric text, with no range check. Its TextChanged
    ''' handler is empty, so the color changes only when the box is enabled or disabled.
    ''' </summary>
    Private Sub TextBoxDeleteElementsDefault_EnabledChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles TextBoxDeleteElementsDefault.EnabledChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.TextBoxDeleteElementsDefault.Enabled Then

            If IsNumeric(uf4_7.TextBoxDeleteElementsDefault.Text) Then
                uf4_7.TextBoxDeleteElementsDefault.BackColor = _
                                                        Color.FromArgb(0, 255, 0)
            Else
                uf4_7.TextBoxDeleteElementsDefault.BackColor = _
                                                        Color.FromArgb(255, 0, 0)
            End If
        Else
            uf4_7.TextBoxDeleteElementsDefault.BackColor = SystemColors.Control
        End If
        UpdateEnableCommandButtons()
    End Sub

    ''' <summary>
    ''' Same 0 to 1 rule as TextBoxDeleteElements. Red here blocks the action buttons through
    ''' UpdateEnableCommandButtons.
    ''' </summary>
    Private Sub TextBoxDeleteData_TextChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles TextBoxDeleteData.TextChanged
        If IsNumeric(uf4_7.TextBoxDeleteData.Text) Then
            If CDbl(uf4_7.TextBoxDeleteData.Text) > 1 Or _
            CDbl(uf4_7.TextBoxDeleteData.Text) < 0 Then
                uf4_7.TextBoxDeleteData.BackColor = Color.FromArgb(255, 0, 0)
            Else
                uf4_7.TextBoxDeleteData.BackColor = Color.FromArgb(0, 255, 0)
            End If
        Else
            uf4_7.TextBoxDeleteData.BackColor = Color.FromArgb(255, 0, 0)
        End If
        UpdateEnableCommandButtons()
    End Sub

    ''' <summary>
    ''' Checks the text again when the box is enabled, and turns it gray when disabled.
    ''' </summary>
    Private Sub TextBoxDeleteData_EnabledChanged( _
        ByVal sender As System.Object, _
       ByVal e As System.EventArgs) _
       Handles TextBoxDeleteData.EnabledChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.TextBoxDeleteData.Enabled Then
            TextBoxDeleteData_TextChanged(Nothing, Nothing)
        Else
            uf4_7.TextBoxDeleteData.BackColor = SystemColors.Control
        End If
        UpdateEnableCommandButtons()
    End Sub

    ''' <summary>
    ''' Calls the same [0,1] check used by TextBoxDeleteDataDefault_TextChanged.
    ''' </summary>
    Private Sub TextBoxDeleteDataDefault_EnabledChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles TextBoxDeleteDataDefault.EnabledChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.TextBoxDeleteDataDefault.Enabled Then
            uf4_7.TextBoxDeleteDataDefault_TextChanged(Nothing, Nothing)
        Else
            uf4_7.TextBoxDeleteDataDefault.BackColor = SystemColors.Control
        End If
        UpdateEnableCommandButtons()
    End Sub

    ''' <summary>
    ''' The text box is enabled only while its radio button is both enabled and checked. Changing
    ''' its Enabled state triggers the recolor handler above.
    ''' </summary>
    Private Sub RadioButtonDeleteElements_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonDeleteElements.EnabledChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.RadioButtonDeleteElements.Enabled = True Then
            If uf4_7.RadioButtonDeleteElements.Checked = True Then
                uf4_7.TextBoxDeleteElements.Enabled = True
            Else
                uf4_7.TextBoxDeleteElements.Enabled = False
            End If
        Else
            uf4_7.TextBoxDeleteElements.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the default-value box of the element threshold.
    ''' </summary>
    Private Sub RadioButtonDeleteElementsDefault_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonDeleteElementsDefault.EnabledChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.RadioButtonDeleteElementsDefault.Enabled = True Then
            If uf4_7.RadioButtonDeleteElementsDefault.Checked = True Then
                uf4_7.TextBoxDeleteElementsDefault.Enabled = True
            Else
                uf4_7.TextBoxDeleteElementsDefault.Enabled = False
            End If
        Else
            uf4_7.TextBoxDeleteElementsDefault.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Unlike the similar handlers, this one leaves TextBoxDeleteData as it is when the radio
    ''' button is enabled but not checked.
    ''' </summary>
    Private Sub RadioButtonDeleteData_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonDeleteData.EnabledChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.RadioButtonDeleteData.Enabled = True Then
            If uf4_7.RadioButtonDeleteData.Checked = True Then
                uf4_7.TextBoxDeleteData.Enabled = True
            End If
        Else
            uf4_7.TextBoxDeleteData.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same enabled-and-checked rule for the default-value box of the data threshold.
    ''' </summary>
    Private Sub RadioButtonDeleteDataDefault_EnabledChanged _
                            (ByVal sender As System.Object, ByVal e As System.EventArgs) _
                            Handles RadioButtonDeleteDataDefault.EnabledChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.RadioButtonDeleteDataDefault.Enabled = True Then
            If uf4_7.RadioButtonDeleteDataDefault.Checked = True Then
                uf4_7.TextBoxDeleteDataDefault.Enabled = True
            Else
                uf4_7.TextBoxDeleteDataDefault.Enabled = False
            End If
        Else
            uf4_7.TextBoxDeleteDataDefault.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Accepts only whole numbers of at least 1. For example, "3" is green, while "0" and "2.5" are
    ''' red. CLng rounds 2.5 to 2, which differs from CDbl's 2.5.
    ''' </summary>
    Private Sub TextBoxNElements_TextChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles TextBoxNElements.TextChanged
        If IsNumeric(uf4_7.TextBoxNElements.Text) Then
            If CDbl(uf4_7.TextBoxNElements.Text) <> CLng(uf4_7.TextBoxNElements.Text) _
                Or CDbl(uf4_7.TextBoxNElements.Text) < 1 Then
                uf4_7.TextBoxNElements.BackColor = Color.FromArgb(255, 0, 0)
            Else
                uf4_7.TextBoxNElements.BackColor = Color.FromArgb(0, 255, 0)
            End If
        Else
            uf4_7.TextBoxNElements.BackColor = Color.FromArgb(255, 0, 0)
        End If
        UpdateEnableCommandButtons()
    End Sub

    ''' <summary>
    ''' Checks the text again when the box is enabled, and turns it gray when disabled.
    ''' </summary>
    Private Sub TextBoxNElements_EnabledChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles TextBoxNElements.EnabledChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.TextBoxNElements.Enabled Then
            TextBoxNElements_TextChanged(Nothing, Nothing)
        Else
            uf4_7.TextBoxNElements.BackColor = SystemColors.Control
        End If
        UpdateEnableCommandButtons()
    End Sub

    ''' <summary>
    ''' Rewrites the text in canonical form, so "003" becomes "3" and "2.50" becomes "2.5". The
    ''' TextChanged handler then colors it again.
    ''' </summary>
    Private Sub TextBoxNElements_DoubleClick( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles TextBoxNElements.DoubleClick
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.TextBoxNElements.Text Is Nothing Then Exit Sub
        If IsNumeric(uf4_7.TextBoxNElements.Text) Then
            If CDbl(uf4_7.TextBoxNElements.Text) <> CLng(uf4_7.TextBoxNElements.Text) Then
                uf4_7.TextBoxNElements.Text = CStr(CDbl(uf4_7.TextBoxNElements.Text))
            Else
                uf4_7.TextBoxNElements.Text = CStr(CLng(uf4_7.TextBoxNElements.Text))
            End If
        End If
    End Sub


    ''' <summary>
    ''' Requires a data sheet. Runs UpdateUserForm4_7 with the form hidden behind the progress
    ''' display when this call opened it.
    ''' </summary>
    Private Sub CommandButtonStatusRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonStatusRefresh.Click
        If CurrentWorkSheet Is Nothing Then Exit Sub
        Dim flagBehindForm As Boolean = False
        If ufp.Visible = False Then
            flagBehindForm = True
            uf4_7.Hide()
            BeginUFP(Date.Now, 1000, 1)
            ufp.Refresh()
        End If
        UpdateUserForm4_7()
        If flagBehindForm Then
            uf4_7.Show()
            EndUFP()
        End If
    End Sub

    ''' <summary>
    ''' Builds a plain-text report for uf11 and shows it in place of this form. When the used range
    ''' starts at row 1, that row is excluded from the total.
    ''' </summary>
    Private Sub CommandButtonStatusMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonStatusMore.Click
        If CurrentWorkSheet Is Nothing Then Exit Sub
        If RangeOfDataLocal Is Nothing Then Exit Sub
        uf4_7.Hide()
        uf11.RichTextBoxStatusMore.Text = ""
        Dim NumOfAllData As Long = CountOfAllData()
        If CurrentWorkSheet.UsedRange.Cells(1).Row = 1 Then
            NumOfAllData = NumOfAllData - 1
        End If
        Dim info_str As String = "Общее число данных: " & CStr(NumOfAllData) & vbLf & vbLf
        info_str = info_str & "Число данных после наложения условий" & vbLf
        info_str = info_str & "(метки, условия на пробы)" & vbLf
        info_str = info_str & CStr(CountOfAllDataWithMark()) & vbLf & vbLf


        info_str = info_str & "МЕТКИ" & vbLf
        If Mark IsNot Nothing Then
            ' Each mark column prints its values separated by ", ", and the last value ends the
            ' line. For example, a size of 3 gives "a, b, c". A size of 0 prints only the column
            ' heading.
            For iMarkColumns As Long = 1 To Mark.countMarkColumns
                info_str = info_str & "Значение(я) столбца " & MarkColumns(iMarkColumns - 1).nameColumn & ":" & vbLf
                For iValues As Long = 1 To Mark.sizeValuesMarkColumns(iMarkColumns - 1) - 1
                    info_str = info_str & CStr(Mark.valuesMarkColumns(iMarkColumns - 1).GetValue(iValues - 1)) + ", "
                Next
                If Mark.sizeValuesMarkColumns(iMarkColumns - 1) > 0 Then
                    Dim iValues As Long = Mark.sizeValuesMarkColumns(iMarkColumns - 1)
                    info_str = info_str & CStr(Mark.valuesMarkColumns(iMarkColumns - 1).GetValue(iValues - 1)) + vbLf
                End If
            Next
        Else
            info_str = info_str & "Метки отсутствуют" & vbLf & vbLf
        End If

        ' Uses curCountGroup for the number of groups, while other methods here use
        ' GetCountGroups.
        info_str = info_str & "ГРУППЫ" & vbLf & vbLf
        info_str = info_str & "Общее число групп: " & CStr(curCountGroup) & vbLf
        For iGroup As Long = 1 To curCountGroup
            info_str = info_str & "Группа <" & _
                    Groups(iGroup - 1).name & ">:" & vbLf
            info_str = info_str & "Число данных в группе (с учетом ограничений): " & _
                CStr(CountOfGroupWithMark(iGroup)) & vbLf
            For iGroupColumn As Long = 1 To Groups(iGroup - 1).countGroupColumns
                ' For groups, the column heading is printed only when that column has values. The
                ' value list is joined the same way as for marks.
                If Groups(iGroup - 1).sizeValuesGroupColumns(iGroupColumn - 1) > 0 Then
                    info_str = info_str & "Значение(я) столбца <" & _
           GroupColumns(iGroupColumn - 1).nameColumn & ">:" & vbLf
                End If
                For iGroupValues As Long = 1 To Groups(iGroup - 1).sizeValuesGroupColumns(iGroupColumn - 1) - 1
                    info_str = info_str & CStr(Groups(iGroup - 1).valuesGroupColumns(iGroupColumn - 1).GetValue(iGroupValues - 1)) + ", "
                Next
                If Groups(iGroup - 1).sizeValuesGroupColumns(iGroupColumn - 1) > 0 Then
                    Dim iGroupValues As Long = Groups(iGroup - 1).sizeValuesGroupColumns(iGroupColumn - 1)
                    info_str = info_str & CStr(Groups(iGroup - 1).valuesGroupColumns(iGroupColumn - 1).GetValue(iGroupValues - 1)) + vbLf
                End If
            Next
        Next
        ' The uf11 form is reused. Its title, text and button label are set here, and NextForm_
        ' tells it to return to this form.
        uf11.Text = "Статус данных"
        uf11.RichTextBoxStatusMore.Text = info_str
        NextForm_ = Forms_.UserForm4_7
        uf11.CommandButtonOK.Text = "Вернуться"
        uf11.Show()
    End Sub

    ''' <summary>
    ''' Rewrites numeric text in canonical form, for example "0.50" becomes "0.5".
    ''' </summary>
    Private Sub TextBoxDeleteElements_DoubleClick( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles TextBoxDeleteElements.DoubleClick
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.TextBoxDeleteElements.Text Is Nothing Then Exit Sub
        If IsNumeric(uf4_7.TextBoxDeleteElements.Text) Then
            uf4_7.TextBoxDeleteElements.Text = CStr(CDbl(uf4_7.TextBoxDeleteElements.Text))
        End If
    End Sub

    Private Sub TextBoxDeleteData_DoubleClick( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles TextBoxDeleteData.DoubleClick
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.TextBoxDeleteData.Text Is Nothing Then Exit Sub
        If IsNumeric(uf4_7.TextBoxDeleteData.Text) Then
            uf4_7.TextBoxDeleteData.Text = CStr(CDbl(uf4_7.TextBoxDeleteData.Text))
        End If
    End Sub

    ''' <summary>
    ''' Counts the cells above low_border and sums them. The row scores 0 when that sum is below
    ''' min_sum, otherwise the count capped at num_vid, where 0 means no cap. For example, 0.6, 0.3
    ''' and 0.05 with a low border of 0.1 give a count of 2 and a sum of 0.9. That scores 1 for
    ''' num_vid 1, 2 for num_vid 0, and 0 when min_sum is 1.0.
    ''' </summary>
    Private Function CountWithCond(ByRef row As Excel.Range, _
                                   ByVal num_vid As Long, _
                                   ByVal min_sum As Double, _
                                   ByVal low_border As Double) As Long
        Dim CountLocal As Long = xlApp.WorksheetFunction.CountIf(row, ">" & CStr(low_border))
        Dim sumLocal As Double = xlApp.WorksheetFunction.SumIf(row, ">" & CStr(low_border))
        If sumLocal < min_sum Then
            Return 0
        Else
            If num_vid = 0 Then
                Return CountLocal
            Else
                If CountLocal >= num_vid Then
                    Return num_vid
                Else
                    Return CountLocal
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' WSForDataOfHistogram layout, with G groups: columns 1..G hold row scores, G+1 the bins,
    ''' G+2..2G+1 frequencies, 2G+2..3G+1 cumulative counts, and 3G+2..4G+1 scratch space.
    ''' </summary>
    Private Sub CommandButtonStatistics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonStatistics.Click
        If CurrentWorkSheet Is Nothing Then Exit Sub
        If RangeOfDataLocal Is Nothing Then Exit Sub

        Dim flagBehindForm As Boolean = False
        If ufp.Visible = False Then
            flagBehindForm = True
            uf4_7.Hide()
            BeginUFP(Date.Now, 100, 1)
            ufp.Refresh()
        End If

        Dim cht As Excel.Chart
        ' The histogram sheet is created once, after the helper sheet, and reused; its cells are
        ' cleared on every run.
        If WSForDataOfHistogram Is Nothing Then
            WSForDataOfHistogram = xlApp.Worksheets.Add( _
                                    After:=NewWSWithDataForLame)
        End If

        ' Deletes every chart object on the data sheet, not only the ones made here. Errors from
        ' the delete are ignored.
        If CurrentCht IsNot Nothing Then
            Try
                CurrentWorkSheet.ChartObjects().Delete()
            Catch
            End Try
        End If
        WSForDataOfHistogram.Cells.Clear()

        ' GetNumVid returns 0 for no cap, and GetMinSum and GetLowBorder return -1 when their
        ' check boxes are off. With -1, the CountIf and SumIf criterion becomes ">-1".
        Dim NumVid As Long = uf4_7.GetNumVid()
        Dim MinSum As Double = uf4_7.GetMinSum
        Dim LowBorder As Double = uf4_7.GetLowBorder

        Dim rng As Excel.Range
        ' Mark must already be set. The marked rows of the source data are needed to look up group
        ' membership for each copied row.
        rng = _
        xlApp.Intersect(Mark.rng.EntireRow, RangeOfDataLocal)

        Dim j As Long

        Dim CountOfGroupLocal As Long = GetCountGroups()
        ' The total is one tick per row plus G per row, and G more in each of the two loops after
        ' the scoring. For example, 10 rows and 2 groups give 10*3+2+2 = 34.
        InitUFP(Nothing, CountAllRows(newDataInNewWS) * _
                (CountOfGroupLocal + 1) + CountOfGroupLocal + CountOfGroupLocal)
        Dim row As Excel.Range
        Dim i As Long
        Dim row_1 As Excel.Range
        Dim tmp As Long = 0
        ' When the marked rows start at sheet row 1, that row was copied into row 5 of the helper
        ' sheet, outside newDataInNewWS. tmp = 1 then lines up source row i+1 with copy row i.
        If GetRow(rng, 1).Cells(1).Row = 1 Then
            tmp = 1
        End If
        Dim scount As String
        For i = 1 To CountAllRows(newDataInNewWS)
            UpdateUFP()
            row = GetRow(newDataInNewWS, i)
            NewWSWithDataForLame.Activate()
            row.Select()
            CurrentWorkSheet.Activate()
            row_1 = GetRow(rng, i + tmp)
            row_1.Select()
            scount = CStr(CountWithCond(row, NumVid, MinSum, LowBorder))
            WSForDataOfHistogram.Cells(i, 1).Value = 1
            CurrentWorkSheet.Activate()
            row_1.EntireRow.Select()
            If CountOfGroupLocal <> 0 Then
                For j = 1 To CountOfGroupLocal
                    UpdateUFP()

                    CurrentWorkSheet.Activate()
                    Try

                        ' A row counts for group j when its sheet row meets Groups(j-1).rng.
                        ' Otherwise its cell is blank, so FREQUENCY and COUNT skip it. Any error
                        ' also leaves the cell blank.
                        Dim tmp_rng As Excel.Range = _
                        xlApp.Intersect(row_1.EntireRow, Groups(j - 1).rng)
                        If tmp_rng Is Nothing Then
                            WSForDataOfHistogram.Cells(i, j).Value = ""
                        Else
                            WSForDataOfHistogram.Cells(i, j).Value = scount
                        End If
                    Catch
                        WSForDataOfHistogram.Cells(i, j).Value = ""
                    End Try
                Next
            Else
                WSForDataOfHistogram.Cells(i, 1).Value = scount
            End If
        Next

        ' Group names label the frequency and cumulative columns in row 1, which later become the
        ' chart series names. With no groups, both columns get the "all samples" label.
        If CountOfGroupLocal <> 0 Then
            For j = 1 To CountOfGroupLocal
                WSForDataOfHistogram.Cells(1, 1 + CountOfGroupLocal + j).Value = _
                Groups(j - 1).name
                WSForDataOfHistogram.Cells(1, 1 + 2 * CountOfGroupLocal + j).Value = _
                Groups(j - 1).name
            Next
        Else
            WSForDataOfHistogram.Cells(1, 3).Value = "Все пробы"
            WSForDataOfHistogram.Cells(1, 4).Value = "Все пробы"
        End If

        ' From here on, the no-group case is handled as a single group, so column 1 holds the
        ' scores and columns 3 and 4 the results.
        If CountOfGroupLocal = 0 Then
            CountOfGroupLocal = 1
        End If

        ' MaxCount is the highest score in the score columns. The bins 1..MaxCount are written
        ' from row 2 of column G+1, for example 1, 2, 3, 4 in rows 2 to 5 for MaxCount 4. A
        ' MaxCount of 0 writes no bins.
        Dim MaxCount As Long = xlApp.WorksheetFunction.Max(xlApp.Range(WSForDataOfHistogram.Cells(1, 1), WSForDataOfHistogram.Cells(1, CountOfGroupLocal)).EntireColumn)
        If MaxCount > 2 Then
            WSForDataOfHistogram.Cells(2, 1 + CountOfGroupLocal).Value = 1
            WSForDataOfHistogram.Cells(3, 1 + CountOfGroupLocal).Value = 2
            xlApp.Range(WSForDataOfHistogram.Cells(2, 1 + CountOfGroupLocal), WSForDataOfHistogram.Cells(3, 1 + CountOfGroupLocal)).AutoFill(xlApp.Range(WSForDataOfHistogram.Cells(2, 1 + CountOfGroupLocal), WSForDataOfHistogram.Cells(1 + MaxCount, 1 + CountOfGroupLocal)), Excel.XlAutoFillType.xlFillDefault)
        ElseIf MaxCount = 1 Then
            WSForDataOfHistogram.Cells(2, 1 + CountOfGroupLocal).Value = 1
        ElseIf MaxCount = 2 Then
            WSForDataOfHistogram.Cells(2, 1 + CountOfGroupLocal).Value = 1
            WSForDataOfHistogram.Cells(3, 1 + CountOfGroupLocal).Value = 2
        End If

        For j = 1 To CountOfGroupLocal
            UpdateUFP()

            If MaxCount > 1 Then
                ' FREQUENCY gets the bins 1..MaxCount-1 and returns MaxCount values, so its last
                ' slot counts the scores equal to MaxCount. For example, scores 1, 3, 4, 4, 2 with
                ' MaxCount 4 give 1, 1, 1, 2. Zeros fall into the first slot.
                xlApp.Range(WSForDataOfHistogram.Cells(2, _
                    1 + 3 * CountOfGroupLocal + j), WSForDataOfHistogram.Cells(1 + MaxCount, _
                    1 + 3 * CountOfGroupLocal + j)).FormulaArray = _
                     xlApp.WorksheetFunction.Frequency( _
                     xlApp.Range(WSForDataOfHistogram.Cells(1, j), WSForDataOfHistogram.Cells(CountAllRows(newDataInNewWS), j)), _
                     xlApp.Range(WSForDataOfHistogram.Cells(2, 1 + CountOfGroupLocal), _
                                 WSForDataOfHistogram.Cells(MaxCount, 1 + CountOfGroupLocal)))
                ' The result is copied from the scratch block into the frequency column. The score
                ' column and the scratch formula are then cleared.
                xlApp.Range(WSForDataOfHistogram.Cells(2, 1 + 3 * CountOfGroupLocal + j), WSForDataOfHistogram.Cells(1 + MaxCount, 1 + 3 * CountOfGroupLocal + j)).Copy()
                WSForDataOfHistogram.Activate()
                WSForDataOfHistogram.Cells(2, 1 + CountOfGroupLocal + j).Select()
                WSForDataOfHistogram.Paste()
                xlApp.Range(WSForDataOfHistogram.Cells(1, j), WSForDataOfHistogram.Cells(CountAllRows(newDataInNewWS), j)).Cells.Clear()
                xlApp.Range(WSForDataOfHistogram.Cells(2, 1 + 3 * CountOfGroupLocal + j), WSForDataOfHistogram.Cells(1 + MaxCount, 1 + 3 * CountOfGroupLocal + j)).FormulaArray = Nothing
            ElseIf MaxCount = 1 Then
                WSForDataOfHistogram.Cells(2, 1 + CountOfGroupLocal + j).Value = _
                xlApp.WorksheetFunction.Count( _
                WSForDataOfHistogram.Cells(1, j).EntireColumn)
            End If
        Next
        ' Adds up the frequencies from the bottom, so row k+1 holds how many rows scored at least
        ' k. For example, frequencies 1, 1, 1, 2 become 5, 4, 3, 2.
        For j = 1 To CountOfGroupLocal
            UpdateUFP()

            WSForDataOfHistogram.Cells(MaxCount + 1, 1 + 2 * CountOfGroupLocal + j).Value = _
                WSForDataOfHistogram.Cells(MaxCount + 1, 1 + CountOfGroupLocal + j).Value

            For i = MaxCount - 1 To 1 Step -1
                WSForDataOfHistogram.Cells(i + 1, 1 + 2 * CountOfGroupLocal + j).Value = _
                    WSForDataOfHistogram.Cells(i + 1 + 1, 1 + 2 * CountOfGroupLocal + j).Value + _
                    WSForDataOfHistogram.Cells(i + 1, 1 + CountOfGroupLocal + j).Value
            Next
        Next

        WSForDataOfHistogram.Activate()
        ' The frequency chart takes row 1 as series names and the bins as categories. It is moved
        ' onto the data sheet as an object, and idcht takes its index as the newest drawing
        ' object, placed at A1.
        cht = xlApp.Charts.Add()
        cht.ChartType = Excel.XlChartType.xlColumnClustered
        cht.SetSourceData(xlApp.Range(WSForDataOfHistogram.Cells(1, 2 + CountOfGroupLocal), _
            WSForDataOfHistogram.Cells(MaxCount + 1, 2 * CountOfGroupLocal + 1)), _
            Excel.XlRowCol.xlColumns)
        CurrentCht = cht.Location(Excel.XlChartLocation.xlLocationAsObject, CurrentWorkSheet.Name)
        idcht = CurrentWorkSheet.DrawingObjects.Count
        Dim firstChartObject As Object
        firstChartObject = CurrentWorkSheet.DrawingObjects(idcht)
        firstChartObject.Left = CurrentWorkSheet.Cells(1, 1).Left
        firstChartObject.Top = CurrentWorkSheet.Cells(1, 1).Top
        firstChartObject = Nothing



        WSForDataOfHistogram.Activate()
        ' The cumulative chart is built the same way from columns 2G+2..3G+1 and placed at row 28,
        ' below the first chart.
        cht = xlApp.Charts.Add()
        cht.ChartType = Excel.XlChartType.xlColumnClustered
        cht.SetSourceData(xlApp.Range(WSForDataOfHistogram.Cells(1, 2 * CountOfGroupLocal + 2), _
            WSForDataOfHistogram.Cells(MaxCount + 1, 3 * CountOfGroupLocal + 1)), _
            Excel.XlRowCol.xlColumns)
        CurrentCht2 = cht.Location(Excel.XlChartLocation.xlLocationAsObject, CurrentWorkSheet.Name)
        idcht2 = CurrentWorkSheet.DrawingObjects.Count
        Dim secondChartObject As Object
        secondChartObject = CurrentWorkSheet.DrawingObjects(idcht2)
        secondChartObject.Left = CurrentWorkSheet.Cells(28, 1).Left
        secondChartObject.Top = CurrentWorkSheet.Cells(28, 1).Top
        secondChartObject = Nothing
        CurrentWorkSheet.Cells(1, 1).Select()
        If flagBehindForm Then
            uf4_7.Show()
            EndUFP()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Returns 0 when GroupBox5 is disabled or no option is checked. Otherwise it returns 1 to 4
    ''' for the fixed buttons, 0 for all elements, or the whole number typed in TextBoxNElements,
    ''' for example "5" gives 5.
    ''' </summary>
    Public Function GetNumVid() As Long
        If uf4_7.GroupBox5.Enabled = False Then Return 0
        GetNumVid = Nothing
        If uf4_7.RadioButton1Elements.Checked Then
            GetNumVid = 1
        ElseIf uf4_7.RadioButton2Elements.Checked Then
            GetNumVid = 2
        ElseIf uf4_7.RadioButton3Elements.Checked Then
            GetNumVid = 3
        ElseIf uf4_7.RadioButton4Elements.Checked Then
            GetNumVid = 4
        ElseIf uf4_7.RadioButtonAllElements.Checked Then
            GetNumVid = 0
        ElseIf uf4_7.RadioButtonNElements.Checked Then
            GetNumVid = CLng(CDbl(uf4_7.TextBoxNElements.Text))
        End If
    End Function
    ''' <summary>
    ''' Returns -1 when CheckBoxDeleteElements is off. Otherwise it reads the custom or the default
    ''' box, and CDbl needs numeric text there.
    ''' </summary>
    Public Function GetLowBorder() As Double
        If uf4_7.CheckBoxDeleteElements.Checked = False Then Return -1
        If uf4_7.RadioButtonDeleteElements.Checked Then
            GetLowBorder = CDbl(uf4_7.TextBoxDeleteElements.Text)
        Else
            GetLowBorder = CDbl(uf4_7.TextBoxDeleteElementsDefault.Text)
        End If
    End Function

    ''' <summary>
    ''' Returns -1 when CheckBoxDeleteData is off. Otherwise it reads the custom or the default box.
    ''' </summary>
    Public Function GetMinSum() As Double
        If uf4_7.CheckBoxDeleteData.Checked = False Then Return -1
        If uf4_7.RadioButtonDeleteData.Checked Then
            GetMinSum = CDbl(uf4_7.TextBoxDeleteData.Text)
        Else
            GetMinSum = CDbl(uf4_7.TextBoxDeleteDataDefault.Text)
        End If
    End Function


    ''' <summary>
    ''' Runs the mark selection with the current Excel selection, then sets the marks status back to
    ''' red "not chosen". Callers use this to set default marks from A1 without showing them as
    ''' chosen. Always returns Nothing.
    ''' </summary>
    Public Function SelectMark_Click()

        CommandButtonSelectMark_Click(Nothing, Nothing)

        uf4_7.TextBoxStatusSelectMarksOfData.Text = "Не выбрано"
        uf4_7.TextBoxStatusSelectMarksOfData.BackColor = Color.FromArgb(255, 0, 0)
        SelectMark_Click = Nothing

    End Function

    ''' <summary>
    ''' Both threshold radio buttons follow the check box. Their EnabledChanged handlers then enable
    ''' or disable the matching text boxes.
    ''' </summary>
    Private Sub CheckBoxDeleteElements_CheckedChanged _
        (ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CheckBoxDeleteElements.CheckedChanged
        If uf4_7.CheckBoxDeleteElements.Checked Then
            uf4_7.RadioButtonDeleteElements.Enabled = True
            uf4_7.RadioButtonDeleteElementsDefault.Enabled = True
        Else
            uf4_7.RadioButtonDeleteElements.Enabled = False
            uf4_7.RadioButtonDeleteElementsDefault.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The text box follows the checked state, and its EnabledChanged handler recolors it.
    ''' </summary>
    Private Sub RadioButtonDeleteElements_CheckedChanged _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles RadioButtonDeleteElements.CheckedChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.RadioButtonDeleteElements.Checked = True Then
            uf4_7.TextBoxDeleteElements.Enabled = True
        Else
            uf4_7.TextBoxDeleteElements.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonDeleteElementsDefault_CheckedChanged _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles RadioButtonDeleteElementsDefault.CheckedChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.RadioButtonDeleteElementsDefault.Checked = True Then
            uf4_7.TextBoxDeleteElementsDefault.Enabled = True
        Else
            uf4_7.TextBoxDeleteElementsDefault.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The radio buttons are enabled only while the check box is both enabled and checked. This
    ''' keeps the chain consistent when GroupBox3 is toggled.
    ''' </summary>
    Private Sub CheckBoxDeleteElements_EnabledChanged( _
       ByVal sender As System.Object, _
       ByVal e As System.EventArgs) _
       Handles CheckBoxDeleteElements.EnabledChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.CheckBoxDeleteElements.Enabled = True Then
            If uf4_7.CheckBoxDeleteElements.Checked = True Then
                uf4_7.RadioButtonDeleteElementsDefault.Enabled = True
                uf4_7.RadioButtonDeleteElements.Enabled = True
            Else
                uf4_7.RadioButtonDeleteElementsDefault.Enabled = False
                uf4_7.RadioButtonDeleteElements.Enabled = False
            End If
        Else
            uf4_7.RadioButtonDeleteElementsDefault.Enabled = False
            uf4_7.RadioButtonDeleteElements.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' GroupBox3 drives only its check box. The rest of the chain follows through the
    ''' EnabledChanged handlers above.
    ''' </summary>
    Private Sub GroupBox3_EnabledChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles GroupBox3.EnabledChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.GroupBox3.Enabled = True Then
            uf4_7.CheckBoxDeleteElements.Enabled = True
        Else
            uf4_7.CheckBoxDeleteElements.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Turning GroupBox5 on or off switches the six element-count options and the Statistics button
    ''' together.
    ''' </summary>
    Private Sub GroupBox5_EnabledChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles GroupBox5.EnabledChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.GroupBox5.Enabled = True Then
            uf4_7.RadioButtonAllElements.Enabled = True
            uf4_7.RadioButton1Elements.Enabled = True
            uf4_7.RadioButton2Elements.Enabled = True
            uf4_7.RadioButton3Elements.Enabled = True
            uf4_7.RadioButton4Elements.Enabled = True
            uf4_7.RadioButtonNElements.Enabled = True
            uf4_7.CommandButtonStatistics.Enabled = True
        Else
            uf4_7.RadioButtonAllElements.Enabled = False
            uf4_7.RadioButton1Elements.Enabled = False
            uf4_7.RadioButton2Elements.Enabled = False
            uf4_7.RadioButton3Elements.Enabled = False
            uf4_7.RadioButton4Elements.Enabled = False
            uf4_7.RadioButtonNElements.Enabled = False
            uf4_7.CommandButtonStatistics.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' TextBoxNElements is used only while its radio button is checked.
    ''' </summary>
    Private Sub RadioButtonNElements_CheckedChanged _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles RadioButtonNElements.CheckedChanged
        If uf4_7.RadioButtonNElements.Checked Then
            uf4_7.TextBoxNElements.Enabled = True
        Else
            uf4_7.TextBoxNElements.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The text box is enabled only when the radio button is both enabled and checked.
    ''' </summary>
    Private Sub RadioButtonNElements_EnabledChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles RadioButtonNElements.EnabledChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.RadioButtonNElements.Enabled = True Then
            If uf4_7.RadioButtonNElements.Checked = True Then
                uf4_7.TextBoxNElements.Enabled = True
            Else
                uf4_7.TextBoxNElements.Enabled = False
            End If
        Else
            uf4_7.TextBoxNElements.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The two status buttons follow GroupBox1.
    ''' </summary>
    Private Sub GroupBox1_EnabledChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles GroupBox1.EnabledChanged
        If uf4_7.GroupBox1.Enabled Then
            uf4_7.CommandButtonStatusMore.Enabled = True
            uf4_7.CommandButtonStatusRefresh.Enabled = True
        Else
            uf4_7.CommandButtonStatusMore.Enabled = False
            uf4_7.CommandButtonStatusRefresh.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' GroupBox4 drives only its check box, and the data-threshold chain follows from there.
    ''' </summary>
    Private Sub GroupBox4_EnabledChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles GroupBox4.EnabledChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.GroupBox4.Enabled = True Then
            uf4_7.CheckBoxDeleteData.Enabled = True
        Else
            uf4_7.CheckBoxDeleteData.Enabled = False
        End If
    End Sub


    Private Sub CheckBoxDeleteData_CheckedChanged( _
   ByVal sender As System.Object, _
   ByVal e As System.EventArgs) _
    Handles CheckBoxDeleteData.CheckedChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.CheckBoxDeleteData.Checked Then
            uf4_7.RadioButtonDeleteData.Enabled = True
            uf4_7.RadioButtonDeleteDataDefault.Enabled = True
        Else
            uf4_7.RadioButtonDeleteData.Enabled = False
            uf4_7.RadioButtonDeleteDataDefault.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The radio buttons are enabled only while CheckBoxDeleteData is both enabled and checked.
    ''' </summary>
    Private Sub CheckBoxDeleteData_EnabledChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles CheckBoxDeleteData.EnabledChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.CheckBoxDeleteData.Enabled Then
            If uf4_7.CheckBoxDeleteData.Checked Then
                uf4_7.RadioButtonDeleteData.Enabled = True
                uf4_7.RadioButtonDeleteDataDefault.Enabled = True
            Else
                uf4_7.RadioButtonDeleteData.Enabled = False
                uf4_7.RadioButtonDeleteDataDefault.Enabled = False
            End If
        Else
            uf4_7.RadioButtonDeleteData.Enabled = False
            uf4_7.RadioButtonDeleteDataDefault.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonDeleteData_CheckedChanged( _
    ByVal sender As System.Object, _
       ByVal e As System.EventArgs) _
       Handles RadioButtonDeleteData.CheckedChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.RadioButtonDeleteData.Checked = True Then
            uf4_7.TextBoxDeleteData.Enabled = True
        Else
            uf4_7.TextBoxDeleteData.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonDeleteDataDefault_CheckedChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles RadioButtonDeleteDataDefault.CheckedChanged
        If uf4_7 Is Nothing Then Exit Sub
        If uf4_7.RadioButtonDeleteDataDefault.Checked = True Then
            uf4_7.TextBoxDeleteDataDefault.Enabled = True
        Else
            uf4_7.TextBoxDeleteDataDefault.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Same 0 to 1 rule as the custom data-threshold box. It runs on every edit, and also through
    ''' TextBoxDeleteDataDefault_EnabledChanged.
    ''' </summary>
    Private Sub TextBoxDeleteDataDefault_TextChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles TextBoxDeleteDataDefault.TextChanged
        If uf4_7 Is Nothing Then Exit Sub
        If IsNumeric(uf4_7.TextBoxDeleteDataDefault.Text) Then
            If CDbl(uf4_7.TextBoxDeleteDataDefault.Text) > 1 Or _
            CDbl(uf4_7.TextBoxDeleteDataDefault.Text) < 0 Then
                uf4_7.TextBoxDeleteDataDefault.BackColor = Color.FromArgb(255, 0, 0)
            Else
                uf4_7.TextBoxDeleteDataDefault.BackColor = Color.FromArgb(0, 255, 0)
            End If
        Else
            uf4_7.TextBoxDeleteDataDefault.BackColor = Color.FromArgb(255, 0, 0)
        End If
        UpdateEnableCommandButtons()
    End Sub

    ''' <summary>
    ''' Exact pure red (255,0,0) in any of the four listed boxes disables OK, Statistics and both
    ''' status buttons; otherwise all four are enabled. Gray disabled boxes do not block. The two
    ''' default-value boxes and the marks status are not checked.
    ''' </summary>
    Private Sub UpdateEnableCommandButtons()
        'BADBADBAD (connected to COLORS)
        If uf4_7.TextBoxDeleteElements.BackColor.Equals(Color.FromArgb(255, 0, 0)) Or _
      uf4_7.TextBoxDeleteData.BackColor.Equals(Color.FromArgb(255, 0, 0)) Or _
      uf4_7.TextBoxNElements.BackColor.Equals(Color.FromArgb(255, 0, 0)) Or _
      (uf4_7.TextBoxStatusSelectBeginOfData.BackColor.Equals(Color.FromArgb(255, 0, 0))) Then
            uf4_7.CommandButtonOK.Enabled = False
            uf4_7.CommandButtonStatistics.Enabled = False
            uf4_7.CommandButtonStatusMore.Enabled = False
            uf4_7.CommandButtonStatusRefresh.Enabled = False
        Else
            uf4_7.CommandButtonOK.Enabled = True
            uf4_7.CommandButtonStatistics.Enabled = True
            uf4_7.CommandButtonStatusMore.Enabled = True
            uf4_7.CommandButtonStatusRefresh.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Empty. TextBoxDeleteElementsDefault is colored only from its EnabledChanged handler.
    ''' </summary>
    Private Sub TextBoxDeleteElementsDefault_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxDeleteElementsDefault.TextChanged

    End Sub

    Private Sub TextBoxStatusSelectMarksOfData_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxStatusSelectMarksOfData.TextChanged

    End Sub
End Class
