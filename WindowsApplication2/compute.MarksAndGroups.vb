' Builds Excel ranges for one mark and for a set of named groups, keeps their column and group
' arrays, and derives row counts and summary statistics from them. Columns are set up through
' InitMarkColumns/InitGroupColumns and the matching Add calls, and groups through InitGroups or
' ResizeGroups and then AddGroup. After that, InitRangeOfMark and InitRangeOfGroups fill each rng
' by searching the columns for their listed values. Within one column the matches are unioned, and
' across columns they are narrowed by whole rows. The counting functions then intersect the
' current data with the mark rows and the group rows, all through module-level state (Groups,
' curCountGroup, countGroups, the column arrays, Mark and xlApp).
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Core
Imports System.Math
Imports System.Threading

Partial Module compute

#Region "Declare"
#Region "Метка"
    'ДАННЫЕ№

#End Region
#Region "Группировка"
    '======================================================================
    'ГРУППИРОВКА№
    '======================================================================
#End Region
#End Region

#Region "Группировка"
#Region "Инициализация диапазонов"
    ''' <summary>
    ''' For each mark column, unions the cells that match any of its listed values, then keeps only
    ''' those cells of the first matching column whose rows also matched in every later column.
    ''' Example: A holds x in rows 2 and 5 and y in row 7, and B holds z in rows 5 and 9; then A2,
    ''' A5 and A7 are intersected with rows 5 and 9, leaving A5 in Mark.rng. Matching cells and rows
    ''' are selected in Excel along the way.
    ''' </summary>
    Public Function InitRangeOfMark()
        Dim i, j, count As Long
        Dim cells, cells2, rngRes As Excel.Range
        Dim started As Boolean = False

        cells = Nothing
        cells2 = Nothing
        rngRes = Nothing
        For j = 1 To countMarkColumns

            cells = Nothing
            count = Mark.sizeValuesMarkColumns(j - 1)
            For i = 1 To count
                rngRes = GetCellsWithValue(MarkColumns(j - 1).rng, Mark.valuesMarkColumns(j - 1).GetValue(i - 1))
                If rngRes IsNot Nothing Then
                    If cells Is Nothing Then
                        cells = rngRes
                    Else
                        cells = xlApp.Union(cells, rngRes)
                    End If
                End If
            Next i
            If cells IsNot Nothing Then cells.EntireRow.Select()
            If cells IsNot Nothing Then
                ' started marks that a column with matches was taken, so an intersection that came
                ' out empty stays empty.
                If Not started Then
                    cells2 = cells
                    started = True
                ElseIf cells2 IsNot Nothing Then
                    cells2 = xlApp.Intersect(cells.EntireRow, cells2)
                End If
            Else
                ' A column where none of its values was found shows this message and does not
                ' narrow the result.
                MsgBox("Ошибка!")
            End If
            If cells2 IsNot Nothing Then cells2.Select()
        Next j
        ' Mark.rng becomes Nothing when no column had matches or the row intersection emptied.
        Mark.rng = cells2
    End Function
    ''' <summary>
    ''' Computes the range of each group the same way as InitRangeOfMark, using GroupColumns and
    ''' that group's value lists. InitUFP gets the current time and curCountGroup *
    ''' countGroupColumns, and UpdateUFP runs once per column of each group that is computed.
    ''' </summary>
    Public Function InitRangeOfGroups()
        Dim cells2, cells3, rngRes As Excel.Range
        Dim i, j, k As Long
        Dim started As Boolean
        cells2 = Nothing
        rngRes = Nothing
        cells3 = Nothing

        InitUFP(DateTime.Now, curCountGroup * countGroupColumns)
        For k = 1 To curCountGroup
            cells3 = Nothing
            started = False
            ' A group whose rng is already set is left as is, so it must be set to Nothing before
            ' it can be recomputed.
            If Groups(k - 1).rng Is Nothing Then
                For j = 1 To countGroupColumns
                    UpdateUFP()
                    cells2 = Nothing
                    For i = 1 To Groups(k - 1).sizeValuesGroupColumns(j - 1)
                        rngRes = GetCellsWithValue(GroupColumns(j - 1).rng, Groups(k - 1).valuesGroupColumns(j - 1).GetValue(i - 1))
                        If cells2 Is Nothing Then
                            cells2 = rngRes
                        ElseIf rngRes IsNot Nothing Then
                            cells2 = xlApp.Union(cells2, rngRes)
                        End If
                    Next i
                    ' A column with no matched value sets no condition. As in InitRangeOfMark,
                    ' an intersection that came out empty stays empty.
                    If cells2 IsNot Nothing Then
                        If Not started Then
                            cells3 = cells2
                            started = True
                        ElseIf cells3 IsNot Nothing Then
                            cells3 = xlApp.Intersect(cells2.EntireRow, cells3)
                        End If
                    End If
                Next j
                Groups(k - 1).rng = cells3
            End If

        Next k
    End Function
