''' <summary>
''' Lets the user pick Excel ranges from the worksheet: data, indexes, factors, groups, marks and
''' observation names. Each pick goes into a *Local variable and a status box turns green
''' ("Выбрано") or red ("Не выбрано"); control updates go through the shared uf7 instance. The first
''' pick fixes CurrentWorkSheet, and later picks from any other sheet are refused. Check buttons
''' pass a Local range to the progress form ufp, and the group and mark buttons open forms 14 and 9.
''' OK validates the Locals together and commits them to the main Range* variables, while Back or
''' closing the window restores the Locals from those committed values. For Algorithm1, OK also
''' builds a rescaled copy of the data on a separate sheet, then moves on to form 10 or form 4.
''' </summary>
Public Class UserForm7
    ''' <summary>
    ''' Six positions in one column at x = 16, spaced 112 pixels apart vertically: y = 16, 128, 240,
    ''' 352, 464, 576.
    ''' </summary>
    Public location_1 As New Point(16, 16)
    Public location_2 As New Point(16, 128)
    Public location_3 As New Point(16, 240)
    Public location_4 As New Point(16, 352)
    Public location_5 As New Point(16, 464)
    Public location_6 As New Point(16, 576)


    Private Sub CommandButtonSelectBeginOfData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonSelectBeginOfData.Click
        ' A single cell (Selection.count = 1) is rejected because a table must span at least two
        ' cells. The check runs before the sheet test, so a single cell on another sheet gets this
        ' message, not the sheet message.
        If xlApp.Selection.count = 1 Then
            MsgBox("Выделите таблицу данных!", vbOKOnly + vbCritical, "Ошибка")
            Exit Sub
        End If
        ' The first successful pick from any of these handlers fixes the data sheet; every later
        ' pick is compared against it.
        If CurrentWorkSheet Is Nothing Then CurrentWorkSheet = xlApp.ActiveSheet
        ' A selection on a different sheet is refused, and that sheet is reactivated so the user
        ' can select again in the right place.
        If xlApp.ActiveSheet IsNot CurrentWorkSheet Then
            MsgBox("Выделите таблицу данных в листе с данными!" + vbCrLf + "FIXME!!!", vbOKOnly + vbCritical, "Ошибка")
            CurrentWorkSheet.Activate()
            Exit Sub
        End If
        ' Only the Local copy changes here; RangeOfData itself is replaced only when OK passes
        ' validation.
        RangeOfDataLocal = xlApp.Selection
        uf7.TextBoxStatusSelectBeginOfData.Text = "Выбрано"
        uf7.TextBoxStatusSelectBeginOfData.BackColor = Color.FromArgb(0, 255, 0)
        ' A chosen data range enables both its check button and OK. The other pick handlers enable
        ' only their own check button.
        uf7.CommandButtonCheckData.Enabled = True
        uf7.CommandButtonOK.Enabled = True
    End Sub

    Private Sub CommandButtonSelectIndexes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonSelectIndexes.Click
        If CurrentWorkSheet Is Nothing Then CurrentWorkSheet = xlApp.ActiveSheet
        ' Unlike the data handler, this one fixes CurrentWorkSheet before the single-cell test, so
        ' even a rejected single-cell pick can set the sheet.
        If xlApp.Selection.count = 1 Then
            MsgBox("Выделите таблицу индексов!", vbOKOnly + vbCritical, "Ошибка")
            Exit Sub
        End If

        If xlApp.ActiveSheet IsNot CurrentWorkSheet Then
            MsgBox("Выделите таблицу данных в листе с данными!" + vbCrLf + "FIXME!!!", vbOKOnly + vbCritical, "Ошибка")
            CurrentWorkSheet.Activate()
            Exit Sub
        End If
        ' The whole current selection becomes the index range, including a multi-area selection,
        ' because only a single cell is refused.
        RangeOfIndexesLocal = xlApp.Selection
        Dim tmpRange As Excel.Range
        tmpRange = GetCellFromRangeByNum(RangeOfIndexesLocal, 1)
        uf7.TextBoxStatusSelectIndexes.Text = "Выбрано"
        uf7.TextBoxStatusSelectIndexes.BackColor = Color.FromArgb(0, 255, 0)
        uf7.CommandButtonCheckIndexes.Enabled = True
    End Sub

    Private Sub CommandButtonSelectFactors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoomandButtonSelectFactors.Click
        If CurrentWorkSheet Is Nothing Then CurrentWorkSheet = xlApp.ActiveSheet
        If xlApp.Selection.count = 1 Then
            MsgBox("Выделите таблицу факторов!", vbOKOnly + vbCritical, "Ошибка")
            Exit Sub
        End If

        If xlApp.ActiveSheet IsNot CurrentWorkSheet Then
            MsgBox("Выделите таблицу данных в листе с данными!" + vbCrLf + "FIXME!!!", vbOKOnly + vbCritical, "Ошибка")
            CurrentWorkSheet.Activate()
            Exit Sub
        End If
        ' Same flow as the data and index picks: reject a single cell, reject another sheet, store
        ' the Local, mark it green, enable its check button.
        RangeOfFactorsLocal = xlApp.Selection
        uf7.TextBoxStatusSelectFactors.Text = "Выбрано"
        uf7.TextBoxStatusSelectFactors.BackColor = Color.FromArgb(0, 255, 0)
        uf7.CommandButtonCheckFactors.Enabled = True
    End Sub

    Private Sub CommandButtonClearBeginOfData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonClearBeginOfData.Click
        uf7.TextBoxStatusSelectBeginOfData.Text = "Не выбрано"
        uf7.TextBoxStatusSelectBeginOfData.BackColor = Color.FromArgb(255, 0, 0)
        ' Clearing drops only the Local reference. The committed RangeOfData keeps its value until
        ' OK runs, and Back restores the Local from it.
        RangeOfDataLocal = Nothing
        uf7.CommandButtonCheckData.Enabled = False
    End Sub

    Private Sub CommandButtonClearIndexes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonClearIndexes.Click
        uf7.TextBoxStatusSelectIndexes.Text = "Не выбрано"
        uf7.TextBoxStatusSelectIndexes.BackColor = Color.FromArgb(255, 0, 0)
        RangeOfIndexesLocal = Nothing
        uf7.CommandButtonCheckIndexes.Enabled = False
    End Sub

    Private Sub CommandButtonClearFactors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonClearFactors.Click
        uf7.TextBoxStatusSelectFactors.Text = "Не выбрано"
        uf7.TextBoxStatusSelectFactors.BackColor = Color.FromArgb(255, 0, 0)
        RangeOfFactorsLocal = Nothing
        uf7.CommandButtonCheckFactors.Enabled = False
    End Sub

    Private Sub CommandButtonSelectGroupsOfData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonSelectGroupsOfData.Click
        ' Group picks have no single-cell test, so any selection on the data sheet, one cell
        ' included, is accepted.
        If CurrentWorkSheet Is Nothing Then CurrentWorkSheet = xlApp.ActiveSheet
        If xlApp.ActiveSheet IsNot CurrentWorkSheet Then
            MsgBox("Выделите элементы группировки в листе с данными!", vbOKOnly + vbCritical, "Ошибка")
            CurrentWorkSheet.Activate()
            Exit Sub
        End If
        RangeOfGroupLocal = xlApp.Selection
        ' A new group range invalidates earlier group identification, so existing group columns,
        ' the group list and form 14's built controls are all removed before the range is marked
        ' as chosen.
        RemoveGroupColumns()
        RemoveGroups()
        UninitializeUserForm14()
        uf7.TextBoxStatusGroupsOfData.Text = "Выбрано"
        uf7.TextBoxStatusGroupsOfData.BackColor = Color.FromArgb(0, 255, 0)
        uf7.CommandButtonIdetifyGroups.Enabled = True
    End Sub

    Private Sub CommandButtonClearGroupsOfData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonClearGroupsOfData.Click
        uf7.TextBoxStatusGroupsOfData.Text = "Не выбрано"
        uf7.TextBoxStatusGroupsOfData.BackColor = Color.FromArgb(255, 0, 0)
        RangeOfGroupLocal = Nothing
        uf7.CommandButtonIdetifyGroups.Enabled = False
        ' Clearing groups tears down the same derived state as picking new ones, so no groups
        ' built from an old range survive.
        RemoveGroupColumns()
        RemoveGroups()
        UninitializeUserForm14()
    End Sub

    Private Sub CommandButtonSelectNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonSelectNames.Click
        If CurrentWorkSheet Is Nothing Then CurrentWorkSheet = xlApp.ActiveSheet
        ' Names must be one contiguous block lying in one row. A single cell passes both tests,
        ' since it has one area and one row.
        If xlApp.Selection.Areas.count > 1 Then
            MsgBox("Множественное выделение не допускается!", vbOKOnly + vbCritical, "Ошибка")
            Exit Sub
        End If
        If xlApp.Selection.Rows.count > 1 Then
            MsgBox("Это должна быть строка!", vbOKOnly + vbCritical, "Ошибка")
            Exit Sub
        End If

        If xlApp.ActiveSheet IsNot CurrentWorkSheet Then
            MsgBox("Выделите названия наблюдений в листе с данными!", vbOKOnly + vbCritical, "Ошибка")
            CurrentWorkSheet.Activate()
            Exit Sub
        End If
        RangeOfNamesLocal = xlApp.Selection
        uf7.TextBoxStatusSelectNames.Text = "Выбрано"
        uf7.TextBoxStatusSelectNames.BackColor = Color.FromArgb(0, 255, 0)
    End Sub

    Private Sub CommandButtonClearNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonClearNames.Click
        uf7.TextBoxStatusSelectNames.Text = "Не выбрано"
        uf7.TextBoxStatusSelectNames.BackColor = Color.FromArgb(255, 0, 0)
        RangeOfNamesLocal = Nothing
    End Sub

    Private Sub CommandButtonClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonClearAll.Click
        ' Each clear handler ignores sender and e, so passing Nothing is enough. Afterwards every
        ' Local is Nothing and every status box is red.
        CommandButtonClearBeginOfData_Click(Nothing, Nothing)
        CommandButtonClearIndexes_Click(Nothing, Nothing)
        CommandButtonClearFactors_Click(Nothing, Nothing)
        CommandButtonClearGroupsOfData_Click(Nothing, Nothing)
        CommandButtonClearNames_Click(Nothing, Nothing)
        CommandButtonClearMarks_Click(Nothing, Nothing)
    End Sub

    Private Sub CommandButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonBack.Click

        '-----------------------------------------
        '-----ПЕРЕД ТЕМ КАК ПЕРЕЙТИ НАЗАД--------
        '-----УСТАНАВЛИВАЕМ В Locals ЗНАЧЕНИЯ-----
        '--------ИЗ ОСНОВНЫХ РАНГОВ---------------
        '-----------------------------------------
        RangeOfDataLocal = RangeOfData
        ' The Locals are restored from the committed ranges, so picks made since the last OK are
        ' discarded. Each status box is then repainted green or red according to whether its
        ' committed range exists.
        If RangeOfData IsNot Nothing Then
            uf7.TextBoxStatusSelectBeginOfData.Text = "Выбрано"
            uf7.TextBoxStatusSelectBeginOfData.BackColor = Color.FromArgb(0, 255, 0)
        Else
            uf7.TextBoxStatusSelectBeginOfData.Text = "Не выбрано"
            uf7.TextBoxStatusSelectBeginOfData.BackColor = Color.FromArgb(255, 0, 0)
        End If

        RangeOfIndexesLocal = RangeOfIndexes
        If RangeOfIndexes IsNot Nothing Then
            uf7.TextBoxStatusSelectIndexes.Text = "Выбрано"
            uf7.TextBoxStatusSelectIndexes.BackColor = Color.FromArgb(0, 255, 0)
        Else
            uf7.TextBoxStatusSelectIndexes.Text = "Не выбрано"
            uf7.TextBoxStatusSelectIndexes.BackColor = Color.FromArgb(255, 0, 0)
        End If

        RangeOfFactorsLocal = RangeOfFactors
        If RangeOfFactors IsNot Nothing Then
            uf7.TextBoxStatusSelectFactors.Text = "Выбрано"
            uf7.TextBoxStatusSelectFactors.BackColor = Color.FromArgb(0, 255, 0)
        Else
            uf7.TextBoxStatusSelectFactors.Text = "Не выбрано"
            uf7.TextBoxStatusSelectFactors.BackColor = Color.FromArgb(255, 0, 0)
        End If

        RangeOfGroupLocal = RangeOfGroup
        If RangeOfGroup IsNot Nothing Then
            uf7.TextBoxStatusGroupsOfData.Text = "Выбрано"
            uf7.TextBoxStatusGroupsOfData.BackColor = Color.FromArgb(0, 255, 0)
        Else
            uf7.TextBoxStatusGroupsOfData.Text = "Не выбрано"
            uf7.TextBoxStatusGroupsOfData.BackColor = Color.FromArgb(255, 0, 0)
        End If

        RangeOfMarksLocal = RangeOfMarks
        If RangeOfMarks IsNot Nothing Then
            uf7.TextBoxStatusSelectMarksOfData.Text = "Выбрано"
            uf7.TextBoxStatusSelectMarksOfData.BackColor = Color.FromArgb(0, 255, 0)
        Else
            uf7.TextBoxStatusSelectMarksOfData.Text = "Не выбрано"
            uf7.TextBoxStatusSelectMarksOfData.BackColor = Color.FromArgb(255, 0, 0)
        End If

        RangeOfNamesLocal = RangeOfNames
        If RangeOfNames IsNot Nothing Then
            uf7.TextBoxStatusSelectNames.Text = "Выбрано"
            uf7.TextBoxStatusSelectNames.BackColor = Color.FromArgb(0, 255, 0)
        Else
            uf7.TextBoxStatusSelectNames.Text = "Не выбрано"
            uf7.TextBoxStatusSelectNames.BackColor = Color.FromArgb(255, 0, 0)
        End If

        ' The check buttons return to the default colour, removing any colour a previous check
        ' left on them.
        uf7.CommandButtonCheckData.BackColor = SystemColors.Control
        uf7.CommandButtonCheckIndexes.BackColor = SystemColors.Control
        uf7.CommandButtonCheckFactors.BackColor = SystemColors.Control


        ' Form 4 is re-initialised before it is shown, so it reflects the committed ranges rather
        ' than any stale state.
        uf7.Hide()
        InitializeUserForm4()
        uf4.Show()
    End Sub

    Private Sub CommandButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonOK.Click
        '--Для проверки для начала следует составить заново данные
        '----------------------------------------------------------------------

        '-А после проверки придется все исправлять, кроме только что выбранной строки или 
        '--да нет, здесь все ошибки будут в Locals'ах

        If CombinedCorrectOfDataLocal() = False Then
            MsgBox("Данные не согласуются!", vbOKOnly + vbCritical, "Ошибка")
            Exit Sub
        End If

        'ЕСЛИ ВСЕ ХОРОШО, ТО СОХРАНИМ ТО ЧТО НАМ ДАЛИ ПОЛЬЗОВАТЕЛИ
        RangeOfData = RangeOfDataLocal
        RangeOfIndexes = RangeOfIndexesLocal
        RangeOfFactors = RangeOfFactorsLocal
        RangeOfGroup = RangeOfGroupLocal
        RangeOfMarks = RangeOfMarksLocal
        RangeOfNames = RangeOfNamesLocal

        uf7.CommandButtonCheckData.BackColor = SystemColors.Control
        uf7.CommandButtonCheckIndexes.BackColor = SystemColors.Control
        uf7.CommandButtonCheckFactors.BackColor = SystemColors.Control


        If Algorithm = Algorithm_.Algorithm1 Then

            If RangeOfData Is Nothing = False Then
                ' The output sheet is created once, placed after the data sheet, and reused
                ' afterwards. Clearing all its cells stops old results from mixing with new ones.
                If NewWSWithDataForLame Is Nothing Then
                    NewWSWithDataForLame = xlApp.Worksheets.Add(, CurrentWorkSheet)
                End If
                NewWSWithDataForLame.Cells.Clear()
                CurrentWorkSheet.Activate()
                'Arrange
                Dim i As Long
                Dim j As Long
                Dim tmpRangeWithBeginningOfList As Excel.Range
                Dim tmpRange As Excel.Range
                ' When a Mark is set, only the data rows that cross the mark's rows are used.
                ' Intersecting entire rows keeps the data's own columns.
                If Not Mark Is Nothing Then
                    tmpRange = xlApp.Intersect(Mark.rng.EntireRow, RangeOfData)
                Else
                    tmpRange = RangeOfData
                End If
                CurrentWorkSheet.Select()
                tmpRange.Select()
                NewWSWithDataForLame.Select()
                CurrentWorkSheet.Activate()
                ' The copy is pasted with its top-left corner at B6 (row 6, column 2), so rows 1
                ' to 5 and column A stay free.
                tmpRange.Copy()
                NewWSWithDataForLame.Activate()
                NewWSWithDataForLame.Cells(6, 2).Select()
                NewWSWithDataForLame.Paste()
                ' newDataInNewWS is given the same size as the source. For example, a source of 10
                ' rows by 4 columns gives B6:E15.
                newDataInNewWS = xlApp.Range(NewWSWithDataForLame.Cells(6, 2), NewWSWithDataForLame.Cells(6 + CountAllRows(tmpRange) - 1, 2 + CountAllColumns(tmpRange) - 1))
                newDataInNewWS.Select()
                Dim Count As Long
                Count = CountAllColumns(tmpRange)
                CurrentWorkSheet.Activate()

                'Fill identifiers of features
                NewWSWithDataForLame.Cells(5, 2).Value = 1
                NewWSWithDataForLame.Cells(5, 3).Value = 2

                xlApp.Range(NewWSWithDataForLame.Cells(5, 2), NewWSWithDataForLame.Cells(5, 3)).AutoFill(xlApp.Range(NewWSWithDataForLame.Cells(5, 2), NewWSWithDataForLame.Cells(5, 2 + Count - 1)))
                NewWSWithDataForLame.Activate()
                ' Each row of the copy is processed on its own: sort, compact to the left, then
                ' convert to percentages of the row total.
                For i = 1 To CountAllRows(newDataInNewWS)
                    tmpRange = GetRow(newDataInNewWS, i)
                    '(sheet As Worksheet As Range, Key1 As Range, _
                    'Optional Key2 As Range = Nothing, Optional Key3 As Range = Nothing, Optional Order1 As Integer = 1, _
                    'Optional Order2 As Integer = 1, Optional Order3 As Integer = 1, Optional Header As Integer = 1, _
                    'Optional OrderCustom As Integer = 1, Optional MatchCase As Integer = 1, Optional Orienttion As Integer = 1)
                    tmpRange.Sort(tmpRange, 2, , , 1, , 1, 2, 1, False, 2, 1)
                    ' If the first cell's text is empty, the loop scans right to the first
                    ' non-empty cell. It relies on the row holding at least one non-empty cell.
                    If CStr(tmpRange.Cells(1).Value) = "" Then
                        j = 2
                        While CStr(tmpRange.Cells(j).Value) = ""
                            j = j + 1
                        End While
                        ' For example, if cells 1 and 2 are empty, j ends at 3 and the block runs
                        ' from cell 3 to the row's last cell.
                        tmpRangeWithBeginningOfList = xlApp.Range(tmpRange.Cells(j), tmpRange.Cells(tmpRange.Cells.Count))
                    Else
                        tmpRangeWithBeginningOfList = xlApp.Range(tmpRange.Cells(1), tmpRange.Cells(tmpRange.Cells.Count))
                    End If
                    ' Cutting the block to the row's first cell shifts the values left, so the
                    ' list starts at the first column.
                    tmpRangeWithBeginningOfList.Cut(tmpRange.Cells(1))
                    Dim restoreWeightsOfAllMarks As Boolean
                    restoreWeightsOfAllMarks = False
                    Dim sumOfData As Double
                    If Not restoreWeightsOfAllMarks Then
                        ' With restoreWeightsOfAllMarks set to False just above, this branch is
                        ' always taken and the divisor is the sum of the block.
                        sumOfData = xlApp.WorksheetFunction.Sum(tmpRangeWithBeginningOfList)
                    Else
                        sumOfData = tmpRange.Cells(tmpRange.Cells.Count).Value
                    End If
                    ' Each value becomes its percentage of the row sum. For example, 30 and 10 sum
                    ' to 40 and become 75 and 25. The loop stops at the first non-numeric cell,
                    ' which keeps its value.
                    For j = 1 To tmpRangeWithBeginningOfList.Cells.Count
                        If Not IsNumeric(tmpRangeWithBeginningOfList.Cells(j).Value) Then
                            Exit For
                        End If
                        tmpRangeWithBeginningOfList.Cells(j).Value = 100 * (tmpRangeWithBeginningOfList.Cells(j).Value / sumOfData)
                    Next

                Next
            End If
        End If
        uf7.Hide()
        ' Once computation has finished, OK goes to the results form 10 with two group boxes and
        ' two check boxes hidden. Otherwise it returns to form 4.
        If ComputeIsOver = True Then
            FirstInitializeUserForm10()
            InitializeUserForm10()
            uf10.GroupBox2.Visible = False
            uf10.GroupBox3.Visible = False
            uf10.CheckBox1.Visible = False
            uf10.CheckBox2.Visible = False
            uf10.Show()
        Else
            InitializeUserForm4()
            uf4.Show()
        End If
    End Sub

    Private Sub CommandButtonIdetifyGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonIdetifyGroups.Click
        uf7.Hide()
        Dim i As Long
        ' Every existing group name is added to form 14's list, and AddedGroups is reset to
        ' Nothing inside the loop.
        For i = 1 To GetCountGroups()
            uf14.ListBoxGroups.Items.Add(Groups(i - 1).name)
            uf14.AddedGroups = Nothing
        Next
        ' Form 14 is built from RangeOfGroupLocal only while it still holds just its designer
        ' controls. The pick and clear handlers call UninitializeUserForm14, which lets it be
        ' rebuilt for a new range.
        If uf14.Controls.Count = uf14.countControlsInClearForm Then
            InitializeUserForm14(RangeOfGroupLocal, "Выберите группы")
        End If
        uf14.Show()

    End Sub

    Private Sub CommandButtonIdentifyMarks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonIdentifyMarks.Click
        uf7.Hide()
        ' Same rule for form 9: it is built from the mark range only while it has no generated
        ' controls.
        If uf9.Controls.Count = uf9.countControlsInClearForm Then
            InitializeUserForm9(RangeOfMarksLocal, "Выберите метки")
        End If
        uf9.Show()
    End Sub

    Private Sub TextBoxStatusSelectBeginOfData_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxStatusSelectBeginOfData.DoubleClick
        ' Double-clicking a status box shows its range in Excel. The data sheet is activated, the
        ' range is selected and this form is minimised so the selection is visible; nothing
        ' happens when no range is held.
        uf7.TextBoxStatusSelectBeginOfData.SelectAll()
        If RangeOfDataLocal IsNot Nothing Then
            CurrentWorkSheet.Activate()
            RangeOfDataLocal.Select()
            uf7.WindowState = FormWindowState.Minimized
        End If
    End Sub

    Private Sub TextBoxStatusSelectIndexes_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxStatusSelectIndexes.DoubleClick
        ' Same behaviour as the data status box, applied to the index range.
        uf7.TextBoxStatusSelectIndexes.SelectAll()
        If RangeOfIndexesLocal IsNot Nothing Then
            CurrentWorkSheet.Activate()
            RangeOfIndexesLocal.Select()
            uf7.WindowState = FormWindowState.Minimized
        End If
    End Sub

    Private Sub TextBoxStatusSelectFactors_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxStatusSelectFactors.DoubleClick
        ' Same behaviour, applied to the factor range.
        uf7.TextBoxStatusSelectFactors.SelectAll()
        If RangeOfFactorsLocal IsNot Nothing Then
            CurrentWorkSheet.Activate()
            RangeOfFactorsLocal.Select()
            uf7.WindowState = FormWindowState.Minimized
        End If
    End Sub

    Private Sub TextBoxStatusGroupsOfData_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxStatusGroupsOfData.DoubleClick
        ' Same behaviour, applied to the group range.
        uf7.TextBoxStatusGroupsOfData.SelectAll()
        If RangeOfGroupLocal IsNot Nothing Then
            CurrentWorkSheet.Activate()
            RangeOfGroupLocal.Select()
            uf7.WindowState = FormWindowState.Minimized
        End If
    End Sub

    Private Sub TextBoxStatusSelectNames_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxStatusSelectNames.DoubleClick
        ' Same behaviour, applied to the names range.
        uf7.TextBoxStatusSelectNames.SelectAll()
        If RangeOfNamesLocal IsNot Nothing Then
            CurrentWorkSheet.Activate()
            RangeOfNamesLocal.Select()
            uf7.WindowState = FormWindowState.Minimized
        End If
    End Sub

    Private Sub TextBoxStatusSelectMarksOfData_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxStatusSelectMarksOfData.DoubleClick
        ' Same behaviour, applied to the marks range.
        uf7.TextBoxStatusSelectMarksOfData.SelectAll()
        If RangeOfMarksLocal IsNot Nothing Then
            CurrentWorkSheet.Activate()
            RangeOfMarksLocal.Select()
            uf7.WindowState = FormWindowState.Minimized
        End If
    End Sub

    Private Sub CommandButtonCheckData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCheckData.Click
        If RangeOfDataLocal Is Nothing Then
            MsgBox("Не выбрана область данных", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Ошибка")
            Exit Sub
        End If

        'Так как это спрятанный диалог, то надо чтобы он показывался на соответствующей
        'форме, то есть потому что это кнопка проверки данных на форме 3 - то он и будет открываться после формы 3
        uf7.Hide()
        ' Navigation for the check: the progress form opens from form 7, moves on to form 8, and
        ' form 7 is the form after that.
        ParentForm_ = Forms_.UserForm7_
        NextForm_ = Forms_.UserForm8_
        NextNextForm_ = Forms_.UserForm7_
        InitializeUserFormProcess("Проверка данных")
        ' Both cancel flags are reset so a cancel from an earlier run cannot stop this check
        ' straight away.
        BreakCompute = False 'пока ни разу не нажимали кнопку ОТМЕНА в этом случае BreakCompute = False
        BreakFunction = False
        ' The check reads the range to test from RangeOfDataForCheck, and IDOfData records its
        ' kind: 1 here for data, 2 for indexes, 3 for factors.
        RangeOfDataForCheck = RangeOfDataLocal
        IDOfData = 1
        ' A fresh timer ticking every 1000 ms is created and enabled for each check before the
        ' progress form is shown.
        timer1 = New Timer
        timer1.Interval = 1000
        timer1.Enabled = True
        uf7.CommandButtonCheckData.BackColor = SystemColors.Control
        ufp.Show()
    End Sub

    Private Sub CommandButtonCheckIndexes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCheckIndexes.Click
        If RangeOfIndexesLocal Is Nothing Then
            MsgBox("Не выбрана область индексов", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Ошибка")
            Exit Sub
        End If

        uf7.Hide()
        ParentForm_ = Forms_.UserForm7_
        NextForm_ = Forms_.UserForm8_
        NextNextForm_ = Forms_.UserForm7_
        InitializeUserFormProcess("Проверка данных")
        BreakCompute = False 'пока ни разу не нажимали кнопку ОТМЕНА в этом случае BreakCompute = False
        BreakFunction = False
        ' Same setup as the data check, but with the index range and IDOfData = 2.
        RangeOfDataForCheck = RangeOfIndexesLocal
        IDOfData = 2
        timer1 = New Timer
        timer1.Interval = 1000
        timer1.Enabled = True
        ufp.Show()
        uf7.CommandButtonCheckIndexes.BackColor = SystemColors.Control
    End Sub

    Private Sub CommandButtonCheckFactors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCheckFactors.Click
        If RangeOfFactorsLocal Is Nothing Then
            MsgBox("Не выбрана область факторов", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Ошибка")
            Exit Sub
        End If

        uf7.Hide()
        ParentForm_ = Forms_.UserForm7_
        NextForm_ = Forms_.UserForm8_
        NextNextForm_ = Forms_.UserForm7_
        InitializeUserFormProcess("Проверка факторов")
        BreakCompute = False 'пока ни разу не нажимали кнопку ОТМЕНА в этом случае BreakCompute = False
        BreakFunction = False
        ' Same setup, but with the factor range, IDOfData = 3 and the caption "Проверка факторов".
        RangeOfDataForCheck = RangeOfFactorsLocal
        IDOfData = 3
        timer1 = New Timer
        timer1.Interval = 1000
        timer1.Enabled = True
        uf7.CommandButtonCheckFactors.BackColor = SystemColors.Control
        ufp.Show()
    End Sub

    Private Sub UserForm7_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing the window acts like Back and is then cancelled, so the form is only hidden and
        ' unconfirmed picks are dropped.
        CommandButtonBack_Click(Nothing, Nothing)
        e.Cancel = True
    End Sub

    Private Sub CommandButtonSelectMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonSelectMarks.Click
        ' Mark picks follow the group-pick flow: no single-cell test, only the same-sheet rule.
        If CurrentWorkSheet Is Nothing Then CurrentWorkSheet = xlApp.ActiveSheet
        If xlApp.ActiveSheet IsNot CurrentWorkSheet Then
            MsgBox("Выделите элементы группировки в листе с данными!", vbOKOnly + vbCritical, "Ошибка")
            CurrentWorkSheet.Activate()
            Exit Sub
        End If
        RangeOfMarksLocal = xlApp.Selection
        ' A new mark range removes the existing mark columns, the current mark and form 9's built
        ' controls, so marks have to be identified again.
        RemoveMarkColumns()
        RemoveMark()
        UninitializeUserForm9()
        uf7.TextBoxStatusSelectMarksOfData.Text = "Выбрано"
        uf7.TextBoxStatusSelectMarksOfData.BackColor = Color.FromArgb(0, 255, 0)
        uf7.CommandButtonIdentifyMarks.Enabled = True
    End Sub

    Private Sub CommandButtonClearMarks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonClearMarks.Click
        uf7.TextBoxStatusSelectMarksOfData.Text = "Не выбрано"
        uf7.TextBoxStatusSelectMarksOfData.BackColor = Color.FromArgb(255, 0, 0)
        RangeOfMarksLocal = Nothing
        uf7.CommandButtonIdentifyMarks.Enabled = False
        ' Clearing marks removes the same derived state as picking a new mark range, then disables
        ' the identify button.
        RemoveMarkColumns()
        RemoveMark()
        UninitializeUserForm9()
    End Sub
End Class
