' Prepares and refreshes the program's WinForms dialogs against a running Excel instance, through
' shared state on compute: the Excel application, the current workbook and sheet, the selected
' ranges, the chosen algorithm and the form instances. InitializeForm and InitializeUserForm
' dispatch by form id. For most forms, a FirstInitialize routine runs once to attach Excel event
' handlers, lay out group boxes or record a baseline control count. An Initialize routine then
' sets enabled states and list contents, an Update routine recomputes labels, and an UnInitialize
' routine detaches handlers or removes controls added at run time. InitializeUserForm21 opens the
' chosen workbook and routes to uf7_10 or uf4_7 by algorithm. Column scans for distinct values
' feed the mark and group forms, and NumData and CheckRow count rows that pass thresholds read
' from uf4 or uf4_7.
Partial Module InitializeForms

    '------------------------ InitializeUserFormX -----------------------------
    Public Sub InitializeUserForm(ByVal uf As compute.Forms_)
        ' Only UserForm7_ does anything here; every other form id falls through with no effect.
        If uf = compute.Forms_.UserForm7_ Then
            InitializeUserForm7()
        End If
    End Sub

    '--------------------------- InitializeUserForm2 --------------------------
    Public Sub InitializeUserForm2()
        compute.uf2.CommandButtonNext.Focus()
    End Sub

    '------------------------- InitializeUserForm21 ---------------------------
    Public Sub InitializeUserForm21()

        Dim OpenDialog As New OpenFileDialog()
        OpenDialog.Multiselect = False
        OpenDialog.ReadOnlyChecked = False
        OpenDialog.CheckFileExists = True              'Проверяет наличие файла
        OpenDialog.CheckPathExists = True              'Проверяет наличие пути
        OpenDialog.Title = "Выберите файл для анализа"
        OpenDialog.ShowHelp = False

        Dim FileName
        ' The wait form is hidden so it does not cover Excel's own file dialog, and it is shown
        ' again while the workbook loads.
        compute.wait.Hide()
        ' Excel's GetOpenFilename returns the chosen path as a String, or the Boolean False when
        ' the user cancels, so FileName is left untyped and the VarType test below tells the two
        ' apart; the second argument picks the first filter entry and the last keeps the choice to
        ' one file.
        FileName = compute.xlApp.GetOpenFilename(, 1, , , False)


        ' получим имя открытого файла:
        compute.wait.Show()
        compute.wait.Refresh()
        If VarType(FileName) = vbString Then
            compute.OpenedFile = FileName

            ' источник данных
            compute.CurrentWorkBook = compute.xlApp.Workbooks.Open(FileName)
            ' A new workbook has no data sheet yet; the first range chosen in it sets one.
            compute.CurrentWorkSheet = Nothing
            ' Excel is made visible and the new workbook activated so the user can select ranges
            ' in it while the next dialog is open.
            compute.CurrentWorkBook.Application.Visible = True
            compute.CurrentWorkBook.Activate()
            compute.wait.Hide()


            ' The three Algorithm3_* variants share uf7_10, whose one-time setup must run before
            ' its per-show refresh; every other algorithm goes to uf4_7.
            If compute.Algorithm = compute.Algorithm_.Algorithm3_3 Or compute.Algorithm = compute.Algorithm_.Algorithm3_2 Or compute.Algorithm = compute.Algorithm_.Algorithm3_1 Then
                FirstInitializeUserForm7_10()
                InitializeUserForm7_10()
                compute.uf7_10.Show()
                ' Setting TopMost on and straight off raises the dialog above the Excel window
                ' without leaving it pinned on top.
                compute.uf7_10.TopMost = True
                compute.uf7_10.TopMost = False
            Else

                InitializeUserForm4_7()
                compute.uf4_7.Show()
                compute.uf4_7.TopMost = True
                compute.uf4_7.TopMost = False
            End If

        Else
            ' On cancel nothing is opened, CurrentWorkBook and OpenedFile keep their previous
            ' values, and control returns to uf1.
            compute.wait.Hide()
            compute.uf1.Show()
            compute.uf1.TopMost = True
            compute.uf1.TopMost = False
        End If
    End Sub

    '------------------------- FirstInitializeUserForm22 ----------------------
    Public Sub FirstInitializeUserForm22()
        ' Excel's events keep the lists of workbooks and sheets current; UnInitializeUserForm22
        ' removes these same delegates.
        compute.myEvent_WorkbookActivate = AddressOf compute.WorkbookActivate
        compute.myEvent_WindowActivate = AddressOf compute.WindowActivate
        compute.myEvent_WorkbookDeactivate = AddressOf compute.WorkbookDeactivate
        compute.myEvent_WindowDeactivate = AddressOf compute.WindowDeactivate
        compute.myEvent_SheetDeactivate = AddressOf compute.SheetDeactivate
        compute.myEvent_SheetActivate = AddressOf compute.SheetActivate
        compute.myEvent_SheetChange = AddressOf compute.SheetChange
        compute.myEvent_SheetSelectionChange = AddressOf compute.SheetSelectionChange
        ' Calling this twice without an UnInitialize in between attaches every handler twice, so
        ' each call must be paired with one of UnInitializeUserForm22 or UnInitializeUserForm3.
        AddHandler compute.xlApp.WorkbookActivate, compute.myEvent_WorkbookActivate
        AddHandler compute.xlApp.WindowActivate, compute.myEvent_WindowActivate
        AddHandler compute.xlApp.WorkbookDeactivate, compute.myEvent_WorkbookDeactivate
        AddHandler compute.xlApp.WindowDeactivate, compute.myEvent_WindowDeactivate
        AddHandler compute.xlApp.SheetDeactivate, compute.myEvent_SheetDeactivate
        AddHandler compute.xlApp.SheetActivate, compute.myEvent_SheetActivate
        AddHandler compute.xlApp.SheetChange, compute.myEvent_SheetChange
        AddHandler compute.xlApp.SheetSelectionChange, compute.myEvent_SheetSelectionChange
    End Sub

    '--------------------------- InitializeUserForm22 -------------------------
    Public Sub InitializeUserForm22()
        compute.uf22.CommandButtonNext.Focus()

        ' очищаем listBox, содержащий все существующие и открытые excel книги
        If compute.uf22.ListBoxOpenedExcelFiles.Items.Count <> 0 Then
            ' Clearing first lets the loop below append names so that each item index equals the
            ' 1-based workbook index minus one.
            compute.uf22.ListBoxOpenedExcelFiles.Items.Clear()
        End If

        ' показываем страницу: как открыта книга - отображаем ее принудительно:
        compute.xlApp.Application.Visible = True

        ' расчитываем количество открытых файлов:
        Dim CountOpenedFiles As Integer = compute.xlApp.Workbooks.Count
        Dim cur_WB As Excel.Workbook
        If compute.CurrentWorkBook Is Nothing Then
            cur_WB = compute.xlApp.ActiveWorkbook                 'устанавливаем текущую книгу
        Else
            cur_WB = compute.CurrentWorkBook
        End If


        ' добавляем открытые файлы в listBox
        For i As Integer = 1 To CountOpenedFiles
            compute.uf22.ListBoxOpenedExcelFiles.Items.Add(compute.xlApp.Workbooks(i).Name)
            ' Workbooks is 1-based and the list box 0-based, so workbook i sits at item i - 1; the
            ' active workbook is preselected, and when none is active no item is selected.
            If compute.xlApp.ActiveWorkbook Is compute.xlApp.Workbooks(i) Then
                compute.uf22.ListBoxOpenedExcelFiles.SelectedIndex = i - 1
            End If
        Next i
    End Sub

    '------------------------- UnInitializeUserForm22 -------------------------
    Public Sub UnInitializeUserForm22()
        ' Only detaches; the delegate fields keep their values, unlike UnInitializeUserForm3,
        ' which also sets them to Nothing. The SheetChange field is also written by
        ' FirstInitializeUserForm8, so the delegate removed here is whichever one that field holds
        ' at the time.
        RemoveHandler compute.xlApp.WorkbookActivate, compute.myEvent_WorkbookActivate
        RemoveHandler compute.xlApp.WindowActivate, compute.myEvent_WindowActivate
        RemoveHandler compute.xlApp.WorkbookDeactivate, compute.myEvent_WorkbookDeactivate
        RemoveHandler compute.xlApp.WindowDeactivate, compute.myEvent_WindowDeactivate
        RemoveHandler compute.xlApp.SheetDeactivate, compute.myEvent_SheetDeactivate
        RemoveHandler compute.xlApp.SheetActivate, compute.myEvent_SheetActivate
        RemoveHandler compute.xlApp.SheetChange, compute.myEvent_SheetChange
        RemoveHandler compute.xlApp.SheetSelectionChange, compute.myEvent_SheetSelectionChange
    End Sub

    '------------------------- FirstInitializeUserForm3 -----------------------
    Public Sub FirstInitializeUserForm3()
        ' The same handlers as for UserForm22; UnInitializeUserForm3 removes them.
        FirstInitializeUserForm22()
    End Sub

    '--------------------------- InitializeUserForm3 --------------------------
    Public Sub InitializeUserForm3()

        ' дефолтная кнопка:
        compute.uf3.CommandButtonNext.Focus()

        ' обновляет название всех листов в uf3.listBox
        ' очищаем название всех листов из ListBoxOpenedExcelLists
        If compute.uf3.ListBoxOpenedExcelLists.Items.Count <> 0 Then
            compute.uf3.ListBoxOpenedExcelLists.Items.Clear()
        End If

        'задаем текущую книгу
        Dim CountSheets As Integer
        Dim lok_WB As Excel.Workbook
        ' CurrentWorkBook wins when set; otherwise Excel's active workbook is listed, which needs
        ' at least one open workbook.
        If compute.CurrentWorkBook Is Nothing Then
            lok_WB = compute.xlApp.ActiveWorkbook
        Else
            lok_WB = compute.CurrentWorkBook
        End If

        CountSheets = lok_WB.Worksheets.Count
        ' вставляем название всех листов в ListBoxOpenedExcelLists
        For i As Integer = 1 To CountSheets
            ' Since the list was just cleared, inserting at i - 1 appends in worksheet order; the
            ' Worksheets collection leaves out chart sheets, so item positions count worksheets
            ' only.
            compute.uf3.ListBoxOpenedExcelLists.Items.Insert(i - 1, lok_WB.Worksheets(i).name)
            ' The active sheet is preselected only when it belongs to the listed workbook; a sheet
            ' active in another workbook leaves nothing selected.
            If compute.xlApp.ActiveSheet Is lok_WB.Worksheets(i) Then
                compute.uf3.ListBoxOpenedExcelLists.SelectedIndex = i - 1
            End If
        Next i

    End Sub

    '------------------------- UnInitializeUserForm3 -------------------------
    Public Sub UnInitializeUserForm3()
        RemoveHandler compute.xlApp.WorkbookActivate, compute.myEvent_WorkbookActivate
        RemoveHandler compute.xlApp.WindowActivate, compute.myEvent_WindowActivate
        RemoveHandler compute.xlApp.WorkbookDeactivate, compute.myEvent_WorkbookDeactivate
        RemoveHandler compute.xlApp.WindowDeactivate, compute.myEvent_WindowDeactivate
        RemoveHandler compute.xlApp.SheetDeactivate, compute.myEvent_SheetDeactivate
        RemoveHandler compute.xlApp.SheetActivate, compute.myEvent_SheetActivate
        RemoveHandler compute.xlApp.SheetChange, compute.myEvent_SheetChange
        RemoveHandler compute.xlApp.SheetSelectionChange, compute.myEvent_SheetSelectionChange
        ' After the fields are cleared, the handlers must be reassigned by
        ' FirstInitializeUserForm22 or FirstInitializeUserForm3 before they can be attached again.
        compute.myEvent_WorkbookActivate = Nothing
        compute.myEvent_WindowActivate = Nothing
        compute.myEvent_WorkbookDeactivate = Nothing
        compute.myEvent_WindowDeactivate = Nothing
        compute.myEvent_SheetDeactivate = Nothing
        compute.myEvent_SheetActivate = Nothing
        compute.myEvent_SheetChange = Nothing
        compute.myEvent_SheetSelectionChange = Nothing
    End Sub

    '------------------------- InitializeUserForm4 --------------------------
    Public Sub InitializeUserForm4()
        ' The Fisher box starts green with 0,95, written with a comma as the decimal separator
        ' like the other default values in this module.
        compute.uf4.TextBoxFisher.BackColor = Color.FromArgb(0, 255, 0)
        compute.uf4.TextBoxFisher.Text = "0,95"

        ' если не выделена ни одна область, то выключаем все элементы:
        If compute.RangeOfData Is Nothing And compute.RangeOfIndexes Is Nothing And compute.RangeOfFactors Is Nothing Then
            compute.uf4.CommandButtonNext.Enabled = False
            compute.uf4.CommandButtonStatistics.Enabled = False
            compute.uf4.GroupBox3.Enabled = False
            compute.uf4.GroupBox5.Enabled = False
            compute.uf4.GroupBox4.Enabled = False
        Else
            compute.uf4.CommandButtonNext.Enabled = True
            compute.uf4.CommandButtonStatistics.Enabled = True

            ' иначе, обрабатываем, в зависимости от алгоритма:
            ' 1 - Лямбда 1/2, 1 - включаем всю форму:
            If compute.Algorithm = compute.Algorithm_.Algorithm1 Then
                compute.uf4.GroupBox3.Enabled = True
                compute.uf4.GroupBox5.Enabled = True
                compute.uf4.GroupBox4.Enabled = True

                ' параметры предобработки данных будут недоступны, если 
                ' checkBoxDeleteElements = False
                If compute.uf4.CheckBoxDeleteElements.Checked = True Then
                    compute.uf4.RadioButtonDeleteElements.Enabled = True
                    compute.uf4.RadioButtonDeleteElementsDefault.Enabled = True
                    compute.uf4.TextBoxDeleteElements.Enabled = True
                    compute.uf4.TextBoxDeleteElementsDefault.Enabled = True
                Else
                    compute.uf4.RadioButtonDeleteElements.Enabled = False
                    compute.uf4.RadioButtonDeleteElementsDefault.Enabled = False
                    compute.uf4.TextBoxDeleteElements.Enabled = False
                    compute.uf4.TextBoxDeleteElementsDefault.Enabled = False
                End If

                If compute.uf4.CheckBoxDeleteData.Checked = True Then
                    compute.uf4.RadioButtonDeleteData.Enabled = True
                    compute.uf4.RadioButtonDeleteDataDefault.Enabled = True
                    compute.uf4.TextBoxDeleteData.Enabled = True
                    compute.uf4.TextBoxDeleteDataDefault.Enabled = True
                Else
                    compute.uf4.RadioButtonDeleteData.Enabled = False
                    compute.uf4.RadioButtonDeleteDataDefault.Enabled = False
                    compute.uf4.TextBoxDeleteData.Enabled = False
                    compute.uf4.TextBoxDeleteDataDefault.Enabled = False
                End If

                ' The free count box is usable only while the N option is chosen, the case in
                ' which NumData reads it as numVid.
                If compute.uf4.RadioButtonNElements.Checked = False Then
                    compute.uf4.TextBoxNElements.Enabled = False
                Else
                    compute.uf4.TextBoxNElements.Enabled = True
                End If


                ' 2 - Лямбда 1/2, 2, и Лямбда 1/1
            ElseIf compute.Algorithm = compute.Algorithm_.Algorithm2 Then

                ' 3 - Индикатор на уровень фактора
            ElseIf compute.Algorithm = compute.Algorithm_.Algorithm3 Then
                ' For Algorithm3 the three preprocessing group boxes stay off whatever ranges are
                ' chosen, while Algorithm2 leaves them in their previous state.
                compute.uf4.GroupBox3.Enabled = False
                compute.uf4.GroupBox5.Enabled = False
                compute.uf4.GroupBox4.Enabled = False
            End If
        End If

        ' The refresh runs NumData over every data row, so opening the form scans the sheet and
        ' drives the progress form.
        UpdateUserForm4()
    End Sub

    '-------------------------- UpdateUserForm4 -------------------------
    Public Sub UpdateUserForm4()
        ' The data label reads "passing/total". With no Mark, the passing rows come from NumData
        ' on newDataInNewWS, and the total is the row count of the data range for Algorithm1 or
        ' the index range for Algorithm3; 40 passing rows of 52 show 40/52.
        compute.uf4.LabelNumberOfGroups.Text = CStr(compute.curCountGroup)
        Dim tmp As Long

        ' обновляем кол-во дан.
        If compute.Mark Is Nothing Then
            If compute.RangeOfDataLocal Is Nothing And compute.RangeOfIndexesLocal Is Nothing Then
                compute.uf4.LabelNumberOfData.Text = "0/0"

            Else
                ' иначе, обрабатываем, в зависимости от алгоритма:
                If compute.Algorithm = compute.Algorithm_.Algorithm1 Then
                    tmp = compute.CountAllRows(compute.RangeOfDataLocal)
                ElseIf compute.Algorithm = compute.Algorithm_.Algorithm3 Then
                    tmp = compute.CountAllRows(compute.RangeOfIndexesLocal)
                End If
                compute.uf4.LabelNumberOfData.Text = CStr(NumData(compute.newDataInNewWS)) + "/" + CStr(tmp)
            End If
        Else
            If compute.RangeOfDataLocal Is Nothing And compute.RangeOfIndexesLocal Is Nothing Then
                compute.uf4.LabelNumberOfData.Text = "0/0"
            Else
                ' иначе, обрабатываем, в зависимости от алгоритма:
                If compute.Algorithm = compute.Algorithm_.Algorithm1 Then
                    tmp = compute.CountAllRows(compute.RangeOfDataLocal)
                    compute.uf4.LabelNumberOfData.Text = CStr(NumData(compute.newDataInNewWS)) + "/" + CStr(tmp)
                ElseIf compute.Algorithm = compute.Algorithm_.Algorithm3 Then
                    tmp = compute.CountAllRows(compute.RangeOfIndexesLocal)
                    ' With a Mark and Algorithm3, the first number instead counts index rows lying
                    ' in the rows of Mark.rng, by intersecting those entire rows with the index
                    ' range; marks on rows 5 to 9 of a 50-row index range give 5/50.
                    If Not compute.RangeOfIndexesLocal Is Nothing And Not compute.Mark Is Nothing Then
                        compute.uf4.LabelNumberOfData.Text = CStr(compute.CountAllRows(compute.xlApp.Intersect(compute.Mark.rng.EntireRow, compute.RangeOfIndexesLocal))) + "/" + CStr(tmp)
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub InitializeUserForm4_7()
        ' Unlike InitializeUserForm4, only RangeOfData decides here, and no row count is
        ' refreshed; UpdateUserForm4_7 does that separately.
        If compute.RangeOfData Is Nothing Then
            compute.uf4_7.CommandButtonOK.Enabled = False
            compute.uf4_7.CommandButtonStatistics.Enabled = False
            compute.uf4_7.GroupBox3.Enabled = False
            compute.uf4_7.GroupBox5.Enabled = False
            compute.uf4_7.GroupBox4.Enabled = False
        Else
            compute.uf4_7.CommandButtonOK.Enabled = True
            compute.uf4_7.CommandButtonStatistics.Enabled = True

            ' иначе, обрабатываем, в зависимости от алгоритма:
            ' 1 - Лямбда 1/2, 1 - включаем всю форму:
            If compute.Algorithm = compute.Algorithm_.Algorithm1 Then
                compute.uf4_7.GroupBox3.Enabled = True
                compute.uf4_7.GroupBox5.Enabled = True
                compute.uf4_7.GroupBox4.Enabled = True

                ' параметры предобработки данных будут недоступны, если 
                ' checkBoxDeleteElements = False
                If compute.uf4_7.CheckBoxDeleteElements.Checked = True Then
                    compute.uf4_7.RadioButtonDeleteElements.Enabled = True
                    compute.uf4_7.RadioButtonDeleteElementsDefault.Enabled = True
                    compute.uf4_7.TextBoxDeleteElements.Enabled = True
                    compute.uf4_7.TextBoxDeleteElementsDefault.Enabled = True
                Else
                    compute.uf4_7.RadioButtonDeleteElements.Enabled = False
                    compute.uf4_7.RadioButtonDeleteElementsDefault.Enabled = False
                    compute.uf4_7.TextBoxDeleteElements.Enabled = False
                    compute.uf4_7.TextBoxDeleteElementsDefault.Enabled = False
                End If

                If compute.uf4_7.CheckBoxDeleteData.Checked = True Then
                    compute.uf4_7.RadioButtonDeleteData.Enabled = True
                    compute.uf4_7.RadioButtonDeleteDataDefault.Enabled = True
                    compute.uf4_7.TextBoxDeleteData.Enabled = True
                    compute.uf4_7.TextBoxDeleteDataDefault.Enabled = True
                Else
                    compute.uf4_7.RadioButtonDeleteData.Enabled = False
                    compute.uf4_7.RadioButtonDeleteDataDefault.Enabled = False
                    compute.uf4_7.TextBoxDeleteData.Enabled = False
                    compute.uf4_7.TextBoxDeleteDataDefault.Enabled = False
                End If

                If compute.uf4_7.RadioButtonNElements.Checked = False Then
                    compute.uf4_7.TextBoxNElements.Enabled = False
                Else
                    compute.uf4_7.TextBoxNElements.Enabled = True
                End If

                ' 2 - Лямбда 1/2, 2, и Лямбда 1/1
            ElseIf compute.Algorithm = compute.Algorithm_.Algorithm2 Then

                ' 3 - Индикатор на уровень фактора
            ElseIf compute.Algorithm = compute.Algorithm_.Algorithm3 Then
                compute.uf4_7.GroupBox3.Enabled = False
                compute.uf4_7.GroupBox5.Enabled = False
                compute.uf4_7.GroupBox4.Enabled = False
            End If
        End If
    End Sub

    ' обновление 4_7
    Public Sub UpdateUserForm4_7()

        ' Same "passing/total" label as UpdateUserForm4, but NumData reads the uf4_7 thresholds
        ' through its getters.
        compute.uf4_7.LabelNumberOfGroups.Text = CStr(compute.curCountGroup)

        ' обновляем кол-во дан.
        Dim tmp As Long
        If compute.Mark Is Nothing Then
            If compute.RangeOfDataLocal Is Nothing And compute.RangeOfIndexesLocal Is Nothing Then
                compute.uf4_7.LabelNumberOfData.Text = "0/0"
            Else
                ' иначе, обрабатываем, в зависимости от алгоритма:
                If compute.Algorithm = compute.Algorithm_.Algorithm1 Then
                    tmp = compute.CountAllRows(compute.RangeOfDataLocal)
                    ' When the current sheet's used range begins in row 1, one row is taken off
                    ' the total, so a 51-row data range shows 50; this reads CurrentWorkSheet,
                    ' which must be set by this point.
                    If compute.CurrentWorkSheet.UsedRange.Cells(1).Row = 1 Then
                        tmp = tmp - 1
                    End If
                ElseIf compute.Algorithm = compute.Algorithm_.Algorithm3 Then
                    tmp = compute.CountAllRows(compute.RangeOfIndexesLocal)
                End If
                compute.uf4_7.LabelNumberOfData.Text = CStr(NumData(compute.newDataInNewWS, True)) + "/" + CStr(tmp)
            End If
        Else
            If compute.RangeOfDataLocal Is Nothing And compute.RangeOfIndexesLocal Is Nothing Then
                compute.uf4_7.LabelNumberOfData.Text = "0/0"
            Else

                ' иначе, обрабатываем, в зависимости от алгоритма:
                If compute.Algorithm = compute.Algorithm_.Algorithm1 Then
                    tmp = compute.CountAllRows(compute.RangeOfDataLocal)
                    If compute.CurrentWorkSheet.UsedRange.Cells(1).Row = 1 Then
                        tmp = tmp - 1
                    End If
                    compute.uf4_7.LabelNumberOfData.Text = CStr(NumData(compute.newDataInNewWS, True)) + "/" + CStr(tmp)
                ElseIf compute.Algorithm = compute.Algorithm_.Algorithm3 Then
                    tmp = compute.CountAllRows(compute.RangeOfIndexesLocal)
                    If Not compute.RangeOfIndexesLocal Is Nothing And Not compute.Mark Is Nothing Then
                        compute.uf4_7.LabelNumberOfData.Text = CStr(compute.CountAllRows(compute.xlApp.Intersect(compute.Mark.rng.EntireRow, compute.RangeOfIndexesLocal))) + "/" + CStr(tmp)
                    End If
                End If
            End If
        End If

    End Sub

    '--------------------------- InitializeUserForm7 --------------------------
    Public Sub FirstInitializeUserForm7()

        ' Each algorithm shows its own set of group boxes and moves the visible ones into the
        ' slots location_1 to location_4 kept on the form, so they stack without gaps; Algorithm2
        ' leaves the layout as it was.
        If compute.Algorithm = compute.Algorithm_.Algorithm1 Then
            compute.uf7.GroupBoxData.Visible = True
            compute.uf7.GroupBoxDataOfIndexes.Visible = False
            compute.uf7.GroupBoxDataOfFactors.Visible = False
            compute.uf7.GroupBoxGroupsOfData.Visible = True
            compute.uf7.GroupBoxMarksOfData.Visible = True
            compute.uf7.GroupBoxNamesOfData.Visible = False

            compute.uf7.GroupBoxData.Location = compute.uf7.location_1
            compute.uf7.GroupBoxDataOfIndexes.Visible = False
            compute.uf7.GroupBoxDataOfFactors.Visible = False
            compute.uf7.GroupBoxGroupsOfData.Location = compute.uf7.location_2
            compute.uf7.GroupBoxMarksOfData.Location = compute.uf7.location_3
            compute.uf7.GroupBoxNamesOfData.Location = compute.uf7.location_4

            ' The Algorithm1 form is 600 by 392 and stays resizable, while the Algorithm3 form
            ' below is fixed at 600 by 600 by setting both MaximumSize and MinimumSize to its
            ' size.
            compute.uf7.Size = New Size(600, 392)

        ElseIf compute.Algorithm = compute.Algorithm_.Algorithm2 Then

        ElseIf compute.Algorithm = compute.Algorithm_.Algorithm3 Then
            ' Для расчета NamesOfData
            compute.uf7.GroupBoxData.Visible = False
            compute.uf7.GroupBoxDataOfIndexes.Visible = True
            compute.uf7.GroupBoxDataOfFactors.Visible = True
            compute.uf7.GroupBoxGroupsOfData.Visible = False
            compute.uf7.GroupBoxMarksOfData.Visible = False
            compute.uf7.GroupBoxNamesOfData.Visible = True

            compute.uf7.GroupBoxDataOfIndexes.Location = compute.uf7.location_1
            compute.uf7.GroupBoxDataOfFactors.Location = compute.uf7.location_2
            compute.uf7.GroupBoxGroupsOfData.Location = compute.uf7.location_3
            compute.uf7.GroupBoxMarksOfData.Location = compute.uf7.location_4
            ' NamesOfData shares slot location_3 with GroupsOfData, which is hidden for this
            ' algorithm, so only one of them shows there.
            compute.uf7.GroupBoxNamesOfData.Location = compute.uf7.location_3

            compute.uf7.Size = New Size(600, 600)
            compute.uf7.MaximumSize = compute.uf7.Size
            compute.uf7.MinimumSize = compute.uf7.Size
            compute.uf7.CommandButtonOK.Enabled = True
        End If

        compute.uf7.CommandButtonOK.Enabled = True
    End Sub

    Public Sub InitializeUserForm7()

        ' Each Check or Identify button is enabled only when its matching local range has been
        ' chosen, so the handler behind it can rely on that range; OK is enabled in every case.
        If compute.RangeOfDataLocal Is Nothing Then
            compute.uf7.CommandButtonCheckData.Enabled = False
        Else
            compute.uf7.CommandButtonCheckData.Enabled = True
        End If
        If compute.RangeOfIndexesLocal Is Nothing Then
            compute.uf7.CommandButtonCheckIndexes.Enabled = False
        Else
            compute.uf7.CommandButtonCheckIndexes.Enabled = True
        End If
        If compute.RangeOfFactorsLocal Is Nothing Then
            compute.uf7.CommandButtonCheckFactors.Enabled = False
        Else
            compute.uf7.CommandButtonCheckFactors.Enabled = True
        End If

        compute.uf7.CommandButtonOK.Enabled = True

        If compute.RangeOfGroupLocal Is Nothing Then
            compute.uf7.CommandButtonIdetifyGroups.Enabled = False
        Else
            compute.uf7.CommandButtonIdetifyGroups.Enabled = True
        End If
        If compute.RangeOfMarksLocal Is Nothing Then
            compute.uf7.CommandButtonIdentifyMarks.Enabled = False
        Else
            compute.uf7.CommandButtonIdentifyMarks.Enabled = True
        End If

        compute.uf7.CommandButtonOK.Enabled = True
    End Sub

    '--------------------------- InitializeUserForm8 --------------------------


    Public Sub InitializeUserForm8()

        Dim rng As Excel.Range
        ' GetBadCells gives Nothing when IDOfData has no bad cells; otherwise the cell count of
        ' its result becomes CountRealBadCells.
        rng = compute.GetBadCells(compute.IDOfData)

        ' CheckBoxIgnoreCurrentCell может быть выключен вообще (при инициализации), а ТОЛЬКО, при диалоге с пользователем
        compute.DontClickOnCheckBoxIgnoreCurrentCell = False
        Dim multiPage As Object = compute.uf8.MultiPageBadData.GetControl(0)

        ' Both ignore boxes start unchecked on every initialization; the flag is cleared before
        ' these unchecks, whereas UpdateUserForm8 sets it to True before each of its own.
        compute.uf8.CheckBoxIgnoreAllData.Checked = False
        compute.uf8.CheckBoxIgnoreCurrentCell.Checked = False

        ' No bad cells: both boxes turn green, Next is enabled and both ignore options are
        ' switched off, since there is nothing to ignore.
        If rng Is Nothing Then
            compute.uf8.TextBoxAllData.BackColor = Color.FromArgb(0, 255, 0)
            compute.uf8.TextBoxCurrentCell.BackColor = Color.FromArgb(0, 255, 0)
            compute.uf8.CommandButtonNext.Enabled = True
            compute.uf8.CheckBoxIgnoreAllData.Enabled = False
            compute.uf8.CheckBoxIgnoreCurrentCell.Enabled = False
            compute.CountRealBadCells = 0
        Else
            compute.CountRealBadCells = rng.Cells.Count
            compute.uf8.TextBoxAllData.BackColor = Color.FromArgb(255, 0, 0)
            ' checkBoxIgnoreCurrentCell должен быть правильно настроен (CheckBox + count),
            ' при этом выделенной ячейки всегда != null
            If IsNumeric(compute.GetCellFromRangeByNum(rng, compute.CurrentBadCell).Value) = True Then
                compute.uf8.TextBoxCurrentCell.BackColor = Color.FromArgb(0, 255, 0)
            Else
                compute.uf8.TextBoxCurrentCell.BackColor = Color.FromArgb(255, 0, 0)
            End If
            compute.uf8.CommandButtonNext.Enabled = False
        End If
    End Sub

    Public Sub UpdateUserForm8()
        ' The early returns make the call do nothing when Excel or uf8 has not been created or has
        ' been released.
        If compute.xlApp Is Nothing Then
            Return
        End If

        If compute.uf8 Is Nothing Then
            Return
        End If

        Dim rng As Excel.Range
        rng = compute.GetBadCells(compute.IDOfData)

        ' No bad cells remain: only the colour follows the active cell, and both ignore boxes are
        ' turned off.
        If rng Is Nothing Then
            ' TextBoxCurrentCell
            If IsNumeric(compute.xlApp.ActiveCell.Value) = True Then
                compute.uf8.TextBoxCurrentCell.BackColor = Color.FromArgb(0, 255, 0)

                ' checkBoxIgnoreCurrentCell выключаем
                compute.DontClickOnCheckBoxIgnoreCurrentCell = True
                compute.uf8.CheckBoxIgnoreCurrentCell.Checked = False
                compute.uf8.CheckBoxIgnoreCurrentCell.Enabled = False
                compute.uf8.CheckBoxIgnoreAllData.Enabled = False
            Else
                compute.uf8.TextBoxCurrentCell.BackColor = Color.FromArgb(255, 0, 0)

                ' checkBoxIgnoreCurrentCell выключаем
                compute.DontClickOnCheckBoxIgnoreCurrentCell = True
                compute.uf8.CheckBoxIgnoreCurrentCell.Checked = False
                compute.uf8.CheckBoxIgnoreCurrentCell.Enabled = False
                compute.uf8.CheckBoxIgnoreAllData.Enabled = False
            End If
        Else
            ' Intersect returns Nothing when the active cell lies outside the bad range; the box
            ' is then coloured by the cell's own value and ignoring it is not offered. Only an
            ' active cell inside the bad range enables the ignore-current box, without changing
            ' its checked state.
            If compute.xlApp.Intersect(compute.xlApp.ActiveCell, rng) Is Nothing Then
                If IsNumeric(compute.xlApp.ActiveCell.Value) = True Then
                    compute.uf8.TextBoxCurrentCell.BackColor = Color.FromArgb(0, 255, 0)
                    ' checkBoxIgnoreCurrentCell выключаем
                    compute.DontClickOnCheckBoxIgnoreCurrentCell = True
                    compute.uf8.CheckBoxIgnoreCurrentCell.Checked = False
                    compute.uf8.CheckBoxIgnoreCurrentCell.Enabled = False
                Else
                    compute.uf8.TextBoxCurrentCell.BackColor = Color.FromArgb(255, 0, 0)
                    ' checkBoxIgnoreCurrentCell выключаем
                    compute.DontClickOnCheckBoxIgnoreCurrentCell = True
                    compute.uf8.CheckBoxIgnoreCurrentCell.Checked = False
                    compute.uf8.CheckBoxIgnoreCurrentCell.Enabled = False
                End If
                Return
            End If

            compute.uf8.CheckBoxIgnoreCurrentCell.Enabled = True

        End If
    End Sub


    Public Sub FirstInitializeUserForm8()
        ' The SheetChange delegate goes into the same field that FirstInitializeUserForm22 fills,
        ' so the attach and detach pairs of form 8 and forms 22 and 3 must not be interleaved.
        compute.myEvent_SheetChange = AddressOf compute.SheetChange
        compute.myEvent_SheetSelectionChangeForUF8 = AddressOf compute.SheetSelectionChangeForUF8
        AddHandler compute.xlApp.SheetChange, compute.myEvent_SheetChange
        AddHandler compute.xlApp.SheetSelectionChange, compute.myEvent_SheetSelectionChangeForUF8
    End Sub

    Public Sub UnInitializeUserForm8()
        ' The delegates are removed through these fields, so this must run before any other
        ' routine reassigns myEvent_SheetChange.
        RemoveHandler compute.xlApp.SheetChange, compute.myEvent_SheetChange
        RemoveHandler compute.xlApp.SheetSelectionChange, compute.myEvent_SheetSelectionChangeForUF8

        compute.myEvent_SheetChange = Nothing
        compute.myEvent_SheetSelectionChangeForUF8 = Nothing
    End Sub

    ''' <summary>
    ''' Returns each distinct non-empty value of rng as text, in first-seen order. arr is sized to
    ''' the cell count, the most distinct values possible, and count tracks how many slots are
    ''' filled. For cells a, empty, b, a: a goes to arr(0), the empty cell is skipped, b goes to
    ''' arr(1), and the second a is found at j = 0, giving {a, b}.
    ''' </summary>
    Public Function ArrayDifferentValues(ByVal rng As Excel.Range) As System.Array

        ' проходимся по всем элементам и определяем, являются ли значения одинаковыми
        Dim temp As String
        Dim i, len As Long
        len = rng.Cells.Count - 1
        Dim arr(len) As String

        Dim flagWeSawThisValue As Boolean 'если флаг = false, то мы этот value еще не видели
        Dim j, count As Long
        Dim arr2() As String
        temp = Nothing
        count = 0
        For i = 1 To rng.Cells.Count
            ' Each value is converted to String on assignment, so the number 5 and the text 5
            ' count as one value; an empty cell gives Nothing, which compares equal to "" and is
            ' skipped.
            temp = rng.Cells(i).Value
            If temp <> "" Then
                flagWeSawThisValue = False
                ' The scan runs up to arr(count), one slot past the filled part; that slot holds
                ' Nothing and never matches the non-empty temp.
                For j = 0 To count
                    If arr(j) = temp Then
                        flagWeSawThisValue = True
                        Exit For
                    End If
                Next j
                If flagWeSawThisValue = False Then
                    arr(count) = temp
                    count = count + 1
                End If
            End If
        Next i
        ' With no non-empty cells, count is 0 and ReDim to -1 gives an empty array, so callers see
        ' a length of 0.
        ReDim arr2(count - 1)
        For i = 0 To count - 1
            arr2(i) = arr(i)
        Next i
        arr = Nothing
        ArrayDifferentValues = arr2
    End Function

    '------------------------------- InitializeUserForm9 --------------------------
    Public Sub FirstInitializeUserForm9()
        ' Records how many controls the form holds before any are added at run time.
        compute.uf9.countControlsInClearForm = compute.uf9.Controls.Count
    End Sub
    Public Sub InitializeUserForm9(ByVal rng As Excel.Range, ByVal title As String)

        Dim i, j As Long
        ' установили Текст
        compute.uf9.Text = title

        ' поиск всех MarkColumns и уникальных значений:
        Dim count As Long
        ' One MarkColumn is built per column of rng; the old mark columns and the old Mark are
        ' dropped first, so the new Mark is sized only from this scan.
        count = compute.CountAllColumns(rng)

        ' очищаем все MarkColumns, и all_MarkColumns из module:
        compute.RemoveMarkColumns()

        ' уничтожаем Mark
        compute.RemoveMark()

        ' запускаем MarkColumns
        compute.InitMarkColumns(count)

        ' запускаем functionForProbability
        compute.InitUFP(Date.Now, count)

        For i = 1 To count
            ' обновляем данные functionForProbability
            compute.UpdateUFP()

            ' Dim As New inside the loop creates a fresh MarkColumn on each pass, so the one just
            ' handed to AddMarkColumn is not overwritten by the next column.
            Dim tmp As New compute.MarkColumn ' инициализируем временнную величину
            ' заполняем tmp
            tmp.rng = compute.GetColumn(rng, i)
            ' Selecting each column in turn shows the scan's progress on the sheet; the name uses
            ' the sheet column number, so column E gives Столбец 5.
            tmp.rng.Select()
            tmp.nameColumn = "Столбец " + CStr(tmp.rng.Column)

            ' находим уникальные наименования добавляем в nameColumn
            Dim arr_tmp As String()
            arr_tmp = ArrayDifferentValues(tmp.rng)
            tmp.sizeDifferenceValues = arr_tmp.GetLength(0)

            ' устанавливаем tmp.differenceValues
            ReDim tmp.differenceValues(tmp.sizeDifferenceValues - 1)
            For j = 0 To arr_tmp.GetLength(0) - 1
                tmp.differenceValues(j) = arr_tmp(j)
            Next

            ' теперь добавляем в MarkColumns:
            compute.AddMarkColumn(tmp)
        Next i


        ' теперь создаем Mark, зная информацию о MarkColumns
        Dim k As Long
        k = 0
        ' Mark takes its column count from MarkColumns, so its two arrays line up with MarkColumns
        ' by index, with k equal to i - 1 on each pass.
        compute.Mark = New compute.MarkOfData()

        ' устанавливаем кол-во MarkColumns
        compute.Mark.countMarkColumns = compute.GetNumMarkColumns()
        ReDim compute.Mark.valuesMarkColumns(compute.Mark.countMarkColumns - 1)
        ReDim compute.Mark.sizeValuesMarkColumns(compute.Mark.countMarkColumns - 1)

        ' заполняем valuesMarkColumns:
        For i = 1 To compute.Mark.countMarkColumns
            ' Arrays are reference types, so valuesMarkColumns(k) refers to the same array as that
            ' MarkColumn's differenceValues, not a copy.
            compute.Mark.valuesMarkColumns(k) = compute.MarkColumns(i - 1).differenceValues
            compute.Mark.sizeValuesMarkColumns(k) = compute.MarkColumns(i - 1).sizeDifferenceValues
            k = k + 1
        Next i

        ' инициализируем parameters of Range
        compute.InitRangeOfMark()

        ' отдельно задаем diapazon:
        compute.Mark.rng.Select()
    End Sub

    Public Sub UninitializeUserForm9()
    End Sub

    '------------------------------ InitializeUserForm10 -------------------------
    Public Sub FirstInitializeUserForm10()
        ' One slot per factor column and per index column, each set to -1, which
        ' InitializeUserForm13 shows as an empty box, meaning no value has been entered yet.
        compute.EDYInFactors = New Double(compute.CountAllColumns(compute.RangeOfFactors) - 1) {}
        compute.RLInIndexes = New Double(compute.CountAllColumns(compute.RangeOfIndexes) - 1) {}
        compute.EnteredEDYForEach = False
        compute.EnteredRLForEach = False
        Dim i, first_row, first_col As Long
        For i = 1 To compute.CountAllColumns(compute.RangeOfFactors)
            compute.EDYInFactors(i - 1) = -1
        Next i
        For i = 1 To compute.CountAllColumns(compute.RangeOfIndexes)
            compute.RLInIndexes(i - 1) = -1
        Next i

        ' кнопки next и ok в дефолте выключены
        compute.uf10.CommandButtonNext.Enabled = (False)

        ' делаем красные края
        compute.uf10.ColorOfTextBoxBorderForEDY = "Red"
        compute.uf10.ColorOfTextBoxBorderForRL = "Red"

        'делаем тек. Лист с данными второго типа(для каждого нового временного окна), конечными - пустым
        compute.uf10.sheetForDataOfResults = compute.xlApp.Worksheets.Add
        ' Application.Worksheets refers to the active workbook, so both sheets are added there;
        ' each Add activates the new sheet, which leaves sheetForResults active.
        compute.uf10.sheetForResults = compute.xlApp.Worksheets.Add


        'последняя номер строки и колонки в shetForData пустые
        compute.uf10.firstEmptyRow = 1
        compute.uf10.RowOfSheetForDataOfResults = 1
        compute.uf10.ColumnOfSheetForDataOfResults = 1

        Dim count_factors, count_indexes As Long
        count_factors = compute.CountAllColumns(compute.RangeOfFactors)
        count_indexes = compute.CountAllColumns(compute.RangeOfIndexes)
        ' The reserved width is the larger of the combined index and factor column count and 3:
        ' one factor and one index reserve 3 columns, four factors and two indexes reserve 6.
        ' first_row and first_col are filled by this call as the top-left of the free area that
        ' CopyDataOfAnalysis then writes to.
        compute.GetEmptyRowColumnForDataForResult(compute.MaximumFromTwo(count_factors + count_indexes, 3), first_row, first_col)

        compute.CopyDataOfAnalysis(compute.RangeOfIndexes, compute.RangeOfFactors, compute.RangeOfNames, first_row, first_col)
        ' The height passed is the index row count plus one, so 30 rows record 31; this is
        ' followed by the plain row count and the factor and index column counts.
        compute.SaveInfForDataForResult(compute.MaximumFromTwo(count_factors + count_indexes, 3), compute.RangeOfIndexes.Rows.Count + 1, compute.RangeOfIndexes.Rows.Count, compute.CountAllColumns(compute.RangeOfFactors), compute.CountAllColumns(compute.RangeOfIndexes))

        ' инициализация диапазона данных, необходимых для построения анаморфозы
        compute.uf10.FirstRowMainDataForChart = first_row - 1
        ' The chart data starts one row above first_row, so a first_row of 5 gives row 4, in
        ' column first_col.
        compute.uf10.FirstColumnMainDataForChart = first_col
    End Sub

    Public Sub InitializeUserForm10()
        ' Each radio pair enables exactly one of its two text boxes, the default or the custom
        ' value, and each compute checkbox gates its border box and button;
        ' EnableCommandButtonNext runs last, after these states are set.
        If compute.uf10.RadioButtonDefaultAlpha.Checked Then
            compute.uf10.TextBoxDefaultAlpha.Enabled = True
            compute.uf10.TextBoxValueForAlpha.Enabled = False
        Else
            compute.uf10.TextBoxDefaultAlpha.Enabled = False
            compute.uf10.TextBoxValueForAlpha.Enabled = True
        End If

        If compute.uf10.RadioButtonDefaultBeta.Checked Then
            compute.uf10.TextBoxDefaultBeta.Enabled = True
            compute.uf10.TextBoxValueForBeta.Enabled = False
        Else
            compute.uf10.TextBoxDefaultBeta.Enabled = False
            compute.uf10.TextBoxValueForBeta.Enabled = True
        End If
        If compute.uf10.CheckBoxComputeRL.Checked Then
            compute.uf10.TextBoxBorderForRL.Enabled = True
            compute.uf10.CommandButtonBordersForRL.Enabled = True
        Else
            compute.uf10.TextBoxBorderForRL.Enabled = False
            compute.uf10.CommandButtonBordersForRL.Enabled = False
        End If
        If compute.uf10.CheckBoxComputeEDY.Checked Then
            compute.uf10.TextBoxBorderForEDY.Enabled = True
            compute.uf10.CommandButtonBordersForEDY.Enabled = True
        Else
            compute.uf10.TextBoxBorderForEDY.Enabled = False
            compute.uf10.CommandButtonBordersForEDY.Enabled = False
        End If
        compute.uf10.EnableCommandButtonNext()
    End Sub

    '------------------------- FirstInitializeUserForm7_10 ------------------------
    Public Sub FirstInitializeUserForm7_10()
        ' Unlike FirstInitializeUserForm10, the EDY and RL arrays are cleared rather than sized,
        ' and no result sheets are added.
        compute.EDYInFactors = Nothing
        compute.RLInIndexes = Nothing
        compute.EnteredEDYForEach = False
        compute.EnteredRLForEach = False

        compute.uf7_10.firstEmptyRow = 1
        compute.uf7_10.RowOfSheetForDataOfResults = 1
        compute.uf7_10.ColumnOfSheetForDataOfResults = 1

        ' Items(1) and Items(0) are fixed defaults, so the RL combo boxes need at least two items
        ' and the EDY ones at least one, or the indexing throws.
        compute.uf7_10.ComboBoxRLBorders.SelectedItem = compute.uf7_10.ComboBoxRLBorders.Items(1)
        compute.uf7_10.ComboBoxEDYBorders.SelectedItem = compute.uf7_10.ComboBoxEDYBorders.Items(0)
        compute.uf7_10.ComboBoxRLEDYBorders_EDY.SelectedItem = compute.uf7_10.ComboBoxRLEDYBorders_EDY.Items(0)
        compute.uf7_10.ComboBoxRLEDYBorders_RL.SelectedItem = compute.uf7_10.ComboBoxRLEDYBorders_RL.Items(1)

        compute.uf7_10.CommandButtonBack.Visible = False
        ' если 3_1
        If compute.Algorithm = compute.Algorithm_.Algorithm3_1 Then
            compute.uf7_10.Text = "Поиск Красной черты"
            compute.uf7_10.GroupBoxDataOfIndexes.Text = "Выделить столбец градуируемого индекса"
            compute.uf7_10.GroupBoxDataOfFactors.Text = "Выделить столбец градуировочного фактора"
            compute.uf7_10.GroupBoxNamesOfData.Text = "Дать имена столбцам выбранных индекса и фактора"
            compute.uf7_10.GroupBox5.Text = "Задать минимальное значение представительности выборки"
            compute.uf7_10.GroupBox6.Text = "Задать минимальное допустимое значение критерия точности"
            compute.uf7_10.GroupBoxRL.Text = "Задать красную черту для градуировочного фактора"

            ' For 3_1 the RL computation is forced on and its checkbox hidden, so
            ' InitializeUserForm7_10 enables the RL controls; 3_2 does the same for EDY.
            compute.uf7_10.CheckBoxComputeRL.Checked = True
            compute.uf7_10.CheckBoxComputeRL.Visible = False

            ' The single remaining box takes slot location_comp_1, and the other border box, the
            ' combined box and the algorithm box are hidden.
            compute.uf7_10.GroupBoxRL.Location = compute.uf7_10.location_comp_1
            compute.uf7_10.GroupBoxEDY.Visible = False

            compute.uf7_10.GroupBoxRL_EDY.Visible = False
            compute.uf7_10.GroupBoxAlgorithm.Visible = False

            ' The default alpha text is 0,3 for 3_1 and 0,15 for both 3_2 and 3_3.
            compute.uf7_10.TextBoxDefaultAlpha.Text = "0,3"

            ' если 3_2
        ElseIf compute.Algorithm = compute.Algorithm_.Algorithm3_2 Then
            compute.uf7_10.Text = "Поиск ЭДУ"
            compute.uf7_10.GroupBoxDataOfIndexes.Text = "Выделить столбец индикатора"
            compute.uf7_10.GroupBoxDataOfFactors.Text = "Выделить столбец исследуемого фактора"
            compute.uf7_10.GroupBoxNamesOfData.Text = "Дать имена столбцам выбранных индекса и фактора"
            compute.uf7_10.GroupBox5.Text = "Задать минимальное значение представительности выборки"
            compute.uf7_10.GroupBox6.Text = "Задать минимальное допустимое значение критерия точности"
            compute.uf7_10.GroupBoxEDY.Text = "Задать красную черту для индикатора"

            compute.uf7_10.CheckBoxComputeEDY.Checked = True
            compute.uf7_10.CheckBoxComputeEDY.Visible = False

            compute.uf7_10.GroupBoxEDY.Location = compute.uf7_10.location_comp_1
            compute.uf7_10.GroupBoxRL.Visible = False

            compute.uf7_10.GroupBoxRL_EDY.Visible = False
            compute.uf7_10.GroupBoxAlgorithm.Visible = False

            compute.uf7_10.TextBoxDefaultAlpha.Text = "0,15"

            ' если 3_3
        ElseIf compute.Algorithm = compute.Algorithm_.Algorithm3_3 Then
            compute.uf7_10.Text = "Поиск Красной черты и ЭДУ"

            ' For 3_3 the three border boxes are stacked in slots 1 to 3 and the algorithm choice
            ' is shown; the compute checkboxes are left as the user set them.
            compute.uf7_10.GroupBoxRL.Location = compute.uf7_10.location_comp_1
            compute.uf7_10.GroupBoxEDY.Location = compute.uf7_10.location_comp_2
            compute.uf7_10.GroupBoxRL_EDY.Location = compute.uf7_10.location_comp_3

            compute.uf7_10.GroupBoxRL.Visible = True
            compute.uf7_10.GroupBoxEDY.Visible = True
            compute.uf7_10.GroupBoxRL_EDY.Visible = True
            compute.uf7_10.GroupBoxAlgorithm.Visible = True

            compute.uf7_10.TextBoxDefaultAlpha.Text = "0,15"

        End If
    End Sub

    '------------------------- InitializeUserForm7_10 -------------------------
    Public Sub InitializeUserForm7_10()
        If compute.uf7_10.RadioButtonDefaultAlpha.Checked Then
            compute.uf7_10.TextBoxDefaultAlpha.Enabled = True
            compute.uf7_10.TextBoxValueForAlpha.Enabled = False
        Else
            compute.uf7_10.TextBoxDefaultAlpha.Enabled = False
            compute.uf7_10.TextBoxValueForAlpha.Enabled = True
        End If

        If compute.uf7_10.RadioButtonDefaultBeta.Checked Then
            compute.uf7_10.TextBoxDefaultBeta.Enabled = True
            compute.uf7_10.TextBoxValueForBeta.Enabled = False
        Else
            compute.uf7_10.TextBoxDefaultBeta.Enabled = False
            compute.uf7_10.TextBoxValueForBeta.Enabled = True
        End If
        If compute.uf7_10.CheckBoxComputeRL.Checked Then
            compute.uf7_10.TextBoxBorderForRL.Enabled = True
            compute.uf7_10.CommandButtonBordersForRL.Enabled = True
            compute.uf7_10.ComboBoxRLBorders.Enabled = True
        Else
            compute.uf7_10.TextBoxBorderForRL.Enabled = False
            compute.uf7_10.CommandButtonBordersForRL.Enabled = False
            compute.uf7_10.ComboBoxRLBorders.Enabled = False
        End If

        If compute.uf7_10.CheckBoxComputeEDY.Checked Then
            compute.uf7_10.TextBoxBorderForEDY.Enabled = True
            compute.uf7_10.CommandButtonBordersForEDY.Enabled = True
            compute.uf7_10.ComboBoxEDYBorders.Enabled = True
        Else
            compute.uf7_10.TextBoxBorderForEDY.Enabled = False
            compute.uf7_10.CommandButtonBordersForEDY.Enabled = False
            compute.uf7_10.ComboBoxEDYBorders.Enabled = False
        End If

        ' если оба чекбокса нажаты
        If compute.uf7_10.CheckBoxComputeAll.Checked Then
            ' The combined-border combos follow CheckBoxComputeAll alone, independent of the
            ' separate RL and EDY checkboxes.
            compute.uf7_10.ComboBoxRLEDYBorders_EDY.Enabled = True
            compute.uf7_10.ComboBoxRLEDYBorders_RL.Enabled = True
        Else
            compute.uf7_10.ComboBoxRLEDYBorders_EDY.Enabled = False
            compute.uf7_10.ComboBoxRLEDYBorders_RL.Enabled = False
        End If
        ' Next is decided only after every control above reflects the current choices.
        compute.uf7_10.EnableCommandButtonNext()
    End Sub

    '------------------------------ InitializeUserFormN -------------------------
    Public Sub InitializeUserForm11(ByVal label As String, ByVal str As String)
        ' Both the caption and the whole status text are replaced on each call, not appended.
        compute.uf11.Text = label
        compute.uf11.RichTextBoxStatusMore.Text = str
    End Sub

    '-------------------------------- FirstInitializeUserFormN ------------------
    Public Sub FirstInitializeUserForm12()
        ' With all seven options cleared, OK starts disabled until InitializeUserForm12 finds one
        ' checked.
        compute.uf12.CheckBoxGist.Checked = False
        compute.uf12.CheckBoxGistSum.Checked = False
        compute.uf12.CheckBoxStatAverage.Checked = False
        compute.uf12.CheckBoxStatDispersion.Checked = False
        compute.uf12.CheckBoxStatMedian.Checked = False
        compute.uf12.CheckBoxStatMode.Checked = False
        compute.uf12.CheckBoxStatVariation.Checked = False

        compute.uf12.CommandButtonOK.Enabled = False
    End Sub
    '------------------------------ InitializeUserFormN -------------------------
    Public Sub InitializeUserForm12()


        ' OK is enabled while at least one of the seven histogram or statistic options is checked;
        ' UpdateUserForm12 reruns this same test.
        If compute.uf12.CheckBoxGist.Checked Or compute.uf12.CheckBoxGistSum.Checked Or _
            compute.uf12.CheckBoxStatAverage.Checked Or compute.uf12.CheckBoxStatDispersion.Checked Or _
            compute.uf12.CheckBoxStatMedian.Checked Or compute.uf12.CheckBoxStatMode.Checked Or _
            compute.uf12.CheckBoxStatVariation.Checked Then
            compute.uf12.CommandButtonOK.Enabled = True
        Else
            compute.uf12.CommandButtonOK.Enabled = False
        End If
    End Sub
    Public Sub UpdateUserForm12()
        InitializeUserForm12()
    End Sub

    '---------------------- InitializeUserForm13 (для чайников) ------------------------------
    ' i is global number column of Indexes or Factors
    Public Sub InitializeUserForm13(ByRef arr As System.Array, ByVal size As Long, ByRef arr_2 As Excel.Range, ByRef arr_name As Excel.Range, ByRef str As String)
        Dim i As Long

        ' arr holds size values, one per column of arr_2, in the same order; a value of -1 is
        ' shown as an empty box.
        compute.uf13.Text = str

        ' инициализируем TextBox и Лабельки!!!
        Dim len As Long
        len = size
        ' tb keeps the new boxes and ind_tb their positions in uf13.Controls, which are used after
        ' the loop to show the boxes.
        Dim tb(len - 1) As System.Windows.Forms.TextBox
        Dim ind_tb(len - 1) As Integer
        Dim count As Long
        count = 0
        Dim lb As Object ' any label
        For i = 1 To size
            ' создаем прикрепляемый к форме tb: TextBox
            tb(count) = New System.Windows.Forms.TextBox
            tb(count).Size = New Drawing.Size(96, 20)
            tb(count).Visible = False

            ' даем начальное значение tb
            If arr(i - 1) <> -1 Then
                tb(count).Text = arr(i - 1)
            Else
                tb(count).Text = ""
            End If

            ' задаем положение tb
            tb(count).Location = New Drawing.Point(8, count * 44 + 24)

            ' прикрепляем tb к форме
            compute.uf13.Controls.Add(tb(count))
            ' находим индекс tb на форме
            ind_tb(count) = compute.uf13.Controls.IndexOf(tb(count))

            '----------------------------Label-------------------------------------
            ' создали и прикрепили Label
            lb = New System.Windows.Forms.Label()
            ' Each row is 44 pixels tall, with the label 20 pixels above its box: for three
            ' columns the labels sit at y 4, 48 and 92 and the boxes at 24, 68 and 112.
            lb.Location = New Drawing.Point(8, count * 44 + 4)
            lb.Size = New Drawing.Size(100, 20)
            lb.AutoSize = False
            lb.TabIndex = 0

            ' задали текст на лабельках - добавили номер столбца
            If arr_name Is Nothing Then
                ' Without a names range, the label shows the sheet column number of the i-th
                ' column of arr_2. With one, the label shows the name cell in that column, and any
                ' failure, such as no overlap leaving Intersect at Nothing, falls back to the
                ' column number.
                lb.Text = "столбца " & compute.GetColumn(arr_2, i).Cells(1).Column
            Else
                Try
                    lb.Text = CStr(compute.xlApp.Intersect(arr_name, compute.GetColumn(arr_2, i).EntireColumn).Value)
                Catch
                    lb.Text = "столбца " & compute.GetColumn(arr_2, i).Cells(1).Column
                End Try
            End If

            compute.uf13.Controls.Add(lb)
            count += 1
        Next

        ' задаем положение формы:
        If size * 44 + 27 + 8 > compute.uf13.MinimumSize.Height Then
            ' The height cap allows 44 pixels per row plus 35, so three columns give 167, and the
            ' cap never drops below the MinimumSize height.
            compute.uf13.MaximumSize = New System.Drawing.Size(288, size * 44 + 27 + 8)
        Else
            compute.uf13.MaximumSize = New System.Drawing.Size(288, compute.uf13.MinimumSize.Height)
        End If

        ' показываем 
        For i = 0 To size - 1
            ' Boxes become visible only after all controls are added; the stored indexes stay
            ' valid because Controls.Add appends at the end.
            compute.uf13.Controls(ind_tb(i)).Visible = True
        Next

    End Sub
    ' -- Вызывается при нажатии на кнопку ОК
    Public Sub UninitializeUserForm13()
        Dim i As Long
        ' очищаем все за собой
        For i = compute.uf13.Controls.Count - 1 To 2 Step -1
            ' Removing from the end keeps the remaining indexes valid; the controls at index 0 and
            ' 1 are kept, so anything added by InitializeUserForm13 must follow them.
            compute.uf13.Controls.RemoveAt(i)
        Next
    End Sub

    '----------------------
    Public Sub FirstInitializeUserForm14()
        ' countControlsInClearForm is the cut-off that UninitializeUserForm14 removes down to, so
        ' this must run before InitializeUserForm14 adds any controls.
        compute.uf14.countControlsInClearForm = compute.uf14.Controls.Count
    End Sub
    '-- только при создании
    Public Sub InitializeUserForm14(ByVal rng As Excel.Range, ByVal title As String)

        Dim i, j As Long
        ' установили Текст
        compute.uf14.Text = title

        ' поиск всех GroupColumns и уникальных значений:
        Dim count As Long
        count = compute.CountAllColumns(rng)

        ' добавляем ListBoxes в каждый столбец, и делаем их невидимыми
        Dim lb(count - 1) As System.Windows.Forms.ListBox
        Dim ind_lb(count - 1) As Integer

        ' Old group columns and groups are removed before the scan, then one GroupColumn is built
        ' per column of rng, each with a list box of its distinct values.
        compute.RemoveGroupColumns()
        compute.RemoveGroups()

        compute.InitGroupColumns(count)

        ' процесс сканирования
        compute.InitUFP(Nothing, count)

        For i = 1 To count
            ' обновляем данные functionForProbability
            compute.UpdateUFP()

            Dim tmp As New compute.GroupColumn ' инициализируем временнную величину
            ' заполняем tmp
            tmp.rng = compute.GetColumn(rng, i)

            ' Row 1 of CurrentWorkSheet in the column's sheet column supplies the name when it has
            ' text; otherwise the name is Столбец plus the column number, such as Столбец 3.
            If CStr(compute.CurrentWorkSheet.Cells(1, tmp.rng.Column).Value) <> "" Then
                tmp.nameColumn = compute.CurrentWorkSheet.Cells(1, tmp.rng.Column).Value
            Else
                tmp.nameColumn = "Столбец " + CStr(tmp.rng.Column)
            End If

            ' находим уникальные наименования добавляем в nameColumn
            lb(i - 1) = New System.Windows.Forms.ListBox
            Dim arr_tmp As String()
            arr_tmp = (ArrayDifferentValues(tmp.rng))
            tmp.sizeDifferenceValues = arr_tmp.GetLength(0)


            ReDim tmp.differenceValues(tmp.sizeDifferenceValues - 1)
            ' j runs over the distinct values in first-seen order, filling the list box and
            ' differenceValues side by side.
            For j = 0 To CInt(arr_tmp.GetLength(0) - 1)
                lb(i - 1).Items.Insert(j, arr_tmp(j))
                tmp.differenceValues(j) = arr_tmp(j)
            Next

            ' теперь добавляем в GroupColumns
            compute.AddGroupColumn(tmp) 'сначала добавляем временную величину с параметрами

            ' даем параметры lb
            lb(i - 1).Size = New Drawing.Size(314, 134)
            ' Sorted re-sorts the items already inserted, so a value's index in the list box need
            ' not match its index in differenceValues.
            lb(i - 1).Sorted = True
            lb(i - 1).Visible = False
            lb(i - 1).MultiColumn = False
            lb(i - 1).SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended

            ' размещаем lb
            lb(i - 1).Location = New Drawing.Point(8, (i - 1) * 158 + 24)

            ' прикрепляем lb к форме
            compute.uf14.Controls.Add(lb(i - 1))
            ' находим индекс lb на форме
            ind_lb(i - 1) = compute.uf14.Controls.IndexOf(lb(i - 1))

            '----------------------------Label-------------------------------------
            ' создали и прикрепили Label
            Dim lb_name As Object ' any label
            lb_name = New System.Windows.Forms.Label()
            ' Each column takes 158 pixels: the label sits at (i - 1) * 158, and the list box sits
            ' 24 below it and is 134 tall. The second column's label is at 158 and its list at
            ' 182, ending at 316, where the third label begins.
            lb_name.Location = New Drawing.Point(8, (i - 1) * 158)
            lb_name.Size = New Drawing.Size(314, 24)
            lb_name.AutoSize = False
            lb_name.TabIndex = 0
            lb_name.Text = tmp.nameColumn

            compute.uf14.Controls.Add(lb_name) ' прикрепляем Label
        Next i

        ' для первого раза - делаем Visible = True
        For i = 0 To count - 1
            compute.uf14.Controls(ind_lb(i)).Visible = True
        Next

        ' The default group name counts on from the groups already listed, so two groups give
        ' Группа 3; the text is selected so that typing replaces it.
        compute.uf14.TextBoxNameOfGroup.Text = "Группа " + CStr(compute.uf14.ListBoxGroups.Items.Count + 1)
        compute.uf14.TextBoxNameOfGroup.SelectAll()
        compute.uf14.TextBoxNameOfGroup.Focus()

        compute.uf14.AddedGroups = Nothing
    End Sub

    Public Sub UninitializeUserForm14()
        Dim i As Long
        ' теперь очищаем все за собой
        For i = compute.uf14.Controls.Count - 1 To compute.uf14.countControlsInClearForm Step -1
            compute.uf14.Controls.RemoveAt(i)
        Next i
    End Sub

    '------------------------------ InitializeUserFormProcess -------------------------
    Public Sub InitializeUserFormProcess(ByVal str As String)
        ' The bar, percentage and time are reset, and the time reads "не известно" until the first
        ' update.
        compute.ufp.ProgressBarProcentOfComplete.Value = (0)

        compute.ufp.LabelTime.Text = ("не известно")
        compute.ufp.LabelProcent.Text = ("0%")
        compute.ufp.Text = str
    End Sub

    Public Sub UpdateUserFormProcess(ByVal time As Double)
        ' procent must lie within the bar's range, 0 to 100 by default, when assigned, or the
        ' ProgressBar throws. CLng rounds halves to even, so 12.5 seconds shows 12 сек. and 13.5
        ' shows 14 сек.
        compute.ufp.LabelProcent.Text = compute.procent & "%"
        compute.ufp.LabelTime.Text = CLng(time) & " сек."
        compute.ufp.ProgressBarProcentOfComplete.Value = CInt(compute.procent)
        If CInt(compute.procent) >= 100 Then compute.procent = 100
    End Sub

    Public Sub InitializeUserFormF()
        ' очищаем listBox
        compute.uff.TextBoxFisher.Text = "0,05"
        ' The lists are cleared and refilled on each call, so both combos hold the same names in
        ' Groups order, with item i for Groups(i).
        compute.uff.ListBoxGroups.Items.Clear()
        compute.uff.ComboBoxGroup1.Items.Clear()
        compute.uff.ComboBoxGroup2.Items.Clear()


        ' вставляем название всех групп в ComboBox
        Dim curCountGroup As Long = compute.GetCountGroups
        For i As Integer = 1 To curCountGroup
            compute.uff.ComboBoxGroup1.Items.Add(compute.Groups(i - 1).name)
            compute.uff.ComboBoxGroup2.Items.Add(compute.Groups(i - 1).name)
        Next i
    End Sub

    Public Sub InitializeForm(ByVal form As compute.Forms_)
        ' UserForm1_, UserForm5_ and the procedure form fall through with nothing done. UserForm8_
        ' attaches its Excel handlers on every dispatch, so each dispatch needs a matching
        ' UnInitializeUserForm8.
        Select Case form
            Case compute.Forms_.UserForm1_
            Case compute.Forms_.UserForm2_
                InitializeUserForm2()
            Case compute.Forms_.UserForm22_
                InitializeUserForm22()
            Case compute.Forms_.UserForm3_
                InitializeUserForm3()
            Case compute.Forms_.UserForm4_
                InitializeUserForm4()
            Case compute.Forms_.UserForm5_
            Case compute.Forms_.UserFormWorkOfProcedure_
            Case compute.Forms_.UserForm7_
                InitializeUserForm7()
            Case compute.Forms_.UserForm8_
                FirstInitializeUserForm8()
                InitializeUserForm8()
        End Select
    End Sub

    Public Sub InitializeCompute_1()
        Dim last_column_main, first_column_correlation, count_second_group_col, count_first_group_col_for_correlation As Integer
        Dim count_first_group_col As Integer = 1
        count_second_group_col = 5
        count_first_group_col_for_correlation = 1
        ' индекс столбцов для основной задачи: 1 группа от 1 до count_second_group_col
        last_column_main = count_second_group_col
        ' индекс столбцов для корреляционной задачи
        first_column_correlation = count_first_group_col_for_correlation + 1
    End Sub

    '---------------------------- (номер -2 в update...)
    Public Function NumData(ByRef rng As Excel.Range, Optional ByVal ofUserForm4_7 As Boolean = False) As Long

        ' Counts rows of rng that pass two tests: at least numVid values above lowBorder, and a
        ' row sum above minSum.
        Dim counter, max_count As Long
        max_count = compute.CountAllRows(rng)
        ' получаем границы для numElement и sumElement:
        counter = 0

        ' получаем Критерий точности, Кол-во элементов в выборке:
        Dim lowBorder As Double
        Dim minSum As Double
        Dim numVid As Long
        ' With ofUserForm4_7 set, the three thresholds come from the uf4_7 getters that CheckRow
        ' also uses; otherwise they come from the uf4 controls.
        If ofUserForm4_7 Then
            ' uf4_7 keeps its own settings, read as CheckRow reads them.
            lowBorder = compute.uf4_7.GetLowBorder()
            numVid = compute.uf4_7.GetNumVid()
            minSum = compute.uf4_7.GetMinSum()
        Else
            ' The text is read as a fraction and scaled by 100, so 0.05 becomes 5.
            If compute.uf4.RadioButtonDeleteElements.Checked Then
                ' получаем lowBorder из TextBoxDeleteElements
                lowBorder = CDbl(compute.uf4.TextBoxDeleteElements.Text) * 100
            Else
                ' получаем lowBorder из TextBoxDeleteElementsDefault
                lowBorder = CDbl(compute.uf4.TextBoxDeleteElementsDefault.Text) * 100
            End If
            ' A turned-off box sets its threshold to -1, so every non-negative value counts as
            ' above it; minSum is handled the same way below.
            If compute.uf4.CheckBoxDeleteElements.Checked = False Then
                lowBorder = -1
            End If
            ' When none of the count options is checked, numVid stays 0 and every row passes the
            ' count test, as with All.
            If compute.uf4.RadioButton2Elements.Checked Then
                numVid = 2
            ElseIf compute.uf4.RadioButton3Elements.Checked Then
                numVid = 3
            ElseIf compute.uf4.RadioButton4Elements.Checked Then
                numVid = 4
            ElseIf compute.uf4.RadioButtonAllElements.Checked Then
                numVid = 0
            ElseIf compute.uf4.RadioButtonNElements.Checked Then
                numVid = compute.uf4.TextBoxNElements.Text
            End If
            ' get minSum
            If compute.uf4.RadioButtonDeleteData.Checked Then
                minSum = CDbl(compute.uf4.TextBoxDeleteData.Text) * 100
            Else
                minSum = CDbl(compute.uf4.TextBoxDeleteDataDefault.Text) * 100
            End If
            If compute.uf4.CheckBoxDeleteData.Checked = False Then
                minSum = -1
            End If
        End If


        ' обновляем progress bar
        compute.InitUFP(Nothing, max_count)

        ' проходим по строкам
        Dim i As Long
        Dim row As Excel.Range
        'variables for every loop
        Dim curCount As Long
        Dim curSort As Double
        For i = 1 To max_count

            ' обновляем данные UFP
            compute.UpdateUFP()

            row = compute.GetRow(rng, i)
            curCount = 0
            curSort = 0

            ' Worked example: with lowBorder 10, numVid 2, minSum 30 and a row of 12, 3, 20, 8,
            ' CountIf with ">10" gives 2, which meets numVid, and the sum 43 exceeds 30, so the
            ' row counts.
            curCount = compute.xlApp.WorksheetFunction.CountIf(row, ">" & lowBorder)
            curSort = compute.xlApp.WorksheetFunction.Sum(row)

            If curCount >= numVid Then
                If curSort > minSum Then
                    counter = counter + 1
                End If
            End If
        Next i
        Return counter
    End Function
    '-------- прочие субфункции
    'check row for 4_7
    Public Function CheckRow(ByRef rng As Excel.Range) As Boolean
        'устанавливаем граничные параметры

        Dim lowBorder As Double
        Dim criterion As Long
        Dim sum As Double

        ' The thresholds come from the same uf4_7 getters that NumData uses for that form.
        lowBorder = compute.uf4_7.GetLowBorder()
        criterion = compute.uf4_7.GetNumVid()
        sum = compute.uf4_7.GetMinSum()

        'ведем счетчик для количества элементов, прошедших проверку
        Dim max_count, counter, i As Long
        max_count = compute.CountAllRows(rng)
        counter = 0
        Dim row As Excel.Range
        Dim curCount As Long
        Dim curSort As Double
        ' проходим по строкам
        For i = 1 To max_count

            row = compute.GetRow(rng, i)
            curCount = 0
            curSort = 0

            ' Range.Select works only on the active sheet, so NewWSWithDataForLame, where rng is
            ' taken to lie, is activated first; this moves Excel's selection row by row.
            compute.NewWSWithDataForLame.Activate()
            row.Select()

            ' выделяем элементы, > lowborder
            curCount = compute.xlApp.WorksheetFunction.CountIf(row, ">" & lowBorder)
            ' When enough values exceed lowBorder, the cells after the first curCount positions
            ' are cleared and the rest summed. For six cells with criterion 3 and curCount 4,
            ' cells 5 and 6 are cleared and cells 1 to 4 summed.
            If curCount >= criterion Then
                If curCount < row.Cells.Count Then
                    compute.xlApp.Range(row.Cells(curCount + 1), row.Cells(row.Cells.Count)).Cells.Clear()
                End If
                ' суммируем выделенные элементы, сравниваем с минимальной суммой элементов
                curSort = compute.xlApp.WorksheetFunction.Sum(row)
                If curSort > sum Then
                    counter += 1
                End If
            End If
            ' Then, for a non-zero criterion, cells beyond position criterion are cleared whether
            ' or not the row passed; in the example cells 4 to 6 go, leaving three. With criterion
            ' 0 only the first clearing applies.
            If criterion <> 0 Then
                If criterion < row.Cells.Count Then
                    compute.xlApp.Range(row.Cells(criterion + 1), row.Cells(row.Cells.Count)).Clear()
                End If
            End If
        Next
        ' The result is True only when exactly one row passed; zero or several passing rows give
        ' False.
        If counter = 1 Then
            Return True
        End If
        Return False
    End Function 'end of CheckRow()
End Module
