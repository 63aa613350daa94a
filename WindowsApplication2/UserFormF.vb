' Runs a pairwise variance comparison (Excel's F-test) on groups of rows in the result worksheet.
' The user picks two groups in the combo boxes and adds the pair; the pair goes into the list box
' and into the GroupsForDA array. On OK, each stored pair is tested. A block with names,
' statistics, threshold and verdict goes to a summary sheet. Pairs judged indistinguishable also
' get a new sheet holding both groups' rows. The handlers work on the shared uff instance and on
' module-level Excel objects (xlApp, resultWorkSheet, WSResultDA, firstEmptyRowWSResultDA), so
' they assume uff is this form.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Core
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Public Class UserFormF
    Inherits System.Windows.Forms.Form
#Region "Вспомагательный класс"
    ''' <summary>
    ''' One selected pair: the two group names and the list-box index returned when it was added; id
    ''' = -1 marks a freed slot that AddGroupForDA can reuse.
    ''' </summary>
    Private Class PairString
        Public str_1 As String
        Public str_2 As String
        Public id As Long
    End Class
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Удаление участника в теста Фишера"
    ''' <summary>
    ''' Nothing until the first pair is added, and set back to Nothing after an analysis run or when
    ''' leaving the form. Deleting a pair only blanks its slot, so the array never shrinks while the
    ''' form is in use.
    ''' </summary>
    Private GroupsForDA() As PairString

    ' Подпрограмма добавления участника в список сравниваемых групп
    ' str-имя группы для добавления
    ' id - индекс участника в массиве Groups структуры Participants
    '       если -1, то будет автоматически выставлен
    Private Function AddGroupForDA(ByVal id As Long, ByVal str_1 As String, ByVal str_2 As String) As Boolean
        Dim newIndex As Long

        newIndex = -1

        ' Если существует уже массив с сравниваемыми группами
        If Not GroupsForDA Is Nothing Then

            'то ищем в нем свободное место

            newIndex = -1

            ' Linear scan from the start, so the lowest freed index is always chosen.
            For i As Long = 1 To GroupsForDA.GetLength(0)
                If GroupsForDA(i - 1).id = -1 Then
                    newIndex = i - 1
                    Exit For
                End If
            Next

            ' если его нет, то расширяем массив Результатов на 1
            If newIndex = -1 Then
                ' до расширения массива - последний его индекс
                ReDim Preserve GroupsForDA(GroupsForDA.GetLength(0))
                ' ReDim Preserve to an upper bound equal to the old length adds exactly one
                ' element (length 3 gives upper bound 3, so four elements); the new element is
                ' Nothing, hence the New on the next line.
                newIndex = GroupsForDA.GetLength(0) - 1
                GroupsForDA(newIndex) = New PairString()
            End If
        Else
            ' First pair: a one-element array, created fresh because GroupsForDA was Nothing.
            ReDim GroupsForDA(0)
            newIndex = 0
            GroupsForDA(newIndex) = New PairString()
        End If

        ' The id is only compared with -1 elsewhere in this class, so any non-negative value marks
        ' the slot as in use.
        GroupsForDA(newIndex).id = id
        GroupsForDA(newIndex).str_1 = str_1
        GroupsForDA(newIndex).str_2 = str_2

    End Function

    ' Подпрограмма удаления(инициализации) группы из списка сравниваемых
    ' str: имя удаляемой группы
    Private Function DeleteGroupForDA(ByVal str As String) As Boolean
        ' если этот массив не был инициируем, то выходим
        If GroupsForDA Is Nothing Then
            Return False
        End If

        ' если был, то удаляем из него строку
        For i As Long = 1 To GroupsForDA.GetLength(0)
            ' Matches on "name1-name2", the same text CommandButtonAdd_Click puts in the list box.
            ' Only the first match is freed, so two identical pairs need two deletions.
            If GroupsForDA(i - 1).str_1 + "-" + GroupsForDA(i - 1).str_2 = str Then
                GroupsForDA(i - 1).id = -1
                GroupsForDA(i - 1).str_1 = Nothing
                GroupsForDA(i - 1).str_2 = Nothing
                Return True
            End If
        Next
    End Function

#End Region

#Region "Нажатие на Завершить работу в Результаты ДА"
    ''' <summary>
    ''' Confirms before quitting: Yes closes the other forms, hides this one, quits Excel and exits
    ''' the application; No leaves everything as it was.
    ''' </summary>
    Private Sub CommandButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCancel.Click
        Dim result As DialogResult

        result = MsgBox("Вы действительно хотите завершить" & vbNewLine & "работу с приложением?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Завершение работы")

        If result = Windows.Forms.DialogResult.Yes Then
            UnloadAllFormsExcept(Forms_.UserFormF_)

            uff.Hide()
            uff.Finalize()
            xlApp.Quit()
            Application.Exit()
        ElseIf result = Windows.Forms.DialogResult.No Then
            ' ничего не делаем
            Return
        Else
            MsgBox("Ошибка программы", MsgBoxStyle.Critical, "Ошибка")
        End If
    End Sub

    ''' <summary>
    ''' Closing is always cancelled and routed through the confirmation. If the user answers Yes,
    ''' Application.Exit still ends the program; No keeps the form open.
    ''' </summary>
    Private Sub UserFormF_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        CommandButtonCancel_Click(Nothing, Nothing)
        e.Cancel = True
    End Sub

#End Region

#Region "Добавление пары в список Дисперстного анализа"

    ''' <summary>
    ''' Needs a selection in both combo boxes. Items.Add returns the new item's index, which is
    ''' stored as the pair's id.
    ''' </summary>
    Private Sub CommandButtonAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonAdd.Click
        Dim result As Long

        If uff.ComboBoxGroup1.SelectedIndex = -1 Or uff.ComboBoxGroup2.SelectedIndex = -1 Then
            Exit Sub
        End If

        result = uff.ListBoxGroups.Items.Add(CStr(uff.ComboBoxGroup1.SelectedItem) + "-" + CStr(uff.ComboBoxGroup2.SelectedItem))

        AddGroupForDA(result, uff.ComboBoxGroup1.SelectedItem, uff.ComboBoxGroup2.SelectedItem)
        uff.ComboBoxGroup1.Text = ""
        uff.ComboBoxGroup2.Text = ""

    End Sub

#End Region

#Region "Выполнение анализа по попарному сравнению групп"

    ''' <summary>
    ''' Nothing happens until at least one pair has been added.
    ''' </summary>
    Private Sub CommandButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonOK.Click
        If GroupsForDA Is Nothing Then
            Exit Sub
        End If

        If GroupsForDA.GetLength(0) = 0 Then
            Exit Sub
        End If

        Dim offSetResult As Long
        Dim FBORes As Double
        Dim index1 As Long
        Dim index2 As Long

        Dim firstRange As Excel.Range
        Dim secondRange As Excel.Range

        Dim firstRangeNames As Excel.Range
        Dim secondRangeNames As Excel.Range

        Dim resultRangeForName As Excel.Range
        Dim namesOfColumnsRange As Excel.Range

        Dim newWSForRes As Excel.Worksheet

        Dim resultString As String

        Dim noupdate As Boolean

        Dim alpha As Double


        ' When the progress form is not already showing, this run owns it. It hides this form,
        ' starts progress here, and at the end closes progress and shows uf11. If progress was
        ' already visible, neither is done.
        noupdate = False
        If ufp.Visible = False Then
            noupdate = True
            uff.Hide()
            BeginUFP(Date.Now, 100, 1)
            ufp.Refresh()
        End If

        ' Очищаем струтуру для хранения выбранных групп
        uff.ComboBoxGroup1.Text = ""
        uff.ComboBoxGroup2.Text = ""
        uff.ListBoxGroups.Items.Clear()


        ' Column of the tested values: the data column just after the name columns. Example: 5
        ' used columns and 2 data columns give 1 + 5 - 2 + 1 = 5, so the names span columns 2 to
        ' 4.
        offSetResult = 1 + CountAllColumns(NewWSWithDataForLame.UsedRange) - CountAllColumns(newDataInNewWS) + 1

        ' The threshold falls back to 0.05 for non-numeric text; the 0–1 range is only signalled
        ' by the text box colour, not enforced here.
        If IsNumeric(uff.TextBoxFisher.Text) Then
            alpha = CDbl(uff.TextBoxFisher.Text)
        Else
            alpha = 0.05
        End If
        ' Progress counts every slot, freed ones included, because UpdateUFP runs once per slot
        ' before the id check.
        InitUFP(Nothing, GroupsForDA.GetLength(0))

        ' The summary sheet is created once and reused by later runs, which keep appending below
        ' firstEmptyRowWSResultDA. A failure to add or rename it is swallowed.
        If WSResultDA Is Nothing Then
            Try
                WSResultDA = resultWorkBook.Sheets.Add
                WSResultDA.Name = "Резюме"
                firstEmptyRowWSResultDA = 1
            Catch
            End Try
        End If

        resultString = "Результаты Дисперсионного анализа" + vbLf + vbLf

        ' дял всех пар выбранных групп 
        For i As Long = 1 To GroupsForDA.GetLength(0)
            UpdateUFP()

            ' если участник не "пустой", то делаем по нему запись, т.е., элемент массива Id<>-1
            If GroupsForDA(i - 1).id <> -1 Then
                ' получили индекс в "массиве участников" Groups
                ' внимание! (+1) - потому, что Groups_ начинается с 0, а firstRowForGroups - с 1
                index1 = CheckGroup(GroupsForDA(i - 1).str_1) + 1
                index2 = CheckGroup(GroupsForDA(i - 1).str_2) + 1

                ' A row index of -1 means the group has no rows; the pair is then skipped with no
                ' output at all.
                If firstGroupRows(index1 - 1) <> -1 Then
                    firstRange = resultWorkSheet.Application.Range(resultWorkSheet.Cells(firstGroupRows(index1 - 1), offSetResult), resultWorkSheet.Cells(lastGroupRows(index1 - 1), offSetResult))
                    resultWorkSheet.Activate()
                    firstRange.Select()
                    firstRangeNames = resultWorkSheet.Application.Range(resultWorkSheet.Cells(firstGroupRows(index1 - 1), 2), resultWorkSheet.Cells(lastGroupRows(index1 - 1), offSetResult - 1))

                    If firstGroupRows(index2 - 1) <> -1 Then
                        secondRange = resultWorkSheet.Application.Range(resultWorkSheet.Cells(firstGroupRows(index2 - 1), offSetResult), resultWorkSheet.Cells(lastGroupRows(index2 - 1), offSetResult))
                        secondRange.Select()

                        secondRangeNames = resultWorkSheet.Application.Range(resultWorkSheet.Cells(firstGroupRows(index2 - 1), 2), resultWorkSheet.Cells(lastGroupRows(index2 - 1), offSetResult - 1))

                        ' Row-1 header cells: the tested column's header and the name columns'
                        ' headers, copied to the new sheet later.
                        resultRangeForName = resultWorkSheet.Application.Range(resultWorkSheet.Cells(1, offSetResult), resultWorkSheet.Cells(1, offSetResult))
                        namesOfColumnsRange = resultWorkSheet.Application.Range(resultWorkSheet.Cells(1, 2), resultWorkSheet.Cells(1, offSetResult - 1))


                        resultString += "Группа " + Groups(index1 - 1).name + "- - -Группа " + Groups(index2 - 1).name + vbLf

                        Try
                            ' FTest gives the two-tailed probability that the two ranges'
                            ' variances do not differ significantly. If Excel raises an error,
                            ' FBORes becomes -1, which the verdict branch below treats as an
                            ' error.
                            FBORes = xlApp.WorksheetFunction.FTest(firstRange, secondRange)
                            resultString += "Достигнутый уровень значимости: " + CStr(FBORes) + vbLf

                            WSResultDA.Activate()
                            WSResultDA.Cells(firstEmptyRowWSResultDA + 7, 2).Value = FBORes
                        Catch
                            FBORes = -1
                            resultString += "Достигнутый уровень значимости: ОШИБКА" + vbLf
                            WSResultDA.Activate()
                            WSResultDA.Cells(firstEmptyRowWSResultDA + 7, 2).Value = "ОШИБКА"
                        End Try
                        ' вывод A
                        WSResultDA.Activate()
                        ' Block layout from start row r: names on r, statistics from r+1,
                        ' threshold on r+6, p-value on r+7, verdict on r+8, next block at r+10.
                        ' Example: r = 1 gives threshold row 7, p-value row 8, verdict row 9, next
                        ' block row 11.
                        WSResultDA.Cells(firstEmptyRowWSResultDA, 2).Value = "Группа " + Groups(index1 - 1).name
                        WSResultDA.Cells(firstEmptyRowWSResultDA, 3).Value = "Группа " + Groups(index2 - 1).name
                        ' вывод B
                        PrintStat(WSResultDA, secondRange, firstEmptyRowWSResultDA + 1, 2)
                        PrintStat(WSResultDA, firstRange, firstEmptyRowWSResultDA + 1, 1)

                        firstEmptyRowWSResultDA += 1 + 5

                        WSResultDA.Cells(firstEmptyRowWSResultDA, 1).Value = "Заданный порог"
                        WSResultDA.Cells(firstEmptyRowWSResultDA + 1, 1).Value = "Полученный порог"


                        WSResultDA.Cells(firstEmptyRowWSResultDA, 2).Value = alpha

                        firstEmptyRowWSResultDA += 1 + 1

                        WSResultDA.Cells(firstEmptyRowWSResultDA, 1).Value = "Результат"
                        ' если порог больше,то гипотезу принимаем 
                        If FBORes >= alpha Then
                            resultString += "Результат: Группы НЕРАЗЛИЧИМЫ "
                            ' New sheet layout: row 1 holds headers, the first group starts at row
                            ' 2 and the second at row n1 + 2. Column 1 of each group's first row
                            ' gets its label.
                            newWSForRes = resultWorkBook.Sheets.Add

                            firstRangeNames.Copy()
                            newWSForRes.Cells(2, 2).Select()
                            newWSForRes.Paste()


                            ' потому, что вставка 2 раз на новый лист, пододвигает весь диапазон назад
                            firstRange.Copy()
                            ' Values go right after the pasted name columns, so their column is 2
                            ' plus the number of name columns.
                            newWSForRes.Cells(2, 2 + CountAllColumns(firstRangeNames)).Select()
                            newWSForRes.Paste()

                            newWSForRes.Cells(2, 1).Value = "Группа " + Groups(index1 - 1).name
                            resultRangeForName.Copy()
                            newWSForRes.Cells(1, 2 + CountAllColumns(firstRangeNames)).Select()
                            newWSForRes.Paste()

                            namesOfColumnsRange.Copy()
                            newWSForRes.Cells(1, 2).Select()
                            newWSForRes.Paste()


                            secondRangeNames.Copy()
                            newWSForRes.Cells(CountAllRows(firstRange) + 1 + 1, 2).Select()
                            newWSForRes.Paste()

                            ' потому, что вставка 2 раз на новый лист, пододвигает весь диапазон назад
                            secondRange.Copy()
                            newWSForRes.Cells(CountAllRows(firstRange) + 1 + 1, 2 + CountAllColumns(secondRangeNames)).Select()
                            newWSForRes.Paste()

                            newWSForRes.Cells(CountAllRows(firstRange) + 1 + 1, 1).Value = "Группа " + Groups(index2 - 1).name
                            ' Statistics over the combined value column. Example: groups of 4 and
                            ' 3 rows give data rows 2 to 8 and output from row 9, column 1.
                            PrintStat(newWSForRes, xlApp.Range(newWSForRes.Cells(2, 2 + CountAllColumns(firstRangeNames)), newWSForRes.Cells(2 + CountAllRows(firstRangeNames) + CountAllRows(secondRangeNames) - 1, 2 + CountAllColumns(firstRangeNames))), 2 + CountAllRows(firstRangeNames) + CountAllRows(secondRangeNames), 1)

                            WSResultDA.Cells(firstEmptyRowWSResultDA, 2).Value = "НЕРАЗЛИЧИМЫ"
                            Try
                                ' Excel rejects a name that is too long or already used; the error
                                ' is ignored and the default name Excel gave the sheet is what
                                ' gets reported.
                                newWSForRes.Name = "Гр. " + Groups(index1 - 1).name _
                                    + Groups(index2 - 1).name
                            Catch
                            End Try
                            WSResultDA.Cells(firstEmptyRowWSResultDA, 3).Value = "Лист " + newWSForRes.Name
                            resultString += "(лист " + newWSForRes.Name + ")" + vbLf + vbLf

                            ' во всех остальных случаях гипотезу отвергаем
                        ElseIf FBORes = -1 Then
                            resultString += "Результат: Сравнение НЕВОЗМОЖНО" + vbLf + vbLf
                            WSResultDA.Cells(firstEmptyRowWSResultDA, 2).Value = "ОШИБКА"
                        Else
                            resultString += "Результат: Группы РАЗЛИЧИМЫ" + vbLf + vbLf
                            WSResultDA.Cells(firstEmptyRowWSResultDA, 2).Value = "РАЗЛИЧИМЫ"
                        End If
                        firstEmptyRowWSResultDA += 1 + 1

                        ' Autofit columns A–C of the summary after each pair so the labels and
                        ' sheet names stay readable.
                        WSResultDA.Cells(1, 1).EntireColumn.AutoFit()
                        WSResultDA.Cells(1, 2).EntireColumn.AutoFit()
                        WSResultDA.Cells(1, 3).EntireColumn.AutoFit()
                    End If
                End If
            End If
        Next

        uf11.Text = "Результаты ДА"
        uf11.RichTextBoxStatusMore.Text = resultString

        ' Records this form in NextForm_ and relabels uf11's button before uf11 is shown.
        NextForm_ = Forms_.UserFormF_

        uf11.CommandButtonOK.Text = "Вернуться"

        ' The pair list is emptied after a run, matching the list box cleared above, so a new run
        ' needs new pairs.
        GroupsForDA = Nothing
        GroupsForDA = Nothing

        If noupdate Then
            EndUFP()
            uf11.Show()
        End If
    End Sub

