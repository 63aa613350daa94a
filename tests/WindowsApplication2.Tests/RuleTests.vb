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
        Assert.Equal(2 / 3, compute.MEGAPolnota(7, 3, 4, 5, compute.NO_VALUE, "index"), 9)
        Assert.Equal(0.8, compute.MEGAPolnota(7, 3, 4, 5, compute.NO_VALUE, "factor"), 9)
    End Sub
End Class
