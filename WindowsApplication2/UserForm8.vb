' Drives the wizard page where the user steps through the non-numeric cells found in the data,
' selects each one in Excel, and marks single cells or all of them as ignored. The navigation
' buttons move CurrentBadCell through PrevBadCell and NextBadCell, wrapping at either end. The two
' ignore check boxes write flags through SetAllIgnoreBadCellsValueOne and
' SetAllIgnoreBadCellsValueAll and keep CountRealBadCells in step. Every handler works on the
' shared uf8 instance and IDOfData, and the page is left through Back, Next or a confirmed quit
' that also closes Excel.
Option Explicit On 
Imports Microsoft.Office.Core
Imports VBIDE

''' <summary>
''' Wizard step that lists the non-numeric cells in the data. CurrentBadCell is a 1-based index into
''' GetBadCells(IDOfData), and CountRealBadCells counts the cells neither ignored nor numeric yet.
''' </summary>
Public Class UserForm8

#Region "Form events"

    ''' <summary>
    ''' When PrevBadCell returns -1 there is no earlier bad cell, so the index wraps to the last
    ''' one. For example, with 5 bad cells CurrentBadCell becomes 5 and that cell is selected.
    ''' </summary>
    Private Sub CommandButtonPrevBadCell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonPrevBadCell.Click
        uf8.CheckBoxIgnoreCurrentCell.Enabled = True
        Dim x As Long
        Dim bc As Excel.Range
        x = PrevBadCell(IDOfData)
        bc = GetBadCells(IDOfData)
        If x = -1 Then
            CurrentBadCell = bc.Count
            MsgBox("Дальше нет нецифровых ячеек, найденных в ходе проверки данных. Нажмите кнопку <<Предыдущая>>, чтобы начать поиск с конца, или кнопку <<Проверить>> на вкладке <<Все данные>>, чтобы заново проверить данные на наличие нецифровых данных", vbInformation, _
            "Нецифровые данные")
        Else
            CurrentBadCell = x
        End If
        GetCellFromRangeByNum(bc, _
        CurrentBadCell).Select()
        ' The ignore check box handler returns at once while this flag is True, so clearing it
        ' after a move lets that box act on the newly selected cell.
        DontClickOnCheckBoxIgnoreCurrentCell = False
    End Sub


    ''' <summary>
    ''' Mirrors the previous-cell handler, but a -1 from NextBadCell wraps the index to 1, the first
    ''' bad cell.
    ''' </summary>
    Private Sub CommandButtonNextBadCell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonNextBadCell.Click
        uf8.CheckBoxIgnoreCurrentCell.Enabled = True
        Dim x As Long
        Dim bc As Excel.Range
        x = NextBadCell(IDOfData)
        If x = -1 Then
            CurrentBadCell = 1
            MsgBox("Дальше нет нецифровых ячеек, найденных в ходе проверки данных. Нажмите кнопку <<Следующая>>, чтобы начать поиск с начала, или кнопку <<Проверить>> на вкладке <<Все данные>>, чтобы заново проверить данные на наличие нецифровых данных", vbInformation, _
            "Нецифровые данные")
        Else
            CurrentBadCell = x
        End If
        bc = GetBadCells(IDOfData)
        GetCellFromRangeByNum(bc, _
        CurrentBadCell).Select()
        DontClickOnCheckBoxIgnoreCurrentCell = False
    End Sub


    Private Sub CheckBoxIgnoreCurrentCell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxIgnoreCurrentCell.Click
        ' The range is fetched before the guard and is only used when the box is unchecked.
        Dim bc As Excel.Range = GetBadCells(IDOfData)
        If DontClickOnCheckBoxIgnoreCurrentCell = True Then
            Exit Sub
        End If
        If uf8.CheckBoxIgnoreCurrentCell.Checked = True Then
            SetAllIgnoreBadCellsValueOne(IDOfData, CurrentBadCell, True)
            ' The count is taken afresh from the flags and the sheet, so cells fixed meanwhile or
            ' toggled before are counted once.
            recalculateRealBadCells(IDOfData)
            uf8.TextBoxCurrentCell.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
            If CountRealBadCells = 0S Then
                ' Setting Checked does not raise Click, so the all-data handler is called by hand.
                uf8.CheckBoxIgnoreAllData.Checked = True
                uf8.CheckBoxIgnoreAllData_Click(Nothing, Nothing)
            End If
        Else
            ' Unchecking one cell while all data is ignored first runs the all-data handler. That
            ' handler clears every cell's flag, not just this one, so the recalculation below sets
            ' the final count.
            If uf8.CheckBoxIgnoreAllData.Checked = True Then
                uf8.CheckBoxIgnoreAllData.Checked = False
                uf8.CheckBoxIgnoreAllData_Click(Nothing, Nothing)
            End If
            SetAllIgnoreBadCellsValueOne(IDOfData, CurrentBadCell, False)
            ' The colour shows whether the cell now holds a number. A cell corrected on the sheet
            ' turns green even though it is no longer ignored.
            If IsNumeric(GetCellFromRangeByNum(bc, _
            CurrentBadCell).value) = True Then
                uf8.TextBoxCurrentCell.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
            Else
                uf8.TextBoxCurrentCell.BackColor = System.Drawing.Color.FromArgb(255, 0, 0)
            End If
            recalculateRealBadCells(IDOfData)
        End If
    End Sub


    Private Sub CommandButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCancel.Click
        Dim res
        ' A Yes answer tears the program down and No keeps the page open. Any other answer is
        ' reported as a program error.
        res = QuitMessage()
        If res = vbYes Then
            ' Other forms are unloaded and this one is hidden and uninitialized before Excel is
            ' quit and the application exits.
            UnloadAllFormsExcept(Forms_.UserForm8_)
            uf8.Hide()
            InitializeForms.UnInitializeUserForm8()
            uf8.Finalize()
            xlApp.Quit()
            Application.Exit()
        ElseIf res = vbNo Then
            Exit Sub
        Else
            MsgBox("Ошибка программы", vbCritical, "Ошибка")
        End If
    End Sub


    Private Sub MultiPageBadData_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiPageBadData.SelectedIndexChanged
        ' Switching tabs refreshes the page's controls from the shared state.
        InitializeForms.UpdateUserForm8()
    End Sub


    Private Sub CheckBoxIgnoreAllData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxIgnoreAllData.Click
        Dim bc As Excel.Range = GetBadCells(IDOfData)
        If uf8.CheckBoxIgnoreAllData.Checked = True Then
            SetAllIgnoreBadCellsValueAll(IDOfData, True)
            ' The count is set to zero directly rather than recalculated, and Next is enabled only
            ' in this branch.
            CountRealBadCells = 0S
            uf8.TextBoxAllData.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
            uf8.CommandButtonNext.Enabled = True
        Else
            SetAllIgnoreBadCellsValueAll(IDOfData, False)
            ' Every cell in the bad range counts again, even ones fixed meanwhile. For example, 7
            ' bad cells give a count of 7.
            CountRealBadCells = bc.Cells.Count
            uf8.TextBoxAllData.BackColor = System.Drawing.Color.FromArgb(255, 0, 0)
            uf8.CommandButtonNext.Enabled = False
        End If
    End Sub


    Private Sub CommandButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonBack.Click
        uf8.Hide()
        ' The page is uninitialized before the previous step is rebuilt and shown.
        InitializeForms.UnInitializeUserForm8()
        InitializeForms.InitializeUserForm4()
        uf4.Show()
    End Sub


    Private Sub CommandButtonCheckData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCheckData.Click
        MsgBox("FIXME" & vbLf & " Нажмите отмена и проверьте данные заново." & vbLf & "FIXME")
    End Sub


    Private Sub CommandButtonNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonNext.Click
        uf8.Hide()
        ' ParentForm_ selects which wizard form follows this step.
        InitializeForms.InitializeUserForm(ParentForm_)
        Forms(ParentForm_).Show()
    End Sub


    Private Sub UserForm8_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Closing goes through the quit confirmation, and cancelling the close keeps the form
        ' alive if the user answers No.
        CommandButtonCancel_Click(Nothing, Nothing)
        e.Cancel = True
    End Sub


#End Region

    Private Sub UserForm8_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
