''' <summary>
''' Checks the range-choosing part of UserForm7_10 on the test workbook. Valid index, factor and
''' name selections mark their status boxes, while selections of the wrong shape are refused with a
''' message and leave the ranges Nothing. Clear All empties them again. Cells are selected in Excel
''' through SelectCells and buttons pressed through Click.
''' </summary>
Public Class SelectionTests
    <Fact>
    Public Sub SelectingIndexesFactorsAndNamesMarksThemChosen()
        Dim sheet = OpenData()
        Assert.True(compute.uf7_10.Visible)
        ChooseRanges(sheet, "A2:B21", "C2:D21", "A1:D1")
        Assert.Equal("Выбрано", compute.uf7_10.TextBoxStatusSelectIndexes.Text)
        ' A green back colour (0, 255, 0) marks a range as chosen.
        Assert.Equal(Color.FromArgb(0, 255, 0), compute.uf7_10.TextBoxStatusSelectFactors.BackColor)
        Assert.Equal("$A$1:$D$1", compute.RangeOfNamesLocal.Address)
        ' Right after the ranges are chosen, before any borders are entered, both arrays hold the
        ' pair -1, -1.
        Assert.Equal({-1.0, -1.0}, compute.RLInIndexes)
        Assert.Equal({-1.0, -1.0}, compute.EDYInFactors)
    End Sub

    <Fact>
    Public Sub SelectionsOfTheWrongShapeAreRefused()
        Dim sheet = OpenData()
        ' A single cell A2 is refused both as indexes and as factors.
        SelectCells(sheet, "A2")
        Assert.Equal({"Выделите таблицу индексов!"}, Answering(DialogResult.OK, Sub() Click(compute.uf7_10.CommandButtonSelectIndexes)))
        Assert.Equal({"Выделите таблицу факторов!"}, Answering(DialogResult.OK, Sub() Click(compute.uf7_10.CoomandButtonSelectFactors)))
        ' Two blocks joined by "," form a union, so the multiple-selection message comes before
        ' any shape check.
        SelectCells(sheet, "A1:B1,D1:D1")
        Assert.Equal({"Множественное выделение не допускается!"}, Answering(DialogResult.OK, Sub() Click(compute.uf7_10.CommandButtonSelectNames)))
        ' A1:D2 spans two rows, which names refuse.
        SelectCells(sheet, "A1:D2")
        Assert.Equal({"Это должна быть строка!"}, Answering(DialogResult.OK, Sub() Click(compute.uf7_10.CommandButtonSelectNames)))
        Assert.Null(compute.RangeOfIndexesLocal)
        Assert.Null(compute.RangeOfNamesLocal)
    End Sub

    <Fact>
    Public Sub ClearAllForgetsTheRangesAndADoubleClickShowsARangeInExcel()
        Dim sheet = OpenData()
        ChooseRanges(sheet, "A2:B21", "C2:D21", "A1:D1")
        SelectCells(sheet, "F5")
        ' Invokes OnDoubleClick through reflection, as Click does with OnClick; the factors range
        ' then replaces F5 as Excel's selection.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(compute.uf7_10.TextBoxStatusSelectFactors, {EventArgs.Empty})
        Assert.Equal("$C$2:$D$21", compute.xlApp.Selection.Address)
        compute.uf7_10.WindowState = FormWindowState.Normal
        Click(compute.uf7_10.CommandButtonClearAll)
        Assert.Null(compute.RangeOfIndexesLocal)
        Assert.Null(compute.RangeOfFactorsLocal)
        Assert.Null(compute.RangeOfNamesLocal)
        Assert.Equal("Не выбрано", compute.uf7_10.TextBoxStatusSelectNames.Text)
        ' With nothing chosen, OK is disabled again.
        Assert.False(compute.uf7_10.CommandButtonOK.Enabled)
    End Sub
End Class
