' Acts as the program's opening screen. On load it shows the wait window, runs initialization, and
' sets its caption and welcome text according to Algorithm. Next hides this screen behind the wait
' window, marks the input as coming from a file on disk, and hands over to InitializeUserForm21;
' if that fails, this screen is restored. Cancel and the window's close button both go through the
' same QuitMessage prompt. On Yes, the prompt calls UnloadAllFormsExcept, quits xlApp and exits
' the application.
Imports System.Windows.Forms
Public Class UserForm1

    Public ex As System.Exception

    Private Sub CommandButtonNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonNext.Click
        ' This call comes before the Try, so an exception it throws is not caught by the handler
        ' below.
        InitializeForms.FirstInitializeUserForm7()

        ' An exception in any of these steps is shown, and the first screen comes back.
        Try
            'Выбираем файл и закрываем форму
            Me.Hide()
            wait.Show()
            ' Refresh paints the wait window now, because the work that follows runs on the UI
            ' thread before it could be repainted.
            wait.Refresh()
            ' This is set before InitializeUserForm21 runs, so that call already sees True.
            FileFromDisk = True
            InitializeForms.InitializeUserForm21()
        Catch ex As Exception
            ' The wait window is hidden and this screen shown before the message box, so the error
            ' appears over the restored first screen.
            wait.Hide()
            Me.Show()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ошибка")
            Return
        End Try
    End Sub
    Private Sub CommandButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCancel.Click
        ' Yes shuts everything down, No keeps the window open, and any other answer shows an error
        ' box with the critical icon.
        Dim Answer As System.Windows.Forms.DialogResult = QuitMessage()
        ' QuitMessage is called only once, and its answer is stored so that both comparisons test
        ' the same reply.
        If Answer = DialogResult.Yes Then
            UnloadAllFormsExcept(Forms_.UserForm1_)
            Me.Hide()
            uf1.Hide()
            Me.Finalize()
            uf1.Finalize()
            xlApp.Quit()
            Application.Exit()
        ElseIf Answer = DialogResult.No Then
            Return
        Else
            MsgBox("Ошибка программы", MsgBoxStyle.Critical, "Ошибка")
        End If
    End Sub
    Private Sub UserForm1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The wait window is shown and painted before Initialize, so something is visible while
        ' startup work runs.
        wait.Show()
        wait.Refresh()
        Initialize()
        ' If Algorithm matches none of these branches, the label and caption keep the values the
        ' form already had.
        If Algorithm = Algorithm_.Algorithm1 Then
            Me.Label1.Text = "Глубокоуважаемые коллеги!" + vbCrLf + vbCrLf + "Программа Ecograde позволяет провести оценки состояния водного объекта по показателям видового разнообразия гидробионтов." + vbCrLf + "Пожалуйста, ознакомьтесь с требованиями к составу и форме исходной информации необходимой для работы с программой." + vbCrLf + "Для этого нажмите кнопку ""Выход"" и откройте соответствующий файл из загрузочного пакета программы." + vbCrLf + "Если Вам необходимы комментарии к работе  программы, пожалуйста, обратитесь к файлу инструкции." + vbCrLf + "Для начала работы программы нажмите кнопку ""Далее""."
            Me.Text = "Ecograde"
        ElseIf Algorithm = Algorithm_.Algorithm3_1 Then
            Me.Label1.Text = "Глубокоуважаемые коллеги!" + vbCrLf + vbCrLf + "Программа градуировки позволяет найти границу индикации благополучных и неблагополучных состояний (<красную черту>, КЧ) на шкале индекса, служащего для оценки экологического состояния водного объекта." + vbCrLf + "Предполагается, что у Вас есть совместные данные об оценках состояния с помощью интересующего Вас индекса и о значениях какого-либо фактора, для которого такая граница уже известна." + vbCrLf + "Пожалуйста, ознакомьтесь с требованиями к составу и форме исходной информации необходимой для работы с программой. Для этого нажмите кнопку ""Выход"" и откройте соответствующий файл из загрузочного пакета программы." + vbCrLf + "Если Вам необходимы комментарии к работе  программы, пожалуйста, обратитесь к файлу инструкции." + vbCrLf + "Для начала работы программы нажмите кнопку ""Далее""."
            Me.Text = "Градуировка индексов"
        ElseIf Algorithm = Algorithm_.Algorithm3_2 Then
            Me.Label1.Text = "Глубокоуважаемые коллеги!" + vbCrLf + "Программа поиска позволяет рассчитать экологически допустимые уровни (ЭДУ) факторов потенциально способных нарушить экологическое благополучие водного объекта." + vbCrLf + "Предполагается, что у Вас есть совместные данные об оценках состояния и значениях интересующих Вас факторов." + vbCrLf + "Пожалуйста, ознакомьтесь с требованиями к составу и форме исходной информации необходимой для работы с программой. Для этого нажмите кнопку ""Выход"" и откройте соответствующий файл из загрузочного пакета программы." + vbCrLf + "Если Вам необходимы комментарии к работе  программы, пожалуйста, обратитесь к файлу инструкции." + vbCrLf + "Для начала работы программы нажмите кнопку ""Далее""."
            Me.Text = "Поиск ЭДУ"
        ElseIf Algorithm = Algorithm_.Algorithm3_3 Then
            ' For Algorithm3_3 the text is built by appending four identical lines, each ending
            ' with vbCrLf.
            Me.Label1.Text = "Hello Привет Hello Привет Hello Привет Hello Привет" + vbCrLf
            Me.Label1.Text = Me.Label1.Text + "Hello Привет Hello Привет Hello Привет Hello Привет" + vbCrLf
            Me.Label1.Text = Me.Label1.Text + "Hello Привет Hello Привет Hello Привет Hello Привет" + vbCrLf
            Me.Label1.Text = Me.Label1.Text + "Hello Привет Hello Привет Hello Привет Hello Привет" + vbCrLf

            Me.Text = "Task 3_3"
        End If
        ' The wait window is hidden only after the text and caption have been set.
        wait.Hide()
    End Sub

    Private Sub UserForm1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Nothing is passed for the sender and arguments because the Cancel handler uses neither.
        CommandButtonCancel_Click(Nothing, Nothing)
        ' The close is always cancelled, so closing from the title bar behaves like Cancel: on No
        ' the form stays open.
        e.Cancel = True
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
