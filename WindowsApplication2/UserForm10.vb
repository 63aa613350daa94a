''' <summary>
''' Collects the settings for a border computation over an Excel workbook and then starts it. The
''' settings are whether to fill factor and index borders from one typed number, whether to use
''' typed or default alpha and beta values, and which of two border methods to use. Every handler
''' works on the shared instance compute.uf10 rather than Me, so this form is assumed to be that
''' instance. Each change to a check box, radio button or text box recolors the related box green or
''' red by IsNumeric and then calls EnableCommandButtonNext, which decides from the current state
''' whether Next may be pressed. Next writes the typed borders into the global arrays, sets
''' MethodForComputeBorders, freezes Excel screen updating, starts a one-second timer and hands
''' control to the progress form ufp. Back returns to uf4, and the two border buttons open uf13 for
''' per-column values.
''' </summary>
Friend Class UserForm10
    Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

    ''' <summary>
    ''' Both color strings are read only by EnableCommandButtonNext, which accepts nothing but
    ''' "Green". They start as Nothing, which counts as not green until a text handler runs. They
    ''' are not cleared when a box is disabled, but the Next check also requires the matching check
    ''' box to be ticked.
    ''' </summary>
    Public ColorOfTextBoxBorderForEDY As String ' Color of  TextBoxBorderForEDY (Green or Red or no color)
    Public ColorOfTextBoxBorderForRL As String ' Color of  TextBoxBorderForRL (Green or Red or no color)
    Public sheetForDataOfResults As Excel.Worksheet
    Public sheetForResults As Excel.Worksheet
    Public FirstRowMainDataForChart As Long ' Number of first row of chart's main data
    Public FirstColumnMainDataForChart As Long ' Number of first column of chart's main data
    Public RowOfSheetForDataOfResults As Long ' Row for this sheet
    Public ColumnOfSheetForDataOfResults As Long ' Column for this sheet
    Public firstEmptyRow As Long
    ' If = 2, Borders are computed by incrementing (adding step) from initial value
    ' If = 1, Borders are computed by assigning i-th value from transposed Alpha 
    '   or Beta values array (i-th value corresponds to column number of X indexs table)
    Public MethodForComputeBorders As Long

    ''' <summary>
    ''' Ticking RL enables its text box and its per-column borders button. The unconditional Enabled
    ''' = True on Next is then recomputed by EnableCommandButtonNext, so Next stays off while the RL
    ''' text is not numeric. Changing Enabled on the text box also fires its EnabledChanged handler,
    ''' which recolors it.
    ''' </summary>
    Private Sub CheckBoxComputeRL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBoxComputeRL.Click
        If compute.uf10.CheckBoxComputeRL.Checked Then
            compute.uf10.TextBoxBorderForRL.Enabled = True
            compute.uf10.CommandButtonBordersForRL.Enabled = True
            compute.uf10.CommandButtonNext.Enabled = True
        Else
            compute.uf10.TextBoxBorderForRL.Enabled = False
            compute.uf10.CommandButtonBordersForRL.Enabled = False
        End If

        EnableCommandButtonNext()

    End Sub

	''' <summary>
	''' Mirror of the RL handler for the EDY text box and its borders button.
	''' </summary>
	Private Sub CheckBoxComputeEDY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBoxComputeEDY.Click
        If compute.uf10.CheckBoxComputeEDY.Checked Then
            compute.uf10.TextBoxBorderForEDY.Enabled = True
            compute.uf10.CommandButtonBordersForEDY.Enabled = True
            compute.uf10.CommandButtonNext.Enabled = True
        Else
            compute.uf10.TextBoxBorderForEDY.Enabled = False
            compute.uf10.CommandButtonBordersForEDY.Enabled = False
        End If

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Asks in Russian for confirmation. On Yes it closes the other forms, hides this one, quits
    ''' the Excel instance held in xlApp and ends the WinForms application; No returns and leaves
    ''' the form as it was.
    ''' </summary>
    Private Sub CommandButtonCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButtonCancel.Click
        Dim answer As MsgBoxResult = MsgBox("Вы действительно хотите завершить" & vbCrLf & _
                                                "работу с приложением?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, _
                                                "Завершение работы")

        If (answer = MsgBoxResult.Yes) Then
            ' This form is left out of the bulk unload and is handled by the two lines that
            ' follow.
            UnloadAllFormsExcept(Forms_.UserForm10_)
            compute.uf10.Hide()
            compute.uf10.Finalize()
            ' Quits the Excel instance the program drives, so it does not stay open after this
            ' process ends.
            xlApp.Quit()
            Application.Exit()

        ElseIf (answer = MsgBoxResult.No) Then
            Exit Sub
        Else
            MsgBox("Ошибка программы", MsgBoxStyle.Critical, "Ошибка")
        End If

    End Sub

    ''' <summary>
    ''' This form is only hidden, so its entered values remain for a later return, while uf4 is
    ''' prepared by InitializeUserForm4 each time before it is shown.
    ''' </summary>
    Private Sub CommandButtonBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButtonBack.Click
        compute.uf10.Hide()
        InitializeUserForm4()
        compute.uf4.Show()

    End Sub

    ''' <summary>
    ''' Any attempt to close the window goes through the Cancel confirmation. The close itself is
    ''' always cancelled, so the program is left only through the Yes branch's Application.Exit.
    ''' </summary>
    Private Sub UserForm10_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Passing Nothing works because the Cancel handler does not read its arguments.
        CommandButtonCancel_Click(Nothing, Nothing)
        eventArgs.Cancel = True

    End Sub

    ''' <summary>
    ''' Choosing an assigned alpha enables its value box and disables the default box. Both Enabled
    ''' changes fire the EnabledChanged handlers, which recolor the boxes.
    ''' </summary>
    Private Sub RadioButtonAssignAlpha_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButtonAssignAlpha.Click
        If compute.uf10.RadioButtonAssignAlpha.Checked Then
            compute.uf10.TextBoxValueForAlpha.Enabled = True
            compute.uf10.TextBoxDefaultAlpha.Enabled = False
            ' This early disable is repeated by EnableCommandButtonNext below, whose first test
            ' checks the same condition.
            If Not IsNumeric(compute.uf10.TextBoxValueForAlpha.Text) Then
                compute.uf10.CommandButtonNext.Enabled = False
            End If
        End If

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Selecting default alpha swaps which of the two alpha boxes is enabled and then re-evaluates
    ''' the Next button.
    ''' </summary>
    Private Sub RadioButtonDefaultAlpha_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButtonDefaultAlpha.Click
        If compute.uf10.RadioButtonDefaultAlpha.Checked Then
            compute.uf10.TextBoxDefaultAlpha.Enabled = True
            compute.uf10.TextBoxValueForAlpha.Enabled = False
            EnableCommandButtonNext()
        End If

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Beta counterpart of the assigned-alpha handler, without the early disable of Next.
    ''' </summary>
    Private Sub RadioButtonAssignBeta_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButtonAssignBeta.Click
        If compute.uf10.RadioButtonAssignBeta.Checked Then
            compute.uf10.TextBoxValueForBeta.Enabled = True
            compute.uf10.TextBoxDefaultBeta.Enabled = False
        End If

        EnableCommandButtonNext()

    End Sub

    Private Sub RadioButtonDefaultBeta_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButtonDefaultBeta.Click
        If compute.uf10.RadioButtonDefaultBeta.Checked Then
            compute.uf10.TextBoxDefaultBeta.Enabled = True
            compute.uf10.TextBoxValueForBeta.Enabled = False
        End If

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Recolors on every edit: pure green (0,255,0) for text IsNumeric accepts, pure red otherwise.
    ''' It also records the color name for EnableCommandButtonNext. An empty box is red, since
    ''' IsNumeric returns False for an empty string.
    ''' </summary>
    Private Sub TextBoxBorderForRL_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBoxBorderForRL.TextChanged
        If IsNumeric(compute.uf10.TextBoxBorderForRL.Text) Then
            compute.uf10.TextBoxBorderForRL.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
            ColorOfTextBoxBorderForRL = "Green"
        Else
            compute.uf10.TextBoxBorderForRL.BackColor = System.Drawing.Color.FromArgb(255, 0, 0)
            ColorOfTextBoxBorderForRL = "Red"
        End If

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Runs when the RL check box toggles this box. An enabled box is colored as TextChanged would
    ''' color it, while a disabled one returns to the system control color and
    ''' ColorOfTextBoxBorderForRL is left unchanged.
    ''' </summary>
    Private Sub TextBoxBorderForRL_EnabledChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBoxBorderForRL.EnabledChanged
        ' If compute.uf10 is not yet set, reading its controls would throw, so the handler does
        ' nothing until then.
        If (compute.uf10 Is Nothing) Then
            Exit Sub
        End If

        If compute.uf10.TextBoxBorderForRL.Enabled Then
            If IsNumeric(compute.uf10.TextBoxBorderForRL.Text) Then
                compute.uf10.TextBoxBorderForRL.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
                ColorOfTextBoxBorderForRL = "Green"
            Else
                compute.uf10.TextBoxBorderForRL.BackColor = System.Drawing.Color.FromArgb(255, 0, 0)
                ColorOfTextBoxBorderForRL = "Red"
            End If
        Else
            compute.uf10.TextBoxBorderForRL.BackColor = System.Drawing.SystemColors.Control
        End If

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Same green/red coloring and color bookkeeping as the RL border box, for the EDY border box.
    ''' </summary>
    Private Sub TextBoxBorderForEDY_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBoxBorderForEDY.TextChanged

        If IsNumeric(compute.uf10.TextBoxBorderForEDY.Text) Then
            compute.uf10.TextBoxBorderForEDY.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
            ColorOfTextBoxBorderForEDY = "Green"
        Else
            compute.uf10.TextBoxBorderForEDY.BackColor = System.Drawing.Color.FromArgb(255, 0, 0)
            ColorOfTextBoxBorderForEDY = "Red"
        End If

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' EDY counterpart of the RL EnabledChanged handler, with the same guard for an unset
    ''' compute.uf10.
    ''' </summary>
    Private Sub TextBoxBorderForEDY_EnabledChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBoxBorderForEDY.EnabledChanged

        If (compute.uf10 Is Nothing) Then
            Exit Sub
        End If

        If compute.uf10.TextBoxBorderForEDY.Enabled Then
            If IsNumeric(compute.uf10.TextBoxBorderForEDY.Text) Then
                compute.uf10.TextBoxBorderForEDY.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
                ColorOfTextBoxBorderForEDY = "Green"
            Else
                compute.uf10.TextBoxBorderForEDY.BackColor = System.Drawing.Color.FromArgb(255, 0, 0)
                ColorOfTextBoxBorderForEDY = "Red"
            End If
        Else
            compute.uf10.TextBoxBorderForEDY.BackColor = System.Drawing.SystemColors.Control
        End If

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Alpha turns green only for a number from 0 to 1 inclusive: 0.3 is green, while 1.2, -0.1 and
    ''' "abc" are red. The range affects only the color, because the Next state is decided
    ''' separately by EnableCommandButtonNext.
    ''' </summary>
    Private Sub TextBoxValueForAlpha_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBoxValueForAlpha.TextChanged
        If IsNumeric(compute.uf10.TextBoxValueForAlpha.Text) Then
            ' CDbl runs only after IsNumeric succeeds, so letters do not reach it. Or evaluates
            ' both comparisons, converting the text twice.
            If CDbl(compute.uf10.TextBoxValueForAlpha.Text) > 1 Or CDbl(compute.uf10.TextBoxValueForAlpha.Text) < 0 Then
                compute.uf10.TextBoxValueForAlpha.BackColor = System.Drawing.Color.FromArgb(255, 0, 0)
            Else
                compute.uf10.TextBoxValueForAlpha.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
            End If
        Else
            compute.uf10.TextBoxValueForAlpha.BackColor = System.Drawing.Color.FromArgb(255, 0, 0)
        End If

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Same 0..1 coloring rule as alpha, applied to the beta value box.
    ''' </summary>
    Private Sub TextBoxValueForBeta_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBoxValueForBeta.TextChanged
        If IsNumeric(compute.uf10.TextBoxValueForBeta.Text) Then
            If CDbl(compute.uf10.TextBoxValueForBeta.Text) > 1 Or CDbl(compute.uf10.TextBoxValueForBeta.Text) < 0 Then
                compute.uf10.TextBoxValueForBeta.BackColor = System.Drawing.Color.FromArgb(255, 0, 0)
            Else
                compute.uf10.TextBoxValueForBeta.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
            End If
        Else
            compute.uf10.TextBoxValueForBeta.BackColor = System.Drawing.Color.FromArgb(255, 0, 0)
        End If

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' When the box is enabled, its color depends on IsNumeric alone, because the 0..1 range is
    ''' checked only by the TextChanged handler.
    ''' </summary>
    Private Sub TextBoxValueForAlpha_EnabledChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBoxValueForAlpha.EnabledChanged

        If (compute.uf10 Is Nothing) Then
            Exit Sub
        End If

        If compute.uf10.TextBoxValueForAlpha.Enabled Then
            If IsNumeric(compute.uf10.TextBoxValueForAlpha.Text) Then
                compute.uf10.TextBoxValueForAlpha.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
            Else
                compute.uf10.TextBoxValueForAlpha.BackColor = System.Drawing.Color.FromArgb(255, 0, 0)
            End If
        Else
            compute.uf10.TextBoxValueForAlpha.BackColor = System.Drawing.SystemColors.Control
        End If

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Beta counterpart: numeric text is green, other text red, and a disabled box returns to the
    ''' system color.
    ''' </summary>
    Private Sub TextBoxValueForBeta_EnabledChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBoxValueForBeta.EnabledChanged

        If (compute.uf10 Is Nothing) Then
            Exit Sub
        End If

        If compute.uf10.TextBoxValueForBeta.Enabled Then
            If IsNumeric(compute.uf10.TextBoxValueForBeta.Text) Then
                compute.uf10.TextBoxValueForBeta.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
            Else
                compute.uf10.TextBoxValueForBeta.BackColor = System.Drawing.Color.FromArgb(255, 0, 0)
            End If
        Else
            compute.uf10.TextBoxValueForBeta.BackColor = System.Drawing.SystemColors.Control
        End If

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Default alpha box: green when numeric, red otherwise, system color when disabled; this form
    ''' does not range-check its text.
    ''' </summary>
    Private Sub TextBoxDefaulAlpha_EnabledChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBoxDefaultAlpha.EnabledChanged

        If (compute.uf10 Is Nothing) Then
            Exit Sub
        End If

        If compute.uf10.TextBoxDefaultAlpha.Enabled Then
            If IsNumeric(compute.uf10.TextBoxDefaultAlpha.Text) Then
                compute.uf10.TextBoxDefaultAlpha.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
            Else
                compute.uf10.TextBoxDefaultAlpha.BackColor = System.Drawing.Color.FromArgb(255, 0, 0)
            End If
        Else
            compute.uf10.TextBoxDefaultAlpha.BackColor = System.Drawing.SystemColors.Control
        End If

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Default beta box, colored by the same rule as the default alpha box.
    ''' </summary>
    Private Sub TextBoxDefaulBeta_EnabledChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBoxDefaultBeta.EnabledChanged

        If (compute.uf10 Is Nothing) Then
            Exit Sub
        End If

        If compute.uf10.TextBoxDefaultBeta.Enabled Then
            If IsNumeric(compute.uf10.TextBoxDefaultBeta.Text) Then
                compute.uf10.TextBoxDefaultBeta.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
            Else
                compute.uf10.TextBoxDefaultBeta.BackColor = System.Drawing.Color.FromArgb(255, 0, 0)
            End If
        Else
            compute.uf10.TextBoxDefaultBeta.BackColor = System.Drawing.SystemColors.Control
        End If

        EnableCommandButtonNext()

    End Sub

    ' Call sequence of all needed functions from Buisness logic module:
    ' Compute borders and etc in cycle
    Private Sub CommandButtonNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButtonNext.Click
        ' Value holds the one number copied into every slot of the chosen array.
        Dim Value As Double
        Dim i As Long ' Cycle number

        ' Sets CurrentWorkSheet as active
        CurrentWorkSheet.Activate()

        ' Assign values only if Assign value and check box is marked
        If compute.uf10.CheckBoxComputeRL.Checked Then
            ' The text is checked again even though Next is normally disabled for non-numeric
            ' input; if it is not numeric, the array keeps its previous contents.
            If IsNumeric(compute.uf10.TextBoxBorderForRL.Text) Then
                Value = CDbl(compute.uf10.TextBoxBorderForRL.Text)
                ' Counts from 1 and writes index i - 1, so with 4 columns indexes 0..3 are filled.
                ' Each loop takes its count from the range its array belongs to.
                For i = 1 To CountAllColumns(RangeOfFactors)
                    ' With text "0.5" and three columns in RangeOfFactors, EDYInFactors(0), (1)
                    ' and (2) all become 0.5, replacing whatever those slots held, including
                    ' values set earlier.
                    EDYInFactors(i - 1) = Value
                Next
            End If
        End If


        ' Sets CurrentWorkSheet as active
        CurrentWorkSheet.Activate()

        ' Assign values only if Assign value and check box is marked
        If compute.uf10.CheckBoxComputeEDY.Checked Then
            ' The EDY box feeds RLInIndexes, sized by the columns of RangeOfIndexes, in the same
            ' way that the RL box fed EDYInFactors above.
            If IsNumeric(compute.uf10.TextBoxBorderForEDY.Text) Then
                Value = CDbl(compute.uf10.TextBoxBorderForEDY.Text)
                For i = 1 To CountAllColumns(RangeOfIndexes)
                    RLInIndexes(i - 1) = Value
                Next
            End If
        End If

        ' CheckBox1 selects method 2 and otherwise method 1. The Click handlers keep the two boxes
        ' opposite, so CheckBox2 being checked means method 1.
        If compute.uf10.CheckBox1.Checked Then
            compute.uf10.MethodForComputeBorders = 2
        Else
            compute.uf10.MethodForComputeBorders = 1
        End If

        ' Prevent to change sheet while Program processing
        xlApp.EnableCancelKey = Excel.XlEnableCancelKey.xlDisabled
        ' With redrawing off, Excel does not repaint the sheets while the computation writes to
        ' them.
        xlApp.ScreenUpdating = False
        ' Set Timer
        Dim StartTime = TimeSerial(Hour(Now), Minute(Now), Second(Now) + 1)

        ' Set timer for model window (progress bar)
        timerForAlg3 = New Timer
        ' The timer ticks once per second. It is stored in the shared timerForAlg3 and is started
        ' before the progress form appears.
        timerForAlg3.Interval = 1000
        timerForAlg3.Enabled = True ' Enables timer

        compute.uf10.Hide()

        ' Both navigation markers are set to this form, and procent is reset to 0, before ufp is
        ' shown, so progress starts from zero on each run.
        ParentForm_ = Forms_.UserForm10_
        NextNextForm_ = Forms_.UserForm10_

        procent = 0
        compute.ufp.Show()

    End Sub

    ''' <summary>
    ''' Opens uf13 to edit EDYInFactors, one value per column of RangeOfFactors, with names taken
    ''' from RangeOfNames. The shared flag ItIsRL is set to False before uf13 is initialized and
    ''' shown.
    ''' </summary>
    Private Sub CommandButtonBordersForRL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButtonBordersForRL.Click
        compute.uf10.Hide()

        ' If User want to input ITS borders (rating level)
        ItIsRL = False
        InitializeUserForm13(EDYInFactors, CountAllColumns(RangeOfFactors), RangeOfFactors, RangeOfNames, _
                                "Вычислить КЧ индекса по ЭДУ")
        compute.uf13.Show()

        ' This runs while this form is hidden, so the Next state is already current when the form
        ' is shown again.
        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Opens uf13 on RLInIndexes, one value per column of RangeOfIndexes, after setting ItIsRL to
    ''' True.
    ''' </summary>
    Private Sub CommandButtonBordersForEDY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButtonBordersForEDY.Click
        compute.uf10.Hide()

        ' If User want to input ITS borders (very definite value)
        ItIsRL = True
        InitializeUserForm13(RLInIndexes, CountAllColumns(RangeOfIndexes), RangeOfIndexes, RangeOfNames, _
                                "Вычислить ЭДУ фактора по КЧ")
        compute.uf13.Show()

        EnableCommandButtonNext()

    End Sub

    ''' <summary>
    ''' Compute-all changes only the Next state: when it and both other compute boxes are unticked,
    ''' Next is disabled.
    ''' </summary>
    Private Sub CheckBoxComputeAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBoxComputeAll.Click

        EnableCommandButtonNext()

    End Sub

    ' Enables Next button if alpha and beta can be computed
    Friend Function EnableCommandButtonNext() As Object

        ' The tests run in order and the first one that matches disables Next. A chosen alpha or
        ' beta value must be numeric, a ticked RL or EDY box needs its border color to be "Green",
        ' and at least one of the three compute boxes must be ticked. For example, RL ticked with
        ' "abc" stops at the third test, and nothing ticked reaches the fifth. The function
        ' returns Nothing, and callers ignore the result.
        If compute.uf10.RadioButtonAssignAlpha.Checked And Not IsNumeric(compute.uf10.TextBoxValueForAlpha.Text) Then
            compute.uf10.CommandButtonNext.Enabled = False
        ElseIf compute.uf10.RadioButtonAssignBeta.Checked And Not IsNumeric(compute.uf10.TextBoxValueForBeta.Text) Then
            compute.uf10.CommandButtonNext.Enabled = False
        ElseIf compute.uf10.CheckBoxComputeRL.Checked And ColorOfTextBoxBorderForRL <> "Green" Then
            compute.uf10.CommandButtonNext.Enabled = False
        ElseIf compute.uf10.CheckBoxComputeEDY.Checked And ColorOfTextBoxBorderForEDY <> "Green" Then
            compute.uf10.CommandButtonNext.Enabled = False
        ElseIf Not compute.uf10.CheckBoxComputeAll.Checked And Not compute.uf10.CheckBoxComputeEDY.Checked And Not compute.uf10.CheckBoxComputeRL.Checked Then
            compute.uf10.CommandButtonNext.Enabled = False
        Else
            compute.uf10.CommandButtonNext.Enabled = True
        End If

    End Function

    ''' <summary>
    ''' CheckBox1 and CheckBox2 act as a radio pair: each click sets the other box to the opposite
    ''' state, so after any click exactly one is checked. Setting Checked in code does not raise
    ''' Click, so the two handlers do not call each other.
    ''' </summary>
    Private Sub CheckBox1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBox1.Click
        If compute.uf10.CheckBox1.Checked Then
            compute.uf10.CheckBox2.Checked = False
        Else
            compute.uf10.CheckBox2.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the CheckBox1 handler that keeps the pair opposite.
    ''' </summary>
    Private Sub CheckBox2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBox2.Click
        If compute.uf10.CheckBox2.Checked Then
            compute.uf10.CheckBox1.Checked = False
        Else
            compute.uf10.CheckBox1.Checked = True
        End If
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBox2.CheckedChanged

    End Sub
End Class
