''' <summary>
''' A Windows Forms step for an Excel-based data workflow: the user sets processing options, checks
''' a status report, or moves on. Next validates shared state for the selected algorithm. For
''' Algorithm3 it opens uf10. For Algorithm1 it trims the rows of newDataInNewWS and runs
''' ComputeAlgorithm1. Handlers act on the shared instance uf4, not on Me, and many of them return
''' early while uf4 is still Nothing. Enabling works as a chain: a check box enables radio buttons,
''' their EnabledChanged handlers enable or disable text boxes, and the text boxes' EnabledChanged
''' handlers recolour them. Green means valid, red means invalid, and the system control colour
''' means disabled.
''' </summary>
Public Class UserForm4

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Asks for Yes/No confirmation before ending the application; the window's Closing handler
    ''' also routes here.
    ''' </summary>
    Private Sub CommandButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCancel.Click
        Dim a As MsgBoxResult
        a = MsgBox("Вы действительно хотите завершить" & vbCrLf & _
                    "работу с приложением?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Завершение работы")

        If a = MsgBoxResult.Yes Then
            ' Shutdown order: close the other forms first, then this one, then the Excel instance
            ' in xlApp, and only then the application itself.
            UnloadAllFormsExcept(Forms_.UserForm4_)
            uf4.Hide()
            uf4.Finalize()
            xlApp.Quit()
            Application.Exit()
        ElseIf a = MsgBoxResult.No Then
            Exit Sub
        Else
            MsgBox("Ошибка программы", MsgBoxStyle.Critical, "Ошибка")
        End If
    End Sub

    ''' <summary>
    ''' Goes back a step: drops the chosen data range and closes Excel's active window without
    ''' saving (the False argument), so the next pass starts from a fresh selection.
    ''' </summary>
    Private Sub CommandButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonBack.Click
        RangeOfData = Nothing
        uf4.Hide()
        xlApp.ActiveWindow.Close(False)
        InitializeUserForm21()
    End Sub

    Private Sub CommandButtonNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonNext.Click
        Dim i As Long

        ' Each algorithm has its own precondition, and failing it leaves the form open and
        ' unchanged. Algorithm1 needs a data range. Algorithm3 needs at least one of the index or
        ' factor ranges.
        If Algorithm = Algorithm_.Algorithm1 Then
            If RangeOfData Is Nothing Then
                Exit Sub
            End If
            ' A count of elements to keep must be a number of at least 0, or Next does nothing.
            If uf4.RadioButtonNElements.Checked AndAlso Not (IsNumeric(uf4.TextBoxNElements.Text) AndAlso CDbl(uf4.TextBoxNElements.Text) >= 0) Then
                Exit Sub
            End If
        ElseIf Algorithm = Algorithm_.Algorithm3 Then
            If (RangeOfIndexes Is Nothing) And (RangeOfFactors Is Nothing) Then
                Exit Sub
            End If
        End If

        ' The form is hidden only after validation has passed, so an early Exit Sub above keeps it
        ' on screen.
        uf4.Hide()

        If Algorithm = Algorithm_.Algorithm3 Then

            ' The two initialisers for form 10 are called in this order before the form is shown.
            FirstInitializeUserForm10()
            InitializeUserForm10()
            uf10.Show()

        ElseIf Algorithm = Algorithm_.Algorithm1 Then

            ' Despite its name, this holds how many leading cells of each row are kept. Zero means
            ' keep the whole row. If no radio button is checked, it stays 0.
            Dim n_elements_to_delete As Long

            If uf4.RadioButton2Elements.Checked = True Then
                n_elements_to_delete = 2
            ElseIf uf4.RadioButton3Elements.Checked = True Then
                n_elements_to_delete = 3
            ElseIf uf4.RadioButton4Elements.Checked = True Then
                n_elements_to_delete = 4
            ElseIf uf4.RadioButtonAllElements.Checked = True Then
                n_elements_to_delete = 0
            ElseIf uf4.RadioButtonNElements.Checked = True Then
                ' The Double is converted implicitly to Long, which rounds to the nearest even
                ' integer. For example, 2.5 becomes 2 and 3.5 becomes 4.
                n_elements_to_delete = CDbl(uf4.TextBoxNElements.Text)
            End If

            Dim rowi As Excel.Range

            ' Rows run from 1 to CountAllRows. A row that fails CheckRow is cleared completely.
            ' Any other row keeps only its first n cells.
            For i = 1 To CountAllRows(newDataInNewWS)
                rowi = GetRow(newDataInNewWS, i)
                If Not CheckRow(rowi) Then
                    rowi.Cells.Clear()
                Else
                    If Not n_elements_to_delete = 0 Then
                        ' Clears from cell n+1 through the row's last cell. Example: keeping 3 in
                        ' a 10-cell row clears cells 4 to 10 and leaves cells 1 to 3.
                        xlApp.Range(rowi.Cells(1 + n_elements_to_delete), rowi.Cells(rowi.Cells.Count)).Clear()
                    End If
                End If
            Next

            ' Runs after the trimming loop, so the computation sees only the retained cells.
            ComputeAlgorithm1()    'Вызов процедуры вычисления

        End If
    End Sub

    ''' <summary>
    ''' Resets the ComputeIsOver flag before switching to the data-selection form uf7.
    ''' </summary>
    Private Sub CommandButtonSelectData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonSelectData.Click
        ComputeIsOver = False
        uf4.Hide()
        InitializeUserForm7()
        uf7.Show()
    End Sub

    Private Sub CheckBoxDeleteElements_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxDeleteElements.Click
        ' Enables or disables only the two radio buttons. Their EnabledChanged handlers then carry
        ' the change on to the matching text boxes.
        If uf4.CheckBoxDeleteElements.Checked = True Then
            uf4.RadioButtonDeleteElements.Enabled = True
            uf4.RadioButtonDeleteElementsDefault.Enabled = True
        Else
            uf4.RadioButtonDeleteElements.Enabled = False
            uf4.RadioButtonDeleteElementsDefault.Enabled = False
        End If
    End Sub

    Private Sub CheckBoxDeleteData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxDeleteData.Click
        ' Same cascade as the element check box, applied to the data pair of radio buttons and
        ' text boxes.
        If uf4.CheckBoxDeleteData.Checked = True Then
            uf4.RadioButtonDeleteData.Enabled = True
            uf4.RadioButtonDeleteDataDefault.Enabled = True
        Else
            uf4.RadioButtonDeleteData.Enabled = False
            uf4.RadioButtonDeleteDataDefault.Enabled = False
        End If
    End Sub

    Private Sub TextBoxDeleteElements_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxDeleteElements.TextChanged
        ' Valid means a number in the closed range 0 to 1. For example, "0.5" turns green, while
        ' "1.2", "-0.1" and "abc" turn red.
        If IsNumeric(uf4.TextBoxDeleteElements.Text) Then
            If CDbl(uf4.TextBoxDeleteElements.Text) > 1 Or CDbl(uf4.TextBoxDeleteElements.Text) < 0 Then
                uf4.TextBoxDeleteElements.BackColor = Color.FromArgb(255, 0, 0)
            Else
                uf4.TextBoxDeleteElements.BackColor = Color.FromArgb(0, 255, 0)
            End If
        Else
            uf4.TextBoxDeleteElements.BackColor = Color.FromArgb(255, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Re-runs the same 0-to-1 test when the box becomes enabled. A disabled box gets the neutral
    ''' control colour, whatever its text.
    ''' </summary>
    Private Sub TextBoxDeleteElements_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxDeleteElements.EnabledChanged
        If uf4 Is Nothing Then ' Такое возможно
            Exit Sub
        End If
        If uf4.TextBoxDeleteElements.Enabled Then
            If IsNumeric(uf4.TextBoxDeleteElements.Text) Then
                If CDbl(uf4.TextBoxDeleteElements.Text) > 1 Or CDbl(uf4.TextBoxDeleteElements.Text) < 0 Then
                    uf4.TextBoxDeleteElements.BackColor = Color.FromArgb(255, 0, 0)
                Else
                    uf4.TextBoxDeleteElements.BackColor = Color.FromArgb(0, 255, 0)
                End If
            Else
                uf4.TextBoxDeleteElements.BackColor = Color.FromArgb(255, 0, 0)
            End If
        Else
            uf4.TextBoxDeleteElements.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub TextBoxDeleteElementsDefault_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxDeleteElementsDefault.EnabledChanged
        If uf4 Is Nothing Then ' Такое возможно
            Exit Sub
        End If
        ' The default box only needs a numeric value; no range is enforced. For example, "5" shows
        ' green here.
        If uf4.TextBoxDeleteElementsDefault.Enabled Then
            If IsNumeric(uf4.TextBoxDeleteElementsDefault.Text) Then
                uf4.TextBoxDeleteElementsDefault.BackColor = Color.FromArgb(0, 255, 0)
            Else
                uf4.TextBoxDeleteElementsDefault.BackColor = Color.FromArgb(255, 0, 0)
            End If
        Else
            uf4.TextBoxDeleteElementsDefault.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub TextBoxDeleteData_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxDeleteData.TextChanged
        ' Same 0-to-1 rule as the element threshold box.
        If IsNumeric(uf4.TextBoxDeleteData.Text) Then
            If CDbl(uf4.TextBoxDeleteData.Text) > 1 Or CDbl(uf4.TextBoxDeleteData.Text) < 0 Then
                uf4.TextBoxDeleteData.BackColor = Color.FromArgb(255, 0, 0)
            Else
                uf4.TextBoxDeleteData.BackColor = Color.FromArgb(0, 255, 0)
            End If
        Else
            uf4.TextBoxDeleteData.BackColor = Color.FromArgb(255, 0, 0)
        End If
    End Sub

    Private Sub TextBoxDeleteData_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxDeleteData.EnabledChanged
        If uf4 Is Nothing Then ' Такое возможно
            Exit Sub
        End If
        ' Recolours on enable and disable with the same 0-to-1 test; disabled boxes take the
        ' neutral colour.
        If uf4.TextBoxDeleteData.Enabled Then
            If IsNumeric(uf4.TextBoxDeleteData.Text) Then
                If CDbl(uf4.TextBoxDeleteData.Text) > 1 Or CDbl(uf4.TextBoxDeleteData.Text) < 0 Then
                    uf4.TextBoxDeleteData.BackColor = Color.FromArgb(255, 0, 0)
                Else
                    uf4.TextBoxDeleteData.BackColor = Color.FromArgb(0, 255, 0)
                End If
            Else
                uf4.TextBoxDeleteData.BackColor = Color.FromArgb(255, 0, 0)
            End If
        Else
            uf4.TextBoxDeleteData.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub TextBoxDeleteDataDefault_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxDeleteDataDefault.EnabledChanged
        If uf4 Is Nothing Then ' Такое возможно
            Exit Sub
        End If
        ' Default data box: numeric only, with no range check, matching the element default box.
        If uf4.TextBoxDeleteDataDefault.Enabled Then
            If IsNumeric(uf4.TextBoxDeleteDataDefault.Text) Then
                uf4.TextBoxDeleteDataDefault.BackColor = Color.FromArgb(0, 255, 0)
            Else
                uf4.TextBoxDeleteDataDefault.BackColor = Color.FromArgb(255, 0, 0)
            End If
        Else
            uf4.TextBoxDeleteDataDefault.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub RadioButtonDeleteElements_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonDeleteElements.Click
        ' The radio buttons pick which of the two text boxes supplies the value. Only the chosen
        ' one stays editable.
        If uf4.RadioButtonDeleteElements.Checked = True Then
            uf4.TextBoxDeleteElements.Enabled = True
            uf4.TextBoxDeleteElementsDefault.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonDeleteElementsDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonDeleteElementsDefault.Click
        If uf4.RadioButtonDeleteElementsDefault.Checked = True Then
            uf4.TextBoxDeleteElementsDefault.Enabled = True
            uf4.TextBoxDeleteElements.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonDeleteElements_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonDeleteElements.EnabledChanged
        If uf4 Is Nothing Then ' Такое возможно
            Exit Sub
        End If
        ' When the radio button is enabled, its box is turned on only if the button is also
        ' checked. When it is disabled, both boxes are switched off, whichever button was
        ' selected.
        If uf4.RadioButtonDeleteElements.Enabled Then
            If uf4.RadioButtonDeleteElements.Checked = True Then
                uf4.TextBoxDeleteElements.Enabled = True
                uf4.TextBoxDeleteElementsDefault.Enabled = False
            End If
        Else
            uf4.TextBoxDeleteElements.Enabled = False
            uf4.TextBoxDeleteElementsDefault.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonDeleteElementsDefault_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonDeleteElementsDefault.EnabledChanged
        If uf4 Is Nothing Then ' Такое возможно
            Exit Sub
        End If
        ' Mirror of the handler above for the default option. When both radio buttons change
        ' together, the checked one's handler decides which box ends up enabled.
        If uf4.RadioButtonDeleteElementsDefault.Enabled Then
            If uf4.RadioButtonDeleteElementsDefault.Checked = True Then
                uf4.TextBoxDeleteElementsDefault.Enabled = True
                uf4.TextBoxDeleteElements.Enabled = False
            End If
        Else
            uf4.TextBoxDeleteElementsDefault.Enabled = False
            uf4.TextBoxDeleteElements.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonDeleteData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonDeleteData.Click
        ' Data-side counterpart of the element radio click: the explicit value box is enabled and
        ' the default box disabled.
        If uf4.RadioButtonDeleteData.Checked = True Then
            uf4.TextBoxDeleteData.Enabled = True
            uf4.TextBoxDeleteDataDefault.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonDeleteDataDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonDeleteDataDefault.Click
        If uf4.RadioButtonDeleteDataDefault.Checked = True Then
            uf4.TextBoxDeleteDataDefault.Enabled = True
            uf4.TextBoxDeleteData.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonDeleteData_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonDeleteData.EnabledChanged
        If uf4 Is Nothing Then ' Такое возможно
            Exit Sub
        End If
        ' Same rule as on the element side: enabled and checked restores the box, disabled
        ' switches off both boxes.
        If uf4.RadioButtonDeleteData.Enabled Then
            If uf4.RadioButtonDeleteData.Checked = True Then
                uf4.TextBoxDeleteData.Enabled = True
                uf4.TextBoxDeleteDataDefault.Enabled = False
            End If
        Else
            uf4.TextBoxDeleteData.Enabled = False
            uf4.TextBoxDeleteDataDefault.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonDeleteDataDefault_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonDeleteDataDefault.EnabledChanged
        If uf4 Is Nothing Then ' Такое возможно
            Exit Sub
        End If
        ' Mirror for the default data option. An enabled but unchecked button changes nothing,
        ' leaving the choice to its partner's handler.
        If uf4.RadioButtonDeleteDataDefault.Enabled Then
            If uf4.RadioButtonDeleteDataDefault.Checked = True Then
                uf4.TextBoxDeleteDataDefault.Enabled = True
                uf4.TextBoxDeleteData.Enabled = False
            End If
        Else
            uf4.TextBoxDeleteDataDefault.Enabled = False
            uf4.TextBoxDeleteData.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonAllElements_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonAllElements.Click
        ' Fixed-count options (all, 2, 3, 4) disable the custom count box. Only the N option
        ' enables it.
        If uf4.RadioButtonAllElements.Checked = True Then
            uf4.TextBoxNElements.Enabled = False
        End If
    End Sub

    Private Sub RadioButton2Elements_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2Elements.Click
        If uf4.RadioButton2Elements.Checked = True Then
            uf4.TextBoxNElements.Enabled = False
        End If
    End Sub

    Private Sub RadioButton3Elements_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3Elements.Click
        If uf4.RadioButton3Elements.Checked = True Then
            uf4.TextBoxNElements.Enabled = False
        End If
    End Sub

    Private Sub RadioButton4Elements_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4Elements.Click
        If uf4.RadioButton4Elements.Checked = True Then
            uf4.TextBoxNElements.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonNElements_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonNElements.Click
        If uf4.RadioButtonNElements.Checked = True Then
            ' Enables the count box. Its EnabledChanged handler then recolours it from the current
            ' text.
            uf4.TextBoxNElements.Enabled = True
        End If
    End Sub

    Private Sub TextBoxNElements_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxNElements.TextChanged
        ' Green only for whole numbers, by comparing the Double with its Long rounding. For
        ' example, "3" gives 3 = 3 and turns green, while "2.5" gives 2.5 <> 2 and turns red. This
        ' is colour only; Next separately refuses negatives.
        If IsNumeric(uf4.TextBoxNElements.Text) Then
            If CDbl(uf4.TextBoxNElements.Text) <> CLng(uf4.TextBoxNElements.Text) Then
                uf4.TextBoxNElements.BackColor = Color.FromArgb(255, 0, 0)
            Else
                uf4.TextBoxNElements.BackColor = Color.FromArgb(0, 255, 0)
            End If
        Else
            uf4.TextBoxNElements.BackColor = Color.FromArgb(255, 0, 0)
        End If
    End Sub

    Private Sub TextBoxNElements_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxNElements.EnabledChanged
        If uf4 Is Nothing Then ' Такое возможно
            Exit Sub
        End If
        ' On enable, this checks only that the text is numeric, not that it is whole. So "2.5"
        ' shows green until the text is edited again.
        If uf4.TextBoxNElements.Enabled Then
            If IsNumeric(uf4.TextBoxNElements.Text) Then
                uf4.TextBoxNElements.BackColor = Color.FromArgb(0, 255, 0)
            Else
                uf4.TextBoxNElements.BackColor = Color.FromArgb(255, 0, 0)
            End If
        Else
            uf4.TextBoxNElements.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub TextBoxNElements_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxNElements.DoubleClick
        If uf4 Is Nothing Then ' Такое возможно
            Exit Sub
        End If
        If uf4.TextBoxNElements.Text Is Nothing Then
            Exit Sub
        End If
        ' Rewrites the text in the numeric form VB produces. For example, "3.0" becomes "3", while
        ' a fractional value is written back from its Double.
        If IsNumeric(uf4.TextBoxNElements.Text) Then
            If CDbl(uf4.TextBoxNElements.Text) <> CLng(uf4.TextBoxNElements.Text) Then
                uf4.TextBoxNElements.Text = CDbl(uf4.TextBoxNElements.Text)
            Else
                uf4.TextBoxNElements.Text = CLng(uf4.TextBoxNElements.Text)
            End If
        End If
    End Sub

    Private Sub CommandButtonStatusRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommandButtonStatusRefresh.Click
        ' Nothing to refresh without a current worksheet; UpdateUserForm4 is called only when one
        ' is set.
        If CurrentWorkSheet Is Nothing Then
            Exit Sub
        End If
        UpdateUserForm4()
    End Sub

    Private Sub CommandButtonStatusMore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommandButtonStatusMore.Click
        If CurrentWorkSheet Is Nothing Then
            Exit Sub
        End If
        ' A report needs at least one of the data, index or factor ranges; otherwise the form
        ' stays as it is.
        If (RangeOfData Is Nothing) And (RangeOfIndexes Is Nothing) And (RangeOfFactors Is Nothing) Then
            Exit Sub
        End If
        uf4.Hide()
        uf11.RichTextBoxStatusMore.Text = ""
        Dim i, j, k As Long
        Dim s As String
        ' Builds one report string: the total count, the count under marks and sample conditions,
        ' then the mark values and a section per group.
        s = "Общее число данных: " & CStr(CountOfAllData()) & vbLf & vbLf
        s = s & "Число данных после наложения условий" & vbLf
        s = s & "(метки, условия на пробы)" & vbLf
        s = s & CStr(CountOfAllDataWithMark()) & vbLf & vbLf : s = s & "МЕТКИ" & vbLf
        If Not Mark Is Nothing Then
            ' MarkColumns and Mark's per-column arrays are zero-based, hence i - 1. The loop runs
            ' once per mark column.
            For i = 1 To Mark.countMarkColumns
                s = s & "Значение(я) столбца " & MarkColumns(i - 1).nameColumn & ":" & vbLf
                ' Writes every value but the last followed by ", ". The last value is written
                ' below with a line break, so no comma trails. For example, values a, b, c give
                ' "a, b, c".
                For j = 1 To Mark.sizeValuesMarkColumns(i - 1) - 1
                    s = s & CStr(Mark.valuesMarkColumns(i - 1).GetValue(j - 1)) & ", "
                Next
                ' A mark column with no values gets its header line but no value line.
                If Mark.sizeValuesMarkColumns(i - 1) > 0 Then
                    j = Mark.sizeValuesMarkColumns(i - 1)
                    s = s & CStr(Mark.valuesMarkColumns(i - 1).GetValue(j - 1)) & vbLf
                End If
            Next
        Else
            s = s & "Метки отсутствуют" & vbLf & vbLf
        End If
        s = s & "ГРУППЫ" & vbLf & vbLf : s = s & "Общее число групп: " & CStr(curCountGroup) & vbLf
        ' Groups is a zero-based array, but CountOfGroupWithMark takes the 1-based group number i.
        For i = 1 To curCountGroup
            s = s & "Группа <" & Groups(i - 1).name & ">:" & vbLf
            s = s & "Число данных в группе (с учетом ограничений): " & CStr(CountOfGroupWithMark(i)) & vbLf
            For j = 1 To Groups(i - 1).countGroupColumns
                ' Unlike mark columns, a group column's header is written only when that column
                ' has at least one value.
                If Groups(i - 1).sizeValuesGroupColumns(j - 1) > 0 Then
                    s = s & "Значение(я) столбца <" & GroupColumns((j - 1)).nameColumn & ">:" & vbLf
                End If
                For k = 1 To Groups(i - 1).sizeValuesGroupColumns(j - 1) - 1
                    s = s & CStr(Groups(i - 1).valuesGroupColumns(j - 1).GetValue(k - 1)) & ", "
                Next
                If Groups(i - 1).sizeValuesGroupColumns(j - 1) > 0 Then
                    k = Groups(i - 1).sizeValuesGroupColumns(j - 1)
                    s = s & CStr(Groups(i - 1).valuesGroupColumns(j - 1).GetValue(k - 1)) & vbLf
                End If
            Next
        Next
        uf11.RichTextBoxStatusMore.Text = s
        ' Stores UserForm4_ in NextForm_ and gives uf11's OK button a return caption before
        ' showing the report.
        NextForm_ = Forms_.UserForm4_
        uf11.CommandButtonOK.Text = "Вернуться"
        uf11.Show()
    End Sub

    Private Sub TextBoxDeleteElements_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxDeleteElements.DoubleClick
        If uf4 Is Nothing Then ' Такое возможно
            Exit Sub
        End If
        If uf4.TextBoxDeleteElements.Text Is Nothing Then
            Exit Sub
        End If
        ' Replaces numeric text with its Double in VB's string form. Text that is not numeric is
        ' left untouched.
        If IsNumeric(TextBoxDeleteElements.Text) Then
            TextBoxDeleteElements.Text = CDbl(TextBoxDeleteElements.Text)
        End If
    End Sub

    Private Sub TextBoxDeleteData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxDeleteData.DoubleClick
        If uf4 Is Nothing Then ' Такое возможно
            Exit Sub
        End If
        If uf4.TextBoxDeleteData.Text Is Nothing Then
            Exit Sub
        End If
        ' Same normalisation for the data threshold box.
        If IsNumeric(TextBoxDeleteData.Text) Then
            TextBoxDeleteData.Text = CDbl(TextBoxDeleteData.Text)
        End If
    End Sub

    Private Sub CommandButtonStatistics_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommandButtonStatistics.Click
        ' The statistics form is opened only when a worksheet is current.
        If CurrentWorkSheet Is Nothing Then
            Exit Sub
        End If
        uf4.Hide()
        InitializeUserForm12()
        uf12.Show()
    End Sub

    Private Sub UserForm4_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing the window goes through the Cancel confirmation. Cancelling the close keeps the
        ' form open when No is chosen; on Yes, Application.Exit ends the program.
        CommandButtonCancel_Click(Nothing, Nothing)
        e.Cancel = True
    End Sub

    Private Sub TextBoxFisher_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxFisher.TextChanged
        If uf4 Is Nothing Then ' Такое возможно
            Exit Sub
        End If
        ' The Fisher value uses the same 0-to-1 validity rule and colours as the delete threshold
        ' boxes.
        If IsNumeric(uf4.TextBoxFisher.Text) Then
            If CDbl(uf4.TextBoxFisher.Text) > 1 Or CDbl(uf4.TextBoxFisher.Text) < 0 Then
                uf4.TextBoxFisher.BackColor = Color.FromArgb(255, 0, 0)
            Else
                uf4.TextBoxFisher.BackColor = Color.FromArgb(0, 255, 0)
            End If
        Else
            uf4.TextBoxFisher.BackColor = Color.FromArgb(255, 0, 0)
        End If
    End Sub

End Class
