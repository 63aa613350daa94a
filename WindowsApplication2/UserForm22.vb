''' <summary>
''' Wizard step where the user picks one of the workbooks open in xlApp, which becomes
''' CurrentWorkBook before the flow moves on to uf3. Back reinitializes uf2 and returns to it.
''' Cancel and the window's close box share one quit path. Unlike the previous step's quit path,
''' this one also runs UnInitializeUserForm22 before finalizing the form.
''' </summary>
Public Class UserForm22

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub CommandButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonBack.Click
        uf22.Hide()
        ' uf2 is reinitialized each time this step returns to it, and only then shown.
        InitializeUserForm2()
        uf2.Show()
    End Sub

    Private Sub CommandButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCancel.Click
        Dim result As System.Windows.Forms.DialogResult = QuitMessage()
        If result = Windows.Forms.DialogResult.Yes Then
            ' Yes unloads the other forms, hides this one, runs UnInitializeUserForm22, finalizes
            ' it, quits xlApp and exits the application.
            UnloadAllFormsExcept(Forms_.UserForm22_)
            uf22.Hide()
            UnInitializeUserForm22()
            uf22.Finalize()
            xlApp.Quit()
            Application.Exit()
        ElseIf result = Windows.Forms.DialogResult.No Then
            Exit Sub
        Else
            ' Any result other than Yes or No shows a critical error box and keeps the form open.
            MsgBox("Ошибка программы", MsgBoxStyle.Critical, "Ошибка")
        End If
    End Sub

    Private Sub CommandButtonNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonNext.Click
        ' ListBox indexes start at 0 and the Workbooks collection at 1, so list item 0 maps to
        ' Workbooks(1). With nothing selected, SelectedIndex is -1 and Next does nothing.
        If uf22.ListBoxOpenedExcelFiles.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' The workbook is taken from the selection before the form is hidden and uninitialized. It
        ' is activated only after that teardown.
        CurrentWorkBook = xlApp.Workbooks(uf22.ListBoxOpenedExcelFiles.SelectedIndex + 1)
        uf22.Hide()
        UnInitializeUserForm22()
        CurrentWorkBook.Activate()
        ' uf3 is first-initialized, then initialized, and only then shown.
        FirstInitializeUserForm3()
        InitializeUserForm3()
        uf3.Show()
    End Sub

    Private Sub ListBoxOpenedExcelFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxOpenedExcelFiles.SelectedIndexChanged
    End Sub

    Private Sub ListBoxOpenedExcelFiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxOpenedExcelFiles.DoubleClick
    End Sub

    Private Sub ListBoxOpenedExcelFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxOpenedExcelFiles.Click

    End Sub

    Private Sub ListBoxOpenedExcelFiles_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxOpenedExcelFiles.Enter
        ' Focus entering the list is passed straight on to Next.
        uf22.CommandButtonNext.Focus()
    End Sub

    Private Sub UserForm22_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub UserForm22_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        CommandButtonCancel_Click(Nothing, Nothing)
        ' The close request is cancelled after the quit prompt, so answering No leaves the form
        ' open.
        e.Cancel = True
    End Sub
End Class
