' Computes descriptive statistics for selected worksheet columns and writes them as a table on a
' results sheet. The sheet is created on the first OK click and kept in a field. A row counter in
' another field lets each later run append its own table below the previous one. The checkboxes
' choose which statistics become table columns. Closing or cancelling only hides the form and
' shows another form from the Forms collection.
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Core
Imports VBIDE = Microsoft.Vbe.Interop

Partial Public Class UserForm12

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Results sheet shared by all OK clicks for the life of this form instance; stays Nothing
    ''' until the first OK click creates it.
    ''' </summary>
    Private sheetForStatisticResults As Excel.Worksheet = Nothing
    ''' <summary>
    ''' Header row for the next table; advanced by one per data row written and by two after each
    ''' run.
    ''' </summary>
    Private FirstEmptyRowStatsticResults As Long = 1

    Private Sub CommandButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCancel.Click
        'Спрятать эту форму
        uf12.Hide()
        ' Shows whichever form NextForm_ currently indexes.
        Forms(NextForm_).Show()
    End Sub
    Private Sub UserForm12_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Call CommandButtonCancel_Click(Nothing, Nothing)
        ' Cancelling the close keeps the form instance and its results-sheet fields alive, so the
        ' form is only hidden and can be shown again.
        e.Cancel = True
    End Sub

    Private Sub CheckBoxStatAverage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxStatAverage.Click
        ' Each statistic checkbox re-runs UpdateUserForm12, so the form is refreshed after every
        ' toggle.
        Call UpdateUserForm12()
    End Sub

    Private Sub CheckBoxStatMedian_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxStatMedian.Click
        Call UpdateUserForm12()
    End Sub

    Private Sub CheckBoxStatMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxStatMode.Click
        Call UpdateUserForm12()
    End Sub

    Private Sub CheckBoxStatDispersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxStatDispersion.Click
        Call UpdateUserForm12()
    End Sub

    Private Sub CheckBoxStatVariation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxStatVariation.Click
        Call UpdateUserForm12()
    End Sub

    Private Sub CheckBoxGist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGist.Click
        Call UpdateUserForm12()
    End Sub

    Private Sub CheckBoxGistSum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGistSum.Click
        Call UpdateUserForm12()
    End Sub

    Private Sub RadioButtonResultNewSheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonResultNewSheet.Click
        ' The output-destination radio buttons also only trigger UpdateUserForm12.
        Call UpdateUserForm12()
    End Sub

    Private Sub RadioButtonResultNewBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonResultNewBook.Click
        Call UpdateUserForm12()
    End Sub

    Private Sub CommandButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonOK.Click

        Dim RTemp As Excel.Range

        If IsNothing(sheetForStatisticResults) Then
            ' Worksheets.Add inserts a new sheet in CurrentWorkBook, and the table starts at row 1
            ' of it.
            sheetForStatisticResults = CurrentWorkBook.Worksheets.Add()
            FirstEmptyRowStatsticResults = 1
        End If

        Dim ru As Excel.Range
        Dim i As Long
        Dim NumCols As Long
        Dim xValue As Double
        Dim yValue As Double

        'Если диапазон не задан вручную
        'выбираем все выделенные ячейки
        If IsNothing(RangeOfData) Then
            ' With no explicit data range, the index and factor ranges are combined with Union and
            ' processed together.
            ru = xlApp.Union(RangeOfIndexes, RangeOfFactors)
        Else
            ru = RangeOfData
        End If

        ' j tracks the last output column written, and it is reset to 1 (the label column) for
        ' every data column.
        Dim j As Long = 0

        'Теперь перебираем выбранные столбцы
        NumCols = CountAllColumns(ru)
        ' Header row label for the first column; the statistic headers go to its right.
        sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults, 1).value = "Столбец"

        For i = 1 To NumCols

            RTemp = GetColumn(ru, i)

            j = 1

            If IsNothing(RangeOfNames) Then
                ' Without a names range, the label is the sheet column number, so column C is
                ' labelled "3".
                sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults + 1, 1).Value = CStr(RTemp.Cells(1).Column)
            Else
                ' Takes the cell where the names range crosses this column's entire column as the
                ' label.
                sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults + 1, 1).Value = xlApp.Intersect(RangeOfNames, RTemp.EntireColumn).Value
            End If

            'Среднее
            If uf12.CheckBoxStatAverage.Checked Then
                ' Each checked statistic takes the next output column, in the fixed order average,
                ' variance, median, mode, variation, so headers and values stay aligned.
                j += 1
                If i = 1 Then
                    ' Headers are written only on the first pass, because every column uses the
                    ' same checkbox set.
                    sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults, j).Value = "Среднее"
                End If
                xValue = xlApp.Average(RTemp)
                If IsCVErr(xValue) Then
                    ' If IsCVErr flags the result, an empty string is written instead of a number.
                    sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults + 1, j) = ""
                Else
                    sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults + 1, j).Value = xValue
                End If
            End If

            'Дисперсия
            If uf12.CheckBoxStatDispersion.Checked Then
                j += 1
                If i = 1 Then
                    sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults, j).Value = "Дисперсия"
                End If
                ' VarP is the population variance (divides by n, not n-1).
                xValue = xlApp.VarP(RTemp)
                If IsCVErr(xValue) Then
                    sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults + 1, j) = ""
                Else
                    sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults + 1, j).Value = xValue
                End If
            End If

            'Медиана
            If uf12.CheckBoxStatMedian.Checked Then
                j += 1
                If i = 1 Then
                    sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults, j).Value = "Медиана"
                End If
                xValue = xlApp.Median(RTemp)
                If IsCVErr(xValue) Then
                    sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults + 1, j) = ""
                Else
                    sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults + 1, j).Value = xValue
                End If
            End If

            'Мода
            If uf12.CheckBoxStatMode.Checked Then
                j += 1
                If i = 1 Then
                    sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults, j).Value = "Мода"
                End If
                xValue = xlApp.Mode(RTemp)
                If IsCVErr(xValue) Then
                    sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults + 1, j) = ""
                Else
                    sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults + 1, j).Value = xValue
                End If
            End If

            'Коэффициент вариации
            If uf12.CheckBoxStatVariation.Checked Then
                j += 1
                If i = 1 Then
                    sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults, j).Value = "Коэффициент" & vbLf & "вариации"
                End If
                ' The coefficient of variation is population standard deviation divided by the
                ' mean, times 100. For example, StDevP 2 and average 10 give 20.
                xValue = xlApp.StDevp(RTemp)
                If IsCVErr(xValue) Then
                    sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults + 1, j) = ""
                Else
                    'Проверка на случай если Average = 0
                    yValue = xlApp.Average(RTemp)
                    ' A zero mean would make the division invalid, so the cell is left empty.
                    If IsCVErr(yValue) Or (yValue = 0) Then
                        sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults + 1, j) = ""
                    Else
                        sheetForStatisticResults.Cells(FirstEmptyRowStatsticResults + 1, j).Value = xValue / yValue * 100
                    End If
                End If
            End If

            ' Moves down one row, so the next column's values land on the next row under the same
            ' header row.
            FirstEmptyRowStatsticResults += 1
        Next i

        ' After a table with N data rows, the counter is at header+N; adding 2 leaves one blank
        ' row before the next table's header.
        FirstEmptyRowStatsticResults += 2

        ' Brings the results sheet to the front so the new table is visible.
        sheetForStatisticResults.Activate()
        sheetForStatisticResults.Cells(j, 1).Select()

    End Sub

End Class
