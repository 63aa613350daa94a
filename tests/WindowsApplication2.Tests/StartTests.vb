Public Class StartTests
    <Fact>
    Public Sub LoadingTheFirstScreenStartsExcelAndRegistersTheScreens()
        Start()
        Assert.IsAssignableFrom(Of Excel.Application)(compute.xlApp)
        Assert.Same(compute.uf7_10, compute.Forms(compute.Forms_.UserForm7_10_))
        Assert.Same(compute.uf13, compute.Forms(compute.Forms_.UserForm13_))
        Assert.Equal("Task 3_3", compute.uf1.Text)
    End Sub
End Class
