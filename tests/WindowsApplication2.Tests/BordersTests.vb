''' <summary>
''' Drives the borders dialog uf13 from the parameter form uf7_10 and checks what it leaves in
''' compute. Its entry fields are labelled with the header cells of the chosen columns when a names
''' range is chosen, and otherwise by column number; a field holding a number gives that border, and
''' any other text gives -1. OK returns to uf7_10, leaves uf13 with two controls, and marks the
''' border box as set in green or as not set, which keeps the form's OK disabled; Cancel discards
''' the entries. Before the needed ranges are chosen, a prompt asks for them instead.
''' </summary>
Public Class BordersTests
    <Fact>
    Public Sub KnownBordersAreEnteredPerColumnUnderTheColumnsNames()
        Dim sheet = OpenData()
        ChooseRanges(sheet, "A2:B21", "C2:D21", "A1:D1")
        Click(compute.uf7_10.CheckBoxComputeRL)
        Click(compute.uf7_10.CommandButtonBordersForRL)
        Assert.True(compute.uf13.Visible)
        Assert.Equal({"Фактор В", "Фактор Г"}, {compute.uf13.Controls(3).Text, compute.uf13.Controls(5).Text})
        compute.uf13.Controls(2).Text = "10"
        compute.uf13.Controls(4).Text = "много"
        Click(compute.uf13.CommandButtonOK)
        Assert.Equal({10.0, -1.0}, compute.EDYInFactors)
        Assert.Equal("Задано", compute.uf7_10.TextBoxBorderForRL.Text)
        Assert.Equal(Color.FromArgb(0, 255, 0), compute.uf7_10.TextBoxBorderForRL.BackColor)
        Assert.True(compute.uf7_10.Visible)
        Assert.Equal(2, compute.uf13.Controls.Count)
    End Sub

    <Fact>
    Public Sub WithoutNamesTheFieldsNameTheColumnAndNoNumberLeavesTheBorderUnset()
        Dim sheet = OpenData()
        ChooseRanges(sheet, "A2:B21", "C2:D21")
        Click(compute.uf7_10.CheckBoxComputeEDY)
        Click(compute.uf7_10.CommandButtonBordersForEDY)
        Assert.Equal({"столбца 1", "столбца 2"}, {compute.uf13.Controls(3).Text, compute.uf13.Controls(5).Text})
        Click(compute.uf13.CommandButtonOK)
        Assert.Equal({-1.0, -1.0}, compute.RLInIndexes)
        Assert.Equal("Не задано", compute.uf7_10.TextBoxBorderForEDY.Text)
        Assert.False(compute.uf7_10.CommandButtonOK.Enabled)
    End Sub

    <Fact>
    Public Sub CancelGoesBackAndAMissingRangeIsAskedForFirst()
        Dim sheet = OpenData()
        Click(compute.uf7_10.CheckBoxComputeEDY)
        Assert.Equal({"Сначала выберите столбец(ы) градуируемого индекса!"}, Answering(DialogResult.OK, Sub() Click(compute.uf7_10.CommandButtonBordersForEDY)))
        Click(compute.uf7_10.CheckBoxComputeRL)
        Assert.Equal({"Сначала выберите столбец градуировочного фактора!"}, Answering(DialogResult.OK, Sub() Click(compute.uf7_10.CommandButtonBordersForRL)))
        ChooseRanges(sheet, "A2:A21", "C2:C21")
        Click(compute.uf7_10.CommandButtonBordersForRL)
        compute.uf13.Controls(2).Text = "10"
        Click(compute.uf13.CommandButtonCancel)
        Assert.Equal({-1.0}, compute.EDYInFactors)
        Assert.True(compute.uf7_10.Visible)
        Assert.False(compute.uf13.Visible)
    End Sub
End Class
