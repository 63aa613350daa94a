' Lets the user pick one worksheet of the current Excel workbook and moves the wizard on to the
' next form. The handlers work through the shared instance uf3 and through shared state kept
' elsewhere (CurrentWorkBook, CurrentWorkSheet, FileFromDisk, xlApp), not through Me. Next stores
' the chosen sheet and opens uf4; Back reopens an earlier form; Cancel asks before quitting Excel
' and the application.
Option Strict Off
Option Explicit On
Public Class UserForm3
    Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

    'Изменение размера формы
    Private Sub UserForm3_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'Проверка на закрытие формы
        If uf3 Is Nothing Then Exit Sub
        ' The list keeps a 20-pixel margin on each side and leaves room below for the buttons; for
        ' a 400x300 form with 23-pixel buttons it becomes 360x201.
        uf3.ListBoxOpenedExcelLists.Size = New Size(uf3.Size.Width - 40, uf3.Size.Height - (32 + uf3.CommandButtonNext.Size.Height + 44))

        ' Back sits centred and 4 pixels left of centre; with width 400 and an 80-pixel button, X
        ' = 200 - 44 = 156.
        uf3.CommandButtonBack.Location = New Point(uf3.Size.Width / 2 - (uf3.CommandButtonBack.Size.Width / 2 + 4), uf3.Height - (42 + uf3.CommandButtonBack.Size.Height))
        ' Cancel and Next are placed relative to Back, each shifted by its own width plus 48
        ' pixels.
        uf3.CommandButtonCancel.Location = New Point(uf3.CommandButtonBack.Location.X - (40 + uf3.CommandButtonCancel.Size.Width + 8), uf3.CommandButtonBack.Location.Y)
        uf3.CommandButtonNext.Location = New Point(uf3.CommandButtonBack.Location.X + (40 + uf3.CommandButtonNext.Size.Width + 8), uf3.CommandButtonBack.Location.Y)
    End Sub
    Private Sub ListBoxOpenedExcelLists_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxOpenedExcelLists.SelectedIndexChanged

    End Sub
    'Действие по двойному щелчку на элементи  ListBox
    Private Sub ListBoxOpenedExcelLists_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxOpenedExcelLists.DoubleClick
        ' Reuses the Next handler, which ignores its arguments, so passing Nothing is harmless.
        CommandButtonNext_Click(Nothing, Nothing)
    End Sub
    'Действия при нажатии на СommandButtonBack
    Private Sub CommandButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonBack.Click
        uf3.Hide()
        ' FileFromDisk chooses which earlier form Back returns to.
        If FileFromDisk Then
            InitializeUserForm21()
        Else
            FirstInitializeUserForm22()
            InitializeUserForm22()
            uf22.Show()
        End If
    End Sub
    'Действия при нажатии на СommandButtonCancel
    Private Sub CommandButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCancel.Click
        Dim response As DialogResult = QuitMessage()
        ' Any result other than Yes or No falls through to an error message.
        If response = MsgBoxResult.Yes Then
            ' Other forms are closed and this one is torn down before Excel quits and the
            ' application exits.
            UnloadAllFormsExcept(Forms_.UserForm3_)
            uf3.Hide()
            UnInitializeUserForm3()
            uf3.Finalize()
            xlApp.Quit()
            Application.Exit()
        ElseIf response = MsgBoxResult.No Then
            Exit Sub
        Else    '     Error Handler
            MsgBox("Ошибка программы", MsgBoxStyle.Critical, "Ошибка")
            Exit Sub
        End If
    End Sub
    'Действия при нажатии на СommandButtonNext
    Private Sub CommandButtonNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonNext.Click
        ' The 0-based list index plus one selects the sheet in the 1-based Worksheets collection.
        If (uf3.ListBoxOpenedExcelLists.SelectedIndex = -1) Then
            MsgBox("Выберите лист с данными!", MsgBoxStyle.Exclamation, "Выбор листа")
            Exit Sub
        End If
        ''''''''''''''''''''''''''Присвоение листа''''''''''''''''''''''''''''''
        CurrentWorkSheet = CurrentWorkBook.Worksheets.Item(ListBoxOpenedExcelLists.SelectedIndex + 1)
        uf3.Hide()
        UnInitializeUserForm3()
        CurrentWorkSheet.Activate()
        uf4.Text = CurrentWorkBook.Name + " " + CurrentWorkSheet.Name
        InitializeUserForm4()
        uf4.Show()
    End Sub
    '''' Запрет закрытия формы по ALT + F4 или крестику    ''
    Private Sub UserForm3_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        CommandButtonCancel_Click(Nothing, Nothing)
        ' Every close request goes through the Cancel confirmation and is then cancelled here.
        e.Cancel = True
    End Sub
    Private Sub UserForm3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
