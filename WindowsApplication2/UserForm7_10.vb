''' <summary>
''' Collects what a border computation needs: an index table, a factor table and an optional
''' single-row strip of names, all selected in Excel. It also records which quantities to compute
''' and the alpha and beta values, either typed in or taken from default boxes. Select handlers
''' store the current selection in the ...Local ranges and reset the per-column arrays, clear
''' handlers set them to Nothing, and nearly every handler ends by calling EnableCommandButtonNext
''' to decide whether OK is enabled. Border boxes record their state as the strings "Green" or
''' "Red", which that check reads. OK publishes the ranges and shows ufp, the border buttons hand
''' off to uf13, and Back shows uff.
''' </summary>
Public Class UserForm7_10

    Public location_1 As Point = New Point(16, 16)
    Public location_2 As Point = New Point(16, 128)
    Public location_3 As Point = New Point(16, 240)
    Public location_4 As Point = New Point(496, 272)
    Public location_5 As Point = New Point(496, 384)
    Public location_comp_1 As Point = New Point(256, 352)
    Public location_comp_2 As Point = New Point(256, 456)
    Public location_comp_3 As Point = New Point(256, 560)

    '------------------------------ ГРАНИЦЫ ЭДУ ФАКТОРА ПО КЧ ИНДЕКСА ------------------------------
    Private Sub CommandButtonSelectIndexes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonSelectIndexes.Click

        ' Takes the worksheet of the current Excel selection and activates it before any check, so
        ' the later ActiveSheet comparison is made against that sheet.
        CurrentWorkSheet = xlApp.Selection.WorkSheet()
        CurrentWorkSheet.Activate()

        'XXX МЬЮЗЮСАЙЗ
        If xlApp.Selection.count = 1 Then
            ' Reached only for a single-cell selection; any selection of two or more cells passes,
            ' with no check on its shape or number of areas.
            MsgBox("Выделите таблицу индексов!", MsgBoxStyle.Critical, "Ошибка")
            Exit Sub

        End If
        'XXX МЬЮЗЮСАЙЗ

        'XXX ДЕБИЛЬНЫЙ ЮЗЕР 3
        If xlApp.ActiveSheet IsNot CurrentWorkSheet Then
            ' Reached when the active sheet is not the selection's sheet; that sheet is
            ' re-activated and nothing is stored.
            MsgBox("Выделите таблицу данных в листе с данными!", MsgBoxStyle.Critical, "Ошибка")
            CurrentWorkSheet.Activate()
            Exit Sub
        End If
        'XXX ДЕБИЛЬНЫЙ ЮЗЕР 3

        RangeOfIndexesLocal = xlApp.Selection

        uf7_10.TextBoxStatusSelectIndexes.Text = "Выбрано"
        uf7_10.TextBoxStatusSelectIndexes.BackColor = Color.FromArgb(0, 255, 0)

        ' Setting the text to "Не задано" raises TextBoxBorderForEDY_TextChanged, which paints the
        ' box red and sets ColorOfTextBoxBorderForEDY to "Red" while the box is enabled, so OK
        ' stays disabled until borders for the new table are set again.
        uf7_10.TextBoxBorderForEDY.Text = "Не задано"

        '-----------------------------------ГЕНЕРИЛ КЧ------------------------------------------------

        ReDim RLInIndexes(CountAllColumns(RangeOfIndexesLocal) - 1)

        ' RLInIndexes gets one slot per column of the index selection, each starting at -1; for a
        ' 4-column selection the upper bound is 3 and slots 0 to 3 all hold -1.
        ' CommandButtonBordersForEDY_Click refuses to open while this array is Nothing.
        For i As Long = 1 To CountAllColumns(RangeOfIndexesLocal)

            RLInIndexes(i - 1) = -1

        Next

        '-----------------------------------ГЕНЕРИЛ КЧ------------------------------------------------

        EnableCommandButtonNext()

    End Sub

    Private Sub CommandButtonSelectFactors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoomandButtonSelectFactors.Click

        ' Same steps as the index selection, applied to the factor table; the selection's sheet is
        ' activated first so the sheet comparison below uses it.
        CurrentWorkSheet = xlApp.Selection.WorkSheet()
        CurrentWorkSheet.Activate()

        'XXX МЬЮЗЮСАЙЗ
        If xlApp.Selection.count = 1 Then
            ' A single cell is rejected here too; any multi-cell selection is accepted.
            MsgBox("Выделите таблицу факторов!", MsgBoxStyle.Critical, "Ошибка")
            Exit Sub

        End If
        'XXX МЬЮЗЮСАЙЗ

        'XXX ДЕБИЛЬНЫЙ ЮЗЕР 3
        If xlApp.ActiveSheet IsNot CurrentWorkSheet Then
            ' Reached on a sheet mismatch; the selection's sheet is re-activated and no range is
            ' stored.
            MsgBox("Выделите таблицу данных в листе с данными!" & vbNewLine & _
                    "FIXME!!!", MsgBoxStyle.Critical, "Ошибка")
            CurrentWorkSheet.Activate()
            Exit Sub
        End If
        'XXX ДЕБИЛЬНЫЙ ЮЗЕР 3

        RangeOfFactorsLocal = xlApp.Selection

        uf7_10.TextBoxStatusSelectFactors.Text = "Выбрано"
        uf7_10.TextBoxStatusSelectFactors.BackColor = Color.FromArgb(0, 255, 0)

        ' Resetting this text raises TextBoxBorderForRL_TextChanged, which turns the RL border
        ' state red while that box is enabled, so stale borders cannot enable OK.
        uf7_10.TextBoxBorderForRL.Text = "Не задано"

        '-----------------------------------ГЕНЕРИЛ ЭДУ----------------------------------------------

        ReDim EDYInFactors(CountAllColumns(RangeOfFactorsLocal) - 1)

        ' EDYInFactors gets one slot per factor column, each set to -1;
        ' CommandButtonBordersForRL_Click needs this array to exist.
        For i As Long = 1 To CountAllColumns(RangeOfFactorsLocal)

            EDYInFactors(i - 1) = -1

        Next

        '-----------------------------------ГЕНЕРИЛ ЭДУ----------------------------------------------


        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Undoes an index selection: red status, no stored range, border text reset to "Не задано" and
    ''' RLInIndexes set to Nothing. Sender and e are never read, so CommandButtonClearAll_Click can
    ''' pass Nothing.
    ''' </summary>
    Private Sub CommandButtonClearIndexes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonClearIndexes.Click

        uf7_10.TextBoxStatusSelectIndexes.Text = "Не выбрано"
        uf7_10.TextBoxStatusSelectIndexes.BackColor = Color.FromArgb(255, 0, 0)

        RangeOfIndexesLocal = Nothing

        uf7_10.TextBoxBorderForEDY.Text = "Не задано"

        RLInIndexes = Nothing

        RLInIndexes = Nothing

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Undoes a factor selection the same way and sets EDYInFactors to Nothing, which makes the RL
    ''' border button show its message instead of opening uf13.
    ''' </summary>
    Private Sub CommandButtonClearFactors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonClearFactors.Click

        uf7_10.TextBoxStatusSelectFactors.Text = "Не выбрано"
        uf7_10.TextBoxStatusSelectFactors.BackColor = Color.FromArgb(255, 0, 0)

        RangeOfFactorsLocal = Nothing

        uf7_10.TextBoxBorderForRL.Text = "Не задано"

        EDYInFactors = Nothing

        EDYInFactors = Nothing

        EnableCommandButtonNext()

    End Sub
    '------------------------------ ГРАНИЦЫ ЭДУ ФАКТОРА ПО КЧ ИНДЕКСА ------------------------------

    '------------------------------ ВВОД ИМЕН ------------------------------
    Private Sub CommandButtonSelectNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonSelectNames.Click

        ' Accepts the names only as one contiguous area of a single row; no per-column array is
        ' built for them.
        CurrentWorkSheet = xlApp.Selection.WorkSheet()
        CurrentWorkSheet.Activate()

        'XXX МЬЮЗЮСАЙЗ
        If xlApp.Selection.Areas.count > 1 Then
            ' Several areas, for example ranges picked with Ctrl, are rejected before the row
            ' test.
            MsgBox("Множественное выделение не допускается!", MsgBoxStyle.Critical, "Ошибка")
            Exit Sub

        End If
        'XXX МЬЮЗЮСАЙЗ

        'XXX МЬЮЗЮСАЙЗ
        If xlApp.Selection.Rows.count > 1 Then
            ' More than one row is rejected; a single row of any width passes, a single cell
            ' included.
            MsgBox("Это должна быть строка!", MsgBoxStyle.Critical, "Ошибка")
            Exit Sub

        End If
        'XXX МЬЮЗЮСАЙЗ

        'XXX ДЕБИЛЬНЫЙ ЮЗЕР 3
        If xlApp.ActiveSheet IsNot CurrentWorkSheet Then
            ' On a sheet mismatch the selection's sheet is re-activated and the names range is
            ' left as it was.
            MsgBox("Выделите названия наблюдений в листе с данными!", MsgBoxStyle.Critical, "Ошибка")
            CurrentWorkSheet.Activate()
            Exit Sub
        End If
        'XXX ДЕБИЛЬНЫЙ ЮЗЕР 3

        RangeOfNamesLocal = xlApp.Selection

        uf7_10.TextBoxStatusSelectNames.Text = "Выбрано"
        uf7_10.TextBoxStatusSelectNames.BackColor = Color.FromArgb(0, 255, 0)

        EnableCommandButtonNext()


    End Sub

    ''' <summary>
    ''' Clears only the names; names are optional, so this alone never disables OK.
    ''' </summary>
    Private Sub CommandButtonClearNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonClearNames.Click

        uf7_10.TextBoxStatusSelectNames.Text = "Не выбрано"
        uf7_10.TextBoxStatusSelectNames.BackColor = Color.FromArgb(255, 0, 0)

        RangeOfNamesLocal = Nothing
        EnableCommandButtonNext()

    End Sub
    '------------------------------ ВВОД ИМЕН ------------------------------

    '------------------------------ ОЧИСТИТЬ ВСЁ ------------------------------
    Private Sub CommandButtonClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonClearAll.Click

        ' The three clear handlers ignore their arguments, so Nothing is passed; each already
        ' calls EnableCommandButtonNext, and the final call repeats it.
        CommandButtonClearIndexes_Click(Nothing, Nothing)
        CommandButtonClearFactors_Click(Nothing, Nothing)
        CommandButtonClearNames_Click(Nothing, Nothing)
        EnableCommandButtonNext()

    End Sub
    '------------------------------ ОЧИСТИТЬ ВСЁ ------------------------------

    '------------------------------ ОТОБРАЖЕНИЕ ДАННЫХ ------------------------------
    Private Sub TextBoxStatusSelectIndexes_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxStatusSelectIndexes.DoubleClick

        ' Shows the stored index range in Excel: activates its sheet, selects it and minimizes
        ' this form (WindowState 1 is FormWindowState.Minimized). With no range stored, only the
        ' status text is selected.
        uf7_10.TextBoxStatusSelectIndexes.SelectAll()

        If RangeOfIndexesLocal IsNot Nothing Then
            RangeOfIndexesLocal.Worksheet.Activate()
            RangeOfIndexesLocal.Select()
            'XXX свернуть форму
            uf7_10.WindowState = 1
        End If

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Same as the index status box, for the stored factor range.
    ''' </summary>
    Private Sub TextBoxStatusSelectFactors_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxStatusSelectFactors.DoubleClick

        uf7_10.TextBoxStatusSelectFactors.SelectAll()

        If RangeOfFactorsLocal IsNot Nothing Then
            RangeOfFactorsLocal.Worksheet.Activate()
            RangeOfFactorsLocal.Select()
            'XXX свернуть форму
            uf7_10.WindowState = 1
        End If

        EnableCommandButtonNext()

    End Sub


    ''' <summary>
    ''' Same as the index status box, for the stored names range.
    ''' </summary>
    Private Sub TextBoxStatusSelectNames_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxStatusSelectNames.DoubleClick

        uf7_10.TextBoxStatusSelectNames.SelectAll()

        If RangeOfNamesLocal IsNot Nothing Then
            RangeOfNamesLocal.Worksheet.Activate()
            RangeOfNamesLocal.Select()
            'XXX свернуть форму
            uf7_10.WindowState = 1
        End If

        EnableCommandButtonNext()

    End Sub
    '------------------------------ ОТОБРАЖЕНИЕ ДАННЫХ ------------------------------

    '------------------------------ ОБРАБОТЧИК ЗАКРЫТИЯ ФОРМЫ ------------------------------
    Private Sub UserForm7_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Closing from the window's title bar takes the same confirm-and-exit path as Cancel, and
        ' the close is then cancelled. A No answer leaves the form open; a Yes answer ends the
        ' process through Application.Exit.
        CommandButtonCancel_Click(Nothing, Nothing)
        e.Cancel = True

    End Sub
    '------------------------------ ОБРАБОТЧИК ЗАКРЫТИЯ ФОРМЫ ------------------------------


    Public ColorOfTextBoxBorderForEDY As String
    ''' <summary>
    ''' These two color fields hold "Green" or "Red" as set by the border text box handlers.
    ''' EnableCommandButtonNext compares them with "Green", so while one is Nothing or "Red" and its
    ''' compute box is checked, OK stays disabled.
    ''' </summary>
    Public ColorOfTextBoxBorderForRL As String
    Public sheetForDataOfResults As Excel.Worksheet
    Public sheetForResults As Excel.Worksheet
    Public FirstRowMainDataForChart As Long
    Public FirstColumnMainDataForChart As Long
    Public RowOfSheetForDataOfResults As Long
    Public ColumnOfSheetForDataOfResults As Long
    Public firstEmptyRow As Long
    Public MethodForComputeBorders As Long

    '------------------------------ ВЫБОР ВЫЧИСЛЯЕМОГО ПАРАМЕТРА И ГРАНИЦ ------------------------------

    '------------------------------ ВЫЧИСЛЯТЬ КЧ ИНДЕКСА ПО ЭДУ ------------------------------
    Private Sub CheckBoxComputeRL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxComputeRL.Click

        ' Enabling the RL border box raises TextBoxBorderForRL_EnabledChanged, which repaints the
        ' box and sets ColorOfTextBoxBorderForRL from its text. Disabling it only greys the
        ' background.
        If uf7_10.CheckBoxComputeRL.Checked = True Then
            uf7_10.TextBoxBorderForRL.Enabled = True
            uf7_10.CommandButtonBordersForRL.Enabled = True
            uf7_10.ComboBoxRLBorders.Enabled = True


        Else
            uf7_10.TextBoxBorderForRL.Enabled = False
            uf7_10.CommandButtonBordersForRL.Enabled = False
            uf7_10.ComboBoxRLBorders.Enabled = False


        End If
        EnableCommandButtonNext()

    End Sub
    '------------------------------ ВЫЧИСЛЯТЬ КЧ ИНДЕКСА ПО ЭДУ ------------------------------

    '------------------------------ ВЫЧИСЛЯТЬ ЭДУ ФАКТОРА ПО КЧ ИНДЕКСА ------------------------------
    Private Sub CheckBoxComputeEDY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxComputeEDY.Click

        ' The same toggle for the EDY border box, button and combo, with
        ' TextBoxBorderForEDY_EnabledChanged refreshing ColorOfTextBoxBorderForEDY.
        If uf7_10.CheckBoxComputeEDY.Checked = True Then
            uf7_10.TextBoxBorderForEDY.Enabled = True
            uf7_10.CommandButtonBordersForEDY.Enabled = True
            uf7_10.ComboBoxEDYBorders.Enabled = True


        Else
            uf7_10.TextBoxBorderForEDY.Enabled = False
            uf7_10.CommandButtonBordersForEDY.Enabled = False
            uf7_10.ComboBoxEDYBorders.Enabled = False


        End If
        EnableCommandButtonNext()


    End Sub
    '------------------------------ ВЫЧИСЛЯТЬ ЭДУ ФАКТОРА ПО КЧ ИНДЕКСА ------------------------------

    '------------------------------ ВЫЧИСЛЯТЬ ВСЕ ПАРАМЕТРЫ------------------------------
    Private Sub CheckBoxComputeAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxComputeAll.Click

        ' Only the two combos are toggled; the RL and EDY border controls are left as they are.
        If uf7_10.CheckBoxComputeAll.Checked = True Then

            uf7_10.ComboBoxRLEDYBorders_EDY.Enabled = True
            uf7_10.ComboBoxRLEDYBorders_RL.Enabled = True

        Else
            uf7_10.ComboBoxRLEDYBorders_EDY.Enabled = False
            uf7_10.ComboBoxRLEDYBorders_RL.Enabled = False

        End If
        EnableCommandButtonNext()


    End Sub
    '------------------------------ ВЫЧИСЛЯТЬ ВСЕ ПАРАМЕТРЫ------------------------------
    '------------------------------ ВЫБОР ВЫЧИСЛЯЕМОГО ПАРАМЕТРА И ГРАНИЦ ------------------------------

    '------------------------------ ПЕРВЫЕ НАСТРОЙКИ ------------------------------
    Private Sub CommandButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCancel.Click

        Dim response As DialogResult

        ' DefaultButton2 makes No the default answer, so pressing Enter does not exit. The MsgBox
        ' result is compared with DialogResult values, whose Yes and No have the same numbers as
        ' MsgBoxResult.
        response = MsgBox("Вы действительно хотите завершить" & vbNewLine & "работу с приложением?", _
                            MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Information, _
                            "Завершение работы")


        If response = DialogResult.Yes Then

            ' The exit order is: unload every other form, hide this one, call Finalize, quit Excel
            ' and end the Windows Forms application.
            UnloadAllFormsExcept(Forms_.UserForm7_10_)
            uf7_10.Hide()

            uf7_10.Finalize()


            xlApp.Quit()
            Windows.Forms.Application.Exit()


        ElseIf response = DialogResult.No Then

            Exit Sub


        Else

            'XXX ФАТАЛЬНАЯ ОШИБКА
            MsgBox("Ошибка программы", vbCritical, "Ошибка")

        End If


    End Sub
    '------------------------------ ПЕРВЫЕ НАСТРОЙКИ ------------------------------

    '------------------------------ ЗНАЧЕНИЕ МИН ГРАНИЦЫ ПРЕДСТАВИТЕЛЬНОСТИ ------------------------------
    '14.03.07 ALPHA VALUE

    Private Sub RadioButtonAssignAlpha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonAssignAlpha.Click

        ' Choosing a typed alpha enables the value box and disables the default box. Their
        ' EnabledChanged handlers then repaint both.
        If uf7_10.RadioButtonAssignAlpha.Checked = True Then

            uf7_10.TextBoxValueForAlpha.Enabled = True
            uf7_10.TextBoxDefaultAlpha.Enabled = False

            If IsNumeric(uf7_10.TextBoxValueForAlpha.Text) = False Then


            End If


        End If


        EnableCommandButtonNext()

    End Sub


    ''' <summary>
    ''' Choosing the default alpha swaps which box is enabled, so only the default box is colored by
    ''' its numeric state.
    ''' </summary>
    Private Sub RadioButtonDefaultAlpha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonDefaultAlpha.Click

        If uf7_10.RadioButtonDefaultAlpha.Checked = True Then

            uf7_10.TextBoxDefaultAlpha.Enabled = True
            uf7_10.TextBoxValueForAlpha.Enabled = False
            EnableCommandButtonNext()

        End If


        EnableCommandButtonNext()

    End Sub
    '------------------------------ ЗНАЧЕНИЕ МИН ГРАНИЦЫ ПРЕДСТАВИТЕЛЬНОСТИ ------------------------------

    '------------------------------ ЗНАЧЕНИЕ МИН ГРАНИЦЫ ТОЧНОСТИ ------------------------------
    '15.03.07 BETA VALUE

    Private Sub RadioButtonAssignBeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonAssignBeta.Click

        ' Choosing a typed beta enables the value box and greys the default box through their
        ' EnabledChanged handlers.
        If uf7_10.RadioButtonAssignBeta.Checked = True Then

            uf7_10.TextBoxValueForBeta.Enabled = True
            uf7_10.TextBoxDefaultBeta.Enabled = False

        End If

        EnableCommandButtonNext()

    End Sub


    ''' <summary>
    ''' Choosing the default beta enables the default box and greys the typed one.
    ''' </summary>
    Private Sub RadioButtonDefaultBeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonDefaultBeta.Click

        If uf7_10.RadioButtonDefaultBeta.Checked = True Then

            uf7_10.TextBoxDefaultBeta.Enabled = True
            uf7_10.TextBoxValueForBeta.Enabled = False

        End If

        EnableCommandButtonNext()

    End Sub
    '------------------------------ ЗНАЧЕНИЕ МИН ГРАНИЦЫ ТОЧНОСТИ ------------------------------

    '------------------------------ ОБРАБОТКА ISNUMERIC ДЛЯ ЭДУ И КЧ И ИХ ГРАНИЦ ------------------------------
    '01.04.07 ОБРАБОТКА ИЗМЕНЕНИЙ КЧ ЭДУ


    Private Sub TextBoxBorderForRL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxBorderForRL.TextChanged
        'XXX ЭТА АСИНХРОННОСТЬ ПЛЯТЬ ВАЩЕ

        If uf7_10 Is Nothing Then
            ' Returns while uf7_10 is not yet set; changing this box's Text raises the event,
            ' which can happen before that reference exists.
            Exit Sub

        End If

        If uf7_10.CheckBoxComputeRL Is Nothing Then
            Exit Sub

        End If

        ' Only an enabled box is recolored; a disabled box keeps its Control color, and the color
        ' string keeps its last value. Only the exact text "Задано" counts as set; any other text
        ' gives red.
        If uf7_10.TextBoxBorderForRL.Enabled = True Then

            If uf7_10.TextBoxBorderForRL.Text = "Задано" Then

                uf7_10.TextBoxBorderForRL.BackColor = Color.FromArgb(0, 255, 0)
                ColorOfTextBoxBorderForRL = "Green"

            Else

                uf7_10.TextBoxBorderForRL.BackColor = Color.FromArgb(255, 0, 0)
                ColorOfTextBoxBorderForRL = "Red"


            End If

        End If

        EnableCommandButtonNext()

    End Sub


    Private Sub TextBoxBorderForRL_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxBorderForRL.EnabledChanged


        If uf7_10 Is Nothing Then
            Exit Sub

        End If

        ' On enabling, the text becomes exactly "Задано" or "Не задано" and the color string is
        ' set to match. On disabling, only the background changes to Control, and
        ' ColorOfTextBoxBorderForRL is left as it was; EnableCommandButtonNext reads it only while
        ' CheckBoxComputeRL is checked.
        If uf7_10.TextBoxBorderForRL.Enabled = True Then

            If uf7_10.TextBoxBorderForRL.Text = "Задано" Then

                uf7_10.TextBoxBorderForRL.BackColor = Color.FromArgb(0, 255, 0)
                uf7_10.TextBoxBorderForRL.Text = "Задано"
                ColorOfTextBoxBorderForRL = "Green"

            Else

                uf7_10.TextBoxBorderForRL.BackColor = Color.FromArgb(255, 0, 0)
                uf7_10.TextBoxBorderForRL.Text = "Не задано"
                ColorOfTextBoxBorderForRL = "Red"

            End If

        Else

            uf7_10.TextBoxBorderForRL.BackColor = SystemColors.Control

        End If

        EnableCommandButtonNext()

    End Sub

    Private Sub TextBoxBorderForEDY_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxBorderForEDY.TextChanged

        If uf7_10 Is Nothing Then
            ' The same early return as the RL handler, for the EDY border box.
            Exit Sub

        End If

        If uf7_10.CheckBoxComputeEDY Is Nothing Then
            Exit Sub

        End If


        ' Mirrors the RL rule: "Задано" gives green and "Green", any other text gives red and
        ' "Red", and only while the box is enabled.
        If uf7_10.TextBoxBorderForEDY.Enabled = True Then

            If uf7_10.TextBoxBorderForEDY.Text = "Задано" Then

                uf7_10.TextBoxBorderForEDY.BackColor = Color.FromArgb(0, 255, 0)
                ColorOfTextBoxBorderForEDY = "Green"


            Else

                uf7_10.TextBoxBorderForEDY.BackColor = Color.FromArgb(255, 0, 0)
                ColorOfTextBoxBorderForEDY = "Red"


            End If

        End If

        EnableCommandButtonNext()


    End Sub


    Private Sub TextBoxBorderForEDY_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxBorderForEDY.EnabledChanged
        If uf7_10 Is Nothing Then
            Exit Sub

        End If

        ' Mirrors the RL EnabledChanged handler for the EDY box; its text is normalized and the
        ' color string updated only when the box becomes enabled.
        If uf7_10.TextBoxBorderForEDY.Enabled = True Then

            If uf7_10.TextBoxBorderForEDY.Text = "Задано" Then

                uf7_10.TextBoxBorderForEDY.BackColor = Color.FromArgb(0, 255, 0)
                uf7_10.TextBoxBorderForEDY.Text = "Задано"
                ColorOfTextBoxBorderForEDY = "Green"

            Else

                uf7_10.TextBoxBorderForEDY.BackColor = Color.FromArgb(255, 0, 0)
                uf7_10.TextBoxBorderForEDY.Text = "Не задано"
                ColorOfTextBoxBorderForEDY = "Red"


            End If

        Else

            uf7_10.TextBoxBorderForEDY.BackColor = SystemColors.Control

        End If

        EnableCommandButtonNext()

    End Sub


    Private Sub TextBoxValueForAlpha_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxValueForAlpha.TextChanged

        ' A numeric text is compared with 0 and 1 through VB's implicit string-to-number
        ' conversion: "0.5" turns green, while "1.2" or "-0.1" turn red. Non-numeric text such as
        ' "abc" is red through the outer branch. IsNumeric and the conversion both follow the
        ' current culture's decimal separator.
        If IsNumeric(uf7_10.TextBoxValueForAlpha.Text) = True Then

            If uf7_10.TextBoxValueForAlpha.Text > 1 Or uf7_10.TextBoxValueForAlpha.Text < 0 Then

                uf7_10.TextBoxValueForAlpha.BackColor = Color.FromArgb(255, 0, 0)

            Else

                uf7_10.TextBoxValueForAlpha.BackColor = Color.FromArgb(0, 255, 0)

            End If


        Else

            uf7_10.TextBoxValueForAlpha.BackColor = Color.FromArgb(255, 0, 0)

        End If

        EnableCommandButtonNext()

    End Sub


    Private Sub TextBoxValueForBeta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxValueForBeta.TextChanged

        ' The same 0-to-1 coloring for the typed beta value; for example, "1" is green because the
        ' bounds are inclusive.
        If IsNumeric(uf7_10.TextBoxValueForBeta.Text) = True Then

            If uf7_10.TextBoxValueForBeta.Text > 1 Or uf7_10.TextBoxValueForBeta.Text < 0 Then

                uf7_10.TextBoxValueForBeta.BackColor = Color.FromArgb(255, 0, 0)

            Else

                uf7_10.TextBoxValueForBeta.BackColor = Color.FromArgb(0, 255, 0)


            End If


        Else

            uf7_10.TextBoxValueForBeta.BackColor = Color.FromArgb(255, 0, 0)

        End If

        EnableCommandButtonNext()


    End Sub


    Private Sub TextBoxValueForAlpha_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxValueForAlpha.EnabledChanged
        If uf7_10 Is Nothing Then
            Exit Sub

        End If

        ' On enabling, only IsNumeric decides the color, so a text of "2" shows green here until
        ' the text next changes and TextChanged applies the 0-to-1 range.
        If uf7_10.TextBoxValueForAlpha.Enabled = True Then
            If IsNumeric(uf7_10.TextBoxValueForAlpha.Text) = True Then

                uf7_10.TextBoxValueForAlpha.BackColor = Color.FromArgb(0, 255, 0)

            Else

                uf7_10.TextBoxValueForAlpha.BackColor = Color.FromArgb(255, 0, 0)

            End If

        Else

            uf7_10.TextBoxValueForAlpha.BackColor = SystemColors.Control

        End If

        EnableCommandButtonNext()

    End Sub

    Private Sub TextBoxValueForBeta_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxValueForBeta.EnabledChanged


        If uf7_10 Is Nothing Then
            Exit Sub

        End If

        ' The same enable-time coloring for the typed beta box: numeric gives green, anything else
        ' red, disabled gives Control.
        If uf7_10.TextBoxValueForBeta.Enabled = True Then
            If IsNumeric(uf7_10.TextBoxValueForBeta.Text) = True Then

                uf7_10.TextBoxValueForBeta.BackColor = Color.FromArgb(0, 255, 0)

            Else

                uf7_10.TextBoxValueForBeta.BackColor = Color.FromArgb(255, 0, 0)

            End If

        Else

            uf7_10.TextBoxValueForBeta.BackColor = SystemColors.Control

        End If

        EnableCommandButtonNext()

    End Sub

    Private Sub TextBoxDefaulAlpha_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxDefaultAlpha.EnabledChanged
        If uf7_10 Is Nothing Then
            Exit Sub

        End If

        ' Colors the default alpha box by IsNumeric when it becomes enabled and greys it when
        ' disabled; no range test is made.
        If uf7_10.TextBoxDefaultAlpha.Enabled = True Then
            If IsNumeric(uf7_10.TextBoxDefaultAlpha.Text) = True Then

                uf7_10.TextBoxDefaultAlpha.BackColor = Color.FromArgb(0, 255, 0)
            Else

                uf7_10.TextBoxDefaultAlpha.BackColor = Color.FromArgb(255, 0, 0)

            End If
        Else

            uf7_10.TextBoxDefaultAlpha.BackColor = SystemColors.Control

        End If
        EnableCommandButtonNext()
    End Sub
    Private Sub TextBoxDefaulBeta_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxDefaultBeta.EnabledChanged
        If uf7_10 Is Nothing Then
            Exit Sub

        End If

        ' The same for the default beta box.
        If uf7_10.TextBoxDefaultBeta.Enabled = True Then
            If IsNumeric(uf7_10.TextBoxDefaultBeta.Text) = True Then

                uf7_10.TextBoxDefaultBeta.BackColor = Color.FromArgb(0, 255, 0)


            Else

                uf7_10.TextBoxDefaultBeta.BackColor = Color.FromArgb(255, 0, 0)

            End If
        Else

            uf7_10.TextBoxDefaultBeta.BackColor = SystemColors.Control

        End If
        EnableCommandButtonNext()
    End Sub

    Private Sub CommandButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonOK.Click

        ' Both ranges must be stored before anything else is checked. Or evaluates both sides,
        ' which is harmless here because both are plain Is Nothing tests.
        If RangeOfIndexesLocal Is Nothing Or RangeOfFactorsLocal Is Nothing Then


            MsgBox("Индексы и факторы должны быть выбраны!", MsgBoxStyle.Critical, "Ошибка")

            Exit Sub

        End If

        ' Index and factor ranges must lie on the same worksheet object. Names are optional, but
        ' when stored they must lie on that sheet as well.
        If RangeOfIndexesLocal.Worksheet IsNot RangeOfFactorsLocal.Worksheet Then


            MsgBox("Индексы и факторы должны быть на одном листе!", MsgBoxStyle.Critical, "Ошибка")

            Exit Sub

        End If

        If RangeOfNamesLocal IsNot Nothing Then

            If RangeOfIndexesLocal.Worksheet IsNot RangeOfNamesLocal.Worksheet Then


                MsgBox("Названия должны находиться на одном листе с индексами и факторами!", MsgBoxStyle.Critical, "Ошибка")

                Exit Sub

            End If

        End If

        ' The local selections become the shared ranges only after every check passes; a failed
        ' check leaves the shared ranges as they were.
        RangeOfIndexes = RangeOfIndexesLocal
        RangeOfFactors = RangeOfFactorsLocal
        RangeOfNames = RangeOfNamesLocal

        ' Ctrl+Break interruption and screen repainting in Excel are turned off before the work
        ' starts.
        xlApp.EnableCancelKey = Excel.XlEnableCancelKey.xlDisabled
        xlApp.ScreenUpdating = False

        Dim t2 As Object = TimeSerial(Hour(Now()), Minute(Now()), Second(Now))

        ' A new Windows Forms timer firing every 10 ms is created and started each time OK is
        ' accepted.
        timerForAlg3 = New System.Windows.Forms.Timer
        timerForAlg3.Interval = 10
        timerForAlg3.Enabled = True

        ' This form hides and records itself as ParentForm_ and NextNextForm_. procent is reset to
        ' 0, and ufp is shown after InitializeUserFormProcess receives this form's caption
        ' followed by "...".
        uf7_10.Hide()
        ParentForm_ = Forms_.UserForm7_10_
        NextNextForm_ = Forms_.UserForm7_10_

        procent = 0

        InitializeUserFormProcess(uf7_10.Text & "...")

        ufp.Show()

    End Sub

    Private Sub CommandButtonBordersForRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonBordersForRL.Click

        ' Requires EDYInFactors, which exists only after a factor selection. With ItIsRL set to
        ' False, the factor array, its column count, the factor and names ranges and a caption are
        ' passed to InitializeUserForm13. This form is hidden and registered as NextForm_ and
        ' ParentForm_ before uf13 is shown.
        If EDYInFactors Is Nothing Then
            MsgBox("Сначала выберите столбец градуировочного фактора!")
            Exit Sub
        End If

        uf7_10.Hide()
        ItIsRL = False
        NextForm_ = Forms_.UserForm7_10_

        ParentForm_ = Forms_.UserForm7_10_
        Call InitializeUserForm13(EDYInFactors, _
                                  CountAllColumns(RangeOfFactorsLocal), _
                                  RangeOfFactorsLocal, _
                                  RangeOfNamesLocal, _
                                  "Вычислить КЧ индекса по ЭДУ")
        uf13.Show()

        EnableCommandButtonNext()

    End Sub

    Private Sub CommandButtonBordersForEDY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonBordersForEDY.Click

        'XXX РАБОТАЕТ СО МНОГИМИ СТОЛБЦАМИ!!!

        If RLInIndexes Is Nothing Then
            MsgBox("Сначала выберите столбец(ы) градуируемого индекса!")
            Exit Sub
        End If

        ' The counterpart of the RL button: RLInIndexes, the index column count and the index
        ' range go to InitializeUserForm13 with ItIsRL set to True. The index selection may span
        ' several columns.
        uf7_10.Hide()
        ItIsRL = True
        NextForm_ = Forms_.UserForm7_10_

        ParentForm_ = Forms_.UserForm7_10_

        Call InitializeUserForm13(RLInIndexes, CountAllColumns(RangeOfIndexesLocal), RangeOfIndexesLocal, RangeOfNamesLocal, "Вычислить ЭДУ фактора по КЧ")

        uf13.Show()

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Decides whether OK is enabled; the first failing test in this order disables it. Both index
    ''' and factor ranges must be stored, and a typed alpha or beta must be numeric when its Assign
    ''' radio is chosen. Each checked RL or EDY box needs its color string to be "Green", and at
    ''' least one of the three compute boxes must be checked. Example: both ranges stored, default
    ''' alpha and beta, only CheckBoxComputeAll checked gives an enabled OK.
    ''' </summary>
    Friend Function EnableCommandButtonNext() As Object

        If RangeOfIndexesLocal Is Nothing Then
            uf7_10.CommandButtonOK.Enabled = False
        ElseIf RangeOfFactorsLocal Is Nothing Then
            uf7_10.CommandButtonOK.Enabled = False
        ElseIf uf7_10.RadioButtonAssignAlpha.Checked = True And IsNumeric(uf7_10.TextBoxValueForAlpha.Text) = False Then
            uf7_10.CommandButtonOK.Enabled = False
        ElseIf uf7_10.RadioButtonAssignBeta.Checked = True And IsNumeric(uf7_10.TextBoxValueForBeta.Text) = False Then
            uf7_10.CommandButtonOK.Enabled = False
        ElseIf uf7_10.CheckBoxComputeRL.Checked = True And ColorOfTextBoxBorderForRL <> "Green" Then
            uf7_10.CommandButtonOK.Enabled = False
        ElseIf uf7_10.CheckBoxComputeEDY.Checked = True And ColorOfTextBoxBorderForEDY <> "Green" Then
            uf7_10.CommandButtonOK.Enabled = False

        ElseIf uf7_10.CheckBoxComputeAll.Checked = False And uf7_10.CheckBoxComputeEDY.Checked = False And uf7_10.CheckBoxComputeRL.Checked = False Then
            uf7_10.CommandButtonOK.Enabled = False
        Else

            uf7_10.CommandButtonOK.Enabled = True


        End If

    End Function


    Private Sub CommandButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonBack.Click

        ' Sets Algorithm to Algorithm1 before hiding this form and showing uff; the stored ranges
        ' and arrays are kept.
        Algorithm = Algorithm_.Algorithm1

        uf7_10.Hide()

        uff.Show()

    End Sub

End Class
