Imports System.Reflection

''' <summary>
''' Drives the program as a user does: the first screen, a workbook opened through "Далее", cells
''' selected in Excel's window and the buttons of the wizard's screens.
''' </summary>
Module Wizard
    Public ReadOnly DataFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "borders.xlsx")

    ''' <summary>UserForm1 on screen, as main leaves it, with a fresh Excel from Initialize.</summary>
    Public Sub Start()
        compute.uf1.Show()
        compute.Initialize()
    End Sub

    ''' <summary>From a fresh start, "Далее" and the test workbook: UserForm7_10 comes up on it.</summary>
    Public Function OpenData() As Excel.Worksheet
        Start()
        compute.uf7_10.sheetForResults = Nothing
        compute.uf7_10.sheetForDataOfResults = Nothing
        compute.xlApp.NextOpenFilename = DataFile
        compute.uf1.CommandButtonNext.PerformClick()
        Dim form = compute.uf7_10
        For Each box In {form.CheckBoxComputeRL, form.CheckBoxComputeEDY, form.CheckBoxComputeAll}
            If box.Checked Then Click(box)
        Next
        For Each choice In {form.RadioButtonDefaultAlpha, form.RadioButtonDefaultBeta, form.RadioButtonWitoutDensity}
            Click(choice)
        Next
        Return compute.xlApp.ActiveSheet
    End Function

    ''' <summary>Selects and takes the index, factor and (unless Nothing) name ranges on UserForm7_10.</summary>
    Public Sub ChooseRanges(sheet As Excel.Worksheet, indexes As String, factors As String, Optional names As String = Nothing)
        SelectCells(sheet, indexes)
        Click(compute.uf7_10.CommandButtonSelectIndexes)
        SelectCells(sheet, factors)
        Click(compute.uf7_10.CoomandButtonSelectFactors)
        If names IsNot Nothing Then
            SelectCells(sheet, names)
            Click(compute.uf7_10.CommandButtonSelectNames)
        End If
    End Sub

    ''' <summary>"Задать" opens UserForm13; its fields get values, then "Принять".</summary>
    Public Sub EnterBorders(button As Button, ParamArray values As String())
        Click(button)
        For i = 0 To values.Length - 1
            compute.uf13.Controls(2 + 2 * i).Text = values(i)
        Next
        Click(compute.uf13.CommandButtonOK)
    End Sub

    ''' <summary>"Подтвердить", then the program's own timer runs the search; returns the messages shown.</summary>
    Public Function Confirm() As List(Of String)
        Return Answering(DialogResult.OK,
            Sub()
                Click(compute.uf7_10.CommandButtonOK)
                Dim deadline = Date.Now.AddMinutes(2)
                While compute.timerForAlg3 IsNot Nothing AndAlso Date.Now < deadline
                    Application.DoEvents()
                End While
            End Sub)
    End Function

    ''' <summary>Selects cells as the user does in Excel's window: a1 such as "A2:B21", blocks joined by ",".</summary>
    Public Sub SelectCells(sheet As Excel.Worksheet, address As String)
        Dim selection As Excel.Range = Nothing
        For Each block In address.Split(","c)
            Dim corners = block.Split(":"c)
            Dim part = compute.xlApp.Range(Cell(sheet, corners(0)), Cell(sheet, corners(corners.Length - 1)))
            selection = If(selection Is Nothing, part, compute.xlApp.Union(selection, part))
        Next
        selection.Select()
    End Sub

    Private Function Cell(sheet As Excel.Worksheet, a1 As String) As Excel.Range
        Return sheet.Cells(CInt(a1.Substring(1)), Asc(a1(0)) - Asc("A") + 1)
    End Function

    ''' <summary>A mouse click on a button, check box or radio button, through its own OnClick.</summary>
    Public Sub Click(control As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    ''' <summary>Runs action, answers every message box it shows with answer, and returns their texts.</summary>
    Public Function Answering(answer As DialogResult, action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Using watch As New Timer With {.Interval = 50}
            AddHandler watch.Tick,
                Sub()
                    For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible).ToList()
                        texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                        box.DialogResult = answer
                    Next
                End Sub
            watch.Start()
            action()
        End Using
        Return texts
    End Function
End Module
