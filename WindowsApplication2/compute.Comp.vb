' Runs border searches for every pairing of an index column with a factor column and writes, for
' each requested run, one result row plus charts to the results sheet. comp reads the alpha and
' beta thresholds from the form, maps each output field to a sheet column by the selected
' algorithm (0 meaning the field is left out), and writes the header row. For each pair it copies
' both columns into dataPoints, then runs up to three searches chosen by form checkboxes: a КЧ
' search that takes the factor value edy, an ЭДУ search that takes the index value rl, and a joint
' search over both. Every run advances uf7_10.firstEmptyRow, which is shared with the form and
' places each later row and chart, and updates a progress form from which the user can stop the
' job. Each exit, whether completion, stop or a column-length mismatch, restores Excel's cancel
' key and screen updating and shows another form.
Partial Module compute
    ''' <summary>
    ''' Takes no arguments. Its inputs are the uf7_10 form, the module-level ranges RangeOfIndexes,
    ''' RangeOfFactors and RangeOfNames, and the arrays RLInIndexes and EDYInFactors, which are read
    ''' by zero-based position inside the 1-based column loops. It leaves uf7_10.firstEmptyRow one
    ''' row past its last output, so a later call appends below this one.
    ''' </summary>
    Public Sub comp()

        'Алгоритм: найти индекс который ближе к индексу с соответствующей орг элем
        'Алгоритмы расчета

        Dim aOutput As Double
        Dim dOutput As Double
        Dim borderUp As Double
        ' Up and down borders of the current run. In one-sided runs only the chosen side carries
        ' the border and the other is 0. The two-sided search fills both, and the joint run
        ' reorders its own results into them.
        Dim indexRLup As Double
        Dim indexRLdown As Double
        Dim factorRLup As Double
        Dim factorRLdown As Double
        Dim index As Long

        Dim factorColumn As Excel.Range
        Dim indexColumn As Excel.Range

        Dim doneComputes As Long
        ' Column numbers on the results sheet for each output field. A value of 0 means the
        ' current algorithm has no such column, and every header and value write below is guarded
        ' by a <> 0 test, so a field set to 0 vanishes from both the header and the data rows.
        Dim columnPolnotaDownIndex As Long, columnPolnotaInsideIndex As Long, columnPolnotaUpIndex As Long
        Dim columnPolnotaDownFactor As Long, columnPolnotaInsideFactor As Long, columnPolnotaUpFactor As Long
        Dim columnEDGinIndex As Long, columnEDGinFactor As Long
        Dim firstComputeRow As Long
        Dim columnIndex As Long, columnFactor As Long
        Dim columnResultantAccuracy As Long

        Dim edy As Double
        Dim rl As Double
        Dim valuesMaxXY_X As Double, valuesMaxXY_Y As Double
        Dim valuesMinXY_X As Double, valuesMinXY_Y As Double

        Dim columnFirstMinimumPolnota As Long, columnSecondMinimumPolnota As Long

        Dim zeroFillingIsBug As Boolean

        Dim columnSecondCalculatedKach As Long, columnFirstCalculatedKach As Long
        Dim columnSecondNeededKach As Long, columnFirstNeededKach As Long

        Dim NameOfColumnX As String, NameOfColumnY As String

        Dim polnotaDown As Double, polnotaInside As Double, polnotaUp As Double

        Dim procentOfComputes As Long
        Dim countGoodResults As Long
        Dim columnSecond As Long, columnFirst As Long
        Dim numActualComputes As Long
        ' Counts of factor and index columns. They size the two nested loops, and their product
        ' with the number of ticked runs gives the progress total.
        Dim qColXfactors As Long, qColXindexes As Long
        Dim kMinMaxCorrect As Long
        Dim columnResultantDensity As Long, columnAccuracyForFactor As Long
        Dim columnTotalPolnotaIndex As Long, columnTotalPolnotaFactor As Long, columnAccuracyForIndex As Long
        Dim rProcent As Long

        Dim rezPloth As Double, plotnostIndex As Double, plotnostFactor As Double

        Dim columnX As Excel.Range
        Dim rangeFactors As Excel.Range
        Dim columnY As Excel.Range

        ' numRowForIndexInDataPrevious is where the current run's block starts on the data sheet,
        ' and lastRowForDataForResult is one past its end. Their difference is the block height
        ' handed to SaveInfForDataForResult, and previous through last - 1 is the row span of the
        ' second chart.
        Dim numRowForIndexInData As Long, numRowForIndexInDataPrevious As Long, lastRowForDataForResult As Long

        ' Both sheets are taken from the form once. The results sheet receives the table and the
        ' charts, and the data sheet holds the per-run blocks that the second charts plot.
        Dim sheetForResults As Excel.Worksheet = uf7_10.sheetForResults
        Dim sheetForDataOfResults As Excel.Worksheet = uf7_10.sheetForDataOfResults

        Dim timeStartComputes As Date

        Dim columnDensityIndex As Long, columnDensityFactor As Long
        Dim columnSecondSetPoint As Long, columnFirstSetPoint As Long

        Dim polnotaForIndex As Double, accuracyForIndex As Double
        Dim polnotaForFactor As Double, accuracyForFactor As Double
        Dim polnotaDownFactor As Double, polnotaDownIndex As Double
        Dim polnotaInsideFactor As Double, polnotaInsideIndex As Double
        Dim polnotaUpFactor As Double, polnotaUpIndex As Double
        Dim rezPlothFactor As Double, rezPlothIndex As Double
        Dim maxKachPointEdy As Double, minKachPointEdy As Double
        Dim maxKachPointRl As Double, minKachPointRl As Double

        Dim column As Long = 1

        procentOfComputes = 0

        ''Сетаем значения д и а по умолчанию, если надо
        If uf7_10.RadioButtonAssignAlpha.Checked = True Then
            ' The thresholds come from either the assigned or the default text box. The
            ' String-to-Double conversion is implicit and follows the current culture, so a
            ' non-numeric entry throws InvalidCastException here, before any sheet is activated or
            ' written.
            aOutput = uf7_10.TextBoxValueForAlpha.Text
        Else
            aOutput = uf7_10.TextBoxDefaultAlpha.Text
        End If

        If uf7_10.RadioButtonAssignBeta.Checked = True Then
            dOutput = uf7_10.TextBoxValueForBeta.Text
        Else
            dOutput = uf7_10.TextBoxDefaultBeta.Text
        End If

        columnX = RangeOfData
        columnY = RangeOfIndexes
        rangeFactors = RangeOfFactors

        CurrentWorkSheet.Activate()

        ' Example: 2 index columns and 3 factor columns give 6 pairs, each visited once by the
        ' loops below.
        qColXindexes = CountAllColumns(columnY)   ''Кол-во индексов
        qColXfactors = CountAllColumns(rangeFactors)

        ' The start time feeds RemainTime, which turns elapsed time and done/total steps into the
        ' remaining-time text on the progress form.
        timeStartComputes = Date.Now

        numActualComputes = 0

        ' Headers are written next, so the results sheet is brought to the front first.
        sheetForResults.Activate()

        ''Провеяем как запускался расчет (алгоритм 3.1; 3,2, 3,3)и в зависимости от этого расставляем столбцы
        If Algorithm = Algorithm_.Algorithm3_1 Then  ''3.1
            ' Algorithm 3.1 keeps only the КЧ side: the ЭДУ set point, the found КЧ pair, and the
            ' index-side polnota at 10-12 with ЭБГ for index at 13. Every factor-only field stays
            ' 0.
            columnFirst = 1         ''Индексы
            columnSecond = 2    ''Факторы
            columnFirstSetPoint = 0 ''Сетпоинт
            columnSecondSetPoint = 3
            columnFirstMinimumPolnota = 4  ''Минимальная полнота (дельты)
            columnSecondMinimumPolnota = 5
            columnFirstNeededKach = 6
            columnSecondNeededKach = 7
            columnFirstCalculatedKach = 0
            columnSecondCalculatedKach = 0
            columnResultantAccuracy = 8   ''Результирующая точность
            columnTotalPolnotaIndex = 9
            columnTotalPolnotaFactor = 0
            columnAccuracyForIndex = 0
            columnDensityIndex = 0
            columnDensityFactor = 0
            columnPolnotaUpIndex = 10
            columnPolnotaInsideIndex = 11
            columnPolnotaDownIndex = 12
            columnPolnotaUpFactor = 0
            columnPolnotaInsideFactor = 0
            columnPolnotaDownFactor = 0
            columnResultantDensity = 0
            columnAccuracyForFactor = 0
            columnEDGinIndex = 13
            columnEDGinFactor = 0
        ElseIf Algorithm = Algorithm_.Algorithm3_2 Then ''3.2
            ' Algorithm 3.2 mirrors 3.1 for the ЭДУ side: the КЧ set point, the found ЭДУ pair,
            ' and the factor-side polnota at 10-12 with ЭБГ for factor at 13.
            columnFirst = 1         ''Индексы
            columnSecond = 2    ''Факторы
            columnFirstSetPoint = 3 ''Сетпоинт
            columnSecondSetPoint = 0
            columnFirstMinimumPolnota = 4  ''Минимальная полнота (дельты)
            columnSecondMinimumPolnota = 5
            columnFirstNeededKach = 0
            columnSecondNeededKach = 0
            columnFirstCalculatedKach = 6
            columnSecondCalculatedKach = 7
            columnResultantAccuracy = 8   ''Результирующая точность
            columnTotalPolnotaIndex = 9
            columnTotalPolnotaFactor = 0
            columnAccuracyForIndex = 0
            columnDensityIndex = 0
            columnDensityFactor = 0
            columnPolnotaUpIndex = 0
            columnPolnotaInsideIndex = 0
            columnPolnotaDownIndex = 0
            columnPolnotaUpFactor = 10
            columnPolnotaInsideFactor = 11
            columnPolnotaDownFactor = 12
            columnResultantDensity = 0
            columnAccuracyForFactor = 0
            columnEDGinIndex = 0
            columnEDGinFactor = 13
        ElseIf Algorithm = Algorithm_.Algorithm3_3 Then ''3.3
            ' Algorithm 3.3 keeps both sides in one wide row, with set points, thresholds, both
            ' found pairs, two Полнота columns, accuracy, and all six polnota fields up to column
            ' 21.
            columnFirst = 1         ''Индексы
            columnSecond = 2    ''Факторы
            columnFirstSetPoint = 3 ''Сетпоинт
            columnSecondSetPoint = 4
            columnFirstMinimumPolnota = 5  ''Минимальная полнота (дельты)
            columnSecondMinimumPolnota = 6
            columnFirstNeededKach = 7
            columnSecondNeededKach = 8
            columnFirstCalculatedKach = 9
            columnSecondCalculatedKach = 10
            columnResultantAccuracy = 11   ''Результирующая точность
            columnTotalPolnotaIndex = 0
            columnTotalPolnotaFactor = 12
            columnAccuracyForIndex = 13
            columnDensityIndex = 14
            columnDensityFactor = 15
            columnPolnotaUpIndex = 16
            columnPolnotaInsideIndex = 17
            columnPolnotaDownIndex = 18
            columnPolnotaUpFactor = 19
            columnPolnotaInsideFactor = 20
            columnPolnotaDownFactor = 21

            ' With border method 2, 3.3 gains two density columns at 22 and 23 and the ЭБГ pair
            ' moves to 24-25. Otherwise ЭБГ sits at 22-23 and the density fields stay 0.
            If uf7_10.MethodForComputeBorders = 2 Then
                columnResultantDensity = 22
                columnAccuracyForFactor = 23

                columnEDGinIndex = 24
                columnEDGinFactor = 25
            Else
                columnResultantDensity = 0
                columnAccuracyForFactor = 0

                columnEDGinIndex = 22
                columnEDGinFactor = 23
            End If

        End If

        If columnFirst <> 0 Then
            ' vbLf splits the header over several lines within the cell.
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirst) = "Столбец " & vbLf & "индекс"
        End If

        If columnSecond <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecond) = "Столбец " & vbLf & "фактор"
        End If

        If columnFirstSetPoint <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstSetPoint) = "Заданная " & vbLf & "КЧ"
        End If


        If columnSecondSetPoint <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondSetPoint) = "Заданная " & vbLf & "ЭДУ"
        End If

        ' Column widths are set only for fields that exist. The header row is uf7_10.firstEmptyRow
        ' as it stood on entry, and every result row goes below it.
        If columnFirstMinimumPolnota <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstMinimumPolnota) = "Минимальная " & vbLf & "граница " & vbLf & "представительности"
            sheetForResults.Columns(columnFirstMinimumPolnota).ColumnWidth = 18.14
        End If

        If columnSecondMinimumPolnota <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondMinimumPolnota) = "Минимальная " & vbLf & "граница " & vbLf & "точности"
            sheetForResults.Columns(columnSecondMinimumPolnota).ColumnWidth = 11.86
        End If

        If columnFirstNeededKach <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstNeededKach) = "Найденная " & vbLf & "КЧ Up"
            sheetForResults.Columns(columnFirstNeededKach).ColumnWidth = 10
        End If

        If columnSecondNeededKach <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondNeededKach) = "Найденная " & vbLf & "КЧ Down"
            sheetForResults.Columns(columnSecondNeededKach).ColumnWidth = 10
        End If

        If columnFirstCalculatedKach <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstCalculatedKach) = "Найденная " & vbLf & "ЭДУ Up"
            sheetForResults.Columns(columnFirstCalculatedKach).ColumnWidth = 10
        End If

        If columnSecondCalculatedKach <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondCalculatedKach) = "Найденная " & vbLf & "ЭДУ Down"
            sheetForResults.Columns(columnSecondCalculatedKach).ColumnWidth = 10
        End If

        ' The same column is titled density under border method 2 and accuracy otherwise. Every
        ' run later writes rezPloth there in either case.
        If uf7_10.MethodForComputeBorders = 2 Then
            If columnResultantAccuracy <> 0 Then
                sheetForResults.Cells(uf7_10.firstEmptyRow, columnResultantAccuracy) = "Результирующая " & vbLf & "плотность"
            End If
            sheetForResults.Columns(columnResultantAccuracy).ColumnWidth = 18.14
        Else
            If columnResultantAccuracy <> 0 Then
                sheetForResults.Cells(uf7_10.firstEmptyRow, columnResultantAccuracy) = "Результирующая " & vbLf & "точность"
            End If
            sheetForResults.Columns(columnResultantAccuracy).ColumnWidth = 18.14
        End If

        ' Despite their variable names, these two columns are titled accuracy. The single runs
        ' later fill them from accuracyForIndex or accuracyForFactor, and the joint run fills them
        ' from rezPlothIndex or rezPlothFactor.
        If columnDensityIndex <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnDensityIndex) = "Точность для " & vbLf & "индекса"
            sheetForResults.Columns(columnDensityIndex).ColumnWidth = 12
        End If

        If columnDensityFactor <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnDensityFactor) = "Точность для " & vbLf & "фактора"
            sheetForResults.Columns(columnDensityFactor).ColumnWidth = 12
        End If

        If columnPolnotaDownIndex <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaDownIndex) = "Достигнутая " & vbLf & "граница " & vbLf & "представительности " & vbLf & "для индекса Down"
            sheetForResults.Columns(columnPolnotaDownIndex).ColumnWidth = 18.14
        End If

        If columnPolnotaInsideIndex <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaInsideIndex) = "Достигнутая " & vbLf & "граница " & vbLf & "представительности " & vbLf & "для индекса Inside"
            sheetForResults.Columns(columnPolnotaInsideIndex).ColumnWidth = 18.14
        End If

        If columnPolnotaUpIndex <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaUpIndex) = "Достигнутая " & vbLf & "граница " & vbLf & "представительности " & vbLf & "для индекса Up"
            sheetForResults.Columns(columnPolnotaUpIndex).ColumnWidth = 18.14
        End If

        If columnPolnotaDownFactor <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaDownFactor) = "Достигнутая " & vbLf & "граница " & vbLf & "представительности " & vbLf & "для фактора Down"
            sheetForResults.Columns(columnPolnotaDownFactor).ColumnWidth = 18.14
        End If

        If columnPolnotaInsideFactor <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaInsideFactor) = "Достигнутая " & vbLf & "граница " & vbLf & "представительности " & vbLf & "для фактора Inside"
            sheetForResults.Columns(columnPolnotaInsideFactor).ColumnWidth = 18.14
        End If

        If columnPolnotaUpFactor <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaUpFactor) = "Достигнутая " & vbLf & "граница " & vbLf & "представительности " & vbLf & "для фактора Up"
            sheetForResults.Columns(columnPolnotaUpFactor).ColumnWidth = 18.14
        End If

        ' In 3.1 and 3.2 one Полнота column is filled from FullPolnota. In 3.3 the columns titled
        ' Полнота 1 and Полнота 2 (columnTotalPolnotaFactor and columnAccuracyForIndex) take the
        ' index-side and factor-side values.
        If columnTotalPolnotaIndex <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnTotalPolnotaIndex) = "Полнота"
        End If

        If columnTotalPolnotaFactor <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnTotalPolnotaFactor) = "Полнота 1"
        End If

        If columnAccuracyForIndex <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnAccuracyForIndex) = "Полнота 2"
        End If

        ' These two density columns exist only in 3.3 with border method 2. Only the joint run
        ' fills them, from rezPlothIndex and rezPlothFactor.
        If columnResultantDensity <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnResultantDensity) = "Плотность " & vbLf & "для индекса"
            sheetForResults.Columns(columnResultantDensity).ColumnWidth = 12
        End If

        If columnAccuracyForFactor <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnAccuracyForFactor) = "Плотность " & vbLf & "для фактора"
            sheetForResults.Columns(columnAccuracyForFactor).ColumnWidth = 12
        End If

        ' ЭБГ cells receive the maximum of the pair's index data (dimension 0) or factor data
        ' (dimension 1).
        If columnEDGinIndex <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnEDGinIndex) = "ЭБГ для " & vbLf & "индекса"
            sheetForResults.Columns(columnEDGinIndex).ColumnWidth = 9
        End If

        If columnEDGinFactor <> 0 Then
            sheetForResults.Cells(uf7_10.firstEmptyRow, columnEDGinFactor) = "ЭБГ для " & vbLf & "фактора"
            sheetForResults.Columns(columnEDGinFactor).ColumnWidth = 9
        End If

        ' Kept so that the final Select can return to the first column of the header row after all
        ' results are appended.
        firstComputeRow = uf7_10.firstEmptyRow

        ''Непосредственно начало вычислений
        countGoodResults = 0
        numActualComputes = 0  ''Заранее осчитаем кол-во индексов, для которых надо вести расчеты, для того чтобы строить процент выполнения
        doneComputes = 0
        ' At this point edy and rl have never been assigned and hold 0, so these tests depend only
        ' on the checkboxes. Inside the loop the same tests see each column's own value, and a
        ' pair whose value is -1 is skipped without adding to doneComputes.
        If uf7_10.CheckBoxComputeRL.Checked And edy <> -1 Then ''КЧ
            numActualComputes = numActualComputes + 1
        End If
        If uf7_10.CheckBoxComputeEDY.Checked And rl <> -1 Then ''ЭДУ
            numActualComputes = numActualComputes + 1
        End If
        If uf7_10.CheckBoxComputeAll.Checked Then
            numActualComputes = numActualComputes + 1 ''Расчет для обоих сразу
        End If

        ' Example: with the КЧ and joint runs ticked, 2 index columns and 3 factor columns give 2
        ' * 2 * 3 = 12 steps. Each finished run then adds one to doneComputes.
        numActualComputes = numActualComputes * qColXindexes * qColXfactors ''Обещее количество актуальных вычислений с учетом всех комбинаций значений осей

        '''Проходим по всем точкам различным комунациям факторных и кч точек
        For columnIndex = 1 To qColXindexes ''Проекции кч перебераем
            ' The arrays are zero-based, so column 1 reads element 0. rl is this index column's
            ' fixed value for the ЭДУ search and its set-point cell, and edy is the factor
            ' column's value for the КЧ search. A -1 in either array disables that search for
            ' every pair using that column.
            rl = RLInIndexes(columnIndex - 1)
            For columnFactor = 1 To qColXfactors ''ЭДУ перебераем
                edy = EDYInFactors(columnFactor - 1)
                ' GetColumn picks the n-th column of the selected range. CopyNumberRows loads both
                ' into dataPoints and returns the row count, which every later Minimum, Maximum,
                ' search and polnota call receives as kMinMaxCorrect.
                indexColumn = GetColumn(columnY, columnIndex)
                factorColumn = GetColumn(rangeFactors, columnFactor)
                kMinMaxCorrect = CopyNumberRows(dataPoints, indexColumn, factorColumn)

                ' A count of 0 is treated as unequal column lengths, and the message quotes both
                ' sheet column numbers. The job stops at this pair, rows already written stay on
                ' the sheet, and control returns to the parent form with Excel's cancel key and
                ' screen updating restored.
                If kMinMaxCorrect = 0 Then
                    MsgBox("Данные не пригодны для вычислений! Длина столбца " & indexColumn.Cells(1).Column & " не равна длине столбца " & factorColumn.Cells(1).Column & "!")
                    ufp.Hide()
                    xlApp.EnableCancelKey = Excel.XlEnableCancelKey.xlInterrupt
                    xlApp.ScreenUpdating = True
                    Forms(ParentForm_).Show()
                    Exit Sub
                End If

                ''Вычисляем границы в которых лежат точки для того чтобы строить диаграммы от мин до макс, а не от 0 до макс
                valuesMinXY_X = Minimum(dataPoints, kMinMaxCorrect, 0)
                valuesMaxXY_X = Maximum(dataPoints, kMinMaxCorrect, 0)
                valuesMinXY_Y = Minimum(dataPoints, kMinMaxCorrect, 1)
                valuesMaxXY_Y = Maximum(dataPoints, kMinMaxCorrect, 1)

                ' Names are looked up on the data sheet. The КЧ run activates the results sheet
                ' again before writing its row.
                CurrentWorkSheet.Activate()

                If Not RangeOfNames Is Nothing Then
                    Try
                        ' When Intersect finds no overlap it returns Nothing and reading .Value
                        ' throws. The Catch then falls back to the sheet column number, which is
                        ' also used when no names range was chosen at all.
                        NameOfColumnX = xlApp.Intersect(RangeOfNames, GetColumn(RangeOfIndexes, columnIndex).EntireColumn).Value
                    Catch
                        NameOfColumnX = GetColumn(RangeOfIndexes, columnIndex).Cells(1).Column
                    End Try

                    Try
                        NameOfColumnY = xlApp.Intersect(RangeOfNames, GetColumn(RangeOfFactors, columnFactor).EntireColumn).Value
                    Catch
                        NameOfColumnY = GetColumn(RangeOfFactors, columnFactor).Cells(1).Column
                    End Try
                Else
                    NameOfColumnX = GetColumn(RangeOfIndexes, columnIndex).Cells(1).Column
                    NameOfColumnY = GetColumn(RangeOfFactors, columnFactor).Cells(1).Column
                End If

                ''Так как выполняется много действий то обновляем проценты каждую строку
                ''Обновляем сообщение о проценте выполнения
                procent = CInt(doneComputes / numActualComputes * 100)
                Application.DoEvents()
                If procent <> rProcent Then
                    rProcent = procent
                    UpdateUserFormProcess(RemainTime(timeStartComputes, doneComputes, numActualComputes))
                    Application.DoEvents()
                End If
                ''Если нажали прервать выполнение задаем вопрос Отмена
                If BreakCompute = True Then
                    If MsgBox("Прекратить выполнение?", vbYesNo + vbQuestion) = vbYes Then
                        ufp.Hide()
                        xlApp.EnableCancelKey = Excel.XlEnableCancelKey.xlInterrupt
                        xlApp.ScreenUpdating = True
                        Forms(ParentForm_).Show()
                        Exit Sub
                    Else
                        BreakCompute = False
                    End If
                End If

                ' КЧ run for this pair. It does a border search against the fixed factor value edy
                ' and writes one result row, a point chart and, for one-sided searches, a second
                ' chart from the data block.
                If uf7_10.CheckBoxComputeRL.Checked And edy <> -1 Then
                    countGoodResults = countGoodResults + 1

                    ' For the КЧ run, choice 0 (up) sets zeroFillingIsBug True and choice 1 (down)
                    ' sets it False; the ЭДУ run uses the opposite mapping. Choice 2 leaves the
                    ' flag as it was, because the two-sided search does not take it.
                    If uf7_10.ComboBoxRLBorders.SelectedIndex = 0 Then
                        zeroFillingIsBug = True
                    ElseIf uf7_10.ComboBoxRLBorders.SelectedIndex = 1 Then
                        zeroFillingIsBug = False
                    ElseIf uf7_10.ComboBoxRLBorders.SelectedIndex = 2 Then
                    End If

                    ' With 3 as first argument, this returns the next free row in
                    ' numRowForIndexInData and a column in index on the data sheet. The start row
                    ' is kept so that the block height can be taken after the search.
                    GetEmptyRowColumnForDataForResult(3, numRowForIndexInData, index) 'первая пустая строка
                    numRowForIndexInDataPrevious = numRowForIndexInData

                    If uf7_10.ComboBoxRLBorders.SelectedIndex = 2 Then
                        ' Two-sided search with axis arguments 0,1 and edy; the ЭДУ run passes 1,0
                        ' and rl. It fills the down, inside and up polnota, accuracyForIndex, and
                        ' both borders. Its return value is only compared with -1, because for
                        ' choice 2 the chart later takes indexRLup as the border.
                        borderUp = findBorderMethod_2in1(uf7_10.MethodForComputeBorders, aOutput, dOutput, 0, 1, kMinMaxCorrect, 2, edy, rezPloth, uf7_10.sheetForDataOfResults, numRowForIndexInData, index, polnotaDown, polnotaInside, polnotaUp, accuracyForIndex, 1, indexRLup, indexRLdown)
                    Else
                        ' One-sided search that returns the border, or -1 when none is found. The
                        ' code below takes the advance of numRowForIndexInData past its start as
                        ' the number of data rows it wrote.
                        borderUp = findBorderMethod1(uf7_10.MethodForComputeBorders, aOutput, dOutput, 0, 1, kMinMaxCorrect, 2, edy, rezPloth, uf7_10.sheetForDataOfResults, numRowForIndexInData, index, polnotaForIndex, accuracyForIndex, zeroFillingIsBug)
                        ' The one-sided search gives this pair's up (0) or down (1) bound; the other
                        ' stays 0, which FullPolnota takes as not given.
                        indexRLup = If(uf7_10.ComboBoxRLBorders.SelectedIndex = 0, borderUp, 0)
                        indexRLdown = If(uf7_10.ComboBoxRLBorders.SelectedIndex = 1, borderUp, 0)
                    End If

                    lastRowForDataForResult = numRowForIndexInData
                    ' A one-row block is padded with a 0,0 row. Example: start 10 and end 11 write
                    ' zeros at row 11 and move the end to 12, so the second chart's range of rows
                    ' 10 to 11 holds two points.
                    If lastRowForDataForResult - numRowForIndexInDataPrevious = 1 Then
                        uf7_10.sheetForDataOfResults.Cells(lastRowForDataForResult, index).Value = 0
                        uf7_10.sheetForDataOfResults.Cells(lastRowForDataForResult, index + 1).Value = 0
                        lastRowForDataForResult = lastRowForDataForResult + 1
                    End If

                    ' Each run takes the next row below the header, the previous result row, or
                    ' the previous run's charts.
                    uf7_10.firstEmptyRow = uf7_10.firstEmptyRow + 1
                    sheetForResults.Activate()

                    If columnFirst <> 0 Then
                        ' The (columnFactor - 2) * 9 * 0 term used in these writes always
                        ' evaluates to 0, so every value lands in the mapped column itself
                        ' whatever the factor column number.
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirst + (columnFactor - 2) * 9 * 0).Value = NameOfColumnX
                    End If

                    If columnSecond <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecond + (columnFactor - 2) * 9 * 0).Value = NameOfColumnY
                    End If


                    If columnFirstSetPoint <> 0 Then
                        ' In the КЧ run the КЧ set point is blank and the factor value edy goes
                        ' into the ЭДУ set-point column. The ЭДУ run swaps these two.
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstSetPoint + (columnFactor - 2) * 9 * 0) = ""
                    End If

                    If columnSecondSetPoint <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondSetPoint + (columnFactor - 2) * 9 * 0).Value = edy
                    End If

                    If columnFirstMinimumPolnota <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstMinimumPolnota + (columnFactor - 2) * 9 * 0).Value = aOutput
                    End If

                    If columnSecondMinimumPolnota <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondMinimumPolnota + (columnFactor - 2) * 9 * 0).Value = dOutput
                    End If

                    ' The found-border cell for the chosen side is cleared first, so a row whose
                    ' search fails is left blank there.
                    If uf7_10.ComboBoxRLBorders.SelectedIndex = 0 Then
                        If columnFirstNeededKach <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstNeededKach + (columnFactor - 2) * 9 * 0) = ""
                        End If
                    ElseIf uf7_10.ComboBoxRLBorders.SelectedIndex = 1 Then
                        If columnSecondNeededKach <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondNeededKach + (columnFactor - 2) * 9 * 0) = ""
                        End If
                    End If

                    If columnEDGinIndex <> 0 Then
                        ' Maximum is recomputed over the index data instead of reusing
                        ' valuesMaxXY_X; both cover the same rows.
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnEDGinIndex + (columnFactor - 2) * 9 * 0).Value = Maximum(dataPoints, kMinMaxCorrect, 0)
                    End If

                    If columnEDGinFactor <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnEDGinFactor + (columnFactor - 2) * 9 * 0) = ""
                    End If

                    ' columnDensityIndex exists only in 3.3, where it takes the index-side
                    ' accuracy from the search.
                    If columnDensityIndex <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnDensityIndex).Value = accuracyForIndex
                    End If

                    If columnDensityFactor <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnDensityFactor) = ""
                    End If

                    ' -1 means no border was found. The remaining result cells are blanked,
                    ' neither SaveInfForDataForResult nor any chart is called, and the row counter
                    ' advances only by the one row taken above.
                    If borderUp = -1 Then
                        If columnFirstNeededKach <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstNeededKach + (columnFactor - 2) * 9 * 0) = ""
                        End If

                        If columnSecondNeededKach <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondNeededKach + (columnFactor - 2) * 9 * 0) = ""
                        End If

                        If columnResultantAccuracy <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnResultantAccuracy + (columnFactor - 2) * 9 * 0) = ""
                        End If

                        If columnTotalPolnotaIndex <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnTotalPolnotaIndex + (columnFactor - 2) * 9 * 0) = ""
                        End If

                        If columnTotalPolnotaFactor <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnTotalPolnotaFactor + (columnFactor - 2) * 9 * 0).Value = ""
                        End If

                        If columnPolnotaInsideIndex <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaInsideIndex) = ""
                        End If
                    Else

                        ' Records the block just written, passing its row count in both height
                        ' arguments, e.g. 12 - 10 = 2.
                        SaveInfForDataForResult(3, lastRowForDataForResult - numRowForIndexInDataPrevious, lastRowForDataForResult - numRowForIndexInDataPrevious, 1, 1)

                        ' Choice 0 stores the border under КЧ Up and choice 1 under КЧ Down.
                        ' Choice 2 stores both borders from the two-sided search.
                        If uf7_10.ComboBoxRLBorders.SelectedIndex = 0 Then
                            If columnFirstNeededKach <> 0 Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstNeededKach + (columnFactor - 2) * 9 * 0).Value = borderUp
                            End If
                        ElseIf uf7_10.ComboBoxRLBorders.SelectedIndex = 1 Then
                            If columnSecondNeededKach <> 0 Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondNeededKach + (columnFactor - 2) * 9 * 0).Value = borderUp
                            End If
                        ElseIf uf7_10.ComboBoxRLBorders.SelectedIndex = 2 Then
                            If columnFirstNeededKach <> 0 Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstNeededKach + (columnFactor - 2) * 9 * 0).Value = indexRLup
                            End If
                            If columnSecondNeededKach <> 0 Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondNeededKach + (columnFactor - 2) * 9 * 0).Value = indexRLdown
                            End If
                        End If

                        If columnResultantAccuracy <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnResultantAccuracy + (columnFactor - 2) * 9 * 0).Value = rezPloth
                        End If

                        If columnTotalPolnotaIndex <> 0 Then
                            ' FullPolnota gets 3, run kind 1, the row count, 0, the factor value
                            ' edy and the up/down pair. The ЭДУ run calls it with kind 2, rl and
                            ' the pair in down, up order.
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnTotalPolnotaIndex + (columnFactor - 2) * 9 * 0).Value = FullPolnota(3, 1, kMinMaxCorrect, 0, edy, indexRLup, indexRLdown)
                        End If

                        If columnTotalPolnotaFactor <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnTotalPolnotaFactor + (columnFactor - 2) * 9 * 0).Value = FullPolnota(3, 1, kMinMaxCorrect, 0, edy, indexRLup, indexRLdown)
                        End If

                        ' A one-sided search yields a single polnota, written to the Inside
                        ' column. The two-sided search fills Down, Inside and Up.
                        If uf7_10.ComboBoxRLBorders.SelectedIndex <> 2 Then
                            If columnPolnotaInsideIndex <> 0 Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaInsideIndex) = polnotaForIndex
                            End If
                        ElseIf uf7_10.ComboBoxRLBorders.SelectedIndex = 2 Then
                            If columnPolnotaDownIndex <> 0 Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaDownIndex) = polnotaDown
                            End If
                            If columnPolnotaInsideIndex <> 0 Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaInsideIndex) = polnotaInside
                            End If
                            If columnPolnotaUpIndex <> 0 Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaUpIndex) = polnotaUp
                            End If
                        End If

                        ' For the point chart, two-sided results pass indexRLup and indexRLdown as
                        ' the index borders. One-sided results pass borderUp and NO_VALUE, so only
                        ' one index border is given.
                        If uf7_10.ComboBoxRLBorders.SelectedIndex = 2 Then
                            borderUp = indexRLup
                        End If

                        If uf7_10.ComboBoxRLBorders.SelectedIndex <> 2 Then
                            indexRLdown = NO_VALUE
                        End If

                        ' The column arguments are FirstColumnMainDataForChart + columnFactor - 1
                        ' and FirstColumnMainDataForChart + qColXfactors + columnIndex - 1.
                        ' Example: first column 5, 3 factors, factor 2 and index 1 give columns 6
                        ' and 8. Rows run from FirstRowMainDataForChart + 2 for as many rows as
                        ' the index column has, and the chart is placed one row below the result
                        ' row.
                        CreateChart(uf7_10.sheetForResults, uf7_10.sheetForDataOfResults, uf7_10.FirstColumnMainDataForChart + columnFactor - 1, uf7_10.FirstColumnMainDataForChart + qColXfactors + columnIndex - 1, uf7_10.FirstRowMainDataForChart + 2, uf7_10.FirstRowMainDataForChart + 2 + indexColumn.Cells.Count - 1, edy, NO_VALUE, borderUp, indexRLdown, valuesMinXY_Y, valuesMaxXY_Y, valuesMinXY_X, valuesMaxXY_X, NameOfColumnY, NameOfColumnX, "Фактор ", "Индекс ", "Распределение точек", uf7_10.firstEmptyRow + 1, 1)

                        ' Only one-sided searches get this second chart. It plots the data block's
                        ' two columns (index and index + 1) over its rows, and its title word
                        ' follows the border method, as the header did.
                        If uf7_10.ComboBoxRLBorders.SelectedIndex <> 2 Then
                            If uf7_10.MethodForComputeBorders = 2 Then
                                CreateChart(uf7_10.sheetForResults, uf7_10.sheetForDataOfResults, index, index + 1, numRowForIndexInDataPrevious, lastRowForDataForResult - 1, 0, NO_VALUE, 0, NO_VALUE, -1, -1, -1, -1, "", NameOfColumnX, "Результирующая плотность ", "КЧ ", "", uf7_10.firstEmptyRow + 1, 10)
                            Else
                                CreateChart(uf7_10.sheetForResults, uf7_10.sheetForDataOfResults, index, index + 1, numRowForIndexInDataPrevious, lastRowForDataForResult - 1, 0, NO_VALUE, 0, NO_VALUE, -1, -1, -1, -1, "", NameOfColumnX, "Результирующая точность ", "КЧ ", "", uf7_10.firstEmptyRow + 1, 10)
                            End If

                        End If

                        ' numRowsForChart rows are reserved, so the next result row starts below
                        ' the charts.
                        uf7_10.firstEmptyRow = uf7_10.firstEmptyRow + numRowsForChart
                    End If

                    ''После создания очередного графика обновляем проценты. В конце вычислений для цикла индексов так как на это не
                    ''хватает времени
                    doneComputes = doneComputes + 1
                    ' The step counts whether or not a border was found, so only pairs skipped by
                    ' a -1 value leave doneComputes short of the total.
                    procent = CInt(doneComputes / numActualComputes * 100)
                    Application.DoEvents()
                    If procent <> rProcent Then
                        rProcent = procent
                        UpdateUserFormProcess(RemainTime(timeStartComputes, doneComputes, numActualComputes))
                        Application.DoEvents()
                    End If
                    ''Если нажали прервать выполнение задаем вопрос Отмена
                    If BreakCompute = True Then
                        If MsgBox("Прекратить выполнение?", vbYesNo + vbQuestion) = vbYes Then
                            ufp.Hide()
                            xlApp.EnableCancelKey = Excel.XlEnableCancelKey.xlInterrupt
                            xlApp.ScreenUpdating = True
                            Forms(ParentForm_).Show()
                            Exit Sub
                        Else
                            BreakCompute = False
                        End If
                    End If

                End If

                ' ЭДУ run for this pair. It mirrors the КЧ run with roles swapped: rl is the fixed
                ' value, results go to the ЭДУ columns, and a -1 in rl skips the run.
                If uf7_10.CheckBoxComputeEDY.Checked And rl <> -1 Then

                    ' Here choice 0 (up) sets the flag False and choice 1 (down) sets it True, the
                    ' reverse of the КЧ run.
                    If uf7_10.ComboBoxEDYBorders.SelectedIndex = 0 Then
                        zeroFillingIsBug = False
                    ElseIf uf7_10.ComboBoxEDYBorders.SelectedIndex = 1 Then
                        zeroFillingIsBug = True
                    ElseIf uf7_10.ComboBoxEDYBorders.SelectedIndex = 2 Then
                    End If

                    countGoodResults = countGoodResults + 1

                    GetEmptyRowColumnForDataForResult(3, numRowForIndexInData, index) 'первая пустая строка
                    numRowForIndexInDataPrevious = numRowForIndexInData

                    If uf7_10.ComboBoxEDYBorders.SelectedIndex = 2 Then
                        borderUp = findBorderMethod_2in1(uf7_10.MethodForComputeBorders, aOutput, dOutput, 1, 0, kMinMaxCorrect, 2, rl, rezPloth, uf7_10.sheetForDataOfResults, numRowForIndexInData, index, polnotaDown, polnotaInside, polnotaUp, accuracyForFactor, 2, indexRLup, indexRLdown)
                    Else
                        ' Same one-sided search with axis arguments 1,0 and rl. It reports polnota
                        ' and accuracy for the factor side.
                        borderUp = findBorderMethod1(uf7_10.MethodForComputeBorders, aOutput, dOutput, 1, 0, kMinMaxCorrect, 2, rl, rezPloth, uf7_10.sheetForDataOfResults, numRowForIndexInData, index, polnotaForFactor, accuracyForFactor, zeroFillingIsBug)
                        indexRLup = If(uf7_10.ComboBoxEDYBorders.SelectedIndex = 0, borderUp, 0)
                        indexRLdown = If(uf7_10.ComboBoxEDYBorders.SelectedIndex = 1, borderUp, 0)
                    End If

                    lastRowForDataForResult = numRowForIndexInData
                    If lastRowForDataForResult - numRowForIndexInDataPrevious = 1 Then
                        uf7_10.sheetForDataOfResults.Cells(lastRowForDataForResult, index).Value = 0
                        uf7_10.sheetForDataOfResults.Cells(lastRowForDataForResult, index + 1).Value = 0
                        lastRowForDataForResult = lastRowForDataForResult + 1
                    End If

                    ' No Activate is done here. Writes go through the sheetForResults reference,
                    ' which reaches the sheet whether or not it is active.
                    uf7_10.firstEmptyRow = uf7_10.firstEmptyRow + 1

                    If columnFirst <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirst + (columnFactor - 2) * 9 * 0).Value = NameOfColumnX
                    End If

                    If columnSecond <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecond + (columnFactor - 2) * 9 * 0).Value = NameOfColumnY
                    End If


                    If columnSecondSetPoint <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondSetPoint + (columnFactor - 2) * 9 * 0) = ""
                    End If

                    If columnFirstSetPoint <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstSetPoint + (columnFactor - 2) * 9 * 0).Value = rl
                    End If

                    If columnFirstMinimumPolnota <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstMinimumPolnota + (columnFactor - 2) * 9 * 0).Value = aOutput
                    End If

                    If columnSecondMinimumPolnota <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondMinimumPolnota + (columnFactor - 2) * 9 * 0).Value = dOutput
                    End If

                    If columnFirstCalculatedKach <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstCalculatedKach + (columnFactor - 2) * 9 * 0) = ""
                    End If

                    If columnSecondCalculatedKach <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondCalculatedKach + (columnFactor - 2) * 9 * 0) = ""
                    End If

                    ' ЭБГ for index is cleared, and ЭБГ for factor takes the factor maximum
                    ' (dimension 1).
                    If columnEDGinIndex <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnEDGinIndex + (columnFactor - 2) * 9 * 0) = ""
                    End If

                    If columnEDGinFactor <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnEDGinFactor + (columnFactor - 2) * 9 * 0).Value = Maximum(dataPoints, kMinMaxCorrect, 1)
                    End If

                    If columnDensityIndex <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnDensityIndex) = ""
                    End If

                    If columnDensityFactor <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnDensityFactor).Value = accuracyForFactor
                    End If

                    ' The index-side Inside cell is blanked in this row. Any КЧ result for the
                    ' same pair sits on its own row above.
                    If columnPolnotaInsideIndex <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaInsideIndex) = ""
                    End If

                    ' No factor border was found. The blanking matches the КЧ run, with no
                    ' data-block record and no charts.
                    If borderUp = -1 Then
                        If columnFirstCalculatedKach <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstCalculatedKach + (columnFactor - 2) * 9 * 0) = ""
                        End If

                        If columnSecondCalculatedKach <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondCalculatedKach + (columnFactor - 2) * 9 * 0) = ""
                        End If

                        If columnResultantAccuracy <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnResultantAccuracy + (columnFactor - 2) * 9 * 0) = ""
                        End If

                        If columnTotalPolnotaIndex <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnTotalPolnotaIndex + (columnFactor - 2) * 9 * 0) = ""
                        End If

                        If columnAccuracyForIndex <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnAccuracyForIndex + (columnFactor - 2) * 9 * 0).Value = ""
                        End If

                        If columnPolnotaInsideFactor <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaInsideFactor) = ""
                        End If
                    Else

                        SaveInfForDataForResult(3, lastRowForDataForResult - numRowForIndexInDataPrevious, lastRowForDataForResult - numRowForIndexInDataPrevious, 1, 1)

                        ' Choice 0 writes ЭДУ Up and choice 1 writes ЭДУ Down. The Else covers
                        ' choice 2, which fills both from the two-sided search.
                        If uf7_10.ComboBoxEDYBorders.SelectedIndex <> 2 Then
                            If uf7_10.ComboBoxEDYBorders.SelectedIndex = 0 Then
                                If columnFirstCalculatedKach <> 0 Then
                                    sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstCalculatedKach + (columnFactor - 2) * 9 * 0).Value = borderUp
                                End If
                            ElseIf uf7_10.ComboBoxEDYBorders.SelectedIndex = 1 Then
                                If columnSecondCalculatedKach <> 0 Then
                                    sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondCalculatedKach + (columnFactor - 2) * 9 * 0).Value = borderUp
                                End If
                            End If
                        Else
                            If uf7_10.ComboBoxEDYBorders.SelectedIndex = 2 Then
                                If columnFirstCalculatedKach <> 0 Then
                                    sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstCalculatedKach + (columnFactor - 2) * 9 * 0).Value = indexRLup
                                End If
                                If columnSecondCalculatedKach <> 0 Then
                                    sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondCalculatedKach + (columnFactor - 2) * 9 * 0).Value = indexRLdown
                                End If
                            End If
                        End If

                        If columnResultantAccuracy <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnResultantAccuracy + (columnFactor - 2) * 9 * 0).Value = rezPloth
                        End If

                        If columnTotalPolnotaIndex <> 0 Then
                            ' Passes rl and the borders in down, up order, the reverse of the КЧ
                            ' call, to both the Полнота and Полнота 2 columns that exist.
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnTotalPolnotaIndex + (columnFactor - 2) * 9 * 0).Value = FullPolnota(3, 2, kMinMaxCorrect, 0, rl, indexRLdown, indexRLup)
                        End If

                        If columnAccuracyForIndex <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnAccuracyForIndex + (columnFactor - 2) * 9 * 0).Value = FullPolnota(3, 2, kMinMaxCorrect, 0, rl, indexRLdown, indexRLup)
                        End If

                        If uf7_10.ComboBoxEDYBorders.SelectedIndex <> 2 Then
                            If columnPolnotaInsideFactor <> 0 Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaInsideFactor) = polnotaForFactor
                            End If
                        Else
                            If uf7_10.ComboBoxEDYBorders.SelectedIndex = 2 Then
                                If columnPolnotaDownFactor <> 0 Then
                                    sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaDownFactor) = polnotaDown
                                End If
                                If columnPolnotaInsideFactor <> 0 Then
                                    sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaInsideFactor) = polnotaInside
                                End If
                                If columnPolnotaUpFactor <> 0 Then
                                    sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaUpFactor) = polnotaUp
                                End If
                            End If
                        End If

                        ' As in the КЧ run, choice 2 hands the chart indexRLup and indexRLdown.
                        ' One-sided choices give borderUp and NO_VALUE.
                        If uf7_10.ComboBoxEDYBorders.SelectedIndex = 2 Then
                            borderUp = indexRLup
                        End If

                        If uf7_10.ComboBoxEDYBorders.SelectedIndex <> 2 Then
                            indexRLdown = NO_VALUE
                        End If

                        ' Here the factor borders fill the first pair of reference arguments and
                        ' rl fills the index pair. This mirrors the КЧ chart, which passed edy
                        ' first and the index borders second.
                        CreateChart(uf7_10.sheetForResults, uf7_10.sheetForDataOfResults, uf7_10.FirstColumnMainDataForChart + columnFactor - 1, uf7_10.FirstColumnMainDataForChart + qColXfactors + columnIndex - 1, uf7_10.FirstRowMainDataForChart + 2, uf7_10.FirstRowMainDataForChart + 2 + indexColumn.Cells.Count - 1, borderUp, indexRLdown, rl, NO_VALUE, valuesMinXY_Y, valuesMaxXY_Y, valuesMinXY_X, valuesMaxXY_X, NameOfColumnY, NameOfColumnX, "Фактор ", "Индекс ", "Распределение точек", uf7_10.firstEmptyRow + 1, 1)

                        If uf7_10.ComboBoxEDYBorders.SelectedIndex <> 2 Then
                            If uf7_10.MethodForComputeBorders = 2 Then
                                ' Second chart for one-sided ЭДУ searches, built like the КЧ one
                                ' but titled with the factor column's name and ЭДУ.
                                CreateChart(uf7_10.sheetForResults, uf7_10.sheetForDataOfResults, index, index + 1, numRowForIndexInDataPrevious, lastRowForDataForResult - 1, 0, -100, 0, -100, -1, -1, -1, -1, "", NameOfColumnY, "Результирующая плотность ", "ЭДУ ", "", uf7_10.firstEmptyRow + 1, 10)
                            Else
                                CreateChart(uf7_10.sheetForResults, uf7_10.sheetForDataOfResults, index, index + 1, numRowForIndexInDataPrevious, lastRowForDataForResult - 1, 0, -100, 0, -100, -1, -1, -1, -1, "", NameOfColumnY, "Результирующая точность ", "ЭДУ ", "", uf7_10.firstEmptyRow + 1, 10)
                            End If
                        End If
                        uf7_10.firstEmptyRow = uf7_10.firstEmptyRow + numRowsForChart
                    End If

                    ''После создания очередного графика обновляем проценты. В конце вычислений для цикла индексов так как на это не
                    ''хватает времени
                    doneComputes = doneComputes + 1
                    procent = CInt(doneComputes / numActualComputes * 100)
                    Application.DoEvents()
                    If procent <> rProcent Then
                        rProcent = procent
                        UpdateUserFormProcess(RemainTime(timeStartComputes, doneComputes, numActualComputes))
                        Application.DoEvents()
                    End If
                    ''Если нажали прервать выполнение задаем вопрос Отмена
                    If BreakCompute = True Then
                        If MsgBox("Прекратить выполнение?", vbYesNo + vbQuestion) = vbYes Then
                            ufp.Hide()
                            xlApp.EnableCancelKey = Excel.XlEnableCancelKey.xlInterrupt
                            xlApp.ScreenUpdating = True
                            Forms(ParentForm_).Show()
                            Exit Sub
                        Else
                            BreakCompute = False
                        End If
                    End If
                End If

                ' Joint run over both axes. It runs for every pair when ticked, with no -1 test on
                ' rl or edy, and writes the identifying cells before searching.
                If uf7_10.CheckBoxComputeAll.Checked Then

                    countGoodResults = countGoodResults + 1

                    zeroFillingIsBug = False

                    uf7_10.firstEmptyRow = uf7_10.firstEmptyRow + 1

                    If columnFirst <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirst + (columnFactor - 2) * 9 * 0).Value = NameOfColumnX
                    End If


                    If columnSecond <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecond + (columnFactor - 2) * 9 * 0).Value = NameOfColumnY
                    End If

                    If columnFirstSetPoint <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstSetPoint + (columnFactor - 2) * 9 * 0) = ""
                    End If

                    If columnSecondSetPoint <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondSetPoint + (columnFactor - 2) * 9 * 0) = ""
                    End If

                    If columnFirstMinimumPolnota <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstMinimumPolnota + (columnFactor - 2) * 9 * 0).Value = aOutput
                    End If

                    If columnSecondMinimumPolnota <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondMinimumPolnota + (columnFactor - 2) * 9 * 0).Value = dOutput
                    End If

                    ' Both ЭБГ cells are filled, one from the index maximum and one from the
                    ' factor maximum.
                    If columnEDGinIndex <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnEDGinIndex + (columnFactor - 2) * 9 * 0).Value = Maximum(dataPoints, kMinMaxCorrect, 0)
                    End If

                    If columnEDGinFactor <> 0 Then
                        sheetForResults.Cells(uf7_10.firstEmptyRow, columnEDGinFactor + (columnFactor - 2) * 9 * 0).Value = Maximum(dataPoints, kMinMaxCorrect, 1)
                    End If

                    ' The start row is taken as in the single runs, but numRowForIndexInData is
                    ' not handed to MEGAFindBorders, so the end row below equals this start.
                    GetEmptyRowColumnForDataForResult(3, numRowForIndexInData, index) 'первая пустая строка
                    numRowForIndexInDataPrevious = numRowForIndexInData

                    ''Присваиваем значения что бы не было сообщений об ошибках
                    minKachPointRl = NO_VALUE
                    ' NO_VALUE also marks the outputs that MEGAFindBorders leaves unset. The
                    ' writes below use it to tell which borders, polnotas and densities were
                    ' computed.
                    maxKachPointRl = NO_VALUE
                    minKachPointEdy = NO_VALUE
                    maxKachPointEdy = NO_VALUE
                    polnotaDownIndex = NO_VALUE
                    polnotaInsideIndex = NO_VALUE
                    polnotaUpIndex = NO_VALUE
                    polnotaDownFactor = NO_VALUE
                    polnotaInsideFactor = NO_VALUE
                    polnotaUpFactor = NO_VALUE
                    rezPlothIndex = NO_VALUE
                    rezPlothFactor = NO_VALUE
                    ' Each side's min border is requested when its combo box shows 2 or 1, and its
                    ' max border when it shows 2 or 0. Example: RL choice 0 asks only for
                    ' maxKachPointRl, written later under КЧ Up. A False return blanks the result
                    ' cells and skips the chart.
                    If MEGAFindBorders(kMinMaxCorrect, TrueByInteger(uf7_10.ComboBoxRLEDYBorders_RL.SelectedIndex, 2) Or TrueByInteger(uf7_10.ComboBoxRLEDYBorders_RL.SelectedIndex, 1), minKachPointRl, TrueByInteger(uf7_10.ComboBoxRLEDYBorders_RL.SelectedIndex, 2) Or TrueByInteger(uf7_10.ComboBoxRLEDYBorders_RL.SelectedIndex, 0), maxKachPointRl, TrueByInteger(uf7_10.ComboBoxRLEDYBorders_EDY.SelectedIndex, 2) Or TrueByInteger(uf7_10.ComboBoxRLEDYBorders_EDY.SelectedIndex, 1), minKachPointEdy, TrueByInteger(uf7_10.ComboBoxRLEDYBorders_EDY.SelectedIndex, 2) Or TrueByInteger(uf7_10.ComboBoxRLEDYBorders_EDY.SelectedIndex, 0), maxKachPointEdy, False, False, -1, -1, aOutput, dOutput, polnotaDownIndex, polnotaInsideIndex, polnotaUpIndex, polnotaDownFactor, polnotaInsideFactor, polnotaUpFactor, rezPlothIndex, rezPlothFactor, rezPloth) = False Then

                        lastRowForDataForResult = numRowForIndexInData

                        If columnFirstNeededKach <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstNeededKach + (columnFactor - 2) * 9 * 0) = ""
                        End If
                        If columnSecondNeededKach <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondNeededKach + (columnFactor - 2) * 9 * 0) = ""
                        End If
                        If columnFirstCalculatedKach <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstCalculatedKach + (columnFactor - 2) * 9 * 0) = ""
                        End If
                        If columnSecondCalculatedKach <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondCalculatedKach + (columnFactor - 2) * 9 * 0) = ""
                        End If

                        If columnResultantAccuracy <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnResultantAccuracy + (columnFactor - 2) * 9 * 0) = ""
                        End If

                        If columnTotalPolnotaFactor <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnTotalPolnotaFactor + (columnFactor - 2) * 9 * 0).Value = ""
                        End If

                        If columnAccuracyForIndex <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnAccuracyForIndex + (columnFactor - 2) * 9 * 0).Value = ""
                        End If


                        If columnDensityIndex <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnDensityIndex) = ""
                        End If

                        If columnDensityFactor <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnDensityFactor) = ""
                        End If
                    Else
                        ' As the end row equals the start here, SaveInfForDataForResult receives a
                        ' height of 0 for joint runs.
                        lastRowForDataForResult = numRowForIndexInData

                        SaveInfForDataForResult(3, lastRowForDataForResult - numRowForIndexInDataPrevious, lastRowForDataForResult - numRowForIndexInDataPrevious, 1, 1)

                        ' Each border is written only if computed: max КЧ under КЧ Up, min КЧ
                        ' under КЧ Down, max ЭДУ under ЭДУ Up and min ЭДУ under ЭДУ Down.
                        If columnFirstNeededKach <> 0 And maxKachPointRl <> NO_VALUE Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstNeededKach + (columnFactor - 2) * 9 * 0) = maxKachPointRl
                        End If
                        If columnSecondNeededKach <> 0 And minKachPointRl <> NO_VALUE Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondNeededKach + (columnFactor - 2) * 9 * 0) = minKachPointRl
                        End If

                        If columnFirstCalculatedKach <> 0 And maxKachPointEdy <> NO_VALUE Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnFirstCalculatedKach + (columnFactor - 2) * 9 * 0) = maxKachPointEdy
                        End If

                        If columnSecondCalculatedKach <> 0 And minKachPointEdy <> NO_VALUE Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnSecondCalculatedKach + (columnFactor - 2) * 9 * 0) = minKachPointEdy
                        End If

                        If columnResultantAccuracy <> 0 Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnResultantAccuracy + (columnFactor - 2) * 9 * 0).Value = rezPloth
                        End If

                        ' Polnota cells are written under three overlapping conditions: RL choice
                        ' 2, ЭДУ choice 2, or neither being 2. Every combination fills them, and
                        ' when both are 2 the same values are written twice. MEGAPolnota with
                        ' "index" goes to Полнота 1 and with "factor" to Полнота 2.
                        If uf7_10.ComboBoxRLEDYBorders_RL.SelectedIndex = 2 Then
                            If columnPolnotaUpIndex <> 0 And polnotaUpIndex <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaUpIndex) = polnotaUpIndex
                            End If

                            If columnPolnotaUpFactor <> 0 And polnotaUpFactor <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaUpFactor) = polnotaUpFactor
                            End If

                            If columnPolnotaInsideIndex <> 0 And polnotaInsideIndex <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaInsideIndex) = polnotaInsideIndex
                            End If

                            If columnPolnotaInsideFactor <> 0 And polnotaInsideFactor <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaInsideFactor) = polnotaInsideFactor
                            End If

                            If columnPolnotaDownIndex <> 0 And polnotaDownIndex <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaDownIndex) = polnotaDownIndex
                            End If

                            If columnPolnotaDownFactor <> 0 And polnotaDownFactor <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaDownFactor) = polnotaDownFactor
                            End If

                            If columnTotalPolnotaFactor <> 0 Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnTotalPolnotaFactor + (columnFactor - 2) * 9 * 0).Value = MEGAPolnota(kMinMaxCorrect, minKachPointRl, maxKachPointRl, minKachPointEdy, maxKachPointEdy, "index")
                            End If

                            If columnAccuracyForIndex <> 0 Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnAccuracyForIndex + (columnFactor - 2) * 9 * 0).Value = MEGAPolnota(kMinMaxCorrect, minKachPointRl, maxKachPointRl, minKachPointEdy, maxKachPointEdy, "factor")
                            End If
                        End If

                        If uf7_10.ComboBoxRLEDYBorders_EDY.SelectedIndex = 2 Then
                            If columnPolnotaUpIndex <> 0 And polnotaUpIndex <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaUpIndex) = polnotaUpIndex
                            End If

                            If columnPolnotaUpFactor <> 0 And polnotaUpFactor <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaUpFactor) = polnotaUpFactor
                            End If

                            If columnPolnotaInsideIndex <> 0 And polnotaInsideIndex <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaInsideIndex) = polnotaInsideIndex
                            End If

                            If columnPolnotaInsideFactor <> 0 And polnotaInsideFactor <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaInsideFactor) = polnotaInsideFactor
                            End If

                            If columnPolnotaDownIndex <> 0 And polnotaDownIndex <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaDownIndex) = polnotaDownIndex
                            End If

                            If columnPolnotaDownFactor <> 0 And polnotaDownFactor <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaDownFactor) = polnotaDownFactor
                            End If

                            If columnTotalPolnotaFactor <> 0 Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnTotalPolnotaFactor + (columnFactor - 2) * 9 * 0).Value = MEGAPolnota(kMinMaxCorrect, minKachPointRl, maxKachPointRl, minKachPointEdy, maxKachPointEdy, "index")
                            End If

                            If columnAccuracyForIndex <> 0 Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnAccuracyForIndex + (columnFactor - 2) * 9 * 0).Value = MEGAPolnota(kMinMaxCorrect, minKachPointRl, maxKachPointRl, minKachPointEdy, maxKachPointEdy, "factor")
                            End If
                        End If

                        If uf7_10.ComboBoxRLEDYBorders_EDY.SelectedIndex <> 2 And uf7_10.ComboBoxRLEDYBorders_RL.SelectedIndex <> 2 Then
                            If columnTotalPolnotaFactor <> 0 Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnTotalPolnotaFactor + (columnFactor - 2) * 9 * 0).Value = MEGAPolnota(kMinMaxCorrect, minKachPointRl, maxKachPointRl, minKachPointEdy, maxKachPointEdy, "index")
                            End If

                            If columnAccuracyForIndex <> 0 Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnAccuracyForIndex + (columnFactor - 2) * 9 * 0).Value = MEGAPolnota(kMinMaxCorrect, minKachPointRl, maxKachPointRl, minKachPointEdy, maxKachPointEdy, "factor")
                            End If

                            If columnPolnotaUpIndex <> 0 And polnotaUpIndex <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaUpIndex) = polnotaUpIndex
                            End If

                            If columnPolnotaUpFactor <> 0 And polnotaUpFactor <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaUpFactor) = polnotaUpFactor
                            End If

                            If columnPolnotaInsideIndex <> 0 And polnotaInsideIndex <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaInsideIndex) = polnotaInsideIndex
                            End If

                            If columnPolnotaInsideFactor <> 0 And polnotaInsideFactor <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaInsideFactor) = polnotaInsideFactor
                            End If

                            If columnPolnotaDownIndex <> 0 And polnotaDownIndex <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaDownIndex) = polnotaDownIndex
                            End If

                            If columnPolnotaDownFactor <> 0 And polnotaDownFactor <> NO_VALUE Then
                                sheetForResults.Cells(uf7_10.firstEmptyRow, columnPolnotaDownFactor) = polnotaDownFactor
                            End If
                        End If

                        ' The index and factor densities fill the accuracy-titled columns. Under
                        ' border method 2 they also fill the density columns at 22 and 23.
                        If columnDensityIndex <> 0 And rezPlothIndex <> NO_VALUE Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnDensityIndex).value = rezPlothIndex
                        End If

                        If columnDensityFactor <> 0 And rezPlothFactor <> NO_VALUE Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnDensityFactor).value = rezPlothFactor
                        End If

                        If columnResultantDensity <> 0 And rezPlothIndex <> NO_VALUE Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnResultantDensity).value = rezPlothIndex
                        End If

                        If columnAccuracyForFactor <> 0 And rezPlothFactor <> NO_VALUE Then
                            sheetForResults.Cells(uf7_10.firstEmptyRow, columnAccuracyForFactor).value = rezPlothFactor
                        End If

                        ' The later test wins. With both КЧ borders set, indexRLdown ends as the
                        ' min and indexRLup as the max. With only the max, indexRLdown is the max
                        ' and indexRLup stays NO_VALUE. The ЭДУ borders go into factorRLdown and
                        ' factorRLup the same way.
                        If maxKachPointRl <> NO_VALUE Then
                            indexRLdown = maxKachPointRl
                            indexRLup = minKachPointRl
                        End If

                        If minKachPointRl <> NO_VALUE Then
                            indexRLdown = minKachPointRl
                            indexRLup = maxKachPointRl
                        End If

                        If maxKachPointEdy <> NO_VALUE Then
                            factorRLdown = maxKachPointEdy
                            factorRLup = minKachPointEdy
                        End If

                        If minKachPointEdy <> NO_VALUE Then
                            factorRLdown = minKachPointEdy
                            factorRLup = maxKachPointEdy
                        End If

                        ' The joint chart passes both ЭДУ borders and both КЧ borders directly, in
                        ' max, min order, and unset ones stay NO_VALUE. No second chart is made
                        ' for joint runs.
                        CreateChart(uf7_10.sheetForResults, uf7_10.sheetForDataOfResults, uf7_10.FirstColumnMainDataForChart + columnFactor - 1, uf7_10.FirstColumnMainDataForChart + qColXfactors + columnIndex - 1, uf7_10.FirstRowMainDataForChart + 2, uf7_10.FirstRowMainDataForChart + 2 + indexColumn.Cells.Count - 1, maxKachPointEdy, minKachPointEdy, maxKachPointRl, minKachPointRl, valuesMinXY_Y, valuesMaxXY_Y, valuesMinXY_X, valuesMaxXY_X, NameOfColumnY, NameOfColumnX, "Фактор ", "Индекс ", "Распределение точек", uf7_10.firstEmptyRow + 1, 1)

                        uf7_10.firstEmptyRow = uf7_10.firstEmptyRow + numRowsForChart

                    End If
                    ''После создания очередного графика обновляем проценты. В конце вычислений для цикла индексов так как на это не
                    ''хватает времени
                    doneComputes = doneComputes + 1
                    procent = CInt(doneComputes / numActualComputes * 100)
                    Application.DoEvents()
                    If procent <> rProcent Then
                        rProcent = procent
                        UpdateUserFormProcess(RemainTime(timeStartComputes, doneComputes, numActualComputes))
                        Application.DoEvents()
                    End If
                    ''Если нажали прервать выполнение задаем вопрос Отмена
                    If BreakCompute = True Then
                        If MsgBox("Прекратить выполнение?", vbYesNo + vbQuestion) = vbYes Then
                            ufp.Hide()
                            xlApp.EnableCancelKey = Excel.XlEnableCancelKey.xlInterrupt
                            xlApp.ScreenUpdating = True
                            Forms(ParentForm_).Show()
                            Exit Sub
                        Else
                            BreakCompute = False
                        End If
                    End If
                End If
            Next columnFactor


        Next columnIndex
        ' One spare row is left after the last output, so a following call starts after a gap.
        uf7_10.firstEmptyRow = uf7_10.firstEmptyRow + 1

        sheetForResults.Activate()
        ' Selects column A of the header row written at the start of this call.
        sheetForResults.Cells(firstComputeRow, 1).Select()


        ' On normal end the progress form is hidden, procent is reset for the next job, and
        ' Excel's cancel key and screen updating are restored. NextNextForm_ is then initialized
        ' and shown, rather than the parent form used on early exits.
        ufp.Hide()
        procent = 0
        xlApp.EnableCancelKey = Excel.XlEnableCancelKey.xlInterrupt
        xlApp.ScreenUpdating = True

        InitializeForm(NextNextForm_)
        Forms(NextNextForm_).Show()
    End Sub
End Module
