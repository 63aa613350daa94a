' Searches a shared two-column table, dataPoints, for threshold borders that split its rows, and
' writes each accepted score to an Excel worksheet. checkConditions scores a single cut and
' checkConditions_2in1 scores a band between two cuts; each rates how many rows meet a known
' border on the other column. findBorderMethod1 and findBorderMethod_2in1 scan the candidates in
' one column. findAllBordersMethod1 and findAllBordersMethod_2in1 score both columns for each row
' and keep the best geometric mean of the two scores. findBorder_NEW_test negates chosen columns
' before searching, so the same greater-than tests look in the opposite direction, and it undoes
' each negation before returning. The rest of the file selects among three sets of bad-cell ranges
' and ignore flags by an ID from 1 to 3, and counts the rows and columns of multi-area Excel
' ranges.
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop.Excel
Imports System.Math

Partial Module compute

#Region "FindBorders"

    '=========================================================================================================================================
    '=========================================================================================================================================
    Public Function findBorder_NEW_test(ByVal method As Long, ByVal alpha As Double, ByVal beta As Double, _
                                        ByVal useInCompute As Long, ByVal noUseInCompute As Long, _
                                        ByVal numRows As Long, ByVal numColumns As Long, _
                                        ByRef quality As Double, ByRef quality_1 As Double, ByRef quality_2 As Double, _
                                        ByRef border_1 As Double, ByRef border_2 As Double, _
                                        ByRef sheet As Excel.Worksheet, ByRef row As Long, ByVal column As Long, _
                                        ByRef new_alpha_1 As Double, ByRef new_alpha_2 As Double, _
                                        ByRef new_beta_1 As Double, ByRef new_beta_2 As Double, _
                                        ByVal mirrorData As Boolean, _
                                        ByVal needFindIndexBorder As Integer, ByVal needFindFactorBorder As Integer, _
                                        ByRef new_alpha_1_down As Double, ByRef new_alpha_1_inside As Double, ByRef new_alpha_1_up As Double, ByRef border_1_1 As Double, ByRef border_1_2 As Double, _
                                        ByRef border_2_1 As Double, ByRef border_2_2 As Double, _
                                        ByVal TimeOfBeginOfCompute As DateTime) As Boolean
        Dim num As Long
        Dim useInComputeTest As Long
        Dim noUseInComputeTest As Long
        ' These are fixed column indices into dataPoints for this search: column 0 is the index
        ' side and column 1 is the factor side. They do not depend on the useInCompute and
        ' noUseInCompute arguments.
        useInComputeTest = 0
        noUseInComputeTest = 1

        Dim indexBorder_1 As Long
        Dim quality_Best As Double
        Dim numberOfScale As Integer

        Dim border_2_1_current As Double
        Dim border_2_2_current As Double

        ' Both borders are searched together when neither flag is 2. An index flag of 0 or a
        ' factor flag of 1 asks for the flipped direction of that column. A flag of 2 means that
        ' border is not searched at all.
        If ((needFindIndexBorder <> 2) And (needFindFactorBorder <> 2)) Then
            If (needFindIndexBorder = 0) Then
                For num = 1 To numRows Step 1
                    ' Negating a column reverses the strict greater-than and at-most tests in
                    ' checkConditions, so the same scan finds a border on the other side. For
                    ' example, 2 and 5 become -2 and -5, and the rows above the candidate -5 are
                    ' the ones that were originally below 5.
                    dataPoints(num - 1, useInComputeTest) = -1 * dataPoints(num - 1, useInComputeTest)
                Next num
            End If 'если определяется индексная граница, но нужно изменить знак в dataPoints по используемому (так что после этого изменения в dataPoints будет no_use)
            If (needFindFactorBorder = 1) Then
                For num = 1 To numRows Step 1
                    dataPoints(num - 1, noUseInComputeTest) = -1 * dataPoints(num - 1, noUseInComputeTest)
                Next num
            End If

            ' Each row's pair of values is tried as the two borders. mirrorData is passed as
            ' False, so any value checkConditions writes to the sheet keeps the sign of a flipped
            ' column.
            If (findAllBordersMethod1(method, alpha, beta, 0, 1, _
                                numRows, 2, quality, quality_1, quality_2, border_1, border_2, sheet, _
                                row, column, new_alpha_1, new_alpha_2, new_beta_1, new_beta_2, False) = False) Then
                ' The negated columns get their signs back before leaving, as on success.
                If (needFindIndexBorder = 0) Then
                    For num = 1 To numRows Step 1
                        dataPoints(num - 1, useInComputeTest) = -1 * dataPoints(num - 1, useInComputeTest)
                    Next num
                End If
                If (needFindFactorBorder = 1) Then
                    For num = 1 To numRows Step 1
                        dataPoints(num - 1, noUseInComputeTest) = -1 * dataPoints(num - 1, noUseInComputeTest)
                    Next num
                End If
                ' On failure the ByRef border slots border_1_1 to border_2_2 are left exactly as
                ' passed in.
                Return False
            End If

            If (needFindIndexBorder = 0) Then ' если определяется и изменяется индексная граница
                ' The border was read from the negated column, so negating it again returns it to
                ' the original scale (for example -5 back to 5). The flipped-side result is kept
                ' in border_1_1.
                border_1 = -1 * border_1
                border_1_1 = border_1
                For num = 1 To numRows Step 1
                    dataPoints(num - 1, useInComputeTest) = -1 * dataPoints(num - 1, useInComputeTest)
                Next num
            Else
                ' An unflipped index border goes to border_1_2, so the slot that is filled tells
                ' the caller which direction was searched.
                border_1_2 = border_1
            End If

            If (needFindFactorBorder = 1) Then ' если определяется и изменяется факторная граница
                border_2 = -1 * border_2
                ' For the factor side the roles are reversed: a flipped result lands in border_2_2
                ' and an unflipped one in border_2_1.
                border_2_2 = border_2
                For num = 1 To numRows Step 1
                    dataPoints(num - 1, noUseInComputeTest) = -1 * dataPoints(num - 1, noUseInComputeTest)
                Next num
            Else
                ' The slots that are not filled keep whatever the caller passed in.
                border_2_1 = border_2
            End If

            Return True 'конец обработки и ничего дальше не делаем
        End If

        ' With both flags at 2 nothing is searched, and every ByRef output is returned unchanged.
        If ((needFindIndexBorder = 2) And (needFindFactorBorder = 2)) Then
            Return True 'делаем выход, нам ведь ничего не надо обрабатывать
        End If


        '-------------------------------------
        If (needFindIndexBorder = 0) Then
            ' From here on exactly one flag is 2. Each negation in this block is paired with
            ' another one in the block after it, so dataPoints ends up with its starting signs.
            For num = 1 To numRows Step 1
                dataPoints(num - 1, useInComputeTest) = -1 * dataPoints(num - 1, useInComputeTest)
            Next num
        End If
        If (needFindFactorBorder = 1) Then
            For num = 1 To numRows Step 1
                dataPoints(num - 1, noUseInComputeTest) = -1 * dataPoints(num - 1, noUseInComputeTest)
            Next num
        End If

        quality_Best = -1
        If (needFindIndexBorder <> 2) Then 'если определяется индексная граница, то пусть и меняет useInCompute и noUseInCompute
            numberOfScale = 0
            indexBorder_1 = useInCompute
            useInCompute = noUseInCompute
            noUseInCompute = indexBorder_1
        End If
        If (needFindFactorBorder <> 2) Then 'если определяется факторная граница
            numberOfScale = 1
        End If

        '-------------------------------------
        If (needFindIndexBorder = 0) Then
            For num = 1 To numRows Step 1
                dataPoints(num - 1, useInComputeTest) = -1 * dataPoints(num - 1, useInComputeTest)
            Next num
        End If
        ' Together with the negation above, this second flip restores the factor column's original
        ' signs.
        If (needFindFactorBorder = 1) Then
            ' The stored factor pair is negated as a pair. For example, 3 and 5 become -3 and -5,
            ' and when the index flag is 2 the adjustment further down then moves -5 into
            ' border_2_1 and zeroes border_2_2.
            border_2_1 = -1 * border_2_1
            border_2_2 = -1 * border_2_2
            'в dataPoints конечно же мы его вернем в прежний вид (устанавливаем те же знаки, что были и изначально (перед обработкой))
            For num = 1 To numRows Step 1
                dataPoints(num - 1, noUseInComputeTest) = -1 * dataPoints(num - 1, noUseInComputeTest)
            Next num
        End If

        ' When the index border is searched (so the factor flag is 2), the index pair and the
        ' factor pair swap places: border_1_1 with border_2_1, and border_1_2 with border_2_2.
        If (needFindIndexBorder <> 2) Then
            border_2_1_current = border_2_1
            border_2_2_current = border_2_2
            border_2_1 = border_1_1
            border_2_2 = border_1_2
            border_1_1 = border_2_1_current
            border_1_2 = border_2_2_current 'теперь меняем и границы
        End If

        ' When the index flag is 2, only the two index slots trade values with each other.
        If (needFindIndexBorder = 2) Then
            border_2_1_current = border_1_1
            border_1_1 = border_1_2
            border_1_2 = border_2_1_current
        End If

        ' When the factor flag is 2, the two factor slots trade values. This runs after the pair
        ' swap above, so it acts on the values just moved in from the index pair.
        If (needFindFactorBorder = 2) Then
            border_2_1_current = border_2_1
            border_2_1 = border_2_2
            border_2_2 = border_2_1_current
        End If

        ' With index flag 2 and factor flag 1, the already negated border_2_2 moves into
        ' border_2_1 and border_2_2 is cleared to 0.
        If (needFindIndexBorder = 2) And (needFindFactorBorder = 1) Then
            border_2_1 = border_2_2
            border_2_2 = 0
        End If
        ' Trace for index flag 0 and factor flag 2, starting from a, b, c, d in border_1_1,
        ' border_1_2, border_2_1, border_2_2. The pair swap gives c, d, a, b. The factor swap
        ' gives c, d, b, a. This step then leaves 0, -c, b, a.
        If (needFindFactorBorder = 2) And (needFindIndexBorder = 0) Then
            border_1_2 = -1 * border_1_1
            border_1_1 = 0
        End If


        ' quality_Best is never assigned after its initial -1 on the single-flag path, so that
        ' path reports False once it has rearranged the border slots.
        If (quality_Best <> -1) Then
            Return True
        Else
            Return False
        End If

    End Function
    '=========================================================================================================================================
    '=========================================================================================================================================



    '=========================================================================================================================================
    '=========================================================================================================================================
    Public Function findBorderMethod1(ByVal method As Long, ByVal alpha As Double, ByVal beta As Double, ByVal useInCompute As Long, ByVal noUseInCompute As Long, _
                                      ByVal numRows As Long, ByVal numColumns As Long, ByVal knownBorder As Double, ByRef quality As Double, _
                                      ByRef sheet As Excel.Worksheet, ByRef row As Long, ByVal column As Long, ByRef alpha_out As Double, ByRef beta_out As Double, _
                                      ByVal mirrorData As Boolean) As Double
        'при вызове функции, если mirrordata = 1, то функцию ПРЕЖДЕ необходимо вызвать с mirrordata = 0 
        'для того, чтобы в dataPoints были введены используемые в вычислении данные. И уже после первого вызова ВЕРНУВШЕГОСЯ найденного значения,
        'значение mirrordata меняется на 1
        Dim i As Long
        ' Tries every row's useInCompute value as a single cut against knownBorder and returns the
        ' candidate with the highest checkConditions score, or -1 if none passes. The winning
        ' score goes to quality, and its alpha and beta shares go to alpha_out and beta_out.
        Dim bestBorder As Double
        Dim alpha_out_small, alpha_inside, alpha_up, new_beta As Double

        Dim bestQuality, currQuality As Double
        ' Starting at -0.5 lets any passing score, even 0, win, while the -1 failure result from
        ' checkConditions never can.
        bestQuality = -0.5
        bestBorder = -1

        If (mirrorData = True) Then
            For i = 1 To numRows Step 1
                dataPoints(i - 1, useInCompute) = -1 * dataPoints(i - 1, useInCompute)
            Next
            ' The -1 sentinel is flipped to 1 along with the data, so if no candidate passes, the
            ' flip after the loop turns it back to -1. A genuine border value of exactly -1
            ' therefore reads the same as "no border found".
            bestBorder = -1 * bestBorder
        End If
        For i = 1 To numRows Step 1
            ' checkConditions writes every passing candidate to the sheet and advances row, so the
            ' log grows with each call, including the second call made for method 2.
            currQuality = checkConditions(i, useInCompute, noUseInCompute, numRows, numColumns, method, knownBorder, alpha, beta, _
                                          sheet, row, column, alpha_out_small, new_beta, mirrorData)

            ' Method 2 also scores the same candidate under rule 3, which counts the candidate row
            ' itself. The higher of the two scores wins, and it carries its own alpha and beta
            ' shares with it.
            If (method = 2) Then
                Dim tempQ As Double
                tempQ = checkConditions(i, useInCompute, noUseInCompute, numRows, numColumns, method + 1, knownBorder, alpha, beta, _
                                              sheet, row, column, alpha_inside, alpha_up, mirrorData)
                If (tempQ > currQuality) Then
                    currQuality = tempQ
                    alpha_out_small = alpha_inside
                    new_beta = alpha_up
                End If
            End If

            ' The comparison is strict, so among equal scores the earliest row is kept.
            If (currQuality > bestQuality) Then
                ' When mirrorData is True this value is the negated one; the flip after the loop
                ' restores its sign.
                bestBorder = dataPoints(i - 1, useInCompute)
                bestQuality = currQuality
                alpha_out = alpha_out_small
                beta_out = new_beta
            End If

        Next i

        If (mirrorData = True) Then
            For i = 1 To numRows Step 1
                dataPoints(i - 1, useInCompute) = -1 * dataPoints(i - 1, useInCompute)
            Next
            bestBorder = -1 * bestBorder
        End If

        ' A failed search reports quality 0 and leaves alpha_out and beta_out untouched.
        If (bestBorder = -1) Then
            findBorderMethod1 = -1
            quality = 0
        Else
            findBorderMethod1 = bestBorder
            quality = bestQuality
        End If

    End Function
    '=========================================================================================================================================
    '=========================================================================================================================================


    '=========================================================================================================================================
    '=========================================================================================================================================

    Public Function findAllBordersMethod_2in1(ByVal method As Long, ByVal alpha As Double, ByVal beta As Double, _
                                    ByVal useInCompute As Long, ByVal noUseInCompute As Long, _
                                    ByVal numRows As Long, ByVal numColumns As Long, _
                                    ByRef quality As Double, ByRef quality_1 As Double, ByRef quality_2 As Double, _
                                    ByRef border_1 As Double, ByRef border_2 As Double, _
                                    ByRef sheet As Excel.Worksheet, ByRef row As Long, ByVal column As Long, _
                                    ByRef new_alpha_1 As Double, ByRef new_alpha_2 As Double, _
                                    ByRef new_beta_1 As Double, ByRef new_beta_2 As Double, _
                                    ByVal mirrorData As Boolean, _
                                    ByVal one_or_both_i As Integer, ByVal one_or_both_f As Integer) As Boolean

        ' Takes every ordered pair of distinct rows (i, j) and scores the useInCompute side and
        ' the noUseInCompute side. Each side uses a single cut when its flag is 1, or otherwise a
        ' band between rows i and j. The two scores are combined by geometric mean and the best
        ' pair is kept. Returns True when some pair passes on both sides.
        Dim i As Long
        Dim j As Long

        Dim known_border As Double
        Dim alpha_out_small, alpha_inside, alpha_up, new_beta As Double
        Dim alpha_out_small_2, alpha_inside_2, alpha_up_2, new_beta_2_local As Double
        Dim alpha_down_i, alpha_inside_i, alpha_up_i, beta_i As Double
        Dim alpha_down_f, alpha_inside_f, alpha_up_f, beta_f As Double

        Dim bestQuality, currQuality_1, currQuality_2, tempQ_1, tempQ_2 As Double
        ' The -1 values act as not-found markers that are tested after the loops. bestQuality
        ' starts at -0.5 so that a combined score of 0 can still win.
        bestQuality = -0.5
        border_1 = -1
        border_2 = -1
        quality_1 = -1
        quality_2 = -1

        For i = 1 To numRows Step 1
            ' Each unordered pair is visited twice, as (i, j) and (j, i). checkConditions_2in1
            ' sorts the two edges, so both orders score the same band. When both flags are 1, j is
            ' not used at all and the same scores repeat for every j.
            For j = 1 To numRows Step 1
                If (i <> j) Then
                    If (one_or_both_i = 1) Then
                        ' In single-cut mode, row i's useInCompute value is the cut and its
                        ' noUseInCompute value is the known border. The band-only outputs are set
                        ' to -1 as placeholders.
                        currQuality_1 = checkConditions(i, useInCompute, noUseInCompute, numRows, numColumns, method, dataPoints(i - 1, noUseInCompute), _
                                          alpha, beta, sheet, row, column, alpha_inside, new_beta, mirrorData)
                        alpha_down_i = -1
                        alpha_inside_i = alpha_inside
                        alpha_up_i = -1
                        beta_i = new_beta
                    Else
                        ' In band mode the known border still comes from row i. Mode 1 asks
                        ' checkConditions_2in1 for the hit rate inside the band.
                        known_border = dataPoints(i - 1, noUseInCompute)
                        currQuality_1 = checkConditions_2in1(i, j, useInCompute, noUseInCompute, numRows, numColumns, method, known_border, _
                                                             alpha, beta, sheet, row, column, _
                                                             alpha_out_small, alpha_inside, alpha_up, new_beta, 1)
                        beta_i = new_beta
                        alpha_down_i = alpha_out_small
                        alpha_inside_i = alpha_inside
                        alpha_up_i = alpha_up
                    End If
                    ' Method 2 also tries rule 3, which drops the band's edge rows or counts the
                    ' cut row. The better result replaces the first along with all of its shares.
                    If (method = 2) Then
                        If (one_or_both_i = 1) Then
                            tempQ_1 = checkConditions(i, useInCompute, noUseInCompute, numRows, numColumns, method + 1, dataPoints(i - 1, noUseInCompute), _
                                                         alpha, beta, sheet, row, column, alpha_inside_2, new_beta_2_local, mirrorData)
                            alpha_out_small_2 = -1
                            alpha_up_2 = -1
                        Else
                            known_border = dataPoints(i - 1, noUseInCompute)
                            tempQ_1 = checkConditions_2in1(i, j, useInCompute, noUseInCompute, numRows, numColumns, method + 1, known_border, _
                                                         alpha, beta, sheet, row, column, _
                                                         alpha_out_small_2, alpha_inside_2, alpha_up_2, new_beta_2_local, 1)
                        End If
                        If (tempQ_1 > currQuality_1) Then
                            currQuality_1 = tempQ_1
                            alpha_down_i = alpha_out_small_2
                            alpha_inside_i = alpha_inside_2
                            alpha_up_i = alpha_up_2
                            beta_i = new_beta_2_local
                        End If
                    End If
                    ' In single-cut mode the factor side swaps the columns: row i's noUseInCompute
                    ' value becomes the cut and its useInCompute value becomes the known border.
                    If (one_or_both_f = 1) Then
                        currQuality_2 = checkConditions(i, noUseInCompute, useInCompute, numRows, numColumns, method, dataPoints(i - 1, useInCompute), _
                                          alpha, beta, sheet, row, column, alpha_inside, new_beta, mirrorData)
                        alpha_down_f = -1
                        alpha_inside_f = alpha_inside
                        alpha_up_f = -1
                        beta_f = new_beta
                    Else
                        known_border = dataPoints(i - 1, noUseInCompute)
                        ' Unlike the single-cut branch, this call keeps the column order, so the
                        ' known border is a noUseInCompute value; mode 2 selects the hit rate
                        ' outside the band.
                        currQuality_2 = checkConditions_2in1(i, j, useInCompute, noUseInCompute, numRows, numColumns, method, known_border, _
                                                            alpha, beta, sheet, row, column, _
                                                            alpha_out_small, alpha_inside, alpha_up, new_beta, 2)
                        beta_f = new_beta
                        alpha_down_f = alpha_out_small
                        alpha_inside_f = alpha_inside
                        alpha_up_f = alpha_up
                    End If
                    If (method = 2) Then
                        If (one_or_both_f = 1) Then
                            tempQ_2 = checkConditions(i, noUseInCompute, useInCompute, numRows, numColumns, method + 1, dataPoints(i - 1, useInCompute), _
                                                            alpha, beta, sheet, row, column, alpha_inside_2, new_beta_2_local, mirrorData)
                            alpha_out_small_2 = -1
                            alpha_up_2 = -1
                        Else
                            known_border = dataPoints(i - 1, noUseInCompute)
                            tempQ_2 = checkConditions_2in1(i, j, useInCompute, noUseInCompute, numRows, numColumns, method + 1, known_border, _
                                                         alpha, beta, sheet, row, column, _
                                                         alpha_out_small_2, alpha_inside_2, alpha_up_2, new_beta_2_local, 2)
                        End If
                        If (tempQ_2 > currQuality_2) Then
                            currQuality_2 = tempQ_2
                            alpha_down_f = alpha_out_small_2
                            alpha_inside_f = alpha_inside_2
                            alpha_up_f = alpha_up_2
                            beta_f = new_beta_2_local
                        End If
                    End If
                    ' A side that fails returns -1 and rules the pair out. Otherwise the scores
                    ' combine as a geometric mean; for example, 0.64 and 0.25 give sqrt(0.16) =
                    ' 0.4.
                    If (currQuality_1 <> -1) And (currQuality_2 <> -1) Then
                        If (Math.Sqrt(currQuality_1 * currQuality_2) > bestQuality) Then
                            bestQuality = Math.Sqrt(currQuality_1 * currQuality_2)
                            ' Only row i's two values are recorded, even in band mode, so row j's
                            ' edge is not returned from here.
                            border_1 = dataPoints(i - 1, useInCompute)
                            border_2 = dataPoints(i - 1, noUseInCompute)
                            quality_1 = currQuality_1
                            quality_2 = currQuality_2
                            ' Only the inside alpha share and the beta share reach the caller; the
                            ' up and down shares computed above are not passed out.
                            new_alpha_1 = alpha_inside_i
                            new_alpha_2 = alpha_inside_f
                            new_beta_1 = beta_i
                            new_beta_2 = beta_f
                        End If
                    End If
                End If
            Next
        Next
        ' If either border is still -1, no pair passed. A genuine value of -1 would read the same
        ' way.
        If (border_1 = -1) Or (border_2 = -1) Then
            findAllBordersMethod_2in1 = False
            quality = 0
        Else
            findAllBordersMethod_2in1 = True
            quality = bestQuality
        End If
    End Function
    '=========================================================================================================================================
    '=========================================================================================================================================

    '=========================================================================================================================================
    '=========================================================================================================================================
    Public Function findBorderMethod_2in1(ByVal method As Long, ByVal alpha As Double, ByVal beta As Double, _
                                          ByVal useInCompute As Long, ByVal noUseInCompute As Long, ByVal numRows As Long, ByVal numColumns As Long, _
                                          ByVal knownBorder As Double, ByRef quality As Double, _
                                          ByRef sheet As Excel.Worksheet, ByRef row As Long, ByVal column As Long, _
                                          ByRef alpha_out_down As Double, ByRef alpha_out_inside As Double, ByRef alpha_out_up As Double, ByRef beta_out As Double, _
                                          ByVal RL_or_EDY As Integer, ByRef border_out_1 As Double, ByRef border_out_2 As Double) As Double
        ' Scores every band between the useInCompute values of two different rows against a fixed
        ' knownBorder and keeps the highest checkConditions_2in1 score. On success it returns 1
        ' with the two edges; otherwise it returns -1.
        Dim num1, num2 As Long
        Dim bestBorder_1, bestBorder_2 As Double
        Dim alpha_out_small, alpha_inside, alpha_up, new_beta As Double
        Dim alpha_out_small_2, alpha_inside_2, alpha_up_2, new_beta_2 As Double

        Dim bestQuality, currQuality, currQuality_2 As Double
        ' The -0.5 starting score lets a zero score win, while a -1 failure never can. Both edges
        ' start at -1 as not-found markers.
        bestQuality = -0.5
        bestBorder_1 = -1
        bestBorder_2 = -1

        For num1 = 1 To numRows Step 1
            ' num2 starts one past num1, so each unordered pair is scored once and a row is never
            ' paired with itself.
            For num2 = num1 + 1 To numRows Step 1
                currQuality = checkConditions_2in1(num1, num2, useInCompute, noUseInCompute, numRows, numColumns, method, knownBorder, alpha, beta, _
                                              sheet, row, column, alpha_out_small, alpha_inside, alpha_up, new_beta, RL_or_EDY)
                ' For method 2, rule 3 (which excludes the edge rows) is tried as well. The better
                ' score brings its own shares and beta with it.
                If (method = 2) Then
                    currQuality_2 = checkConditions_2in1(num1, num2, useInCompute, noUseInCompute, numRows, numColumns, method + 1, knownBorder, alpha, beta, _
                                                  sheet, row, column, alpha_out_small_2, alpha_inside_2, alpha_up_2, new_beta_2, RL_or_EDY)
                    If (currQuality_2 > currQuality) Then
                        currQuality = currQuality_2
                        alpha_out_small = alpha_out_small_2
                        alpha_inside = alpha_inside_2
                        alpha_up = alpha_up_2
                        new_beta = new_beta_2
                    End If
                End If
                ' The comparison is strict, so the first pair reaching a given score is kept.
                If (currQuality > bestQuality) Then
                    ' The larger edge goes into bestBorder_1, matching the upper edge used by
                    ' checkConditions_2in1. For example, the values 2 and 7 are stored as 7 and
                    ' then 2.
                    If (dataPoints(num1 - 1, useInCompute) > dataPoints(num2 - 1, useInCompute)) Then
                        bestBorder_1 = dataPoints(num1 - 1, useInCompute)
                        bestBorder_2 = dataPoints(num2 - 1, useInCompute)
                    Else
                        bestBorder_1 = dataPoints(num2 - 1, useInCompute)
                        bestBorder_2 = dataPoints(num1 - 1, useInCompute)
                    End If
                    bestQuality = currQuality
                    alpha_out_down = alpha_out_small
                    alpha_out_inside = alpha_inside
                    alpha_out_up = alpha_up
                    beta_out = new_beta
                End If
            Next num2
        Next num1

        ' border_out_1 and border_out_2 are written only on success, so after a failure they still
        ' hold the caller's values.
        If (bestBorder_1 = -1) Or (bestBorder_2 = -1) Then
            findBorderMethod_2in1 = -1
            quality = 0
        Else
            findBorderMethod_2in1 = 1
            border_out_1 = bestBorder_1
            border_out_2 = bestBorder_2
            quality = bestQuality
        End If


    End Function
    '=========================================================================================================================================
    '=========================================================================================================================================

    '=========================================================================================================================================
    '=========================================================================================================================================
    Public Function checkConditions_2in1(ByVal num_1 As Long, ByVal num_2 As Long, _
                                         ByVal useInCompute As Long, ByVal noUseInCompute As Long, _
                                         ByVal numRows As Long, ByVal numColumns As Long, _
                                         ByVal test_border As Double, _
                                         ByVal knownBorder As Double, ByVal alpha As Double, ByVal beta As Double, _
                                         ByRef sheet As Excel.Worksheet, ByRef row As Long, ByVal column As Long, _
                                         ByRef alpha_down As Double, ByRef alpha_inside As Double, ByRef alpha_up As Double, ByRef beta_out As Double, _
                                         ByVal RL_or_EDY As Integer) As Double

        ' Scores the band between the useInCompute values of rows num_1 and num_2. It counts rows
        ' above, inside (inclusive) and below the band, and rows whose noUseInCompute value is at
        ' most knownBorder. It returns -1 when the counts break the alpha or beta limits.
        ' test_border carries the method number (1, 2 or 3); RL_or_EDY chooses the inside (1) or
        ' outside (2) hit rate.
        Dim num As Long
        Dim oasoc_number_left, oasoc_number_inside, oasoc_number_right As Long
        Dim bns_number_useInCompute, bns_number_noUseInCompute As Long
        Dim border, border_most_left, border_most_right As Double
        Dim test_major_index_min As Double

        oasoc_number_inside = 0
        oasoc_number_right = 0
        oasoc_number_left = 0
        bns_number_noUseInCompute = 0
        bns_number_useInCompute = 0

        ' знаки в dataPoints правильные т.к. в эту функцию передаем изначальные данные

        border = knownBorder
        ' In this function "left" names the larger edge and "right" the smaller one. For example,
        ' the values 2 and 4 give border_most_left 4 and border_most_right 2.
        If (dataPoints(num_1 - 1, useInCompute) > dataPoints(num_2 - 1, useInCompute)) Then
            border_most_left = dataPoints(num_1 - 1, useInCompute)
            border_most_right = dataPoints(num_2 - 1, useInCompute)
        Else
            border_most_right = dataPoints(num_1 - 1, useInCompute)
            border_most_left = dataPoints(num_2 - 1, useInCompute)
        End If

        Dim test_factor_max As Double

        ' The minimum and maximum of both columns are seeded from row 0, and the loop below then
        ' checks every row, row 0 included.
        test_factor_max = dataPoints(0, noUseInCompute)

        Dim test_factor_index As Double

        test_factor_index = dataPoints(0, noUseInCompute)
        Dim test_major_index_max As Double

        test_major_index_max = dataPoints(0, useInCompute)

        test_major_index_min = dataPoints(0, useInCompute)

        For num = 1 To numRows Step 1
            If (test_factor_max < dataPoints(num - 1, noUseInCompute)) Then
                test_factor_max = dataPoints(num - 1, noUseInCompute)
            End If
            If (test_factor_index > dataPoints(num - 1, noUseInCompute)) Then
                test_factor_index = dataPoints(num - 1, noUseInCompute)
            End If
            If (test_major_index_max < dataPoints(num - 1, useInCompute)) Then
                test_major_index_max = dataPoints(num - 1, useInCompute)
            End If
            If (test_major_index_min > dataPoints(num - 1, useInCompute)) Then
                test_major_index_min = dataPoints(num - 1, useInCompute)
            End If

            ' Every row lands in exactly one group: above the upper edge, inside the band
            ' including both edges, or below the lower edge. For use values 1 to 5 with edges 4
            ' and 2, the counts are 1, 3 and 1.
            If (border_most_left < dataPoints(num - 1, useInCompute)) Then
                oasoc_number_left = oasoc_number_left + 1
            Else
                If (border_most_right <= dataPoints(num - 1, useInCompute)) And (dataPoints(num - 1, useInCompute) <= border_most_left) Then
                    oasoc_number_inside = oasoc_number_inside + 1
                    ' An inside hit is a band row whose noUseInCompute value is at most the known
                    ' border.
                    If (border >= dataPoints(num - 1, noUseInCompute)) Then
                        bns_number_useInCompute = bns_number_useInCompute + 1
                    End If
                Else
                    If (dataPoints(num - 1, useInCompute) < border_most_right) Then
                        oasoc_number_right = oasoc_number_right + 1
                    End If
                End If
            End If

            ' This counts hits over all rows, so hits outside the band are this total minus the
            ' inside hits.
            If (border >= dataPoints(num - 1, noUseInCompute)) Then
                bns_number_noUseInCompute = bns_number_noUseInCompute + 1
            End If
        Next


        ' Rule 3 moves the two edge rows out of the band, one to each side, and drops their hits.
        ' The counts 1, 3, 1 become 2, 1, 2.
        If (test_border = 3) Then
            oasoc_number_left = oasoc_number_left + 1
            oasoc_number_right = oasoc_number_right + 1
            oasoc_number_inside = oasoc_number_inside - 2
            If (border >= dataPoints(num_1 - 1, noUseInCompute)) Then
                bns_number_useInCompute = bns_number_useInCompute - 1
            End If
            If (border >= dataPoints(num_2 - 1, noUseInCompute)) Then
                bns_number_useInCompute = bns_number_useInCompute - 1
            End If
        End If

        ' If no row meets the known border at all, the band is rejected whatever its split.
        If (bns_number_noUseInCompute = 0) Then
            checkConditions_2in1 = -1
        Else
            ' Every segment must hold at least an alpha share of the rows. With alpha above 0,
            ' each segment that passes has at least one row, so the divisions below have nonzero
            ' divisors.
            If ((oasoc_number_left / numRows) < alpha) Or _
                ((oasoc_number_inside / numRows) < alpha) Or _
                ((oasoc_number_right / numRows) < alpha) Then
                checkConditions_2in1 = -1
            Else
                ' Mode 1 checks the inside hit rate against beta; mode 2 checks the hit rate over
                ' the rows outside the band. Any other RL_or_EDY passes this test but assigns no
                ' score, so the function returns 0.
                If (((RL_or_EDY = 1) AndAlso ((bns_number_useInCompute / oasoc_number_inside) < beta)) _
                    OrElse ((RL_or_EDY = 2) AndAlso (((bns_number_noUseInCompute - bns_number_useInCompute) / (oasoc_number_left + oasoc_number_right)) < beta))) Then
                    checkConditions_2in1 = -1
                Else
                    ' Example with use values 1 to 5, noUse values 1, 5, 2, 6, 3, edges 4 and 2,
                    ' and known border 3. The inside hits come to 1 of 3 rows, giving 1/3 in mode
                    ' 1. The outside hits come to 3 - 1 = 2 over 2 rows, giving 1 in mode 2.
                    If (test_border = 1) Then
                        If (RL_or_EDY = 1) Then
                            checkConditions_2in1 = bns_number_useInCompute / oasoc_number_inside
                        ElseIf (RL_or_EDY = 2) Then
                            checkConditions_2in1 = (bns_number_noUseInCompute - bns_number_useInCompute) / (oasoc_number_left + oasoc_number_right)
                        End If
                    Else
                        If (RL_or_EDY = 1) Then
                            ' The inside rate is weighted by where the known border sits within
                            ' the noUseInCompute range. In the example, 1/3 × (3 - 1) / (6 - 1) =
                            ' 2/15.
                            checkConditions_2in1 = (bns_number_useInCompute / oasoc_number_inside) * ((border - test_factor_index) / (test_factor_max - test_factor_index))
                        ElseIf (RL_or_EDY = 2) Then
                            ' The two use-range sums contain the same terms, so they cancel. That
                            ' leaves the outside hit count × (factor max - factor min) / (border -
                            ' factor min), which is 2 × 5 / 2 = 5 in the example.
                            checkConditions_2in1 = ((bns_number_noUseInCompute - bns_number_useInCompute) / ((border - test_factor_index) * (test_major_index_max - border_most_left + (border_most_right - test_major_index_min)) / _
                                                                                                        ((test_factor_max - test_factor_index) * (border_most_right - test_major_index_min + (test_major_index_max - border_most_left)))))
                        End If
                    End If

                    ' beta_out is always the unweighted rate of the chosen mode, whichever formula
                    ' produced the score.
                    If (RL_or_EDY = 1) Then
                        beta_out = (bns_number_useInCompute / oasoc_number_inside)
                    ElseIf (RL_or_EDY = 2) Then
                        beta_out = ((bns_number_noUseInCompute - bns_number_useInCompute) / (oasoc_number_left + oasoc_number_right)) 'тут использ объем не учитывается, а остальные значения одинаковы, 
                        'так что не проблема, то что они остаются старые
                    End If

                    ' The shares are reported only for bands that pass. In the example, up, inside
                    ' and down are 1/5, 3/5 and 1/5.
                    alpha_up = oasoc_number_left / numRows
                    alpha_inside = oasoc_number_inside / numRows
                    alpha_down = oasoc_number_right / numRows
                End If
            End If
        End If

    End Function
    '=========================================================================================================================================
    '=========================================================================================================================================

    '=========================================================================================================================================
    '=========================================================================================================================================
    Public Function findAllBordersMethod1(ByVal method As Long, ByVal alpha As Double, ByVal beta As Double, ByVal useInCompute As Long, ByVal noUseInCompute As Long, _
                                    ByVal numRows As Long, ByVal numColumns As Long, ByRef quality As Double, ByRef quality_1 As Double, ByRef quality_2 As Double, _
                                    ByRef border_1 As Double, ByRef border_2 As Double, _
                                    ByRef sheet As Excel.Worksheet, ByRef row As Long, ByVal column As Long, _
                                    ByRef new_alpha_1 As Double, ByRef new_alpha_2 As Double, _
                                    ByRef new_beta_1 As Double, ByRef new_beta_2 As Double, _
                                    ByVal mirrorData As Boolean) As Boolean

        ' For each row, scores its useInCompute value as a cut against its own noUseInCompute
        ' value as the known border, and also the reverse. The best geometric mean of the two
        ' scores is kept. Returns True when some row passes on both sides.
        Dim i As Long
        Dim alpha_out_small, alpha_out_small_2, new_beta, new_beta_2_local As Double
        Dim alpha_out_1_small, alpha_out_2_small, beta_out_1, beta_out_2 As Double

        Dim currQuality_1, currQuality_2 As Double
        Dim tempQuality_1, tempQuality_2 As Double

        Dim bestQuality As Double
        ' The -1 borders mark "not found" for the test after the loop, and -0.5 lets a combined
        ' score of 0 win.
        bestQuality = -0.5
        border_1 = -1
        border_2 = -1
        quality_1 = -1
        quality_2 = -1

        For i = 1 To numRows Step 1
            currQuality_1 = checkConditions(i, useInCompute, noUseInCompute, numRows, numColumns, method, dataPoints(i - 1, noUseInCompute), _
                                          alpha, beta, sheet, row, column, alpha_out_small, new_beta, mirrorData)
            ' These are copied before the reverse side reuses alpha_out_small and new_beta as
            ' outputs; without the copy, the second call would overwrite the first side's shares.
            alpha_out_1_small = alpha_out_small
            beta_out_1 = new_beta
            If (method = 2) Then
                tempQuality_1 = checkConditions(i, useInCompute, noUseInCompute, numRows, numColumns, method + 1, dataPoints(i - 1, noUseInCompute), _
                                              alpha, beta, sheet, row, column, alpha_out_small_2, new_beta_2_local, mirrorData)
                If (tempQuality_1 > currQuality_1) Then
                    currQuality_1 = tempQuality_1
                    alpha_out_1_small = alpha_out_small_2
                    beta_out_1 = new_beta_2_local
                End If
            End If

            ' The columns are swapped, so the cut is in noUseInCompute and row i's useInCompute
            ' value is the known border.
            currQuality_2 = checkConditions(i, noUseInCompute, useInCompute, numRows, numColumns, method, dataPoints(i - 1, useInCompute), _
                                          alpha, beta, sheet, row, column, alpha_out_small, new_beta, mirrorData)
            alpha_out_2_small = alpha_out_small
            beta_out_2 = new_beta
            If (method = 2) Then
                tempQuality_2 = checkConditions(i, noUseInCompute, useInCompute, numRows, numColumns, method + 1, dataPoints(i - 1, useInCompute), _
                                              alpha, beta, sheet, row, column, alpha_out_small_2, new_beta_2_local, mirrorData)
                If (tempQuality_2 > currQuality_2) Then
                    currQuality_2 = tempQuality_2
                    alpha_out_2_small = alpha_out_small_2
                    beta_out_2 = new_beta_2_local
                End If
            End If

            ' Both sides must pass. For example, scores 0.81 and 0.49 combine to 0.63, and a -1 on
            ' either side skips the row.
            If (currQuality_1 <> -1) And (currQuality_2 <> -1) Then
                If (Math.Sqrt(currQuality_1 * currQuality_2) > bestQuality) Then
                    bestQuality = Math.Sqrt(currQuality_1 * currQuality_2)
                    border_1 = dataPoints(i - 1, useInCompute)
                    border_2 = dataPoints(i - 1, noUseInCompute)
                    quality_1 = currQuality_1
                    quality_2 = currQuality_2
                    new_alpha_1 = alpha_out_1_small
                    new_alpha_2 = alpha_out_2_small
                    new_beta_1 = beta_out_1
                    new_beta_2 = beta_out_2
                End If
            End If

        Next

        ' A genuine border of -1 would read the same as "not found".
        If (border_1 = -1) Or (border_2 = -1) Then
            findAllBordersMethod1 = False
            quality = 0
        Else
            findAllBordersMethod1 = True
            quality = bestQuality
        End If

    End Function
    '=========================================================================================================================================
    '=========================================================================================================================================


    '=========================================================================================================================================
    '=========================================================================================================================================
    Public Function checkConditions(ByVal num As Long, ByVal useInCompute As Long, ByVal noUseInCompute As Long, _
                                    ByVal numRows As Long, ByVal numColumns As Long, ByVal test_border As Double, _
                                    ByVal knownBorder As Double, ByVal alpha As Double, ByVal beta As Double, _
                                    ByRef sheet As Excel.Worksheet, ByRef row As Long, ByVal column As Long, _
                                    ByRef alpha_out As Double, ByRef beta_out As Double, ByVal mirrorData As Boolean) As Double

        ' Scores row num's useInCompute value as a single cut. N counts the rows with a strictly
        ' greater useInCompute value, and n_store counts those among them whose noUseInCompute
        ' value is at most knownBorder. It returns -1 when N is 0, when n_store / N is below beta,
        ' or when N / numRows is below alpha; otherwise it logs the score and returns it.
        Dim N, n_store As Long
        Dim number_bns, number_oasoc As Long
        Dim border, border_most, currQuality As Double
        Dim test_major_index_min As Double

        N = 0
        n_store = 0
        number_bns = 0
        number_oasoc = 0
        border = knownBorder '+
        border_most = dataPoints(num - 1, useInCompute) '+
        ' знаки в dataPoints правильные т.к. в эту функцию передаем изначальные данные
        Dim test_border2_decreas As Double
        ' test_border2_decreas ends as the largest noUseInCompute value and test_factor_min as the
        ' smallest; both feed the weighting for rules 2 and 3.
        test_border2_decreas = dataPoints(0, noUseInCompute)
        Dim test_factor_min, test_major_index_decreas As Double
        test_factor_min = dataPoints(0, noUseInCompute)
        test_major_index_decreas = dataPoints(0, useInCompute)
        test_major_index_min = dataPoints(0, useInCompute)
        Dim j As Long

        For j = 1 To numRows Step 1
            If (test_border2_decreas < dataPoints(j - 1, noUseInCompute)) Then
                test_border2_decreas = dataPoints(j - 1, noUseInCompute)
            End If
            If (test_factor_min > dataPoints(j - 1, noUseInCompute)) Then
                test_factor_min = dataPoints(j - 1, noUseInCompute)
            End If
            If (test_major_index_decreas < dataPoints(j - 1, useInCompute)) Then
                test_major_index_decreas = dataPoints(j - 1, useInCompute)
            End If
            If (test_major_index_min > dataPoints(j - 1, useInCompute)) Then
                test_major_index_min = dataPoints(j - 1, useInCompute)
            End If
            ' The comparison is strict, so rows tied with the candidate, and the candidate itself,
            ' are left out. Example: with use values 1 to 4, noUse values 5, 1, 2, 8, candidate
            ' row 2 and knownBorder 2, rows 3 and 4 give N = 2, and only row 3 has a noUse value
            ' within the border, so n_store = 1.
            If (border_most < dataPoints(j - 1, useInCompute)) Then
                If (knownBorder >= dataPoints(j - 1, noUseInCompute)) Then
                    n_store = n_store + 1
                End If
                N = N + 1
            End If
        Next
        ' test_border 3 also counts the candidate row itself, which the strict comparison above
        ' leaves out. It adds to n_store when knownBorder is at least the candidate's own value in
        ' the noUseInCompute column, as for every other row.
        If (test_border = 3) Then
            N = N + 1
            If (border >= dataPoints(num - 1, noUseInCompute)) Then
                n_store = n_store + 1
            End If
        End If
        ' No rows above the cut means there is nothing to rate, for instance when the candidate
        ' holds the column maximum.
        If (N = 0) Then
            checkConditions = -1
        Else
            ' The beta rate is tested before the alpha share, and either failure gives -1. In the
            ' example 1 / 2 = 0.5 and 2 / 4 = 0.5 are compared against the limits.
            If (n_store / N < beta) Then
                checkConditions = -1
            Else
                If ((N / numRows) < alpha) Then
                    checkConditions = -1
                Else
                    If (test_border = 1) Then
                        currQuality = n_store / N
                    Else
                        ' The rate is weighted by (max - min) / (max - knownBorder) of the
                        ' noUseInCompute column. In the example that is 0.5 × 7 / 6 ≈ 0.583.
                        ' Because these are Doubles, a knownBorder equal to the maximum gives a
                        ' zero divisor and an infinite factor, or NaN when the column is constant.
                        currQuality = (n_store / N) * ((test_border2_decreas - test_factor_min) / (test_border2_decreas - border))
                    End If
                    beta_out = n_store / N
                    alpha_out = N / numRows

                    ' Every passing candidate is logged: the score goes in column and the cut in
                    ' column + 1. row is ByRef, so the caller's next entry lands below this one.
                    sheet.Cells(row, column).value = currQuality
                    If (mirrorData = True) Then
                        ' When the data was mirrored, the cut is turned back to its original sign
                        ' before it is written, so the sheet shows unflipped values.
                        border_most = -1 * border_most
                    End If
                    sheet.Cells(row, column + 1).value = border_most
                    row = row + 1
                    checkConditions = currQuality
                End If
            End If
        End If
    End Function
    '=========================================================================================================================================
    '=========================================================================================================================================

    '=========================================================================================================================================
    '=========================================================================================================================================

    Public Function GetBadCells(ByVal IDOfData_ As Long) As Excel.Range
        ' IDs 1 to 3 select one of three shared ranges; any other ID gives Nothing.
        GetBadCells = Nothing
        If (IDOfData_ = 1) Then
            GetBadCells = BadCells
        ElseIf (IDOfData_ = 2) Then
            GetBadCells = BadCells_1
        ElseIf (IDOfData_ = 3) Then
            GetBadCells = BadCells_2
        End If
    End Function

    Public Function GetAllIgnoreBadCells(ByVal IDOfData_ As Long, ByVal i As Long) As Boolean
        ' Assigning Nothing to a Boolean result yields False, which is the answer for an ID
        ' outside 1 to 3. Here i is used directly as a zero-based index, unlike the one-based num
        ' in SetAllIgnoreBadCellsValueOne.
        GetAllIgnoreBadCells = Nothing
        If (IDOfData_ = 1) Then
            GetAllIgnoreBadCells = IgnoreBadCells(i)
        ElseIf (IDOfData_ = 2) Then
            GetAllIgnoreBadCells = IgnoreBadCells_1(i)
        ElseIf (IDOfData_ = 3) Then
            GetAllIgnoreBadCells = IgnoreBadCells_2(i)
        End If
    End Function

    ''' <summary>
    ''' Stores the given array as the flag set for the ID. For an ID outside 1 to 3 nothing is
    ''' stored and False is returned.
    ''' </summary>
    Public Function SetAllIgnoreBadCells(ByVal IDOfData_ As Long, ByRef arr As System.Array) As Boolean
        If (IDOfData_ = 1) Then
            IgnoreBadCells = arr
            SetAllIgnoreBadCells = True
        ElseIf (IDOfData_ = 2) Then
            IgnoreBadCells_1 = arr
            SetAllIgnoreBadCells = True
        ElseIf (IDOfData_ = 3) Then
            IgnoreBadCells_2 = arr
            SetAllIgnoreBadCells = True
        Else
            SetAllIgnoreBadCells = False
        End If
    End Function

    Public Function SetAllIgnoreBadCellsValueAll(ByVal IDOfData_ As Long, ByVal val As Boolean) As Boolean
        Dim i As Long
        Dim xlRange As Excel.Range
        ' An ID outside 1 to 3 gets Nothing from GetBadCells, so it returns True here without
        ' changing any flags, just as an ID whose range is not set does.
        xlRange = GetBadCells(IDOfData_)
        If xlRange Is Nothing Then
            Return True
        End If
        If (IDOfData_ = 1) Then
            ' Elements 0 to Count - 1 are set, one per cell of the range, so the flag array needs
            ' at least as many elements as the range has cells.
            For i = 1 To xlRange.Count Step 1
                IgnoreBadCells(i - 1) = val
            Next 'по итогу после конца нахождения границ, всегда должны быть плохие клетки определены!
            SetAllIgnoreBadCellsValueAll = True
        ElseIf (IDOfData_ = 2) Then
            For i = 1 To xlRange.Count Step 1
                IgnoreBadCells_1(i - 1) = val
            Next
            SetAllIgnoreBadCellsValueAll = True
        ElseIf (IDOfData_ = 3) Then
            For i = 1 To xlRange.Count Step 1
                IgnoreBadCells_2(i - 1) = val
            Next
            SetAllIgnoreBadCellsValueAll = True
        End If
    End Function 'таким образом можно все клетки сделать неидентифицированными

    ''' <summary>
    ''' num is one-based: passing 1 sets element 0. An ID outside 1 to 3 returns False without
    ''' changing anything.
    ''' </summary>
    Public Function SetAllIgnoreBadCellsValueOne(ByVal IDOfData_ As Long, ByVal num As Long, ByVal val As Boolean) As Boolean
        If (IDOfData_ = 1) Then
            IgnoreBadCells(num - 1) = val
            SetAllIgnoreBadCellsValueOne = True
        ElseIf (IDOfData_ = 2) Then
            IgnoreBadCells_1(num - 1) = val
            SetAllIgnoreBadCellsValueOne = True
        ElseIf (IDOfData_ = 3) Then
            IgnoreBadCells_2(num - 1) = val
            SetAllIgnoreBadCellsValueOne = True
        Else
            SetAllIgnoreBadCellsValueOne = False
        End If
    End Function


    ''' <summary>
    ''' Stores the range for the ID and returns it. For an ID outside 1 to 3 nothing is stored, and
    ''' the default result is Nothing.
    ''' </summary>
    Public Function SetBadCells(ByVal IDOfData_ As Long, ByRef bcslocal As Excel.Range) As Excel.Range
        If (IDOfData_ = 1) Then
            BadCells = bcslocal
            SetBadCells = BadCells
        ElseIf (IDOfData_ = 2) Then
            BadCells_1 = bcslocal
            SetBadCells = BadCells_1
        ElseIf (IDOfData_ = 3) Then
            BadCells_2 = bcslocal
            SetBadCells = BadCells_2
        End If
    End Function
