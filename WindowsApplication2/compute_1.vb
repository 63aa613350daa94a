''' <summary>
''' Fits a power model and an exponential model to each data row of the active sheet, then writes
''' the per-row results to a new workbook, optionally split by groups. ComputeAlgorithm1 pastes the
''' prepared table onto the active sheet at B5 and adds five helper sheets after it. When the
''' selected kind is neither 1 nor 2, it fills those sheets with log values, INTERCEPT/SLOPE
''' estimates, residuals, starting parameters and sums of squared residuals, then runs a VBA solver
''' macro per row through subExcelSolver. For kinds 1 and 2 the per-row value comes straight from
''' the prepared table. Column 5 of the "no" sheet holds the per-row value that the result sheets
''' copy.
''' </summary>
Module compute_1

    ''' <summary>
    ''' Count of consecutive non-blank cells in the current parameter row, starting at column j3;
    ''' each pass recomputes it, so afterwards it holds the count for the last row scanned.
    ''' </summary>
    Public curNumNumbers As Long
    Public Sub ComputeAlgorithm1()

        ' The data sheet's index is read before any sheet is added; every helper sheet is inserted
        ' after it, so this index still selects the data sheet when later formulas and wstData use
        ' it.
        Dim currentIdWorkBook As Integer = xlApp2.ActiveSheet.Index, xlWS As Excel.Worksheet
        xlWS = xlApp2.ActiveSheet
        Dim i1 As Integer, j1 As Integer, i3 As Integer, j3 As Integer, lastCellIJ As String
        Dim firstCellIJ_1 As String
        Dim curA As Double, i As Integer, j As Integer, q As Integer
        Dim i2 As Integer, j2 As Integer
        Dim iLog, jLog, iCoef, jCoef, iOst, jOst, iNo, jNo, iQ, jQ As Integer
        Dim nowWS As Excel.Worksheet, nowNumWS As Integer, newWS As Excel.Worksheet, newNumWS As Integer
        Dim kolFolders, kolParam As Integer
        ' Parameter row q lives in row i3 + q starting at column j3, so its first value is in
        ' B(5+q); row 5 itself holds the values used as x by the exponential regressions and
        ' residuals.
        i1 = 5 'строка для запихивания преобразованного массива
        j1 = 1 'столбец для запихивания преобразованного массива
        i3 = i1 'строка, где значения результатов вычислений
        j3 = j1 + 1 'столбец
        ' Each helper sheet is added after the previous one, giving the order data, logar, coef,
        ' ost, no, q; the indices saved here select them later.
        nowWS = xlApp2.Worksheets.Add(, xlApp2.Worksheets(currentIdWorkBook))
        nowNumWS = nowWS.Index
        nowWS.Name = "logar"
        newWS = xlApp2.Worksheets.Add(, xlApp2.Worksheets(nowNumWS))
        newNumWS = newWS.Index
        newWS.Name = "coef"

        Dim nowWS2 As Excel.Worksheet
        Dim nowNumWS2 As Integer
        Dim nowWS3 As Excel.Worksheet
        Dim nowNumWS3 As Integer
        Dim nowWS4 As Excel.Worksheet
        Dim nowNumWS4 As Integer


        nowWS2 = xlApp2.Worksheets.Add(, xlApp2.Worksheets(newNumWS))
        nowNumWS2 = nowWS2.Index
        nowWS2.Name = "ost"

        nowWS3 = xlApp2.Worksheets.Add(, xlApp2.Worksheets(nowNumWS2))
        nowNumWS3 = nowWS3.Index
        nowWS3.Name = "no"

        nowWS4 = xlApp2.Worksheets.Add(, xlApp2.Worksheets(nowNumWS3))
        nowNumWS4 = nowWS4.Index
        nowWS4.Name = "q"

        CurrentWorkSheet.Activate()

        '--------------------
        'создаем таблицу с результатами

        kolFolders = CountAllColumns(newDataInNewWS)
        ' kolFolders is the column count and kolParam the row count of newDataInNewWS; kolFolders
        ' also sets the column offset between the two residual blocks on the ost and q sheets.
        kolParam = CountAllRows(newDataInNewWS)
        ' The prepared table is pasted with its top-left corner at B5 (row i3, column j3), where
        ' every later scan and formula on the data sheet reads; the sheet is activated first
        ' because Excel selects cells only on the active sheet.
        NewWSWithDataForLame.UsedRange.Copy()

        xlWS.Activate()
        xlWS.Cells(5, 2).Select() ' действительно, сразу выделяем куда надо вставлять
        xlWS.Paste()

        ' присвоение задания(начальной даты) процессу прогресса
        InitUFP(DateTime.Now, kolFolders + kolParam + kolParam + kolParam + kolParam + kolParam + kolParam + kolParam + kolParam)

        ' The progress total set above covers kolFolders updates for the rank logs plus eight
        ' passes over the parameter rows, seven inside the model branch and one in the solver
        ' loop; wst4 is the no sheet, which holds starting parameters, sums of squares and the
        ' final per-row values.
        Dim wst4 As Object = xlApp2.Worksheets(nowNumWS3)

        ' numVid picks the computation: 1 and 2 skip the helper formulas and take their value from
        ' the prepared table, while any other value builds the models and runs the solver.
        Dim numVid As Long = uf4_7.GetNumVid()

        Dim wst, wst2, wst3, wst5, wstData As Object
        Dim xx As String
        Dim yx As String

        'матрица ДЛЯ ЛАМЕ, КРОМЕ МЕДИАННОЙ
        If numVid <> 2 And numVid <> 1 Then

            'заполняем лист логарифмами рангов и численностей
            i2 = i3
            j2 = 1
            iLog = i2
            jLog = j2
            ' On the logar sheet the labels fill rows 3 and 4, row 5 holds the logarithms of ranks
            ' 1..kolFolders from column A, and row 5+q holds the logarithms of the q-th data row.
            xlApp2.Worksheets(nowNumWS).Cells(i2 - 2, j2).Value = "логарифмы рангов (в первой строке)"
            xlApp2.Worksheets(nowNumWS).Cells(i2 - 1, j2).Value = "и численностей (в остальных строках)"
            wst = xlApp2.Worksheets(nowNumWS)

            ' Example: kolFolders = 3 writes =LN(1), =LN(2), =LN(3) into A5:C5, so the first
            ' x-value is 0.
            For i = 0 To kolFolders - 1
                UpdateUFP()
                wst.Cells(i2, j2 + i).Formula = "=LN(" & CStr(i + 1) & ")"
            Next

            For q = 1 To kolParam
                UpdateUFP()
                'ищем последний столбец с данными
                curNumNumbers = 0
                ' The scan stops at the first blank cell, so values after a gap are not counted; a
                ' cell holding 0 is not blank. Example: values in B6:D6 with E6 empty give
                ' curNumNumbers = 3. Each later pass repeats the same scan.
                Do
                    lastCellIJ = xlWS.Cells(i3 + q, j3 + curNumNumbers).Value
                    If lastCellIJ = "" Then Exit Do
                    curNumNumbers += 1
                Loop
                If curNumNumbers > 0 Then
                    For i = 0 To curNumNumbers - 1
                        ' The formula quotes the data sheet's name and uses the absolute address
                        ' of the source cell, so each log cell follows the pasted value; a zero or
                        ' negative value gives an Excel error here and in every regression that
                        ' reads it.
                        wst.Cells(i2 + q, j2 + i).Formula = "=LN('" & xlApp2.Worksheets(currentIdWorkBook).Name & "'!" & xlApp2.Worksheets(currentIdWorkBook).Cells(i3 + q, j3 + i).Address & ")"
                    Next
                End If
            Next

            i2 = i3
            j2 = 1
            iCoef = i2
            jCoef = j2
            ' On the coef sheet row 5 holds the headers; columns A–C receive the power model's a,
            ' beta and A = e^a, and columns D–F the exponential model's b, z and B = e^b, one row
            ' per parameter row.
            xlApp2.Worksheets(newNumWS).Cells(i2 - 4, j2) = "Линеаризованная модель"
            xlApp2.Worksheets(newNumWS).Cells(i2 - 3, j2) = "гиперболическая модель"
            xlApp2.Worksheets(newNumWS).Cells(i2 - 2, j2) = "исходные параметры модели"
            xlApp2.Worksheets(newNumWS).Cells(i2 - 1, j2) = "n = A*i^beta"
            xlApp2.Worksheets(newNumWS).Cells(i2, j2) = "a"
            xlApp2.Worksheets(newNumWS).Cells(i2, j2 + 1) = "beta"
            xlApp2.Worksheets(newNumWS).Cells(i2, j2 + 2) = "A = e^a"
            wst2 = xlApp2.Worksheets(newNumWS)

            For q = 1 To kolParam
                UpdateUFP()
                'ищем последний столбец с данными
                curNumNumbers = 0
                Do
                    lastCellIJ = xlWS.Cells(i3 + q, j3 + curNumNumbers).Value
                    If lastCellIJ = "" Then Exit Do
                    curNumNumbers += 1
                Loop
                If curNumNumbers > 0 Then
                    wst2.Activate()
                    ' The cell is cleared before FormulaLocal is set; FormulaLocal is used because
                    ' the text uses the Russian function names ОТРЕЗОК and НАКЛОН (INTERCEPT and
                    ' SLOPE) with the ";" separator, which parse only in that locale.
                    wst2.Cells(i2 + q, j2 + 0).Formula = ""

                    ' The intercept regresses the log values of row 5+q on the log ranks in row 5
                    ' over the same number of columns. Example: curNumNumbers = 3 and q = 1 give y
                    ' = logar!A6:C6 and x = logar!A5:C5.
                    firstCellIJ_1 = "=ОТРЕЗОК('" & wst.Name & "'!" & wst.Cells(q + i3, 1).Address & ":'" & wst.Name & "'!" & wst.Cells(q + i3, 1 + curNumNumbers - 1).Address & ";'" & wst.Name & "'!" & wst.Cells(i3, 1).Address & ":'" & wst.Name & "'!" & wst.Cells(i3, 1 + curNumNumbers - 1).Address & ")"

                    wst2.Cells(i2 + q, j2 + 0).FormulaLocal = firstCellIJ_1
                    wst2.Cells(i2 + q, j2 + 1).FormulaLocal = "=НАКЛОН(    '" & wst.Name & "'!" & wst.Cells(i3 + q, 1).Address & ":'" & wst.Name & "'!" & wst.Cells(i3 + q, 1 + curNumNumbers - 1).Address & ";'" & wst.Name & "'!" & wst.Cells(i3, 1).Address & ":'" & wst.Name & "'!" & wst.Cells(i3, 1 + curNumNumbers - 1).Address & ")"
                    ' EXP turns the intercept of ln n = a + beta·ln i back into the multiplier A
                    ' of n = A·i^beta.
                    wst2.Cells(i2 + q, j2 + 2).Formula = "=EXP(" & wst2.Cells(i2 + q, j2 + 0).Address & ")"
                End If
            Next

            ' выведены все стандартные линеаризованные модели

            wst2.Cells(i2 - 3, j2 + 3) = "экспонециальная модель"
            wst2.Cells(i2 - 2, j2 + 3) = "исходные параметры модели"
            wst2.Cells(i2 - 1, j2 + 3) = "n = B*e^{zi}"
            wst2.Cells(i2, j2 + 3) = "b"
            wst2.Cells(i2, j2 + 4) = "z"
            wst2.Cells(i2, j2 + 5) = "B = e^b"
            ' wstData is the data sheet itself, reached through the index saved at the start.
            wstData = xlApp2.Worksheets(currentIdWorkBook)

            For q = 1 To kolParam
                UpdateUFP()
                'ищем последний столбец с данными
                curNumNumbers = 0
                Do
                    lastCellIJ = xlWS.Cells(i3 + q, j3 + curNumNumbers).Value
                    If lastCellIJ = "" Then Exit Do
                    curNumNumbers += 1
                Loop
                If curNumNumbers > 0 Then
                    ' The y-values are again the log values, but the x-values are the raw numbers
                    ' in row 5 of the data sheet from column B, fitting ln n = b + z·x; column F
                    ' then gets B = e^b.
                    wst2.Cells(i2 + q, j2 + 3).FormulaLocal = "=ОТРЕЗОК('" & wst.Name & "'!" & wst.Cells(i3 + q, 1).Address & ":'" & wst.Name & "'!" & wst.Cells(i3 + q, 1 + curNumNumbers - 1).Address & ";'" & wstData.Name & "'!" & wstData.Cells(i3, j3).Address & ":'" & wstData.Name & "'!" & wstData.Cells(i3, j3 + curNumNumbers - 1).Address & ")"
                    wst2.Cells(i2 + q, j2 + 4).FormulaLocal = "=НАКЛОН(    '" & wst.Name & "'!" & wst.Cells(i3 + q, 1).Address & ":'" & wst.Name & "'!" & wst.Cells(i3 + q, 1 + curNumNumbers - 1).Address & ";'" & wstData.Name & "'!" & wstData.Cells(i3, j3).Address & ":'" & wstData.Name & "'!" & wstData.Cells(i3, j3 + curNumNumbers - 1).Address & ")"
                    wst2.Cells(i2 + q, j2 + 5).Formula = "=EXP(" & wst2.Cells(i2 + q, j2 + 3).Address & ")"
                End If
            Next

            'остатки
            j2 = 1
            iOst = i2
            jOst = j2
            ' On the ost sheet each parameter row gets its power-model residuals from column A and
            ' its exponential residuals from kolFolders columns further right, so the blocks stay
            ' apart while no row is longer than kolFolders.
            xlApp2.Worksheets(nowNumWS2).Cells(i2, j2) = "остатки для гиперболической модели"
            xlApp2.Worksheets(nowNumWS2).Cells(i2, j2 + kolFolders) = "остатки для экспоненциальной модели"
            wst3 = xlApp2.Worksheets(nowNumWS2)

            For q = 1 To kolParam
                UpdateUFP()
                'ищем последний столбец с данными
                curNumNumbers = 0
                Do
                    lastCellIJ = xlWS.Cells(i3 + q, j3 + curNumNumbers).Value
                    If lastCellIJ = "" Then Exit Do
                    curNumNumbers += 1
                Loop
                If curNumNumbers > 0 Then
                    For i = 0 To curNumNumbers - 1
                        ' Residual = observed value − A·x^beta, with x from row 5 of the data
                        ' sheet and A and beta from coef columns C and B of the same parameter
                        ' row.
                        wst3.Cells(i2 + q, j2 + i).Formula = "='" & wstData.Name & "'!" & wstData.Cells(i3 + q, j3 + i).Address & "-'" & wst2.Name & "'!" & wst2.Cells(iCoef + q, jCoef + 2).Address & "*'" & wstData.Name & "'!" & wstData.Cells(i3, j3 + i).Address & "^'" & wst2.Name & "'!" & wst2.Cells(iCoef + q, jCoef + 1).Address
                        ' Residual = observed value − B·EXP(x·z), with B and z from coef columns F
                        ' and E.
                        wst3.Cells(i2 + q, j2 + i + kolFolders).Formula = "='" & wstData.Name & "'!" & wstData.Cells(i3 + q, j3 + i).Address & "-'" & wst2.Name & "'!" & wst2.Cells(iCoef + q, jCoef + 5).Address & "*EXP('" & wstData.Name & "'!" & wstData.Cells(i3, j3 + i).Address & "*'" & wst2.Name & "'!" & wst2.Cells(iCoef + q, jCoef + 4).Address & ")"
                    Next
                End If
            Next

            j2 = 1
            iNo = i2
            jNo = j2
            ' The no sheet holds a1, b1 and SSr for each parameter row: the power model in columns
            ' A–C and the exponential model in D–F, with headers in row 5 and titles in row 4.
            xlApp2.Worksheets(nowNumWS3).Cells(i2, j2 + 0) = "a1"
            xlApp2.Worksheets(nowNumWS3).Cells(i2, j2 + 1) = "b1"
            xlApp2.Worksheets(nowNumWS3).Cells(i2, j2 + 2) = "SSr"
            xlApp2.Worksheets(nowNumWS3).Cells(i2, j2 + 3) = "a1"
            xlApp2.Worksheets(nowNumWS3).Cells(i2, j2 + 4) = "b1"
            xlApp2.Worksheets(nowNumWS3).Cells(i2, j2 + 5) = "SSr"


            xlApp2.Worksheets(nowNumWS3).Cells(i2 - 1, j2 + 0) = "нелинейное оценивание для гиперболической модели"
            xlApp2.Worksheets(nowNumWS3).Cells(i2 - 1, j2 + 3) = "нелинейное оценивание для экспоненциальной модели"

            For q = 1 To kolParam
                UpdateUFP()
                'ищем последний столбец с данными
                curNumNumbers = 0
                Do
                    lastCellIJ = xlWS.Cells(i3 + q, j3 + curNumNumbers).Value
                    If lastCellIJ = "" Then Exit Do
                    curNumNumbers += 1
                Loop

                If curNumNumbers > 0 Then
                    'вставляем начальные a и b для обеих моделей
                    wst4.Cells(i2 + q, j2 + 0).Value = wstData.Cells(i2 + q, j3).Value
                    wst4.Cells(i2 + q, j2 + 1).Value = -1
                    wst4.Cells(i2 + q, j2 + 3).Value = wstData.Cells(i2 + q, j3).Value
                    wst4.Cells(i2 + q, j2 + 4).Value = -1
                End If
            Next

            j2 = 1
            iQ = i2
            jQ = j2
            xlApp2.Worksheets(nowNumWS4).Cells(i2, j2) = "Новые остатки"
            xlApp2.Worksheets(nowNumWS4).Cells(i2, j2 + kolFolders) = "Новые остатки 2"
            wst5 = xlApp2.Worksheets(nowNumWS4)

            For q = 1 To kolParam
                UpdateUFP()
                'ищем последний столбец с данными
                curNumNumbers = 0
                Do
                    lastCellIJ = xlWS.Cells(i3 + q, j3 + curNumNumbers).Value
                    If lastCellIJ = "" Then Exit Do
                    curNumNumbers += 1
                Loop
                If curNumNumbers > 0 Then
                    For i = 0 To curNumNumbers - 1
                        ' The q sheet repeats the residual formulas but reads a1 and b1 from the
                        ' no sheet, so these residuals and the sums built from them change
                        ' whenever those cells change.
                        wst5.Cells(i2 + q, j2 + i).Formula = "='" & wstData.Name & "'!" & wstData.Cells(i3 + q, j3 + i).Address & "-'" & wst4.Name & "'!" & wst4.Cells(i3 + q, 1).Address & "*'" & wstData.Name & "'!" & wstData.Cells(i3, j3 + i).Address & "^'" & wst4.Name & "'!" & wst4.Cells(i3 + q, 2).Address
                        wst5.Cells(i2 + q, j2 + i + kolFolders).Formula = "='" & wstData.Name & "'!" & wstData.Cells(i3 + q, j3 + i).Address & "-'" & wst4.Name & "'!" & wst4.Cells(i3 + q, 4).Address & "*EXP('" & wstData.Name & "'!" & wstData.Cells(i3, j3 + i).Address & "*'" & wst4.Name & "'!" & wst4.Cells(i3 + q, 5).Address & ")"
                    Next
                End If
            Next

            ' i2 and j2 point back at the no sheet's origin, so the sums land in columns C and F
            ' of each parameter row.
            i2 = iNo
            j2 = jNo

            For q = 1 To kolParam
                UpdateUFP()
                'ищем последний столбец с данными
                curNumNumbers = 0
                Do
                    lastCellIJ = xlWS.Cells(i3 + q, j3 + curNumNumbers).Value
                    If lastCellIJ = "" Then Exit Do
                    curNumNumbers += 1
                Loop

                If curNumNumbers > 0 Then
                    'суммы квадратов новых остатков
                    xx = "="
                    yx = "="

                    For j = 0 To curNumNumbers - 1
                        xx = xx & "'" & wst5.Name & "'!" & wst5.Cells(i3 + q, 1 + j).Address & "^2"
                        yx = yx & "'" & wst5.Name & "'!" & wst5.Cells(i3 + q, 1 + j + kolFolders).Address & "^2"

                        If j < curNumNumbers - 1 Then
                            xx = xx & "+"
                            yx = yx & "+"
                        End If
                    Next
                    wst4.Cells(i2 + q, j2 + 2).Formula = xx
                    wst4.Cells(i2 + q, j2 + 5).Formula = yx
                End If
            Next

        End If

        ' The loop below runs for every numVid; only its body branches on the kind.
        i2 = iQ
        j2 = jQ
        xlApp2.Worksheets(nowNumWS3).Activate()
        For q = 1 To kolParam
            UpdateUFP()
            'ищем последний столбец с данными
            curNumNumbers = 0
            Do
                lastCellIJ = xlWS.Cells(i3 + q, j3 + curNumNumbers).Value
                If lastCellIJ = "" Then Exit Do
                curNumNumbers += 1
            Loop
            wst4.Activate()
            If curNumNumbers > 0 Then
                If numVid <> 2 And numVid <> 1 Then
                    ' The macro gets the exponential SSr cell (column F) as target and the
                    ' exponential a1 and b1 cells (D and E) as the cells to change; the
                    ' power-model columns are not passed. Column E is then overwritten with e
                    ' raised to the fitted b1.
                    subExcelSolver(wst4.Cells(i3 + q, 6), wst4.Cells(i3 + q, 4), wst4.Cells(i3 + q, 5))
                    curA = wst4.Cells(i3 + q, 5).Value
                    wst4.Cells(i3 + q, 5).Value = Math.Exp(curA)
                ElseIf numVid = 1 Then
                    ' For numVid 1 the value is 1 minus column B of row q + 5 of
                    ' NewWSWithDataForLame.
                    wst4.Cells(i3 + q, 5).Value = 1 - CDbl(NewWSWithDataForLame.Cells(q + 5, 2).Value)
                ElseIf numVid = 2 Then
                    ' For numVid 2 the value is column C divided by column B of the same row; wst4
                    ' and Worksheets(nowNumWS3) are the same no sheet, so every kind writes its
                    ' result to column E.
                    xlApp2.Worksheets(nowNumWS3).Cells(i3 + q, 5).Value = CDbl(NewWSWithDataForLame.Cells(q + 5, 3).Value) / CDbl(NewWSWithDataForLame.Cells(q + 5, 2).Value)
                End If
            End If
        Next

        'результирующая книга
        resultWorkBook = xlApp.Workbooks.Add()
        ' Sheets are deleted from the highest index down, so each deletion leaves the remaining
        ' indices to visit unchanged; sheet 1 stays because a workbook must keep one sheet.
        For i = resultWorkBook.Sheets.Count To 2 Step -1
            resultWorkBook.Sheets(i).Delete()
        Next
        ' The name "delete" marks this sheet as the placeholder that the first group with rows
        ' takes over.
        resultWorkBook.Sheets(1).Name = "delete"
        ' This working sheet goes into xlApp2's active workbook, not the new result workbook; if
        ' "_" is rejected, "_" is appended to the default name, and if that also fails the default
        ' name is kept.
        resultWorkSheet = xlApp2.Worksheets.Add()
        Try
            resultWorkSheet.Name = "_"
        Catch ex As Exception
            Try
                resultWorkSheet.Name = resultWorkSheet.Name & "_"
            Catch ex2 As Exception
                resultWorkSheet.Name = resultWorkSheet.Name
            End Try
        End Try

        ' From here xlWS is the no sheet, whose column 5 (j1 + 5 − 1) holds the per-row results.
        xlWS = xlApp2.Worksheets("no")
        Dim firstDataRow As Long, firstDataCol As Long, curResultRow As Long
        ' firstDataRow maps a sheet row of RangeOfData onto the matching row of the no sheet.
        firstDataRow = CLng(RangeOfData.Cells(1, 1).Row)
        firstDataCol = CLng(RangeOfData.Cells(1, 1).Column)
        curResultRow = 1

        ' With groups, the working sheet gets one row per non-empty data row: group name in column
        ' A, the extra columns from B, and the result in the next column. Each group is then
        ' copied to its own sheet of the result workbook.
        If GetCountGroups() <> 0 Then
            Dim groupRng As Excel.Range, rowsRng As Excel.Range, numRows As Long
            Dim dataRow As Long, allCols As Long, dataCols As Long
            Dim firstCol As Long, lastCol As Long, srcFirstCol As Long, srcLastCol As Long
            Dim rowValues As Object, cellRng As Excel.Range
            Dim statCol1 As Object, statCol2 As Object, statRng As Excel.Range
            Dim valCol As Long, fisherLevel As Double, resultApp As Object
            Dim grpValues As Excel.Range, grpHeader As Excel.Range, grpData As Excel.Range, grpDataHeader As Excel.Range
            Dim grpWS As Excel.Worksheet

            ' firstGroupRows and lastGroupRows hold, per zero-based group, the first and last
            ' working-sheet rows written, or -1 for a group with no rows.
            ReDim firstGroupRows(GetCountGroups() - 1)
            ReDim lastGroupRows(GetCountGroups() - 1)
            resultWorkSheet.Activate()
            resultWorkSheet.Cells(1, 1).EntireRow.Cells.Clear()
            numVid = uf4_7.GetNumVid()
            If numVid = 1 Then
                ' The result column is allCols − dataCols + 2. Example: allCols = 7 and dataCols =
                ' 4 put the label in column E, after three extra columns in B–D; numVid 1 gives
                ' d_1, 0 gives z, and other values give z_ plus the number.
                resultWorkSheet.Cells(1, 1 + CountAllColumns(NewWSWithDataForLame.UsedRange) - CountAllColumns(newDataInNewWS) + 1).Value = "d_1"
            ElseIf numVid = 0 Then
                resultWorkSheet.Cells(1, 1 + CountAllColumns(NewWSWithDataForLame.UsedRange) - CountAllColumns(newDataInNewWS) + 1).Value = "z"
            Else
                resultWorkSheet.Cells(1, 1 + CountAllColumns(NewWSWithDataForLame.UsedRange) - CountAllColumns(newDataInNewWS) + 1).Value = "z_" & CStr(numVid)
            End If
            NewWSWithDataForLame.Activate()
            ' The headers of the columns right of the data part (source columns dataCols + 2 to
            ' allCols + 1 in row i1) are pasted from B1.
            xlApp.Range(NewWSWithDataForLame.Cells(i1, CountAllColumns(newDataInNewWS) + 2), NewWSWithDataForLame.Cells(i1, 2 + CountAllColumns(NewWSWithDataForLame.UsedRange) - 1)).Copy()
            resultWorkSheet.Activate()
            resultWorkSheet.Cells(1, 2).Select()
            resultWorkSheet.Paste()
            allCols = CountAllColumns(NewWSWithDataForLame.UsedRange)
            dataCols = CountAllColumns(newDataInNewWS)

            For i = 1 To GetCountGroups()
                groupRng = GetGroup(i).rng
                ' Intersecting the group's whole rows with RangeOfData keeps only the group rows
                ' inside the data range.
                rowsRng = xlApp.Intersect(groupRng.EntireRow.Cells, RangeOfData)
                CurrentWorkSheet.Activate()
                rowsRng.Select()
                numRows = CountAllRows(rowsRng)
                ' The progress form restarts for each group with that group's row count.
                InitUFP(DateTime.Now, numRows)
                If numRows <> 0 Then
                    firstGroupRows(i - 1) = curResultRow + 1
                    For j = 1 To numRows
                        UpdateUFP()
                        dataRow = CLng(GetRow(rowsRng, j).Cells(1).Row)
                        CurrentWorkSheet.Activate()
                        xlWS.Activate()
                        ' The no-sheet row is i1 + dataRow − firstDataRow. Example: RangeOfData
                        ' starting at row 3 with dataRow = 5 reads E7; the first row of
                        ' RangeOfData maps to row 5.
                        cellRng = xlWS.Cells(i1 + dataRow - firstDataRow, j1 + 5 - 1)
                        ' Rows whose result cell RowIsEmpty reports as empty are left out and do
                        ' not advance curResultRow.
                        If Not RowIsEmpty(cellRng) Then
                            resultWorkSheet.Cells(curResultRow + 1, 1 + allCols - dataCols + 1).Value = cellRng.Value
                            resultWorkSheet.Cells(curResultRow + 1, 1).Value = GetGroup(i).name
                            NewWSWithDataForLame.Activate()
                            firstCol = 2
                            ' With allCols = 7 and dataCols = 4, the target columns are B..D and
                            ' the source columns 6..8, both three wide.
                            lastCol = firstCol - 1 + allCols - dataCols
                            srcFirstCol = dataCols + 2
                            srcLastCol = 2 + allCols - 1
                            NewWSWithDataForLame.Activate()
                            ' Reading a multi-cell range's Value yields a 2-D array, written back
                            ' in one assignment to a range of the same shape.
                            rowValues = xlApp.Range(NewWSWithDataForLame.Cells(i1 + dataRow - firstDataRow, srcFirstCol), NewWSWithDataForLame.Cells(i1 + dataRow - firstDataRow, srcLastCol)).Value
                            resultWorkSheet.Activate()
                            resultWorkSheet.Application.Range(resultWorkSheet.Cells(curResultRow + 1, firstCol), resultWorkSheet.Cells(curResultRow + 1, lastCol)).Value = rowValues
                            curResultRow += 1
                        End If
                    Next
                    lastGroupRows(i - 1) = curResultRow
                Else
                    firstGroupRows(i - 1) = -1
                    lastGroupRows(i - 1) = -1
                End If
            Next

            ' statCol1 and statCol2 are both the result column, so statRng is that one column from
            ' row 2 to the last row written across all groups; PrintStat writes below it from
            ' column A.
            statCol1 = 1 + CountAllColumns(NewWSWithDataForLame.UsedRange) - CountAllColumns(newDataInNewWS) + 1
            statCol2 = 1 + CountAllColumns(NewWSWithDataForLame.UsedRange) - CountAllColumns(newDataInNewWS) + 1
            resultWorkSheet.Activate()
            statRng = resultWorkSheet.Application.Range(resultWorkSheet.Cells(2, statCol1), resultWorkSheet.Cells(curResultRow, statCol2))
            PrintStat(resultWorkSheet, statRng, curResultRow + 1, 1)
            valCol = 1 + CountAllColumns(NewWSWithDataForLame.UsedRange) - CountAllColumns(newDataInNewWS) + 1
            ' A non-numeric entry in the Fisher box falls back to the level 0.95.
            If IsNumeric(uf4.TextBoxFisher.Text) Then
                fisherLevel = CDbl(uf4.TextBoxFisher.Text)
            Else
                fisherLevel = 0.95
            End If
            InitUFP(DateTime.Now, GetCountGroups())
            resultApp = resultWorkSheet.Application
            For i = 1 To GetCountGroups()
                UpdateUFP()
                If firstGroupRows(i - 1) <> -1 Then
                    ' For each group, grpValues is the result column over the group's rows,
                    ' grpData is columns B..valCol − 1 of the same rows, and the two header ranges
                    ' are their row-1 cells.
                    grpValues = resultApp.Range(resultWorkSheet.Cells(firstGroupRows(i - 1), valCol), resultWorkSheet.Cells(lastGroupRows(i - 1), valCol))
                    grpHeader = resultApp.Range(resultWorkSheet.Cells(1, valCol), resultWorkSheet.Cells(1, valCol))
                    resultWorkSheet.Activate()
                    grpValues.Select()
                    grpData = resultApp.Range(resultWorkSheet.Cells(firstGroupRows(i - 1), 2), resultWorkSheet.Cells(lastGroupRows(i - 1), valCol - 1))
                    grpDataHeader = resultApp.Range(resultWorkSheet.Cells(1, 2), resultWorkSheet.Cells(1, valCol - 1))
                    ' The first group with rows takes over the placeholder sheet; each later group
                    ' gets a new sheet, even when a rename failed. Sheets.Add inserts before the
                    ' active sheet, which is the previous group's sheet.
                    If resultWorkBook.Sheets(1).Name = "delete" And grpWS Is Nothing Then
                        grpWS = resultWorkBook.Sheets(1)
                    Else
                        grpWS = resultWorkBook.Sheets.Add()
                    End If
                    Try
                        ' A rename error is swallowed, and the sheet keeps its default name.
                        grpWS.Name = "Гр. " & Groups(i - 1).name
                    Catch ex As Exception
                    End Try
                    resultWorkSheet.Activate()
                    ' Worksheet.Paste targets the selection, which exists only on the active
                    ' sheet, so each of the four copies switches between the working sheet and the
                    ' group sheet.
                    grpDataHeader.Copy()
                    grpWS.Activate()
                    grpWS.Cells(1, 2).Select()
                    grpWS.Paste()
                    resultWorkSheet.Activate()
                    grpData.Copy()
                    grpWS.Activate()
                    grpWS.Cells(2, 2).Select()
                    grpWS.Paste()
                    resultWorkSheet.Activate()
                    grpValues.Copy()
                    grpWS.Activate()
                    ' CountAllColumns(grpData) is valCol − 2, so the values land in column valCol
                    ' on the group sheet too. Example: valCol = 5 gives data in B..D and values in
                    ' E.
                    grpWS.Cells(2, 2 + CountAllColumns(grpData)).Select()
                    grpWS.Paste()
                    resultWorkSheet.Activate()
                    grpHeader.Copy()
                    grpWS.Activate()
                    grpWS.Cells(1, 2 + CountAllColumns(grpData)).Select()
                    grpWS.Paste()
                    ' Statistics start in column A at row 2 plus the group's row count, just below
                    ' its last row; A2 then receives the group caption.
                    PrintStat(grpWS, xlApp.Range(grpWS.Cells(2, 2 + CountAllColumns(grpData)), grpWS.Cells(2 + CountAllRows(grpData) - 1, 2 + CountAllColumns(grpData))), 2 + CountAllRows(grpData), 1)
                    grpWS.Cells(2, 1).Value = "Группа " & Groups(i - 1).name
                End If
            Next
        Else
            ' Without groups, the result workbook's first sheet becomes the result sheet; the
            ' sheet added to xlApp2 waits in oldResultWS and is restored at the end.
            Dim oldResultWS As Excel.Worksheet
            oldResultWS = resultWorkSheet
            resultWorkSheet = resultWorkBook.Sheets(1)
            resultWorkSheet.Name = "Результат"
            resultWorkSheet.Activate()
            resultWorkSheet.Cells(1, 1).EntireRow.Cells.Clear()
            numVid = uf4_7.GetNumVid()
            If numVid = 1 Then
                ' With no group-name column, everything sits one column further left: the result
                ' column is allCols − dataCols + 1, for example D when allCols = 7 and dataCols =
                ' 4.
                resultWorkSheet.Cells(1, 1 + CountAllColumns(NewWSWithDataForLame.UsedRange) - CountAllColumns(newDataInNewWS)).Value = "d_1"
            ElseIf numVid = 0 Then
                resultWorkSheet.Cells(1, 1 + CountAllColumns(NewWSWithDataForLame.UsedRange) - CountAllColumns(newDataInNewWS)).Value = "z"
            Else
                resultWorkSheet.Cells(1, 1 + CountAllColumns(NewWSWithDataForLame.UsedRange) - CountAllColumns(newDataInNewWS)).Value = "z_" & CStr(numVid)
            End If
            NewWSWithDataForLame.Activate()
            xlApp.Range(NewWSWithDataForLame.Cells(i1, CountAllColumns(newDataInNewWS) + 2), NewWSWithDataForLame.Cells(i1, 2 + CountAllColumns(NewWSWithDataForLame.UsedRange) - 1)).Copy()
            resultWorkSheet.Activate()
            resultWorkSheet.Cells(1, 1).Select()
            resultWorkSheet.Paste()
            NewWSWithDataForLame.Activate()
            ' The extra columns are copied from row 6 of NewWSWithDataForLame down and pasted from
            ' A2.
            xlApp.Range(NewWSWithDataForLame.Cells(6, CountAllColumns(newDataInNewWS) + 2), NewWSWithDataForLame.Cells(6 + CountAllRows(newDataInNewWS), 2 + CountAllColumns(NewWSWithDataForLame.UsedRange) - 1)).Select()
            xlApp.Range(NewWSWithDataForLame.Cells(6, CountAllColumns(newDataInNewWS) + 2), NewWSWithDataForLame.Cells(6 + CountAllRows(newDataInNewWS), 2 + CountAllColumns(NewWSWithDataForLame.UsedRange) - 1)).Copy()
            resultWorkSheet.Activate()
            resultWorkSheet.Cells(2, 1).Select()
            resultWorkSheet.Paste()
            xlWS = xlApp2.Worksheets("no")
            xlWS.Activate()
            ' Rows 6 to 5 + kolParam of the no sheet's column E hold the per-row results in
            ' parameter order; they are pasted into the result column from row 2.
            xlApp2.Range(xlWS.Cells(i1 + 1, j1 + 5 - 1), xlWS.Cells(i1 + kolParam, j1 + 5 - 1)).Copy()
            resultWorkSheet.Activate()
            resultWorkSheet.Cells(2, CountAllColumns(NewWSWithDataForLame.UsedRange) - CountAllColumns(newDataInNewWS) + 1).Select()
            resultWorkSheet.Paste()
            ' PrintStat summarises that column and writes its output from row 2 + kolParam.
            PrintStat(resultWorkSheet, xlApp.Range(resultWorkSheet.Cells(2, CountAllColumns(NewWSWithDataForLame.UsedRange) - CountAllColumns(newDataInNewWS) + 1), resultWorkSheet.Cells(2 + kolParam - 1, CountAllColumns(NewWSWithDataForLame.UsedRange) - CountAllColumns(newDataInNewWS) + 1)), 2 + kolParam, 1)
            ' resultWorkSheet points back to the working sheet in xlApp2, so the activation and
            ' copy below act on it rather than on "Результат".
            resultWorkSheet = oldResultWS
        End If
        ' Closes the progress form, leaves A1 of the working sheet on the clipboard, then prepares
        ' and shows the final form.
        EndUFP()
        resultWorkSheet.Activate()
        resultWorkSheet.Cells(1, 1).Copy()
        InitializeForms.InitializeUserFormF()
        uff.Show()

    End Sub
    ''' <summary>
    ''' Runs the VBA macro Module1.subVbaExecuteSolver through xlApp2 with the objective cell and
    ''' the two changing cells; the caller reads back whatever the macro leaves in those cells.
    ''' </summary>
    Private Sub subExcelSolver(ByRef cell As Excel.Range, ByRef rng_1 As Excel.Range, ByRef rng_2 As Excel.Range)
        xlApp2.Run("Module1.subVbaExecuteSolver", cell, rng_1, rng_2)
    End Sub
End Module
