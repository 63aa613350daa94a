''' <summary>
''' Wizard step that asks whether the workbook comes from disk or is already open, then routes to
''' the next step. Next records the choice in FileFromDisk and either runs InitializeUserForm21 or
''' prepares and shows uf22, while Back returns to uf1. Cancel and the window's close box share one
''' quit path: after a Yes from QuitMessage it unloads the other forms, quits xlApp and exits the
''' application.
''' </summary>
Public Class UserForm2

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub CommandButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonBack.Click
        uf2.Hide()
        uf1.Show()
    End Sub

    Private Sub CommandButtonNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonNext.Click
        uf2.Hide()
        If (uf2.OptionButtonFileFromDisk.Checked) Then
            FileFromDisk = True
            InitializeUserForm21()
        Else
            FileFromDisk = False
            ' FirstInitializeUserForm22 runs before InitializeUserForm22, and both run before uf22
            ' is shown.
            FirstInitializeUserForm22()
            InitializeUserForm22()
            uf22.Show()
        End If
    End Sub

    Private Sub CommandButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCancel.Click
        Dim result As System.Windows.Forms.DialogResult = QuitMessage()
        If result = Windows.Forms.DialogResult.Yes Then
            ' Yes tears down in this order: other forms unloaded, this form hidden and finalized,
            ' xlApp quit, then the application exits.
            UnloadAllFormsExcept(Forms_.UserForm2_)
            uf2.Hide()
            uf2.Finalize()
            xlApp.Quit()
            Application.Exit()
        ElseIf result = Windows.Forms.DialogResult.No Then
            Exit Sub
        Else
            ' Any result other than Yes or No shows a critical error box and leaves the form as it
            ' is.
            MsgBox("Ошибка программы", MsgBoxStyle.Critical, "Ошибка")
        End If
    End Sub

    Private Sub OptionButtonFileFromDisk_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionButtonFileFromDisk.Enter
        ' Giving an option focus checks it and at once moves focus on to Next.
        uf2.OptionButtonFileFromDisk.Checked = True
        uf2.CommandButtonNext.Focus()
    End Sub

    Private Sub OptionButtonFileIsOpen_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionButtonFileIsOpen.Enter
        uf2.OptionButtonFileIsOpen.Checked = True
        uf2.CommandButtonNext.Focus()
    End Sub

    Private Sub UserForm2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub UserForm2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        CommandButtonCancel_Click(Nothing, Nothing)
        ' The close request is cancelled after the quit prompt, so answering No keeps the form
        ' open.
        e.Cancel = True
    End Sub
End Class
