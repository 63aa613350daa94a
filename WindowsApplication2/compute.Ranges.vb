' Helpers that treat a multi-area Excel range as one run of rows or columns, scan columns of a
' two-dimensional array, and lay two ranges side by side on a results sheet under a header row.
' GetColumn resolves each header and source column for the copy routine.
Imports stdole
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Imports System.Reflection
Partial Module compute

    ''' <summary>
    ''' s is the running index of the current area's first column. With areas of 3 and 2 columns and
    ''' num 4, area 1 fails (4 &lt; 4 is false), s becomes 4, and area 2 yields its column 1. A num
    ''' past the last column leaves the result Nothing.
    ''' </summary>
    Public Function GetColumn(ByRef rng As Excel.Range, ByVal num As Long) As Excel.Range
        Dim i, s As Long
        s = 1
        For i = 1 To rng.Areas.Count
            If num < rng.Areas(i).Columns.Count + s Then
                GetColumn = rng.Areas(i).Columns(num - s + 1)
                Exit For
            Else
                s = rng.Areas(i).Columns.Count + s
            End If
        Next i
    End Function
    ''' <summary>
    ''' Pass prevArea 0 to start, then feed back newArea and newRow. After the last row of the last
    ''' area, both come back 0 and the result is Nothing.
    ''' </summary>
    Public Function GetNextRow(ByRef rng As Excel.Range, ByVal prevArea As Long, ByVal prevRow As Long, ByRef newArea As Long, ByRef newRow As Long) As Excel.Range

        If prevArea = 0 Then
            newArea = 1
            newRow = 1
            GetNextRow = rng.Areas(newArea).Rows(newRow)
        Else
            If prevRow = rng.Areas(prevArea).Rows.Count Then
                newArea = prevArea + 1
                newRow = 1
                If newArea > rng.Areas.Count Then
                    newArea = 0
                    newRow = 0
                    GetNextRow = Nothing
                Else
                    GetNextRow = rng.Areas(newArea).Rows(newRow)
                End If

            Else
                newArea = prevArea
                newRow = prevRow + 1
                GetNextRow = rng.Areas(newArea).Rows(newRow)
            End If
        End If

    End Function
    ''' <summary>
    ''' Same running-index scheme as GetColumn, applied to rows.
    ''' </summary>
    Public Function GetRow(ByRef rng As Excel.Range, ByVal num As Long) As Excel.Range
        Dim i, s As Long
        s = 1
        For i = 1 To rng.Areas.Count
            If num < rng.Areas(i).Rows.Count + s Then
                GetRow = rng.Areas(i).Rows(num - s + 1)
                Exit Function
            Else
                s = rng.Areas(i).Rows.count + s
            End If
        Next i
        GetRow = Nothing
    End Function

    ''' <summary>
    ''' Checks the first size rows of column num, starting from the value in row 0.
    ''' </summary>
    Public Function Maximum(ByRef arr As Array, ByVal size As Long, ByVal num As Long) As Double
        Dim v_0 As Double
        Dim i As Long
        v_0 = arr(0, num)
        For i = 1 To size
            If arr(i - 1, num) > v_0 Then
                v_0 = arr(i - 1, num)
            End If
        Next i
        Maximum = v_0
    End Function

    Public Function Minimum(ByRef arr As Array, ByVal size As Long, ByVal num As Long) As Double
        Dim v_0 As Double
        Dim i As Long
        v_0 = arr(0, num)
        For i = 1 To size
            If arr(i - 1, num) < v_0 Then
                v_0 = arr(i - 1, num)
            End If
        Next i
        Minimum = v_0
    End Function

    ''' <summary>
    ''' Among rows whose key column is at most border_1, returns the share whose other column
    ''' exceeds border_2. Normally column 0 is the key; revers swaps both the columns and the
    ''' borders. Rows (0.5, 2), (0.8, 0.5), (1.5, 3) with both borders 1 give 1 of 2, so 0.5.
    ''' </summary>
    Public Function Polnota(ByRef arr As Array, ByVal size As Long, ByVal border_1 As Double, ByVal border_2 As Double, ByVal revers As Boolean) As Double
        Dim i As Long
        Dim sozp, sozt, c_1, c_2 As Long
        sozp = 0
        sozt = 0
        If revers Then
            c_1 = 1
            c_2 = 0
            Dim buf As Double
            buf = border_1
            border_1 = border_2
            border_2 = buf
        Else
            c_1 = 0
            c_2 = 1
        End If
        For i = 1 To size
            If arr(i - 1, c_1) <= border_1 Then
                If arr(i - 1, c_2) > border_2 Then
                    sozp = sozp + 1
                End If
                sozt = sozt + 1
            End If
        Next i
        Polnota = sozp / sozt
    End Function

    ''' <summary>
    ''' Headers go on firstrow, with rng_2's columns before rng_1's, and the data is pasted beneath
    ''' them in the same order.
    ''' </summary>
    Public Function CopyDataOfAnalysis(ByRef rng_1 As Excel.Range, ByRef rng_2 As Excel.Range, ByRef names As Excel.Range, ByVal firstrow As Long, ByVal firstcolumn As Long)
        Dim sh As Excel.Worksheet
        sh = uf7_10.sheetForDataOfResults

        Dim cr, cc, cc2, i As Long

        cr = compute.CountAllRows(rng_1)
        cc = compute.CountAllColumns(rng_1)
        cc2 = compute.CountAllColumns(rng_2)
        sh.Activate()
        For i = 1 To cc2
            If Not names Is Nothing Then
                Try
                    ' The header is the cell of names in the same sheet column. If that lookup
                    ' throws, a label with the sheet column number is used.
                    sh.Cells(firstrow, i + firstcolumn - 1).value = xlApp.Intersect(names, GetColumn(rng_2, i).EntireColumn).Value
                Catch ex As Exception
                    sh.Cells(firstrow, i + firstcolumn - 1).value = "Столбец " & GetColumn(rng_2, i).Cells(1).column
                End Try
            Else
                sh.Cells(firstrow, i + firstcolumn - 1).value = "Столбец " & GetColumn(rng_2, i).Cells(1).column
            End If
        Next i
        For i = 1 To cc
            If Not names Is Nothing Then
                Try
                    sh.Cells(firstrow, i + firstcolumn + cc2 - 1).value = xlApp.Intersect(names, GetColumn(rng_1, i).EntireColumn).Value
                Catch ex As Exception
                    sh.Cells(firstrow, i + firstcolumn + cc2 - 1).value = "Столбец " & GetColumn(rng_1, i).Cells(1).column
                End Try
            Else
                sh.Cells(firstrow, i + firstcolumn + cc2 - 1).value = "Столбец " & GetColumn(rng_1, i).Cells(1).column
            End If
        Next i
        ' Each paste starts one row below the headers. rng_1 is offset by rng_2's column count so
        ' it sits under its own headers.
        rng_2.Copy(sh.Cells(firstrow + 1, firstcolumn))
        rng_1.Copy(sh.Cells(firstrow + 1, firstcolumn + cc2))
    End Function

End Module
