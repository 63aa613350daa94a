' Writes result metadata into a results worksheet and copies paired numeric cells into an array.
' The row and column cursor lives on uf7_10 and is shared: SaveInfForDataForResult writes at the
' cursor and then moves it, and GetEmptyRowColumnForDataForResult reads it afterwards.
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Vbe.Interop
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core

Partial Module compute

    Public Function SaveInfForDataForResult(ByVal numColumns As Long, ByVal numRows As Long, ByVal i_numRows As Long, ByVal i_numColumns_1 As Long, ByVal i_numColumns_2 As Long)
        uf7_10.sheetForDataOfResults.Cells(uf7_10.RowOfSheetForDataOfResults, uf7_10.ColumnOfSheetForDataOfResults).value = i_numRows
        uf7_10.sheetForDataOfResults.Cells(uf7_10.RowOfSheetForDataOfResults, uf7_10.ColumnOfSheetForDataOfResults + 1).value = i_numColumns_1
        uf7_10.sheetForDataOfResults.Cells(uf7_10.RowOfSheetForDataOfResults, uf7_10.ColumnOfSheetForDataOfResults + 2).value = i_numColumns_2

        ' Skips numRows+1 rows, so a cursor at row 5 with numRows 3 moves to row 9.
        uf7_10.RowOfSheetForDataOfResults = uf7_10.RowOfSheetForDataOfResults + (numRows + 1)
        uf7_10.ColumnOfSheetForDataOfResults = 1

    End Function

    Public Function GetEmptyRowColumnForDataForResult(ByVal reqColumn As Long, ByRef row As Long, ByRef column As Long)
        row = uf7_10.RowOfSheetForDataOfResults + 1
        column = uf7_10.ColumnOfSheetForDataOfResults
    End Function

    Public Function CopyNumberRows(ByRef data_ As System.Array, ByRef rng_1 As Excel.Range, ByRef rng_2 As Excel.Range) As Long
        ' Ranges of different sizes copy nothing and return 0.
        If (rng_1.Cells.Count <> rng_2.Cells.Count) Then
            Return (0)
        End If
        Dim numCopiedRows As Long = 0
        For i As Long = 1 To rng_1.Cells.Count
            ' A pair is skipped when either cell is non-numeric, so the copied rows are packed
            ' with no gaps and data_ needs only as many rows as there are numeric pairs.
            If (IsNumeric(rng_1.Cells(i).Value) And IsNumeric(rng_2.Cells(i).Value)) Then
                data_(numCopiedRows, 0) = CDbl(rng_1.Cells(i).Value)
                data_(numCopiedRows, 1) = CDbl(rng_2.Cells(i).Value)
                numCopiedRows = numCopiedRows + 1
            End If
        Next
        Return (numCopiedRows)
    End Function

End Module
