''' <summary>
''' Runs the search of UserForm7_10 end to end on the test workbook through the Wizard helpers:
''' ranges are chosen, modes ticked, borders entered on UserForm13, then Confirm presses OK and
''' waits until timerForAlg3 is Nothing, returning any messages shown. Each test then reads cells of
''' the sheets "_" and "Результаты" that the run wrote, or checks the messages of a refused run.
''' </summary>
Public Class SearchTests
    ''' <summary>
    ''' Reads columns 1 to columns of row r into one array, with Nothing for an empty cell, so a
    ''' whole row is compared in one Assert.Equal.
    ''' </summary>
    Private Shared Function Row(sheet As Excel.Worksheet, r As Integer, columns As Integer) As Object()
        Return Enumerable.Range(1, columns).Select(Function(c) sheet.Cells(r, c).Value).ToArray()
    End Function

    <Fact>
    Public Sub AllThreeModesWriteTheDataAndOneRowPerPairAndModeThenASecondRunAppends()
        Dim sheet = OpenData()
        Dim form = compute.uf7_10
        ' Two index columns times two factor columns give 4 pairs; with three modes ticked that is
        ' the 12 result rows counted below.
        ChooseRanges(sheet, "A2:B21", "C2:D21", "A1:D1")
        Click(form.CheckBoxComputeRL)
        ' EnterBorders writes "10" and "20" into UserForm13's controls 2 and 4, then accepts.
        EnterBorders(form.CommandButtonBordersForRL, "10", "20")
        Click(form.CheckBoxComputeEDY)
        EnterBorders(form.CommandButtonBordersForEDY, "10", "20")
        Click(form.CheckBoxComputeAll)
        ' An empty list means the run raised no message box at all.
        Assert.Empty(Confirm())
        Assert.True(form.Visible)
        Assert.Equal({"Данные", "Результаты", "_", "Прочее"}, Enumerable.Range(1, 4).Select(Function(i) compute.xlApp.Worksheets(i).Name))
        Dim data As Excel.Worksheet = compute.xlApp.Worksheets("_")
        Assert.Equal({"Фактор В", "Фактор Г", "Индекс А", "Индекс Б"}, Row(data, 2, 4))
        ' Row 2 of "_" holds the headers and row 3 the first data values, in the same column
        ' order.
        Assert.Equal({20.0, 38.0, 1.0, 2.0}, Row(data, 3, 4))
        Dim results As Excel.Worksheet = compute.xlApp.Worksheets("Результаты")
        Assert.StartsWith("Столбец ", CStr(results.Cells(1, 1).Value))
        ' КЧ of index А from ЭДУ 10 of factor В: factor <= 10 exactly where index >= 11, so the
        ' lower border is 10 with accuracy 1; ЭБГ is the index maximum, 20.
        Assert.Equal({"Индекс А", "Фактор В", Nothing, 10.0}, Row(results, 2, 4))
        Assert.Equal(10.0, results.Cells(2, 8).Value)
        Assert.Equal(1.0, results.Cells(2, 11).Value)
        Assert.Equal(20.0, results.Cells(2, 22).Value)
        ' Scans column A from row 2 through row 401 and keeps the rows that were written.
        Dim filled = Enumerable.Range(2, 400).Where(Function(r) results.Cells(r, 1).Value IsNot Nothing).ToList()
        Assert.Equal(12, filled.Count)
        Dim frame = results.DrawingObjects(1)
        ' The first drawing object is a scatter chart placed level with row 3, and its 20 points
        ' match the 20 data rows 2 to 21.
        Assert.Equal(results.Cells(3, 1).Top, frame.Top)
        Assert.Equal(Excel.XlChartType.xlXYScatter, frame.Chart.ChartType)
        Assert.Equal(20, frame.Chart.SeriesCollection(1).Values.Count)

        ' A second run with the same choices appends below the last filled row instead of
        ' overwriting it.
        Assert.Empty(Confirm())
        Dim again = Enumerable.Range(filled.Last() + 1, 800).Where(Function(r) results.Cells(r, 1).Value IsNot Nothing).ToList()
        ' 13 rows: a new "Столбец" header row plus the same 12 rows, so the first result row after
        ' it matches row 2 across 25 columns.
        Assert.Equal(13, again.Count)
        Assert.StartsWith("Столбец ", CStr(results.Cells(again(0), 1).Value))
        Assert.Equal(Row(results, 2, 25), Row(results, again(1), 25))
    End Sub

    <Fact>
    Public Sub DensityAndBothBordersAddTheDensityColumnsAndFindABand()
        Dim sheet = OpenData()
        Dim form = compute.uf7_10
        ChooseRanges(sheet, "A2:A21", "C2:C21", "A1:D1")
        Click(form.CheckBoxComputeRL)
        EnterBorders(form.CommandButtonBordersForRL, "10")
        ' Only the border 10 is entered, and index 2 of ComboBoxRLBorders is the choice under
        ' test; row 2 then has column 7 above column 8.
        form.ComboBoxRLBorders.SelectedIndex = 2
        Click(form.RadioButtonWithDensity)
        Assert.Empty(Confirm())
        Dim results As Excel.Worksheet = compute.xlApp.Worksheets("Результаты")
        ' With density, column 11 gets a density header, and columns 22 and 24 get their own
        ' headers, each split over two lines by vbLf.
        Assert.Equal("Результирующая " & vbLf & "плотность", results.Cells(1, 11).Value)
        Assert.Equal("Плотность " & vbLf & "для индекса", results.Cells(1, 22).Value)
        Assert.Equal("ЭБГ для " & vbLf & "индекса", results.Cells(1, 24).Value)
        Assert.Equal({"Индекс А", "Фактор В", Nothing, 10.0}, Row(results, 2, 4))
        Assert.True(results.Cells(2, 7).Value > results.Cells(2, 8).Value)
        Assert.Equal(20.0, results.Cells(2, 24).Value)
    End Sub

    <Fact>
    Public Sub TheCombinedSearchWithDensityWritesTheDensityOfEachAxis()
        Dim sheet = OpenData()
        ChooseRanges(sheet, "A2:A21", "C2:C21", "A1:D1")
        Click(compute.uf7_10.CheckBoxComputeAll)
        Click(compute.uf7_10.RadioButtonWithDensity)
        Assert.Empty(Confirm())
        Dim results As Excel.Worksheet = compute.xlApp.Worksheets("Результаты")
        ' Index from 4 up goes with factor up to 17.
        Assert.Equal({4.0, 17.0}, {results.Cells(2, 8).Value, results.Cells(2, 9).Value})
        ' Columns 22 and 23 hold the value written for each axis, both 1 here.
        Assert.Equal({1.0, 1.0}, {results.Cells(2, 22).Value, results.Cells(2, 23).Value})
    End Sub

    <Fact>
    Public Sub ColumnsOfUnequalLengthAreRefusedAndTheFormComesBack()
        Dim sheet = OpenData()
        Dim form = compute.uf7_10
        ' C2:C20 has 19 cells against 20 in A2:A21, so the message names sheet columns 1 (A) and 3
        ' (C).
        ChooseRanges(sheet, "A2:A21", "C2:C20")
        Click(form.CheckBoxComputeAll)
        Assert.Equal({"Данные не пригодны для вычислений! Длина столбца 1 не равна длине столбца 3!"}, Confirm())
        Assert.True(form.Visible)
        ' The run stops at the message: uf7_10 stays on screen and ufp is never shown.
        Assert.False(compute.ufp.Visible)
    End Sub

    <Fact>
    Public Sub RangesOnDifferentSheetsAreRefused()
        Dim sheet = OpenData()
        Dim form = compute.uf7_10
        ChooseRanges(sheet, "A2:A21", "C2:C21")
        Click(form.CheckBoxComputeAll)
        Dim other As Excel.Worksheet = compute.xlApp.Worksheets("Прочее")
        other.Activate()
        SelectCells(other, "A1:B1")
        Click(form.CommandButtonSelectNames)
        ' Names on "Прочее" against indexes and factors on the data sheet give the first message;
        ' moving factors there too gives the second.
        Assert.Equal({"Названия должны находиться на одном листе с индексами и факторами!"}, Answering(DialogResult.OK, Sub() Click(form.CommandButtonOK)))
        SelectCells(other, "A1:A2")
        Click(form.CoomandButtonSelectFactors)
        Assert.Equal({"Индексы и факторы должны быть на одном листе!"}, Answering(DialogResult.OK, Sub() Click(form.CommandButtonOK)))
        ' OpenData reset sheetForResults to Nothing, and neither refused run set it.
        Assert.Null(form.sheetForResults)
    End Sub
End Class
