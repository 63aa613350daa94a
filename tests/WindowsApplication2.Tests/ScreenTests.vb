''' <summary>The screens that the Algorithm1 and Algorithm3 paths lead through, each driven alone.</summary>
Public Class ScreenTests
    <Fact>
    Public Sub UserForm7RefusesARangeOffTheSheetOfTheDataTable()
        Dim sheet = OpenData()
        SelectCells(sheet, "A2:B21")
        ' With A2:B21 selected on the data sheet, this click ties the data table to that sheet, so
        ' the later selection on "Прочее" is on another sheet.
        Click(compute.uf7.CommandButtonSelectBeginOfData)
        Dim other As Excel.Worksheet = compute.xlApp.Worksheets("Прочее")
        other.Activate()
        SelectCells(other, "A1:A2")
        ' Answering presses OK on each message box the click raises and returns their texts;
        ' StartsWith allows more text after the refusal.
        Dim shown = Answering(DialogResult.OK, Sub() Click(compute.uf7.CommandButtonSelectIndexes))
        Assert.StartsWith("Выделите таблицу данных в листе с данными!", Assert.Single(shown))
        Assert.Null(compute.RangeOfIndexesLocal)
        ' After the refusal the data sheet is active again, not "Прочее".
        Assert.Same(sheet, compute.xlApp.ActiveSheet)
    End Sub

    <Fact>
    Public Sub UserForm8CountsTheBadCellsLeftWhateverOrderTheyAreIgnoredIn()
        OpenData()
        Dim sheet As Excel.Worksheet = compute.xlApp.Worksheets("Прочее")
        sheet.Activate()
        sheet.Cells(1, 5).Value = "x"
        sheet.Cells(2, 5).Value = "y"
        ' J10 lies outside the bad-cell range E1:E2, and the last assertion checks that nothing
        ' the form does overwrites it.
        sheet.Cells(10, 10).Value = "своё"
        compute.IDOfData = 1
        compute.SetBadCells(1, compute.xlApp.Range(sheet.Cells(1, 5), sheet.Cells(2, 5)))
        ' New Boolean(1) has two elements, both False, one per cell of E1:E2, so neither cell
        ' starts ignored.
        compute.SetAllIgnoreBadCells(1, New Boolean(1) {})
        compute.CurrentBadCell = 1
        InitializeForms.InitializeUserForm8()
        Dim form = compute.uf8, current = form.CheckBoxIgnoreCurrentCell
        ' Ignoring both cells one at a time lets Next on, as "all data" does.
        Click(current)
        compute.CurrentBadCell = 2
        ' Clearing the box first means the next Click, which toggles a check box, ticks it again
        ' for cell 2.
        current.Checked = False
        Click(current)
        Assert.True(form.CheckBoxIgnoreAllData.Checked)
        Assert.True(form.CommandButtonNext.Enabled)
        ' Taking one back turns "all data" off, and both cells count again, once each.
        Click(current)
        Assert.Equal(2, compute.CountRealBadCells)
        ' A cell fixed in the sheet no longer counts, however often it is ticked.
        sheet.Cells(1, 5).Value = 5
        compute.CurrentBadCell = 1
        For i = 1 To 3
            Click(current)
        Next
        Assert.Equal(1, compute.CountRealBadCells)
        Assert.False(form.CommandButtonNext.Enabled)
        Assert.Equal("своё", sheet.Cells(10, 10).Value)
    End Sub

    <Fact>
    Public Sub UserForm4NextKeepsTheScreenWhenTheCountOfElementsIsNoNumber()
        Dim sheet = OpenData()
        compute.Algorithm = compute.Algorithm_.Algorithm1
        compute.RangeOfData = compute.xlApp.Range(sheet.Cells(2, 1), sheet.Cells(21, 4))
        compute.uf4.RadioButtonNElements.Checked = True
        ' "много" can't be read as a count, so Next must leave UserForm4 on screen.
        compute.uf4.TextBoxNElements.Text = "много"
        compute.uf4.Show()
        Click(compute.uf4.CommandButtonNext)
        Assert.True(compute.uf4.Visible)
        ' The form is hidden again so no visible screen carries over into other tests.
        compute.uf4.Hide()
    End Sub

    <Fact>
    Public Sub UserForm14NamesAGroupColumnAfterItsHeaderEvenANumber()
        OpenData()
        Dim sheet As Excel.Worksheet = compute.xlApp.Worksheets("Прочее")
        ' The header above E2:E3 is the number 2024, and the column name must come out as the text
        ' "2024".
        sheet.Cells(1, 5).Value = 2024
        sheet.Cells(2, 5).Value = "а"
        sheet.Cells(3, 5).Value = "б"
        compute.CurrentWorkSheet = sheet
        InitializeForms.InitializeUserForm14(compute.xlApp.Range(sheet.Cells(2, 5), sheet.Cells(3, 5)), "Группы")
        Assert.Equal("2024", compute.GroupColumns(0).nameColumn)
    End Sub

    <Fact>
    Public Sub UserForm22NextWithNoWorkbookChosenStays()
        OpenData()
        ' An empty list means no workbook is chosen when Next is pressed.
        compute.uf22.ListBoxOpenedExcelFiles.Items.Clear()
        Click(compute.uf22.CommandButtonNext)
        Assert.False(compute.uf3.Visible)
    End Sub
End Class
