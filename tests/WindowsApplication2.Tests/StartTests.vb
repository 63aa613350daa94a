''' <summary>
''' Covers starting and leaving the program: showing UserForm1 creates the Excel application and
''' fills compute.Forms, and "Далее" with a cancelled or failing open returns to UserForm1. The quit
''' question answered No keeps the screen. Before "Далее", each test sets
''' compute.xlApp.NextOpenFilename: False for a cancelled dialog, a path otherwise.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub LoadingTheFirstScreenStartsExcelAndRegistersTheScreens()
        ' Clearing xlApp first shows that showing UserForm1 is what creates it.
        compute.xlApp = Nothing
        Dim first As New UserForm1()
        first.Show()
        Assert.IsAssignableFrom(Of Excel.Application)(compute.xlApp)
        Assert.Same(compute.uf7_10, compute.Forms(compute.Forms_.UserForm7_10_))
        Assert.Same(compute.uf13, compute.Forms(compute.Forms_.UserForm13_))
        Assert.Equal("Task 3_3", first.Text)
        first.Hide()
    End Sub

    <Fact>
    Public Sub DalееWithACancelledFileDialogReturnsToTheFirstScreen()
        Start()
        ' False, as a cancelled dialog returns, so no workbook is opened.
        compute.xlApp.NextOpenFilename = False
        compute.uf1.CommandButtonNext.PerformClick()
        Assert.True(compute.uf1.Visible)
        Assert.Equal(0, compute.xlApp.Workbooks.Count)
    End Sub

    <Fact>
    Public Sub AWorkbookThatFailsToOpenIsReportedOnTheFirstScreen()
        Start()
        compute.xlApp.NextOpenFilename = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "нет.xlsx")
        ' The missing file yields exactly one message, after which UserForm1 is back and the wait
        ' screen is hidden.
        Assert.Single(Answering(DialogResult.OK, Sub() compute.uf1.CommandButtonNext.PerformClick()))
        Assert.True(compute.uf1.Visible)
        Assert.False(compute.wait.Visible)
    End Sub

    <Fact>
    Public Sub UnloadAllFormsHidesEveryScreen()
        OpenData()
        compute.UnloadAllForms()
        Assert.False(compute.uf7_10.Visible)
    End Sub

    <Fact>
    Public Sub ExitAndTheCloseBoxAskTheQuitQuestionAndNoKeepsTheScreen()
        Start()
        Assert.Equal({"Вы действительно хотите завершить работу с приложением?"}, Answering(DialogResult.No, Sub() Click(compute.uf1.CommandButtonCancel)))
        Assert.True(compute.uf1.Visible)
        OpenData()
        ' The close box asks the same question as Cancel, but its text breaks with vbCrLf.
        Assert.Equal({"Вы действительно хотите завершить" & vbCrLf & "работу с приложением?"}, Answering(DialogResult.No, Sub() compute.uf7_10.Close()))
        Assert.True(compute.uf7_10.Visible)
    End Sub
End Class
