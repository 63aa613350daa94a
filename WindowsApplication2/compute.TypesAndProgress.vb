' Holds the enums and plain data classes used elsewhere in the module, plus the routines that
' drive the shared progress form ufp while a long Excel job runs. BeginUFP turns off Excel's
' cancel key and screen updating, resets the counters, sets the stage count and shows the form.
' InitUFP starts each stage: it optionally resets the start time and total, zeroes the counter and
' advances the stage caption. UpdateUFP is called once per finished operation, directly or from
' the timer handler, to refresh the estimate and percentage. EndUFP restores Excel settings and
' hides the form.
Partial Module compute

    Public Enum Algorithm_
        Algorithm1 = 0
        Algorithm2 = 1
        Algorithm3 = 2
        Algorithm3_1 = 3
        Algorithm3_2 = 4
        Algorithm3_3 = 5
    End Enum

    Public Enum Forms_
        UserForm1_ = 0
        UserForm2_ = 1
        UserForm22_ = 2
        UserForm3_ = 3
        UserForm4_ = 4
        UserForm5_ = 5
        UserForm7_ = 7
        UserForm8_ = 8
        UserFormWorkOfProcedure_ = 9
        UserForm9_ = 10
        UserForm10_ = 11
        UserForm11_ = 12
        UserForm12_ = 13
        UserForm13_ = 14
        UserForm14_ = 15
        UserForm7_10_ = 16
        UserFormNothing = 17
        UserForm4_7 = 18
        UserFormF_ = 19
        UserFormWait = 20
    End Enum


    Class RangeCell
        Public numArea As Long
        Public numColumn As Long
        Public numCell As Long
    End Class

    Class MarkColumn
        Public nameColumn As String 'Имя колонки
        Public rng As Excel.Range 'Диапазон колонки
        Public differenceValues() As String 'Список значений (уникальные значения)
        Public sizeDifferenceValues As Long 'Количество уникальных значений
    End Class

    Class MarkOfData
        'Признак
        Public rng As Excel.Range 'Диапазон
        Public countMarkColumns As Long 'Количество измерений в признаке
        Public valuesMarkColumns() As Array ' Массив значений для каждого измерения 
        Public sizeValuesMarkColumns() As Long ' Размеры измерений в признаке
    End Class

    Class GroupColumn
        Public nameColumn As String 'Имя колонки
        Public rng As Excel.Range 'Диапазон колонки
        Public differenceValues() As String 'Список значений (уникальные значения)
        Public sizeDifferenceValues As Long 'Количество уникальных значений
    End Class

    Class GroupOfData
        Public rng As Excel.Range 'Диапазон
        Public name As String
        Public countGroupColumns As Long  'Количество измерений в группе
        Public valuesGroupColumns() As Array ' Массив значений для каждого измерения 
        Public sizeValuesGroupColumns() As Long 'Размеры измерений в группе
    End Class

    'Массивы ссылок на диалоги

    'Переменные для объявления класса Excel приложения

    ''''''''''''''''''''
    '' Прогресс бара ''


    'Блок работы с прогресс баром
    Public Sub UpdateUFP()
        Dim countSecondOfFulCount As Double
        Dim nowTime As System.DateTime = System.DateTime.Now
        Dim spTime As System.TimeSpan = nowTime.Subtract(ufp.beginTime)
        ufp.countOperation += 1
        ' Remaining time is average seconds per operation times operations left, rounded into a
        ' Long: 30 s elapsed, count 10, total 101 gives 30/10*91 = 273 s.
        Dim time As Long = spTime.TotalSeconds / ufp.countOperation * (ufp.fullCountOperation - ufp.countOperation)
        ' The estimate goes negative once updates outnumber the total, so it is clamped.
        If time < 0 Then
            time = 0
        End If

        ufp.LabelTime.Text = ""
        ' Integer division splits seconds into parts, and zero hours or minutes are omitted: 273 s
        ' shows as "4 мин. 33 сек.".
        If time \ (60 * 60) <> 0 Then
            ufp.LabelTime.Text &= time \ (60 * 60) & " ч. "
        End If
        time = time Mod (60 * 60)
        If time \ (60) <> 0 Then
            ufp.LabelTime.Text &= time \ 60 & " мин. "
        End If
        time = time Mod 60
        ufp.LabelTime.Text &= time & " сек."

        ' The label shows the unrounded Double, while the progress bar receives it as a whole
        ' number; the clamp keeps extra updates from pushing either past 100.
        countSecondOfFulCount = ufp.countOperation / ufp.fullCountOperation * 100.0
        If countSecondOfFulCount >= 100 Then
            countSecondOfFulCount = 100
        End If
        ufp.ProgressBarProcentOfComplete.Value = countSecondOfFulCount
        ufp.LabelProcent.Text = countSecondOfFulCount & "%"
        ufp.Refresh()
    End Sub

    ''' <summary>
    ''' Each timer tick counts as one more operation, exactly like a direct UpdateUFP call.
    ''' </summary>
    Public Sub TimerUpdateUFP_Tick_1(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateUFP()
    End Sub

    Public Sub TimerStartUFP_Tick_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerStartUFP.Tick
    End Sub

    'Настраиваем и показываем прогресс бар
    Public Sub BeginUFP( _
                            ByVal time As DateTime, _
                            ByVal operation As Long, _
                            ByVal numStages As Long _
        )

        ' Both settings are set back to fixed values in EndUFP, not to what they were before.
        xlApp.EnableCancelKey = Excel.XlEnableCancelKey.xlDisabled
        xlApp.ScreenUpdating = False
        ufp.beginTime = time
        ' The total is one more than requested, so after exactly that many updates the bar stays
        ' just under 100%, and a zero count still avoids dividing by zero in UpdateUFP.
        ufp.fullCountOperation = operation + 1
        ufp.countOperation = 0

        ' Starts at 0 because each InitUFP call increments it first, making the first stage "Шаг
        ' 1".
        ufp.stage = 0
        ufp.numStages = numStages

        ufp.Show()
        ufp.LabelProcent.Text = 0 & "%"
        ufp.LabelTime.Text = "не известно"
        ufp.ProgressBarProcentOfComplete.Value = 0
    End Sub

    'Скрываем прогресс бар
    Public Sub EndUFP()
        xlApp.EnableCancelKey = Excel.XlEnableCancelKey.xlInterrupt
        xlApp.ScreenUpdating = True
        ufp.Hide()
    End Sub

    'Функция  инициализирует ПБ (Прогресс бар)
    'это выполняем в самом начале
    'Входные данные
    '   count - необходимое количество итераций
    Public Sub InitUFP( _
                            ByVal time As Object, _
                            ByVal count As Object _
        )
        ' Parameters are Object so a caller can pass Nothing to keep the current start time or
        ' total.
        If time IsNot Nothing Then ufp.beginTime = CDate(time)
        If count IsNot Nothing Then ufp.fullCountOperation = CLng(count) + 1
        ufp.countOperation = 0
        ufp.stage = ufp.stage + 1
        ufp.Text = "Шаг " & ufp.stage & " из " & ufp.numStages
    End Sub

End Module
