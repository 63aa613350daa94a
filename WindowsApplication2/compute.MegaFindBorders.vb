' Searches for interval borders on the two columns of the shared dataPoints array and scores each
' candidate by how the rows split across the intervals. Column 0 is treated as the index and
' column 1 as the factor. getZone and mensche place each row below, inside or above an interval,
' and checkConditions_test and MEGAPolnota turn the resulting 3×3 table into share and fullness
' ratios. findBorder_NEW and MEGAFindBorders take candidate borders from row values and keep the
' best-scoring one. Both negate whole columns of dataPoints in place so one search direction
' serves the other, then negate the data and the found borders back.
Partial Module compute
    ''' <summary>
    ''' Marks an absent border. MEGAPolnota replaces it with a bound just beyond the data, and
    ''' MEGAFindBorders writes it for any border outside the data range. It is tested by exact
    ''' equality, so it must pass through unchanged to be recognised.
    ''' </summary>
    Public Const NO_VALUE As Double = -123456.98765123457

    ''' <summary>
    ''' Measures fullness over the dataPoints rows using borders where zero means missing. Only
    ''' numAlg = 3 is handled; for any other numAlg or RL_or_EDY the function returns the Double
    ''' default 0. The borders are ByVal, so the normalising below only changes local copies.
    ''' </summary>
    Function FullPolnota(ByVal numAlg As Long, ByVal RL_or_EDY As Long, ByVal numRows As Long, ByVal iborder_1 As Double, ByVal iborder_2 As Double, ByVal fborder_1 As Double, ByVal fborder_2 As Double) As Double
        ' RL_or_EDY = 1: among rows whose factor is below fborder_1, the share whose index lies
        ' strictly between iborder_1 and iborder_2.
        If numAlg = 3 And RL_or_EDY = 1 Then
            If fborder_1 = 0 And iborder_1 = 0 Then
                fborder_1 = fborder_2
            ElseIf fborder_1 = 0 And iborder_2 = 0 Then
                fborder_1 = fborder_2
                fborder_2 = 0
                iborder_2 = 1
            ElseIf fborder_2 = 0 And iborder_1 = 0 Then

            ElseIf fborder_2 = 0 And iborder_2 = 0 Then
                iborder_2 = 1
            End If
            ' After the paired cases above, each zero border is filled in on its own. A missing
            ' fborder_1 takes fborder_2, a missing iborder_2 becomes 1, and a missing iborder_1
            ' takes iborder_2 while iborder_2 becomes 1. Example: iborder_1 = 0 and iborder_2 =
            ' 0.4 give the open interval (0.4, 1).
            If fborder_1 = 0 Then
                fborder_1 = fborder_2
                fborder_2 = 0
            End If
            If iborder_2 = 0 Then
                iborder_2 = 1
            End If
            If iborder_1 = 0 Then
                iborder_1 = iborder_2
                iborder_2 = 1
            End If
            Dim n_bi, n_b As Double
            n_bi = 0
            n_b = 0


            ' n_b counts rows whose factor is below fborder_1, and n_bi counts those among them
            ' whose index is inside the interval. Both index bounds are exclusive.
            For i = 1 To numRows
                If dataPoints(i - 1, 1) < fborder_1 Then
                    If dataPoints(i - 1, 0) > iborder_1 And dataPoints(i - 1, 0) < iborder_2 Then
                        n_bi = n_bi + 1
                    End If
                    n_b = n_b + 1
                End If
            Next
            ' n_bi never exceeds n_b, so the result lies in [0, 1]. When no row has a factor below
            ' fborder_1, n_b is 0 and the Double division gives NaN.
            FullPolnota = n_bi / n_b
        ElseIf numAlg = 3 And RL_or_EDY = 2 Then
            If fborder_1 = 0 And iborder_1 = 0 Then
                iborder_1 = iborder_2
                iborder_2 = 0
            ElseIf fborder_1 = 0 And iborder_2 = 0 Then
            Else
                If fborder_2 = 0 And iborder_1 = 0 Then
                    fborder_2 = fborder_1
                    fborder_1 = 0
                    iborder_1 = iborder_2
                    iborder_2 = 0
                ElseIf fborder_2 = 0 And iborder_2 = 0 Then
                    fborder_2 = fborder_1
                    fborder_1 = 0
                End If
            End If
            ' On its own, a zero iborder_1 takes iborder_2. A zero fborder_2 takes fborder_1, and
            ' fborder_1 then becomes 0. Example: fborder_1 = 0.3 and fborder_2 = 0 count factors
            ' above 0.3 or below 0.
            If iborder_1 = 0 Then
                iborder_1 = iborder_2
            End If
            If fborder_2 = 0 Then
                fborder_2 = fborder_1
                fborder_1 = 0
            End If
            Dim n, ni, nr_i, nr As Double
            n = 0
            ni = 0
            nr_i = 0
            nr = 0
            For i = 1 To numRows
                If dataPoints(i - 1, 0) < iborder_1 Then
                    If dataPoints(i - 1, 1) > fborder_2 Then
                        nr_i = nr_i + 1
                    End If
                    If dataPoints(i - 1, 1) < fborder_1 Then
                        nr = nr + 1
                    End If
                    n = n + 1
                End If
            Next
            ' The two counts are not exclusive: when fborder_2 < fborder_1, a factor between them
            ' adds to both nr_i and nr. With n = 0 the division gives NaN.
            FullPolnota = (nr_i + nr) / n
        End If
    End Function

    ''' <summary>
    ''' Finds index and factor borders over dataPoints. needFindIndexBorder = 0 and
    ''' needFindFactorBorder = 1 negate that column for the search. Both flags at 2 skip all work,
    ''' and exactly one at 2 selects the row-scan path below. Results go to border_1_1/border_1_2
    ''' for the index and border_2_1/border_2_2 for the factor; which slot is used depends on the
    ''' flags.
    ''' </summary>
    Function findBorder_NEW(ByVal method As Long, ByVal alpha As Double, ByVal beta As Double, _
                            ByVal useInCompute As Long, ByVal noUseInCompute As Long, _
                            ByVal numRows As Long, ByVal numColumns As Long, _
                            ByRef quality As Double, ByRef quality_1 As Double, ByRef quality_2 As Double, _
                            ByRef border_1 As Double, ByRef border_2 As Double, ByRef sheet As Excel.Worksheet, _
                            ByRef row As Long, _
                            ByVal column As Long, _
                            ByRef new_alpha_1 As Double, ByRef new_alpha_2 As Double, ByRef new_beta_1 As Double, ByRef new_beta_2 As Double, _
                             ByVal mirrorData As Boolean, ByVal needFindIndexBorder As Integer, ByVal needFindFactorBorder As Integer, _
                            ByRef new_alpha_1_down As Double, ByRef new_alpha_1_inside As Double, ByRef new_alpha_1_up As Double, _
                            ByRef border_1_1 As Double, ByRef border_1_2 As Double, ByRef border_2_1 As Double, ByRef border_2_2 As Double, ByVal TimeOfBeginOfCompute As DateTime) As Boolean

        ' Column numbers in dataPoints: 0 holds the index and 1 holds the factor.
        Dim columnIndex As Long
        Dim columnFactor As Long
        columnIndex = 0
        columnFactor = 1
        ' Neither flag is 2, so one findAllBordersMethod1 call on columns 0 and 1 produces both
        ' borders. Negating a column first lets the same search find a border in the opposite
        ' direction. The border it returns is then negated back.
        If needFindIndexBorder <> 2 And needFindFactorBorder <> 2 Then
            If needFindIndexBorder = 0 Then
                For j = 1 To numRows
                    'пр RL МЕТОД должен быть поиск бордеро индекса вверх!!!
                    dataPoints(j - 1, columnIndex) = (-1) * dataPoints(j - 1, columnIndex)
                Next
            End If
            If needFindFactorBorder = 1 Then
                For j = 1 To numRows
                    'пр RL МЕТОД должен быть поиск бордеро индекса вверх!!!
                    dataPoints(j - 1, columnFactor) = (-1) * dataPoints(j - 1, columnFactor)
                Next
            End If
            ' The code after this call treats border_1 as the index border and border_2 as the
            ' factor border.
            If findAllBordersMethod1(method, alpha, beta, 0, 1, numRows, 2, quality, quality_1, quality_2, _
                                     border_1, border_2, sheet, row, column, _
                                     new_alpha_1, new_alpha_2, new_beta_1, new_beta_2, False) = False Then 'РЛ-метод 2в1
                findBorder_NEW = False
                Exit Function
            End If
            ' An index border found on negated data is negated back and stored in border_1_1;
            ' otherwise it goes to border_1_2. The column is negated again so dataPoints returns
            ' to its original signs.
            If needFindIndexBorder = 0 Then
                border_1 = (-1) * border_1
                border_1_1 = border_1
                For j = 1 To numRows
                    'пр RL МЕТОД должен быть поиск бордеро индекса вверх!!!
                    dataPoints(j - 1, columnIndex) = (-1) * dataPoints(j - 1, columnIndex)
                Next
            Else
                border_1_2 = border_1
            End If
            ' The factor follows the opposite slot rule: a border found on negated data goes to
            ' border_2_2 after being negated back, otherwise it goes to border_2_1.
            If needFindFactorBorder = 1 Then
                border_2 = (-1) * border_2
                border_2_2 = border_2
                For j = 1 To numRows
                    'пр RL МЕТОД должен быть поиск бордеро индекса вверх!!!
                    dataPoints(j - 1, columnFactor) = (-1) * dataPoints(j - 1, columnFactor)
                Next
            Else
                border_2_1 = border_2
            End If
            findBorder_NEW = True
        ElseIf needFindIndexBorder = 2 And needFindFactorBorder = 2 Then
            findBorder_NEW = True


        Else 'needFindIndexBorder может быть = 1
            ' Exactly one flag is 2 here. The other column is negated as required, each of its row
            ' values is tried as a candidate border, and findBorderMethod_2in1 finds the remaining
            ' borders for that candidate.
            If needFindIndexBorder = 0 Then
                For j = 1 To numRows
                    'пр RL МЕТОД должен быть поиск бордеро индекса вверх!!!
                    dataPoints(j - 1, columnIndex) = (-1) * dataPoints(j - 1, columnIndex)
                Next
            End If
            If needFindFactorBorder = 1 Then
                For j = 1 To numRows
                    'пр RL МЕТОД должен быть поиск бордеро индекса вверх!!!
                    dataPoints(j - 1, columnFactor) = (-1) * dataPoints(j - 1, columnFactor)
                Next
            End If

            ' The *_t variables receive each candidate's outputs from findBorderMethod_2in1. They
            ' are copied to the ByRef outputs only when the candidate beats cur_quality.
            Dim cur_quality As Double
            Dim bordNeed As Integer
            Dim new_border_1_1 As Double
            Dim new_border_1_2 As Double
            Dim new_alpha_1_down_t As Double
            Dim new_alpha_1_inside_t As Double
            Dim new_alpha_1_up_t As Double
            Dim new_beta_1_t As Double

            ' -1 is also the "nothing kept" marker that decides the function result at the end.
            cur_quality = -1
            ' bordNeed is the column scanned for candidates: 0 when the factor flag is 2, and 1
            ' when the index flag is 2. Scanning the index column also swaps useInCompute and
            ' noUseInCompute. They are ByVal, so the swap stays local.
            If needFindIndexBorder <> 2 Then
                bordNeed = 0
                Dim bufData As Long
                bufData = useInCompute
                useInCompute = noUseInCompute
                noUseInCompute = bufData
            End If
            If needFindFactorBorder <> 2 Then
                bordNeed = 1
            End If

            For i = 1 To numRows
                ' The percentage of rows visited is sent to the progress form with an estimated
                ' remaining time. DoEvents keeps the UI responsive during this numRows² scan.
                procent = CInt((i / numRows) * 100)
                Application.DoEvents()
                If procent <> -1 Then
                    InitializeForms.UpdateUserFormProcess(RemainTime(TimeOfBeginOfCompute, i, numRows))
                    Application.DoEvents()
                End If
                Dim count_i As Long
                count_i = 0
                ' count_i is the number of rows whose value in the scanned column is strictly
                ' greater than row i's value.
                For j = 1 To numRows
                    If dataPoints(j - 1, bordNeed) > dataPoints(i - 1, bordNeed) Then
                        count_i = count_i + 1
                    End If
                Next
                ' Only candidates with more than an alpha share of rows strictly above them are
                ' tried. Example: with numRows = 10 and alpha = 0.2, count_i must be at least 3,
                ' because 2/10 = 0.2 does not exceed alpha.
                If (count_i / (numRows)) > alpha Then
                    ' The two calls differ only in the mode argument: 2 when scanning the index, 1
                    ' when scanning the factor. border_1 and quality are overwritten on every
                    ' call, whether or not the candidate is kept.
                    If bordNeed = 0 Then
                        border_1 = findBorderMethod_2in1(method, alpha, beta, useInCompute, noUseInCompute, numRows, 2, dataPoints(i - 1, bordNeed), quality, sheet, row, column, new_alpha_1_down_t, new_alpha_1_inside_t, new_alpha_1_up_t, new_beta_1_t, 2, new_border_1_1, new_border_1_2)
                    Else
                        border_1 = findBorderMethod_2in1(method, alpha, beta, useInCompute, noUseInCompute, numRows, 2, dataPoints(i - 1, bordNeed), quality, sheet, row, column, new_alpha_1_down_t, new_alpha_1_inside_t, new_alpha_1_up_t, new_beta_1_t, 1, new_border_1_1, new_border_1_2)
                    End If
                    ' A candidate is kept when its reported beta is not -1 and beats the best so
                    ' far; ties keep the earlier row. Its value goes to border_2_1 when scanning
                    ' the index and to border_2_2 when scanning the factor, with the other slot
                    ' zeroed. The fix-ups below move it to the right pair.
                    If new_beta_1_t <> (-1) Then
                        If cur_quality < new_beta_1_t Then
                            cur_quality = new_beta_1_t
                            new_alpha_1_down = new_alpha_1_down_t
                            new_alpha_1_inside = new_alpha_1_inside_t
                            new_alpha_1_up = new_alpha_1_up_t
                            border_1_1 = new_border_1_1
                            border_1_2 = new_border_1_2
                            If bordNeed = 0 Then
                                border_2_1 = dataPoints(i - 1, bordNeed)
                                border_2_2 = 0
                            Else
                                border_2_2 = dataPoints(i - 1, bordNeed)
                                border_2_1 = 0
                            End If
                        End If
                    End If
                End If
            Next
            ' Restores the data signs. A negated factor candidate is negated back here, while a
            ' negated index candidate is handled by the final fix-up.
            If needFindIndexBorder = 0 Then
                For j = 1 To numRows
                    'пр RL МЕТОД должен быть поиск бордеро индекса вверх!!!
                    dataPoints(j - 1, columnIndex) = (-1) * dataPoints(j - 1, columnIndex)
                Next
            End If
            If needFindFactorBorder = 1 Then
                border_2_1 = (-1) * border_2_1
                border_2_2 = (-1) * border_2_2
                For j = 1 To numRows
                    'пр RL МЕТОД должен быть поиск бордеро индекса вверх!!!
                    dataPoints(j - 1, columnFactor) = (-1) * dataPoints(j - 1, columnFactor)
                Next
            End If
            ' Scanning the index column left the index candidate in the border_2 pair and the
            ' borders from findBorderMethod_2in1 in the border_1 pair. Swapping the pairs puts
            ' index borders in border_1_* and factor borders in border_2_*.
            If needFindIndexBorder <> 2 Then
                Dim tempBorder As Double
                tempBorder = border_2_1
                Dim tempBorder_2 As Double
                tempBorder_2 = border_2_2
                border_2_1 = border_1_1
                border_2_2 = border_1_2
                border_1_1 = tempBorder
                border_1_2 = tempBorder_2
            End If
            ' For a column whose flag is 2, the two slots of its pair are exchanged.
            If needFindIndexBorder = 2 Then
                Dim tempBorder As Double
                tempBorder = border_1_1
                border_1_1 = border_1_2
                border_1_2 = tempBorder
            End If
            If needFindFactorBorder = 2 Then
                Dim tempBorder As Double
                tempBorder = border_2_1
                border_2_1 = border_2_2
                border_2_2 = tempBorder
            End If

            ' Final slot fix-ups for the two mixed cases. An index-2/factor-1 search moves the
            ' factor border into border_2_1. A factor-2/index-0 search negates the index candidate
            ' back into border_1_2 and clears border_1_1.
            If needFindIndexBorder = 2 And needFindFactorBorder = 1 Then
                border_2_1 = border_2_2
                border_2_2 = 0
            ElseIf needFindFactorBorder = 2 And needFindIndexBorder = 0 Then
                border_1_2 = (-1) * border_1_1
                border_1_1 = 0
            End If
            ' True only when at least one candidate passed findBorderMethod_2in1 and was kept.
            If cur_quality <> (-1) Then
                findBorder_NEW = True
            Else
                findBorder_NEW = False
            End If
        End If
    End Function

    ''' <summary>
    ''' b_equal chooses between strict and non-strict comparison. Example: mensche(3, 3, False) is
    ''' False and mensche(3, 3, True) is True.
    ''' </summary>
    Function mensche(ByVal a As Double, ByVal b As Double, ByVal b_equal As Boolean) As Boolean
        'возвращает TRUE если a <= b иначе FALSE
        If b_equal = True Then
            If a <= b Then
                mensche = True
            Else
                mensche = False
            End If
        Else
            If a < b Then
                mensche = True
            Else
                mensche = False
            End If
        End If
    End Function

    ''' <summary>
    ''' The flags say whether each bound is inclusive. The below and above tests use the negated
    ''' flag, so a value equal to an inclusive bound stays in zone 1. With min 2 inclusive and max 5
    ''' exclusive: 2 gives 1, 5 gives 2, and 1.9 gives 0.
    ''' </summary>
    Function getZone(ByVal val As Double, ByVal min As Double, ByVal equal_min_or_not As Boolean, ByVal max As Double, ByVal equal_max_or_not As Boolean) As Integer
        'возвращает 1 если val находится между min и max, 0 если ниже min, 2 если выше max
        If (compute.mensche(min, val, equal_min_or_not) = True And compute.mensche(val, max, equal_max_or_not) = True) Then
            getZone = 1
        ElseIf (compute.mensche(val, min, Not (equal_min_or_not)) = True) Then
            getZone = 0
        ElseIf (compute.mensche(max, val, Not (equal_max_or_not)) = True) Then
            getZone = 2
        Else
            'случай когда нет верного рещения
            getZone = -1
        End If
    End Function

    ''' <summary>
    ''' Scores one set of candidate intervals. Each bound is inclusive when its equal_* flag is
    ''' nonzero. The function returns -1 as soon as a requested share falls below alpha or a
    ''' requested beta falls below beta. Otherwise it returns the geometric mean of the requested
    ''' betas, or the single requested beta.
    ''' </summary>
    Function checkConditions_test(ByVal size As Long, ByVal cur_i_min As Double, ByVal cur_i_max As Double, _
                      ByVal cur_f_min As Double, ByVal cur_f_max As Double, ByVal equal_min_i As Integer, ByVal equal_max_i As Integer, ByVal equal_min_f As Integer, ByVal equal_max_f As Integer, _
                      ByVal alpha As Double, ByVal beta As Double, ByRef alpha_down_i As Double, ByVal b_need_alpha_down_i As Boolean, ByRef alpha_inside_i As Double, ByVal b_need_alpha_inside_i As Boolean, ByRef alpha_up_i As Double, ByVal b_need_alpha_up_i As Boolean, _
                      ByRef alpha_down_f As Double, ByVal b_need_alpha_down_f As Boolean, ByRef alpha_inside_f As Double, ByVal b_need_alpha_inside_f As Boolean, ByRef alpha_up_f As Double, ByVal b_need_alpha_up_f As Boolean, ByRef beta_i As Double, ByVal b_need_beta_i As Boolean, ByRef beta_f As Double, ByVal b_need_beta_f As Boolean) As Double

        ' array_ni_nf(zone_i, zone_f) counts rows by index zone (first subscript) and factor zone
        ' (second), where 0 is below, 1 inside and 2 above. The sums below read its rows and
        ' columns.
        Dim array_ni_nf(2, 2) As Long
        Dim i, j, zone_i, zone_f As Long
        Dim res As Double

        For i = 0 To 2
            For j = 0 To 2
                array_ni_nf(i, j) = 0
            Next
        Next
        Dim b_equal_min_i, b_equal_max_i, b_equal_min_f, b_equal_max_f As Boolean
        If equal_min_i = 0 Then
            b_equal_min_i = False
        Else
            b_equal_min_i = True
        End If
        If equal_max_i = 0 Then
            b_equal_max_i = False
        Else
            b_equal_max_i = True
        End If
        If equal_min_f = 0 Then
            b_equal_min_f = False
        Else
            b_equal_min_f = True
        End If
        If equal_max_f = 0 Then
            b_equal_max_f = False
        Else
            b_equal_max_f = True
        End If

        ' Each row lands in one cell, so for non-NaN data the nine cells sum to size.
        For i = 1 To size

            zone_i = getZone(dataPoints(i - 1, 0), cur_i_min, b_equal_min_i, cur_i_max, b_equal_max_i)
            zone_f = getZone(dataPoints(i - 1, 1), cur_f_min, b_equal_min_f, cur_f_max, b_equal_max_f)
            array_ni_nf(zone_i, zone_f) = array_ni_nf(zone_i, zone_f) + 1
        Next
        ' Factor shares are column sums over size, and index shares are row sums. Each requested
        ' output is set to -1 first, so a failing check leaves its own output at -1 while earlier
        ' outputs keep their values. Example: 3 of 20 rows below cur_f_min give 0.15, which passes
        ' alpha = 0.1.
        If b_need_alpha_down_f = True Then
            alpha_down_f = (-1)
            res = ((array_ni_nf(0, 0) + array_ni_nf(1, 0) + array_ni_nf(2, 0)) / size)
            If res < alpha Then
                checkConditions_test = (-1)
                Exit Function
            Else
                alpha_down_f = res
            End If
        End If
        If b_need_alpha_inside_f = True Then
            alpha_inside_f = (-1)
            res = ((array_ni_nf(0, 1) + array_ni_nf(1, 1) + array_ni_nf(2, 1)) / size)
            If res < alpha Then
                checkConditions_test = (-1)
                Exit Function
            Else
                alpha_inside_f = res
            End If
        End If
        If b_need_alpha_up_f = True Then
            alpha_up_f = (-1)
            res = ((array_ni_nf(0, 2) + array_ni_nf(1, 2) + array_ni_nf(2, 2)) / size)
            If res < alpha Then
                checkConditions_test = (-1)
                Exit Function
            Else
                alpha_up_f = res
            End If
        End If
        If b_need_alpha_down_i = True Then
            alpha_down_i = (-1)
            res = ((array_ni_nf(0, 0) + array_ni_nf(0, 1) + array_ni_nf(0, 2)) / size)
            If res < alpha Then
                checkConditions_test = (-1)
                Exit Function
            Else
                alpha_down_i = res
            End If
        End If
        If b_need_alpha_inside_i = True Then
            alpha_inside_i = (-1)
            res = ((array_ni_nf(1, 0) + array_ni_nf(1, 1) + array_ni_nf(1, 2)) / size)
            If res < alpha Then
                checkConditions_test = (-1)
                Exit Function
            Else
                alpha_inside_i = res
            End If
        End If
        If b_need_alpha_up_i = True Then
            alpha_up_i = (-1)
            res = ((array_ni_nf(2, 0) + array_ni_nf(2, 1) + array_ni_nf(2, 2)) / size)
            If res < alpha Then
                checkConditions_test = (-1)
                Exit Function
            Else
                alpha_up_i = res
            End If
        End If
        ' beta_i: among rows with the index inside its interval, the share whose factor is also
        ' inside. Example: a table row of 2, 6, 2 gives 6/10 = 0.6. When no index is inside, this
        ' is 0/0 and yields NaN.
        If b_need_beta_i = True Then
            beta_i = (-1)
            res = (array_ni_nf(1, 1) / (array_ni_nf(1, 0) + array_ni_nf(1, 1) + array_ni_nf(1, 2)))
            If res < beta Then
                checkConditions_test = (-1)
                Exit Function
            Else
                beta_i = res
            End If
        End If
        ' beta_f: among rows whose factor is outside its interval, the share whose index is
        ' outside too. The numerator is the four corner cells, and the denominator adds the
        ' index-inside, factor-outside cells.
        If b_need_beta_f = True Then
            beta_f = (-1)
            res = ((array_ni_nf(0, 2) + array_ni_nf(2, 2) + array_ni_nf(2, 0) + array_ni_nf(0, 0)) / (array_ni_nf(0, 2) + array_ni_nf(2, 2) + array_ni_nf(2, 0) + array_ni_nf(0, 0) + array_ni_nf(1, 2) + array_ni_nf(1, 0)))
            If res < beta Then
                checkConditions_test = (-1)
                Exit Function
            Else
                beta_f = res
            End If
        End If
        ' Example: beta_f = 0.9 and beta_i = 0.4 give 0.6. If no beta is requested and every alpha
        ' check passes, the Double default 0 is returned.
        If b_need_beta_f = True And b_need_beta_i = True Then
            checkConditions_test = System.Math.Sqrt(beta_f * beta_i)
        ElseIf b_need_beta_f = True Then
            checkConditions_test = beta_f
        ElseIf b_need_beta_i = True Then
            checkConditions_test = beta_i
        End If


    End Function
    ''' <summary>
    ''' Computes a fullness ratio for given borders, all inclusive: index in [index_2, index_1] and
    ''' factor in [factor_2, factor_1]. index_or_factor selects the ratio, and any other string
    ''' returns 0.
    ''' </summary>
    Function MEGAPolnota(ByVal size As Long, _
                  ByVal index_2 As Double, ByVal index_1 As Double, _
                  ByVal factor_2 As Double, ByVal factor_1 As Double, _
                  ByVal index_or_factor As String) As Double
        Dim zone_i, zone_f As Long
        Dim array_ni_nf(2, 2) As Long
        array_ni_nf(0, 0) = 0
        array_ni_nf(0, 1) = 0
        array_ni_nf(0, 2) = 0
        array_ni_nf(1, 0) = 0
        array_ni_nf(1, 1) = 0
        array_ni_nf(1, 2) = 0
        array_ni_nf(2, 0) = 0
        array_ni_nf(2, 1) = 0
        array_ni_nf(2, 2) = 0

        Dim index_max, factor_min As Double
        Dim i As Long
        index_max = Maximum(dataPoints, size, 0)
        factor_min = Minimum(dataPoints, size, 1)
        ' A missing bound is replaced by one beyond the data, so that side holds every row. With
        ' index_2 = NO_VALUE, index_1 = 5 and a minimum of 1, the interval becomes [0, 5].
        If index_2 = NO_VALUE Then
            index_2 = Minimum(dataPoints, size, 0) - 1
        End If
        If index_1 = NO_VALUE Then
            index_1 = index_max + 1
        End If
        If factor_1 = NO_VALUE Then
            factor_1 = Maximum(dataPoints, size, 1) + 1
        End If
        If factor_2 = NO_VALUE Then
            factor_2 = factor_min - 1
        End If
        ' Because each missing bound now lies beyond the data, every row on that side falls in
        ' zone 1.
        For i = 1 To size
            zone_i = getZone(dataPoints(i - 1, 0), index_2, True, index_1, True)
            zone_f = getZone(dataPoints(i - 1, 1), factor_2, True, factor_1, True)
            array_ni_nf(zone_i, zone_f) = array_ni_nf(zone_i, zone_f) + 1
        Next
        ' "index": among rows whose factor is inside, the share whose index is also inside.
        ' "factor": among rows whose index is outside, the share whose factor is outside too. An
        ' empty denominator gives NaN.
        If index_or_factor = "index" Then
            MEGAPolnota = array_ni_nf(1, 1) / (array_ni_nf(1, 1) + array_ni_nf(0, 1) + array_ni_nf(2, 1))
        ElseIf index_or_factor = "factor" Then
            MEGAPolnota = ((array_ni_nf(0, 2) + array_ni_nf(2, 2) + array_ni_nf(2, 0) + array_ni_nf(0, 0)) / (array_ni_nf(0, 2) + array_ni_nf(2, 2) + array_ni_nf(2, 0) + array_ni_nf(0, 0) + array_ni_nf(0, 1) + array_ni_nf(2, 1)))
        End If
    End Function
    ''' <summary>
    ''' Exhaustive search for up to four borders taken from dataPoints values, scored by
    ''' checkConditions_test with inclusive bounds. The need* flags choose which borders are
    ''' searched. An unsearched side is placed just beyond the data, or fixed at
    ''' knowIndex/knowFactor when the matching b_know* flag is set. The best passing score goes to
    ''' quality and its borders and shares to the ByRef outputs.
    ''' </summary>
    Function MEGAFindBorders(ByVal numRows As Long, _
                             ByVal needFindIndex_2 As Boolean, ByRef index_2 As Double, _
                             ByVal needFindIndex_1 As Boolean, ByRef index_1 As Double, _
                             ByVal needFindFactor_2 As Boolean, ByRef factor_2 As Double, _
                             ByVal needFindFactor_1 As Boolean, ByRef factor_1 As Double, _
                             ByVal b_knowIndex As Boolean, ByVal b_knowFactor As Boolean, _
                             ByVal knowIndex As Double, ByVal knowFactor As Double, _
                             ByVal alpha As Double, ByVal beta As Double, _
                             ByRef alpha_down_i As Double, ByRef alpha_inside_i As Double, ByRef alpha_up_i As Double, _
                             ByRef alpha_down_f As Double, ByRef alpha_inside_f As Double, ByRef alpha_up_f As Double, _
                             ByRef beta_i As Double, ByRef beta_f As Double, ByRef quality As Double) As Boolean

        Dim index_2_bord, factor_2_bord, index_1_bord, factor_1_bord As Double 'перебираемые границы
        Dim i, j, steps_i_index_2, steps_j_index_2, steps_i_factor_2, steps_j_factor_2, steps_i_index_1, steps_j_index_1 As Long
        Dim res As Double
        Dim max_index, max_factor, min_index2, min_factor2 As Double
        ' These per-candidate outputs of checkConditions_test are copied out only for the best
        ' candidate.
        Dim alpha_down_i_t, alpha_inside_i_t, alpha_up_i_t As Double
        Dim alpha_down_f_t, alpha_inside_f_t, alpha_up_f_t As Double
        Dim beta_i_t, beta_f_t As Double

        ' These flags tell checkConditions_test which alpha shares to test. Each branch of the
        ' loop sets them for its own case.
        Dim b_need_alpha_down_i As Boolean = False
        Dim b_need_alpha_inside_i As Boolean = False
        Dim b_need_alpha_up_i As Boolean = False
        Dim b_need_alpha_down_f As Boolean = False
        Dim b_need_alpha_inside_f As Boolean = False
        Dim b_need_alpha_up_f As Boolean = False

        ' The loop places an unsearched index side above the data (max_index + 1) and an
        ' unsearched factor side below it (min_factor2 - 1). A search for only the upper index
        ' border, or only the lower factor border, therefore runs on negated values. The matching
        ' calls at the end undo the negation.
        If NeedReverseData(needFindIndex_2, needFindIndex_1, "index") = True Then
            For i = 1 To numRows
                dataPoints(i - 1, 0) = (-1) * dataPoints(i - 1, 0)
            Next
        End If
        If NeedReverseData(needFindFactor_2, needFindFactor_1, "factor") = True Then
            For i = 1 To numRows
                dataPoints(i - 1, 1) = (-1) * dataPoints(i - 1, 1)
            Next
        End If

        ' By default the outer loop runs over rows 1 to numRows, and the test below can reduce it
        ' to the single value i = 0.
        Dim steps_i_bord As Long = 1
        quality = (-1)
        steps_i_index_2 = numRows
        steps_j_index_2 = numRows

        ' The ranges are taken after any negation, so the placeholders and the final range checks
        ' work in the negated space.
        max_index = Maximum(dataPoints, numRows, 0)
        max_factor = Maximum(dataPoints, numRows, 1)
        min_index2 = Minimum(dataPoints, numRows, 0)
        min_factor2 = Minimum(dataPoints, numRows, 1)
        ' In these cases the outer loop runs once with i = 0. The search becomes a single pass
        ' over j instead of all ordered pairs, and the i <> j test never skips a row. A known
        ' border with both borders of the other axis searched still needs the pairs.
        If (needFindIndex_2 = False And needFindIndex_1 = True And needFindFactor_2 = False And needFindFactor_1 = True) Or (needFindIndex_2 = True And needFindIndex_1 = False And needFindFactor_2 = False And needFindFactor_1 = True) Or (needFindIndex_2 = False And needFindIndex_1 = True And needFindFactor_2 = True And needFindFactor_1 = False) Or (needFindIndex_2 = True And needFindIndex_1 = False And needFindFactor_2 = True And needFindFactor_1 = False) Or (b_knowIndex = True And Not (needFindFactor_2 = True And needFindFactor_1 = True)) Or (b_knowFactor = True And Not (needFindIndex_2 = True And needFindIndex_1 = True)) Then
            steps_i_index_2 = 0
            steps_i_bord = 0

        End If
        ' Pair mode tries every ordered pair of distinct rows, which is numRows·(numRows-1)
        ' candidates, each scored over all rows. Row j supplies one bound per searched axis and
        ' row i the other.
        For i = steps_i_bord To steps_i_index_2
            For j = 1 To steps_j_index_2
                If i <> j Then
                    ' With all four borders searched, both axes take their bounds from rows j and
                    ' i, and all six shares are checked against alpha.
                    If needFindIndex_2 = True And needFindIndex_1 = True And needFindFactor_2 = True And needFindFactor_1 = True Then
                        index_2_bord = dataPoints(j - 1, 0)
                        index_1_bord = dataPoints(i - 1, 0)
                        factor_2_bord = dataPoints(j - 1, 1)
                        factor_1_bord = dataPoints(i - 1, 1)
                        b_need_alpha_up_i = True
                        b_need_alpha_inside_i = True
                        b_need_alpha_down_i = True
                        b_need_alpha_up_f = True
                        b_need_alpha_inside_f = True
                        b_need_alpha_down_f = True
                    ElseIf needFindIndex_2 = True And needFindIndex_1 = True And needFindFactor_2 = True And needFindFactor_1 = False Then
                        index_2_bord = dataPoints(j - 1, 0)
                        index_1_bord = dataPoints(i - 1, 0)
                        factor_2_bord = dataPoints(j - 1, 1)
                        factor_1_bord = min_factor2 - 1
                        b_need_alpha_up_i = True
                        b_need_alpha_inside_i = True
                        b_need_alpha_down_i = True
                        b_need_alpha_up_f = True
                        b_need_alpha_inside_f = False
                        b_need_alpha_down_f = False
                    ElseIf needFindIndex_2 = True And needFindIndex_1 = True And needFindFactor_2 = False And needFindFactor_1 = True Then
                        index_2_bord = dataPoints(j - 1, 0)
                        index_1_bord = dataPoints(i - 1, 0)
                        factor_2_bord = min_factor2 - 1
                        factor_1_bord = dataPoints(j - 1, 1)
                        b_need_alpha_up_i = True
                        b_need_alpha_inside_i = True
                        b_need_alpha_down_i = True
                        b_need_alpha_up_f = True
                        b_need_alpha_inside_f = False
                        b_need_alpha_down_f = False
                    ElseIf needFindIndex_2 = True And needFindIndex_1 = False And needFindFactor_2 = True And needFindFactor_1 = True Then
                        index_2_bord = dataPoints(j - 1, 0)
                        index_1_bord = max_index + 1
                        factor_2_bord = dataPoints(j - 1, 1)
                        factor_1_bord = dataPoints(i - 1, 1)
                        b_need_alpha_up_i = False
                        b_need_alpha_inside_i = True
                        b_need_alpha_down_i = False
                        b_need_alpha_up_f = True
                        b_need_alpha_inside_f = True
                        b_need_alpha_down_f = True
                    ElseIf needFindIndex_2 = False And needFindIndex_1 = True And needFindFactor_2 = True And needFindFactor_1 = True Then
                        index_2_bord = max_index + 1
                        index_1_bord = dataPoints(j - 1, 0)
                        factor_2_bord = dataPoints(j - 1, 1)
                        factor_1_bord = dataPoints(i - 1, 1)
                        b_need_alpha_up_i = False
                        b_need_alpha_inside_i = True
                        b_need_alpha_down_i = False
                        b_need_alpha_up_f = True
                        b_need_alpha_inside_f = True
                        b_need_alpha_down_f = True
                    ElseIf needFindIndex_2 = True And needFindIndex_1 = True And needFindFactor_2 = False And needFindFactor_1 = False Then
                        index_2_bord = dataPoints(i - 1, 0)
                        index_1_bord = dataPoints(j - 1, 0)
                        If b_knowFactor = True Then
                            factor_2_bord = knowFactor
                        Else
                            MEGAFindBorders = False
                            Exit Function
                        End If
                        factor_1_bord = min_factor2 - 1
                    ElseIf needFindIndex_2 = False And needFindIndex_1 = False And needFindFactor_2 = True And needFindFactor_1 = True Then
                        If b_knowIndex = True Then
                            index_2_bord = knowIndex
                        Else
                            MEGAFindBorders = False
                            Exit Function
                        End If

                        index_1_bord = max_index + 1
                        factor_2_bord = dataPoints(j - 1, 1)
                        factor_1_bord = dataPoints(i - 1, 1)
                    ElseIf needFindIndex_2 = False And needFindIndex_1 = False And (needFindFactor_2 = True Or needFindFactor_1 = True) Then
                        If b_knowIndex = True Then
                            index_2_bord = knowIndex
                        Else
                            MEGAFindBorders = False
                            Exit Function
                        End If

                        index_1_bord = max_index + 1
                        factor_2_bord = dataPoints(j - 1, 1)
                        factor_1_bord = min_factor2 - 1
                    ElseIf needFindIndex_2 = True And needFindIndex_1 = True And needFindFactor_2 = False And needFindFactor_1 = False Then
                        index_2_bord = dataPoints(j - 1, 0)
                        index_1_bord = max_index + 1
                        If b_knowFactor = True Then
                            factor_2_bord = knowFactor
                        Else
                            MEGAFindBorders = False
                            Exit Function
                        End If

                        factor_1_bord = min_factor2 - 1
                    ElseIf (needFindIndex_2 = True Or needFindIndex_1 = True) And (needFindFactor_2 = True Or needFindFactor_1 = True) Then
                        index_2_bord = dataPoints(j - 1, 0)
                        index_1_bord = max_index + 1
                        factor_2_bord = dataPoints(j - 1, 1)
                        factor_1_bord = min_factor2 - 1
                        b_need_alpha_up_i = False
                        b_need_alpha_inside_i = True
                        b_need_alpha_down_i = False
                        b_need_alpha_up_f = True
                        b_need_alpha_inside_f = False
                        b_need_alpha_down_f = False

                    End If
                    'Сортируем полученные бордеры


                    If index_2_bord > index_1_bord Then
                        Dim temp As Double
                        temp = index_1_bord
                        index_1_bord = index_2_bord
                        index_2_bord = temp
                    End If
                    If factor_2_bord > factor_1_bord Then
                        Dim temp As Double
                        temp = factor_1_bord
                        factor_1_bord = factor_2_bord
                        factor_2_bord = temp
                    End If

                    ' Each of these loops runs once with value 1. Those values are passed as the
                    ' four equal_* flags, so every bound is inclusive.
                    For steps_i_index_1 = 1 To 1 'пробегаем по графу index_1
                        For steps_j_index_1 = 1 To 1 'пробегаем по графу index_1
                            For steps_i_factor_2 = 1 To 1 'пробегаем по графу factor_2
                                For steps_j_factor_2 = 1 To 1 'пробегаем по графу factor_2
                                    ' beta_i is scored only when the index is not known, and
                                    ' beta_f only when the factor is not known.
                                    res = checkConditions_test(numRows, index_2_bord, index_1_bord, factor_2_bord, factor_1_bord, steps_i_index_1, steps_j_index_1, steps_i_factor_2, steps_j_factor_2, alpha, beta, alpha_down_i_t, b_need_alpha_down_i, alpha_inside_i_t, b_need_alpha_inside_i, alpha_up_i_t, b_need_alpha_up_i, alpha_down_f_t, b_need_alpha_down_f, alpha_inside_f_t, b_need_alpha_inside_f, alpha_up_f_t, b_need_alpha_up_f, beta_i_t, b_knowIndex = False, beta_f_t, b_knowFactor = False)
                                    ' Failing candidates score -1 and quality starts at -1, so
                                    ' only passing candidates are kept. The strict > keeps the
                                    ' first of equal scores, and only the requested shares and
                                    ' betas are copied out.
                                    If res > quality Then
                                        quality = res
                                        If b_need_alpha_down_i = True Then
                                            alpha_down_i = alpha_down_i_t
                                        End If

                                        If b_need_alpha_inside_i = True Then
                                            alpha_inside_i = alpha_inside_i_t
                                        End If

                                        If b_need_alpha_up_i = True Then
                                            alpha_up_i = alpha_up_i_t
                                        End If

                                        If b_need_alpha_down_f = True Then
                                            alpha_down_f = alpha_down_f_t
                                        End If
                                        If b_need_alpha_inside_f = True Then
                                            alpha_inside_f = alpha_inside_f_t
                                        End If
                                        If b_need_alpha_up_f = True Then
                                            alpha_up_f = alpha_up_f_t
                                        End If
                                        If b_knowIndex = False Then
                                            beta_i = beta_i_t
                                        End If
                                        If b_knowFactor = False Then
                                            beta_f = beta_f_t
                                        End If

                                        index_2 = index_2_bord
                                        index_1 = index_1_bord
                                        factor_2 = factor_2_bord
                                        factor_1 = factor_1_bord
                                    End If

                                Next
                            Next
                        Next
                    Next
                End If
            Next
        Next
        ' For each one-sided search, a row value left in the unsearched slot is moved into the
        ' searched slot, and the unsearched slot becomes NO_VALUE. Comparing with the placeholder
        ' tells a row value apart from the beyond-data side.
        If needFindIndex_2 = True And needFindIndex_1 = False Then
            If index_1 < max_index + 1 Then
                index_2 = index_1
                index_1 = NO_VALUE
            End If
        End If
        If needFindIndex_2 = False And needFindIndex_1 = True Then
            If index_2 < max_index + 1 Then
                index_1 = index_2
                index_2 = NO_VALUE
            End If
        End If
        If needFindFactor_2 = True And needFindFactor_1 = False Then
            If factor_1 > min_factor2 - 1 Then
                factor_2 = factor_1
                factor_1 = NO_VALUE
            End If
        End If
        If needFindFactor_2 = False And needFindFactor_1 = True Then
            If factor_2 > min_factor2 - 1 Then
                factor_1 = factor_2
                factor_2 = NO_VALUE
            End If
        End If
        ' Any border outside the data range, including the beyond-data placeholders, becomes
        ' NO_VALUE. Example: with factors from 1 to 9, factor_2 = 0 (min_factor2 - 1) is cleared.
        If factor_2 < min_factor2 Or factor_2 > max_factor Then
            factor_2 = NO_VALUE
        End If
        If factor_1 < min_factor2 Or factor_1 > max_factor Then
            factor_1 = NO_VALUE
        End If
        If index_2 < min_index2 Or index_2 > max_index Then
            index_2 = NO_VALUE
        End If
        If index_1 < min_index2 Or index_1 > max_index Then
            index_1 = NO_VALUE
        End If

        ' The same flags undo the initial negation, so dataPoints gets back its original signs and
        ' each searched border is negated into the original space.
        If NeedReverseData(needFindIndex_2, needFindIndex_1, "index") = True Then
            For i = 1 To numRows
                dataPoints(i - 1, 0) = (-1) * dataPoints(i - 1, 0)
            Next
            If needFindIndex_2 = True Then
                index_2 = (-1) * index_2
            End If
            If needFindIndex_1 = True Then
                index_1 = (-1) * index_1
            End If
        End If
        If NeedReverseData(needFindFactor_2, needFindFactor_1, "factor") = True Then
            For i = 1 To numRows
                dataPoints(i - 1, 1) = (-1) * dataPoints(i - 1, 1)
            Next
            If needFindFactor_2 = True Then
                factor_2 = (-1) * factor_2
            End If
            If needFindFactor_1 = True Then
                factor_1 = (-1) * factor_1
            End If
        End If
        ' False when no candidate passed every check.
        If quality = (-1) Then
            MEGAFindBorders = False
        Else
            MEGAFindBorders = True
        End If
    End Function
    ''' <summary>
    ''' Returns True when only one border of a column is searched and it is the side the search
    ''' cannot reach directly: the upper (second) border for the index, the lower (first) for the
    ''' factor. Both or neither searched, or any other i_or_f string, give False. Example: (False,
    ''' True, "index") gives True.
    ''' </summary>
    Function NeedReverseData(ByVal downBorder As Boolean, ByVal upBorder As Boolean, ByVal i_or_f As String) As Boolean
        Dim b_need_reverse As Boolean = False
        If downBorder = True And upBorder = True Then
            b_need_reverse = False
        ElseIf i_or_f = "index" Then
            If upBorder = True Then
                b_need_reverse = True
            End If
        ElseIf i_or_f = "factor" Then
            If downBorder = True Then
                b_need_reverse = True
            End If
        End If
        NeedReverseData = b_need_reverse
    End Function
End Module
