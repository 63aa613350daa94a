''' <summary>The rules the search rests on, on data small enough to count by hand.</summary>
Public Class RuleTests
    ''' <summary>Puts (index, factor) pairs into dataPoints, as CopyNumberRows does.</summary>
    Private Shared Sub Points(ParamArray pairs As Double())
        For i = 0 To pairs.Length \ 2 - 1
            compute.dataPoints(i, 0) = pairs(2 * i)
            compute.dataPoints(i, 1) = pairs(2 * i + 1)
        Next
    End Sub

    <Fact>
    Public Sub CopyNumberRowsKeepsOnlyRowsNumericInBothColumnsAndRefusesUnequalLengths()
        OpenData()
        Dim sheet As Excel.Worksheet = compute.xlApp.Worksheets("Прочее")
        Dim values = {1, "x", 3, Nothing, 5}, others = {10, 20, "y", 40, 50}
        For r = 1 To 5
            sheet.Cells(r, 5).Value = values(r - 1)
            sheet.Cells(r, 6).Value = others(r - 1)
        Next
        Dim first = compute.xlApp.Range(sheet.Cells(1, 5), sheet.Cells(5, 5))
        Assert.Equal(2, compute.CopyNumberRows(compute.dataPoints, first, compute.xlApp.Range(sheet.Cells(1, 6), sheet.Cells(5, 6))))
        Assert.Equal({1.0, 10.0, 5.0, 50.0}, {compute.dataPoints(0, 0), compute.dataPoints(0, 1), compute.dataPoints(1, 0), compute.dataPoints(1, 1)})
        Assert.Equal(0, compute.CopyNumberRows(compute.dataPoints, first, compute.xlApp.Range(sheet.Cells(1, 6), sheet.Cells(4, 6))))
    End Sub

    <Fact>
    Public Sub CheckConditionsTakesACutOnlyWhenTheShareAboveItReachesAlphaAndItsHitRateBeta()
        OpenData()
        Dim sheet As Excel.Worksheet = compute.xlApp.Worksheets("Прочее")
        ' Above index 2 lie 3 of 5 rows (α share 0,6); of them 2 have factor <= 6 (β share 2/3).
        Points(1, 9, 2, 8, 3, 7, 4, 6, 5, 5)
        Dim row As Long = 10, alphaOut, betaOut As Double
        Assert.Equal(2 / 3, compute.checkConditions(2, 0, 1, 5, 2, 1, 6, 0.5, 0.6, sheet, row, 1, alphaOut, betaOut, False), 9)
        Assert.Equal({0.6, 2 / 3}, {alphaOut, betaOut})
        Assert.Equal(11, row)
        Assert.Equal(2.0, sheet.Cells(10, 2).Value)
        Assert.Equal(-1.0, compute.checkConditions(2, 0, 1, 5, 2, 1, 6, 0.5, 0.7, sheet, row, 1, alphaOut, betaOut, False))
        Assert.Equal(-1.0, compute.checkConditions(2, 0, 1, 5, 2, 1, 6, 0.7, 0.6, sheet, row, 1, alphaOut, betaOut, False))
        Assert.Equal(-1.0, compute.checkConditions(5, 0, 1, 5, 2, 1, 6, 0, 0, sheet, row, 1, alphaOut, betaOut, False))
        Assert.Equal(11, row)
        ' The density variant also counts the cut row itself, a miss: its factor 8 is above 6.
        compute.checkConditions(2, 0, 1, 5, 2, 3, 6, 0.5, 0.5, sheet, row, 1, alphaOut, betaOut, False)
        Assert.Equal({0.8, 0.5}, {alphaOut, betaOut})
    End Sub

    <Fact>
    Public Sub FindBorderMethod1TakesTheFirstBestCutAndTheMirroredSearchLooksBelow()
        OpenData()
        Dim sheet As Excel.Worksheet = compute.xlApp.Worksheets("Прочее")
        Points(1, 9, 2, 8, 3, 7, 4, 6, 5, 5)
        Dim quality, alphaOut, betaOut As Double, row As Long = 1
        ' Cuts 3 and 4 both have every row above them at factor <= 6; 3 comes first.
        Assert.Equal(3.0, compute.findBorderMethod1(1, 0.15, 0.8, 0, 1, 5, 2, 6, quality, sheet, row, 1, alphaOut, betaOut, False))
        Assert.Equal({1.0, 0.4, 1.0}, {quality, alphaOut, betaOut})
        Assert.Equal(3, row)
        ' Below any cut, low factor values are rare: no border, and the data keep their signs.
        Assert.Equal(-1.0, compute.findBorderMethod1(1, 0.15, 0.8, 0, 1, 5, 2, 6, quality, sheet, row, 1, alphaOut, betaOut, True))
        Assert.Equal({0.0, 1.0}, {quality, compute.dataPoints(0, 0)})
    End Sub

    <Fact>
    Public Sub FindBorderMethod2in1FindsTheBandWhoseThreePartsEachHoldAlpha()
        OpenData()
        Dim sheet As Excel.Worksheet = compute.xlApp.Worksheets("Прочее")
        ' Factor <= 5 only for index 3 and 4: the band [3; 4] leaves 2 of 6 rows on each side.
        Points(1, 9, 2, 9, 3, 1, 4, 1, 5, 9, 6, 9)
        Dim quality, down, inside, up, betaOut, upper, lower As Double, row As Long = 1
        Assert.Equal(1.0, compute.findBorderMethod_2in1(1, 0.3, 0.8, 0, 1, 6, 2, 5, quality, sheet, row, 1, down, inside, up, betaOut, 1, upper, lower))
        Assert.Equal({4.0, 3.0, 1.0}, {upper, lower, quality})
        Assert.Equal({1 / 3, 1 / 3, 1 / 3}, {down, inside, up})
        Assert.Equal(-1.0, compute.findBorderMethod_2in1(1, 0.4, 0.8, 0, 1, 6, 2, 5, quality, sheet, row, 1, down, inside, up, betaOut, 1, upper, lower))
        Assert.Equal(0.0, quality)
    End Sub

    <Fact>
    Public Sub MegaZonesSplitRowsBelowInsideAndAboveTheBorders()
        Assert.Equal({1, 2, 0}, {compute.getZone(2, 2, True, 5, False), compute.getZone(5, 2, True, 5, False), compute.getZone(1.9, 2, True, 5, False)})
        ' Index band [3; 4], factor zone up to 5: rows with factor inside have index inside for 2
        ' of 3; rows with index outside have factor outside for 4 of 5.
        Points(1, 9, 2, 9, 3, 1, 4, 1, 5, 9, 6, 9, 7, 2)
        Assert.Equal(2 / 3, compute.MEGAPolnota(7, 3, 4, compute.NO_VALUE, 5, "index"), 9)
        Assert.Equal(0.8, compute.MEGAPolnota(7, 3, 4, compute.NO_VALUE, 5, "factor"), 9)
        ' One-sided borders: index up to 4, factor from 5 up. Of the 4 rows with factor >= 5, the
        ' index is up to 4 for 2; of the 3 rows with index above 4, the factor is below 5 for 1.
        Assert.Equal(0.5, compute.MEGAPolnota(7, compute.NO_VALUE, 4, 5, compute.NO_VALUE, "index"), 9)
        Assert.Equal(1 / 3, compute.MEGAPolnota(7, compute.NO_VALUE, 4, 5, compute.NO_VALUE, "factor"), 9)
    End Sub

    <Fact>
    Public Sub GroupsCountOnlyMarkedDataRowsAndGoWhateverSlotsAreLeftEmpty()
        Dim sheet = OpenData()
        compute.Algorithm = compute.Algorithm_.Algorithm3
        compute.RangeOfIndexes = compute.xlApp.Range(sheet.Cells(2, 1), sheet.Cells(21, 1))
        compute.InitGroups(2)
        compute.AddGroup(New compute.GroupOfData With {.rng = compute.xlApp.Range(sheet.Cells(2, 3), sheet.Cells(5, 3))})
        compute.Mark = New compute.MarkOfData With {.rng = compute.xlApp.Range(sheet.Cells(30, 2), sheet.Cells(31, 2))}
        Assert.Equal(0, compute.CountOfGroupWithMark(1))
        compute.Mark.rng = compute.xlApp.Range(sheet.Cells(4, 2), sheet.Cells(9, 2))
        Assert.Equal(2, compute.CountOfGroupWithMark(1))
        compute.Mark = Nothing
        compute.RemoveGroups()
        Assert.Null(compute.Groups)
    End Sub

    <Fact>
    Public Sub MyRangeWalksTheCellsOneByOne()
        Dim sheet = OpenData()
        Dim walk As New MyRange.Enumerator(compute.xlApp.Range(sheet.Cells(1, 1), sheet.Cells(2, 2)))
        Dim cells As New List(Of String)
        While walk.MoveNext()
            cells.Add(walk.Current.Address)
        End While
        Assert.Equal({"$A$1", "$B$1", "$A$2", "$B$2"}, cells)
    End Sub

    <Fact>
    Public Sub MegaFindBordersWithOneBorderKnownSearchesBothBordersOfTheOtherAxis()
        Dim down_i, in_i, up_i, down_f, in_f, up_f, beta_i, beta_f, quality As Double
        Dim index_2, index_1, factor_2, factor_1 As Double
        ' Index from 3 up goes with factor 4..9; the rows below have factor 9 and 0.
        Points(1, 9, 2, 0, 3, 5, 4, 4, 5, 6, 6, 5)
        Assert.True(compute.MEGAFindBorders(6, False, index_2, False, index_1, True, factor_2, True, factor_1, True, False, 3, -1, 0.3, 0.8, down_i, in_i, up_i, down_f, in_f, up_f, beta_i, beta_f, quality))
        Assert.Equal({4.0, 9.0, 1.0}, {factor_2, factor_1, beta_f})
        Assert.True(compute.MEGAFindBorders(6, True, index_2, True, index_1, False, factor_2, False, factor_1, False, True, -1, 5, 0.3, 0.8, down_i, in_i, up_i, down_f, in_f, up_f, beta_i, beta_f, quality))
        Assert.Equal({2.0, 3.0, 1.0}, {index_2, index_1, beta_i})
    End Sub

    <Fact>
    Public Sub FindBorderNewTestGivesTheColumnsTheirSignsBackWhenNothingIsFound()
        OpenData()
        Dim sheet As Excel.Worksheet = compute.xlApp.Worksheets("Прочее")
        Points(1, 9, 2, 8, 3, 7)
        Dim row As Long = 1, q, q1, q2, b1, b2, a1, a2, be1, be2, down, inside, up, b11, b12, b21, b22 As Double
        ' No cut can hold more than every row, so an alpha above 1 finds nothing.
        Assert.False(compute.findBorder_NEW_test(1, 1.5, 0.5, 0, 1, 3, 2, q, q1, q2, b1, b2, sheet, row, 1, a1, a2, be1, be2, False, 0, 1, down, inside, up, b11, b12, b21, b22, Date.Now))
        Assert.Equal({1.0, 9.0, 3.0, 7.0}, {compute.dataPoints(0, 0), compute.dataPoints(0, 1), compute.dataPoints(2, 0), compute.dataPoints(2, 1)})
    End Sub
End Class