#End Region

#Region "Count"

    Public Function CountAllColumns(ByRef rng As Excel.Range) As Long
        Dim xlRange_2 As Excel.Range
        xlRange_2 = Nothing
        Dim i As Long
        Dim sum As Long
        sum = 0
        ' A missing range counts as zero columns. Otherwise there is at least one area, so
        ' xlRange_2 is always set before it is used below.
        If (rng Is Nothing) Then
            Return 0
        End If

        ' Each area is widened to whole columns and merged with Application.Union. For example,
        ' areas A1:B2 and D5:D9 give the columns A:B and D:D.
        For i = 1 To rng.Areas.Count Step 1
            If (xlRange_2 Is Nothing) Then
                xlRange_2 = rng.Areas(i).Cells.EntireColumn
            Else
                xlRange_2 = rng.Application.Union(xlRange_2, rng.Areas(i).Cells.EntireColumn)
            End If
        Next i

        sum = 0
        ' The result sums the column count of each area of the union; in the example that is 2 + 1
        ' = 3.
        For i = 1 To xlRange_2.Areas.Count Step 1
            sum = sum + xlRange_2.Areas(i).Columns.Count
        Next i
        CountAllColumns = sum
    End Function

    'считает строки от первой до последней строки обрабатываемого диапазона
    Public Function CountRowsInRange(ByVal rng As Excel.Range) As Long
        If (rng Is Nothing) Then
            Return 0
        End If
        Dim i As Long
        Dim row As Long
        Dim Localrng As Excel.Range
        Dim min_row As Long
        Dim max_row As Long
        ' Both bounds start at the first row of the first area. Every row of every area is then
        ' checked, because areas need not come in row order.
        min_row = rng.Rows(1).Row 'первая строка
        max_row = rng.Rows(1).Row
        For i = 1 To rng.Areas.Count Step 1
            Localrng = rng.Areas(i)
            For row = 1 To Localrng.Rows.Count Step 1 'по всем строкам обрабатываемого диапазона
                Dim local_row As Long
                local_row = Localrng.Rows(row).Row 'получить номер строки
                If (min_row > local_row) Then
                    min_row = local_row
                End If
                If (max_row < local_row) Then
                    max_row = local_row
                End If
            Next
        Next i
        ' Gaps between areas are counted. For example, areas on rows 2-3 and rows 10-11 give 11 -
        ' 2 + 1 = 10.
        CountRowsInRange = max_row - min_row + 1
    End Function

    Public Function CountAllRows(ByRef rng As Excel.Range) As Long
        Dim i As Long
        Dim sum As Long
        sum = 0
        If (rng Is Nothing) Then
            Return 0
        End If
        ' Each area's rows are added separately, so rows shared by two areas count twice. A1:A2
        ' and C1:C2 give 4 here, whereas CountRowsInRange gives 2.
        For i = 1 To rng.Areas.Count Step 1
            sum = sum + rng.Areas(i).Rows.Count
        Next i
        CountAllRows = sum
    End Function

#End Region


End Module
