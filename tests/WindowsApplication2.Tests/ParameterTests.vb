''' <summary>
''' Walks the parameter form uf7_10 through what its OK button needs: an index and a factor range, a
''' ticked computation mode, borders entered while the RL computation is ticked, and numeric alpha
''' and beta values when they are assigned. An alpha of 1,2 is shown in red and 0,5 in green, and
''' unticking every mode disables OK again.
''' </summary>
Public Class ParameterTests
    <Fact>
    Public Sub ConfirmNeedsRangesAModeItsBordersAndNumericAlphaAndBeta()
        Dim sheet = OpenData()
        Dim form = compute.uf7_10
        Click(form.CheckBoxComputeAll)
        Assert.False(form.CommandButtonOK.Enabled)
        ChooseRanges(sheet, "A2:A21", "C2:C21")
        Assert.True(form.CommandButtonOK.Enabled)
        Click(form.CheckBoxComputeRL)
        Assert.False(form.CommandButtonOK.Enabled)
        EnterBorders(form.CommandButtonBordersForRL, "10")
        Assert.True(form.CommandButtonOK.Enabled)
        Click(form.RadioButtonAssignAlpha)
        form.TextBoxValueForAlpha.Text = "альфа"
        Assert.False(form.CommandButtonOK.Enabled)
        form.TextBoxValueForAlpha.Text = "1,2"
        Assert.Equal(Color.FromArgb(255, 0, 0), form.TextBoxValueForAlpha.BackColor)
        form.TextBoxValueForAlpha.Text = "0,5"
        Assert.Equal(Color.FromArgb(0, 255, 0), form.TextBoxValueForAlpha.BackColor)
        Click(form.RadioButtonAssignBeta)
        form.TextBoxValueForBeta.Text = ""
        Assert.False(form.CommandButtonOK.Enabled)
        Click(form.RadioButtonDefaultBeta)
        Assert.True(form.CommandButtonOK.Enabled)
        Click(form.CheckBoxComputeRL)
        Click(form.CheckBoxComputeAll)
        Assert.False(form.CommandButtonOK.Enabled)
    End Sub
End Class