#End Region

#Region "Градуировка"

    ''' <summary>
    ''' Switches to the calibration algorithm, initialises uf7_10 and shows it with Back visible.
    ''' The current pair selection is dropped.
    ''' </summary>
    Private Sub CommandButtonProblem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonProblem3.Click
        Algorithm = Algorithm_.Algorithm3_1

        InitializeForms.FirstInitializeUserForm7_10()
        InitializeForms.InitializeUserForm7_10()

        uff.Hide()

        uff.ComboBoxGroup1.Text = ""
        uff.ComboBoxGroup2.Text = ""
        uff.ListBoxGroups.Items.Clear()

        ' Очищаем хранилище групп для Дисперсионного анализа
        GroupsForDA = Nothing
        GroupsForDA = Nothing

        ' Следующая форма - не форма с выбором алгоритма
        uf7_10.CommandButtonBack.Visible = True
        uf7_10.Show()

    End Sub

#End Region

#Region "Нажатие на  Удалить в Результатах ДА"

    ''' <summary>
    ''' The index and text are read before removal; the text is what DeleteGroupForDA matches on.
    ''' </summary>
    Private Sub CommandButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonDelete.Click
        Dim ind As Long
        Dim str As String

        ind = uff.ListBoxGroups.SelectedIndex

        str = uff.ListBoxGroups.SelectedItem

        If ind = -1 Then Exit Sub

        ' Удаляем ячейки
        uff.ListBoxGroups.Items.RemoveAt(ind)

        DeleteGroupForDA(str)

    End Sub

#End Region

#Region "Выполнение процедуры Назад в 2-ух Результаты ДА"

    ''' <summary>
    ''' Closes any second Excel instance without saving, ignoring errors such as none running. It
    ''' then starts a fresh hidden one.
    ''' </summary>
    Private Sub CommandButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonBack.Click

        Try
            xlApp2.ActiveWindow.Close(False)
            xlApp2.Quit()
        Catch
        End Try
        xlApp2 = Nothing

        Dim macrosPath As String
        macrosPath = System.AppDomain.CurrentDomain.BaseDirectory + "alg_1.xls"

        If (xlApp2 Is Nothing) Then
            xlApp2 = New Excel.ApplicationClass
        End If

        xlApp2.Visible = False

        ' Opens alg_1.xls from the application folder; the final True is
        ' IgnoreReadOnlyRecommended. The Solver add-in's Auto_Open macro is then run from Excel's
        ' own Library folder to load the add-in.
        oExcelWorkbook = xlApp2.Workbooks.Open(macrosPath, False, False, , , , True)
        macrosPath = "'" + xlApp2.Path + "\Library\SOLVER\SOLVER.xla'!Auto_Open"
        xlApp2.Run(macrosPath)

        CurrentWorkSheet.Activate()

        uff.Hide()

        uff.ComboBoxGroup1.Text = ""
        uff.ComboBoxGroup2.Text = ""
        uff.ListBoxGroups.Items.Clear()
        ' Unlike the other exits, this also empties both combo lists. It also drops WSResultDA, so
        ' the next analysis creates a new summary sheet.
        uff.ComboBoxGroup1.Items.Clear()
        uff.ComboBoxGroup2.Items.Clear()

        WSResultDA = Nothing

        GroupsForDA = Nothing
        GroupsForDA = Nothing

        'уходим назад в 4-7
        CurrentWorkSheet.Activate()
        RangeOfDataLocal.Select()

        ' Progress is sized by the data's row count while uf4_7's handler runs the data selection
        ' again.
        BeginUFP(Date.Now, CountAllRows(newDataInNewWS), 1)
        uf4_7.CommandButtonSelectBeginOfData_Click(Nothing, Nothing)
        EndUFP()

        uf4_7.Show()
        ' Toggling TopMost brings uf4_7 to the front without leaving it pinned above other
        ' windows.
        uf4_7.TopMost = True
        uf4_7.TopMost = False

    End Sub
#End Region

#Region "Изменение текста в TextBoxFisher"
    ''' <summary>
    ''' Red means non-numeric or outside 0–1, green means a usable threshold. The uff check covers
    ''' the handler running while uff is still Nothing, for example while InitializeComponent sets
    ''' the initial text.
    ''' </summary>
    Private Sub TextBoxFisher_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxFisher.TextChanged
        If uff Is Nothing Then
            Return
        End If

        If IsNumeric(uff.TextBoxFisher.Text) = True Then
            If CDbl(uff.TextBoxFisher.Text) < 0 Or CDbl(uff.TextBoxFisher.Text) > 1 Then
                uff.TextBoxFisher.BackColor = Color.FromArgb(255, 0, 0)
            Else
                uff.TextBoxFisher.BackColor = Color.FromArgb(0, 255, 0)
            End If

        Else
            uff.TextBoxFisher.BackColor = Color.FromArgb(255, 0, 0)
        End If

    End Sub
#End Region

    Private Sub ListBoxGroups_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxGroups.SelectedIndexChanged

    End Sub

#Region "Двойной щелчок по TextBoxFisher"
    ''' <summary>
    ''' Normalises a numeric entry by a round trip through Double, using the current culture.
    ''' Example: "0.050" becomes "0.05" where the decimal separator is a point.
    ''' </summary>
    Private Sub TextBoxFisher_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxFisher.DoubleClick
        If uff Is Nothing Then
            Return
        End If

        If uff.TextBoxFisher.Text Is Nothing Then
            Return
        End If

        If IsNumeric(uff.TextBoxFisher.Text) Then
            uff.TextBoxFisher.Text = CStr(CDbl(uff.TextBoxFisher.Text))
        End If

    End Sub
#End Region

End Class