#End Region

    ''' <summary>
    ''' Allocates num empty group slots and resets the fill cursor, which drops any groups that were
    ''' stored.
    ''' </summary>
    Public Function InitGroups(ByVal num As Long)
        ReDim Groups(num - 1)
        countGroups = num
        curCountGroup = 0
    End Function

    ''' <summary>
    ''' When GetCountGroups reports zero, the array is first reset through InitGroups. ReDim
    ''' Preserve then keeps the existing entries that fit in num slots.
    ''' </summary>
    Public Function ResizeGroups(ByVal num As Long)
        If GetCountGroups() = 0 Then
            Call InitGroups(num)
        End If

        ReDim Preserve Groups(num - 1)
        countGroups = num
    End Function

    ''' <summary>
    ''' Clears each per-column value array before releasing Mark, so InitRangeOfMark needs a new
    ''' Mark afterwards.
    ''' </summary>
    Public Function RemoveMark()
        Dim i As Long
        If Mark IsNot Nothing Then
            For i = 1 To Mark.countMarkColumns
                Mark.valuesMarkColumns(i - 1) = Nothing
            Next i
            Mark.sizeValuesMarkColumns = Nothing
            Mark = Nothing
        End If
    End Function
    ''' <summary>
    ''' After this call both counters are zero and the array is gone, so InitGroups or ResizeGroups
    ''' must run before the next AddGroup.
    ''' </summary>
    Public Function RemoveGroups()
        Dim i, j As Long
        ' Only the first curCountGroup slots hold groups; the rest of the array is empty.
        For i = 1 To curCountGroup
            For j = 1 To Groups(i - 1).countGroupColumns
                Groups(i - 1).valuesGroupColumns(j - 1) = Nothing
            Next
            Groups(i - 1).sizeValuesGroupColumns = Nothing
        Next i
        Groups = Nothing
        Groups = Nothing
        curCountGroup = 0
        countGroups = 0
    End Function
    ''' <summary>
    ''' Stores the group in the next free slot. When curCountGroup already equals the allocated
    ''' size, the index is out of range and the call throws.
    ''' </summary>
    Public Function AddGroup(ByRef group As GroupOfData)
        Groups(curCountGroup) = group
        curCountGroup += 1
    End Function
    ''' <summary>
    ''' Removes a group by name and shifts the later groups down one slot. Example: deleting B from
    ''' [A, B, C] copies C into slot 1, clears slot 2 and leaves [A, C] with curCountGroup 2.
    ''' </summary>
    Public Function DeleteGroup(ByVal name As String)
        Dim i, j As Long
        If Groups IsNot Nothing AndAlso name IsNot Nothing Then
            For i = 1 To curCountGroup
                ' The For bound was fixed at entry, so after a removal the loop reaches the
                ' vacated last slot; the Nothing test skips it.
                If Groups(i - 1) IsNot Nothing AndAlso Groups(i - 1).Name = name Then
                    For j = 1 To Groups(i - 1).countGroupColumns
                        Groups(i - 1).valuesGroupColumns(j - 1) = Nothing
                    Next j
                    Groups(i - 1).sizeValuesGroupColumns = Nothing
                    For j = i To curCountGroup - 1
                        Groups(j - 1) = Groups(j)
                    Next j
                    Groups(curCountGroup - 1) = Nothing
                    curCountGroup -= 1
                End If
            Next i
        End If
    End Function
    ''' <summary>
    ''' Returns False and changes nothing when there are no groups, the old name is not found, or
    ''' the new name is already in use. Renaming a group to its own name therefore also fails.
    ''' </summary>
    Public Function RenameGroup(ByVal name As String, ByVal newName As String) As Boolean
        Dim ind1, ind2 As Long
        If Groups Is Nothing Then Return False
        ind1 = CheckGroup(name)
        If ind1 = -1 Then Return False
        ind2 = CheckGroup(newName)
        If ind2 <> -1 Then Return False
        Groups(ind1).Name = newName
        Return True
    End Function
    ''' <summary>
    ''' Returns the zero-based index of the first stored group with this name, or -1 if there is
    ''' none.
    ''' </summary>
    Public Function CheckGroup(ByVal name As String) As Long
        Dim i As Long
        For i = 1 To curCountGroup
            If Groups(i - 1).Name = name Then Return i - 1
        Next i
        Return -1
    End Function
    ''' <summary>
    ''' Returns the first group with the given name, or Nothing for a null name or no match.
    ''' </summary>
    Public Function GetGroupByName(ByVal nameGroup As String) As GroupOfData
        Dim i As Long
        If nameGroup Is Nothing Then Return Nothing
        For i = 1 To GetCountGroups()
            If Groups(i - 1).Name = nameGroup Then Return Groups(i - 1)
        Next i
        Return Nothing
    End Function
    ''' <summary>
    ''' numGroup is one-based, so 1 returns the first slot.
    ''' </summary>
    Public Function GetGroup(ByVal numGroup As Long) As GroupOfData
        Return Groups(numGroup - 1)
    End Function

    Public Function GetNumGroupColumns() As Long
        Return countGroupColumns
    End Function

    Public Function GetNumMarkColumns() As Long
        Return countMarkColumns
    End Function

    ''' <summary>
    ''' Allocates num column slots and resets the fill cursor; AddGroupColumn fills the slots in
    ''' order.
    ''' </summary>
    Public Function InitGroupColumns(ByVal num As Long)
        ReDim GroupColumns(num - 1)
        countGroupColumns = num
        curCountGroupColumn = 0
    End Function

    Public Function InitMarkColumns(ByVal num As Long)
        ReDim MarkColumns(num - 1)
        countMarkColumns = num
        curCountMarkColumn = 0
    End Function

    ''' <summary>
    ''' There is no bounds check; a call past the allocated count throws.
    ''' </summary>
    Public Function AddGroupColumn(ByRef gc As GroupColumn)
        GroupColumns(curCountGroupColumn) = gc
        curCountGroupColumn += 1
    End Function
    Public Function AddMarkColumn(ByRef gc As MarkColumn)
        MarkColumns(curCountMarkColumn) = gc
        curCountMarkColumn += 1
    End Function
    ''' <summary>
    ''' Every one of the countGroupColumns slots must hold a column, because each one is
    ''' dereferenced to clear its differenceValues.
    ''' </summary>
    Public Function RemoveGroupColumns()
        Dim i As Long
        For i = 1 To countGroupColumns
            GroupColumns(i - 1).differenceValues = Nothing
        Next i
        GroupColumns = Nothing
        GroupColumns = Nothing
        countGroupColumns = 0
        curCountGroupColumn = 0
    End Function
    ''' <summary>
    ''' Same teardown as RemoveGroupColumns, for the mark columns.
    ''' </summary>
    Public Function RemoveMarkColumns()
        Dim i As Long
        For i = 1 To countMarkColumns
            MarkColumns(i - 1).differenceValues = Nothing
        Next i
        MarkColumns = Nothing
        MarkColumns = Nothing
        countMarkColumns = 0
        curCountMarkColumn = 0
    End Function

    Public Function GetGroupAsRange(ByVal num As Long) As Excel.Range
        Return GetGroup(num).rng
    End Function
    ''' <summary>
    ''' Collects every cell in rng whose formula text matches str in full and with the same case,
    ''' then selects the result. Returns Nothing when there is no match.
    ''' </summary>
    Public Function GetCellsWithValue(ByRef rng As Excel.Range, ByVal str As Object) As Excel.Range
        Dim cell, cells As Excel.Range
        Dim firstAd As String
        cell = Nothing
        cells = Nothing

        With rng
            cell = .Find(str, , Excel.XlFindLookIn.xlFormulas, Excel.XlLookAt.xlWhole, , Excel.XlSearchDirection.xlNext, True, , False)
            If cell Is Nothing Then Return Nothing
            firstAd = cell.Address
            Do
                If cells Is Nothing Then
                    cells = cell
                Else
                    cells = xlApp.Union(cells, cell)
                End If
                cell = .FindNext(cell)
                ' FindNext wraps around the range, so returning to the first found address means
                ' every match has been gathered.
                If cell IsNot Nothing AndAlso cell.Address = firstAd Then Exit Do
            Loop
        End With
        cells.Select()
        Return cells
    End Function


    ''' <summary>
    ''' Any Algorithm value other than the two tested falls through and returns Nothing.
    ''' </summary>
    Public Function GetCurrentData() As Excel.Range
        If Algorithm = Algorithm_.Algorithm1 Then
            Return RangeOfDataLocal
        ElseIf Algorithm = Algorithm_.Algorithm3 Then
            Return RangeOfIndexes
        End If
    End Function

    Public Function CountOfAllData() As Long
        Dim rngDif As Excel.Range
        rngDif = compute.GetCurrentData()
        Return CountAllRows(rngDif)
    End Function
    ''' <summary>
    ''' With no mark, all current data rows are counted. Otherwise only the data cells on rows of
    ''' Mark.rng are counted.
    ''' </summary>
    Public Function CountOfAllDataWithMark() As Long
        Dim rngDif, rngRes As Excel.Range
        rngDif = compute.GetCurrentData()
        If Mark Is Nothing Then
            Return CountAllRows(rngDif)
        End If
        rngRes = xlApp.Intersect(Mark.rng.EntireRow, rngDif)
        Return CountAllRows(rngRes)
    End Function
    ''' <summary>
    ''' num is one-based. The count is the number of data rows that lie both on marked rows (when a
    ''' mark exists) and on rows of the group.
    ''' </summary>
    Public Function CountOfGroupWithMark(ByVal num As Long) As Long
        Dim rngDif, rngRes As Excel.Range
        rngDif = compute.GetCurrentData()
        If Mark Is Nothing Then
            rngRes = rngDif
        Else
            rngRes = xlApp.Intersect(Mark.rng.EntireRow, rngDif)
        End If
        ' A group with no matched range counts zero rows, as do marked rows that miss the data.
        ' The rows are intersected with the whole rows of the group, so group cells in any column
        ' select their data rows.
        If Groups(num - 1).rng Is Nothing Or rngRes Is Nothing Then
            Return 0
        End If
        rngRes = xlApp.Intersect(Groups(num - 1).rng.EntireRow, rngRes)
        Return CountAllRows(rngRes)
    End Function
    ''' <summary>
    ''' Union that tolerates Nothing: if one side is Nothing it returns the other, and if both are
    ''' Nothing it returns Nothing.
    ''' </summary>
    Public Function MyUnion(ByRef rng1 As Excel.Range, ByRef rng2 As Excel.Range) As Excel.Range
        If rng1 Is Nothing Then
            Return rng2
        End If
        If rng2 Is Nothing Then
            Return rng1
        End If
        Return xlApp.Union(rng1, rng2)
    End Function
    ''' <summary>
    ''' Jumps rightwards block by block, as End(xlToRight) does, and stops when the next jump lands
    ''' on an empty cell. Example: B1:D1 and F1 are filled; starting at B1 it moves to D1, then to
    ''' F1, and the jump from F1 reaches an empty cell, so F1 is returned.
    ''' </summary>
    Public Function LastCellInRow(ByRef cell As Excel.Range) As Excel.Range
        Dim tmpCell As Excel.Range
        If cell Is Nothing Then Return Nothing
        tmpCell = cell
        Do
            If CStr(tmpCell.End(Excel.XlDirection.xlToRight).Value) = "" Then Return tmpCell
            tmpCell = tmpCell.End(Excel.XlDirection.xlToRight)
        Loop
    End Function
    ''' <summary>
    ''' True when every cell converts to an empty string, and also for a range with no cells.
    ''' </summary>
    Public Function RowIsEmpty(ByRef rng As Excel.Range) As Boolean
        Dim i As Long
        For i = 1 To rng.Cells.Count
            If CStr(rng.Cells(i).Value) <> "" Then Return False
        Next i
        Return True
    End Function
    ''' <summary>
    ''' Writes five labels down the given column and their values one column to the right: mean,
    ''' population standard deviation, median, mode and coefficient of variation (StDevp / Average).
    ''' A value is left blank when IsCVErr reports an error, and the coefficient is also left blank
    ''' for a zero mean. Example: values 2 and 4 give a mean of 3 and StDevp 1, so the coefficient
    ''' is 0.333. The function always returns True.
    ''' </summary>
    Public Function PrintStat(ByRef sheet As Excel.Worksheet, ByRef rng As Excel.Range, ByVal row As Long, ByVal column As Long) As Boolean
        Dim tmp1 As Double
        Dim tmp2 As Double

        sheet.Activate()
        sheet.Cells(row, column).Value = "Среднее"
        tmp1 = xlApp.Average(rng)
        If IsCVErr(tmp1) Then
            sheet.Cells(row, column + 1) = ""
        Else
            sheet.Cells(row, column + 1).Value = tmp1
        End If
        sheet.Cells(row + 1, column).Value = "Стандартное отклонение"
        tmp1 = xlApp.StDevp(rng)
        If IsCVErr(tmp1) Then
            sheet.Cells(row + 1, column + 1) = ""
        Else
            sheet.Cells(row + 1, column + 1).Value = tmp1
        End If
        sheet.Cells(row + 2, column).Value = "Медиана"
        tmp1 = xlApp.Median(rng)
        If IsCVErr(tmp1) Then
            sheet.Cells(row + 2, column + 1) = ""
        Else
            sheet.Cells(row + 2, column + 1).Value = tmp1
        End If
        sheet.Cells(row + 3, column).Value = "Мода"
        tmp1 = xlApp.Mode(rng)
        If IsCVErr(tmp1) Then
            sheet.Cells(row + 3, column + 1) = ""
        Else
            sheet.Cells(row + 3, column + 1).Value = tmp1
        End If
        sheet.Cells(row + 4, column).Value = "Коэффициент" & vbLf & "вариации"
        tmp1 = xlApp.StDevp(rng)
        If IsCVErr(tmp1) Then
            sheet.Cells(row + 4, column + 1) = ""
        Else
            tmp2 = xlApp.Average(rng)
            If IsCVErr(tmp2) Or tmp2 = 0 Then
                sheet.Cells(row + 4, column + 1) = ""
            Else
                sheet.Cells(row + 4, column + 1).Value = tmp1 / tmp2
            End If
        End If

        Return True
    End Function

#Region "Таймеры"
    'ОБЪЯВЛЯЕМ ПОЛЯ№
    Public WithEvents TimerStartUFP As Windows.Forms.Timer
    ''' <summary>
    ''' Both timers are declared WithEvents so module handlers can bind to their Tick events with
    ''' Handles clauses.
    ''' </summary>
    Public WithEvents TimerUpdateUFP As Windows.Forms.Timer
#End Region
#End Region

End Module
