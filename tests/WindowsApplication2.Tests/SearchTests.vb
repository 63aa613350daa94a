Public Class SearchTests
    <Fact>
    Public Sub FullRun()
        Dim sheet = OpenData()
        Assert.Equal("Данные", sheet.Name)
        SelectCells(sheet, "A2:B21")
        Click(compute.uf7_10.CommandButtonSelectIndexes)
        SelectCells(sheet, "C2:D21")
        Click(compute.uf7_10.CoomandButtonSelectFactors)
        SelectCells(sheet, "A1:D1")
        Click(compute.uf7_10.CommandButtonSelectNames)
        Click(compute.uf7_10.CheckBoxComputeRL)
        Click(compute.uf7_10.CheckBoxComputeEDY)
        Click(compute.uf7_10.CheckBoxComputeAll)
        Click(compute.uf7_10.CommandButtonBordersForRL)
        compute.uf13.Controls(2).Text = "10"
        compute.uf13.Controls(4).Text = "20"
        Click(compute.uf13.CommandButtonOK)
        Click(compute.uf7_10.CommandButtonBordersForEDY)
        compute.uf13.Controls(2).Text = "10"
        compute.uf13.Controls(4).Text = "20"
        Click(compute.uf13.CommandButtonOK)
        Assert.True(compute.uf7_10.CommandButtonOK.Enabled)
        Dim texts = Answering(DialogResult.OK, Sub()
                                                   Click(compute.uf7_10.CommandButtonOK)
                                                   compute.timerForAlg3_Tick_1(Nothing, EventArgs.Empty)
                                               End Sub)
        Assert.Empty(texts)
        Dim results As Excel.Worksheet = compute.xlApp.Worksheets("Результаты")
        Dim data As Excel.Worksheet = compute.xlApp.Worksheets("_")
        For r = 1 To 400
            Dim line = ""
            For col = 1 To 25
                line &= CStr(results.Cells(r, col).Value) & " | "
            Next
            If results.Cells(r, 1).Value IsNot Nothing Then Console.WriteLine(r & ": " & line.Replace(vbLf, " "))
        Next
    End Sub
End Class
