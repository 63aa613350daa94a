''' <summary>
''' A start form whose Next button hides it and shows a new UserForm2. Its Cancel button asks for
''' confirmation and ends the application only when the user answers Yes.
''' </summary>
Public Class UserForm1

    Public Sub New()
        MyBase.New()

        'Этот вызов является обязательным для конструктора форм Windows.Forms.
        InitializeComponent()

        'Добавьте все инициализирующие действия после вызова InitializeComponent()

    End Sub

    Private Sub CommandButtonNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonNext.Click
        Dim f1 As New UserForm2
        ' Hiding rather than closing keeps this form alive, and each click creates another
        ' UserForm2.
        Me.Hide()
        f1.Show()
    End Sub

    Private Sub CommandButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCancel.Click
        Dim result As Object = MsgBox("Вы действительно хотите завершить" & vbCrLf & "работу с приложением?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, "Завершение работы")
        If result = MsgBoxResult.Yes Then
            Application.Exit()
        ElseIf result = MsgBoxResult.Cancel Or result = MsgBoxResult.No Then
            Exit Sub
        Else
            ' A YesNoCancel box returns only Yes, No or Cancel, so this branch is reached only for
            ' an unexpected result.
            MsgBox("Ошибка программы", MsgBoxStyle.Critical, "Ошибка")
        End If
    End Sub
End Class
