' Stand-in for Excel (Microsoft.Office.Interop.Excel): a range is a sheet plus an ordered list of
' rectangular areas, seen as cells, rows or columns. Values live in the sheet (Worksheet.vb).
Namespace Microsoft.Office.Interop.Excel

    Friend Structure Rect
        Public R1, C1, R2, C2 As Integer
        Public Sub New(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Me.R1 = Math.Min(r1, r2) : Me.R2 = Math.Max(r1, r2)
            Me.C1 = Math.Min(c1, c2) : Me.C2 = Math.Max(c1, c2)
        End Sub
        Public Function Contains(o As Rect) As Boolean
            Return R1 <= o.R1 AndAlso C1 <= o.C1 AndAlso R2 >= o.R2 AndAlso C2 >= o.C2
        End Function
    End Structure

    Public Class Range
        Friend Const MaxRow As Integer = 1048576, MaxColumn As Integer = 16384
        Friend Const CellsView As Integer = 0, RowsView As Integer = 1, ColumnsView As Integer = 2
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly Blocks As List(Of Rect)
        Friend ReadOnly View As Integer

        Friend Sub New(sheet As Worksheet, blocks As IEnumerable(Of Rect), Optional view As Integer = CellsView)
            Me.Sheet = sheet
            Me.Blocks = blocks.ToList()
            Me.View = view
        End Sub

        Friend Sub New(sheet As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, Optional view As Integer = CellsView)
            Me.New(sheet, {New Rect(r1, c1, r2, c2)}, view)
        End Sub

        Friend Shared Function Omitted(arg As Object) As Boolean
            Return arg Is Nothing OrElse TypeOf arg Is Global.System.Reflection.Missing
        End Function

        Friend Shared Function Unsupported(member As String) As Exception
            Return New NotSupportedException("Excel stand-in: " & member & " is not supported")
        End Function

        Friend Iterator Function CellPositions() As IEnumerable(Of Rect)
            For Each a In Blocks
                For r = a.R1 To a.R2
                    For c = a.C1 To a.C2
                        Yield New Rect(r, c, r, c)
                    Next
                Next
            Next
        End Function

        ''' <summary>(r, c): the cell at that offset from the first area's top-left. (i): the i-th cell,
        ''' row or column of the first area, by the view.</summary>
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Return Part(RowIndex, ColumnIndex)
            End Get
            Set(value As Object)
                Part(RowIndex, ColumnIndex).Value = value
            End Set
        End Property

        Private Function Part(RowIndex As Object, ColumnIndex As Object) As Range
            Dim a = Blocks(0)
            If Not Omitted(ColumnIndex) Then
                Return New Range(Sheet, a.R1 + CInt(RowIndex) - 1, a.C1 + CInt(ColumnIndex) - 1, a.R1 + CInt(RowIndex) - 1, a.C1 + CInt(ColumnIndex) - 1)
            End If
            Dim i = CInt(RowIndex) - 1
            If View = RowsView Then Return New Range(Sheet, a.R1 + i, a.C1, a.R1 + i, a.C2, RowsView)
            If View = ColumnsView Then Return New Range(Sheet, a.R1, a.C1 + i, a.R2, a.C1 + i, ColumnsView)
            Dim width = a.C2 - a.C1 + 1
            Return New Range(Sheet, a.R1 + i \ width, a.C1 + i Mod width, a.R1 + i \ width, a.C1 + i Mod width)
        End Function

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Sheet, Blocks, CellsView)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Sheet, Blocks, RowsView)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Sheet, Blocks, ColumnsView)
            End Get
        End Property

        ''' <summary>Cells over all areas; rows or columns of the first area only.</summary>
        Public ReadOnly Property Count As Integer
            Get
                If View = RowsView Then Return Blocks(0).R2 - Blocks(0).R1 + 1
                If View = ColumnsView Then Return Blocks(0).C2 - Blocks(0).C1 + 1
                Return Blocks.Sum(Function(a) (a.R2 - a.R1 + 1) * (a.C2 - a.C1 + 1))
            End Get
        End Property

        Public ReadOnly Property Areas As Areas
            Get
                Return New Areas(Me)
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(Sheet, Blocks.Select(Function(a) New Rect(a.R1, 1, a.R2, MaxColumn)), RowsView)
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(Sheet, Blocks.Select(Function(a) New Rect(1, a.C1, MaxRow, a.C2)), ColumnsView)
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return Blocks(0).R1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return Blocks(0).C1
            End Get
        End Property

        Public ReadOnly Property Address(Optional RowAbsolute As Object = Nothing, Optional ColumnAbsolute As Object = Nothing, Optional ReferenceStyle As Object = Nothing, Optional External As Object = Nothing, Optional RelativeTo As Object = Nothing) As String
            Get
                ' All five arguments are ignored and the address is always absolute A1 style,
                ' unlike Excel, which gives relative, R1C1 or external forms when asked.
                Dim at = Function(r As Integer, c As Integer) "$" & Worksheet.ColumnName(c) & "$" & r
                Return String.Join(",", Blocks.Select(Function(a) at(a.R1, a.C1) & If(a.R1 = a.R2 AndAlso a.C1 = a.C2, "", ":" & at(a.R2, a.C2))))
            End Get
        End Property

        ''' <summary>One cell: its value or Nothing. Several: a 1-based 2-D array of the first area.</summary>
        Public Property Value As Object
            Get
                Dim a = Blocks(0)
                If a.R1 = a.R2 AndAlso a.C1 = a.C2 Then Return Sheet.GetCell(a.R1, a.C1)
                Dim values = System.Array.CreateInstance(GetType(Object), {a.R2 - a.R1 + 1, a.C2 - a.C1 + 1}, {1, 1})
                For r = a.R1 To a.R2
                    For c = a.C1 To a.C2
                        values.SetValue(Sheet.GetCell(r, c), r - a.R1 + 1, c - a.C1 + 1)
                    Next
                Next
                Return values
            End Get
            Set(value As Object)
                Dim values = TryCast(value, System.Array)
                ' A 2-D array is written whole from the first area's top-left, even past the
                ' range's edge, whereas Excel fills only the range's cells. Any other value, a 1-D
                ' array included, is put as it stands into every cell, where Excel spreads a 1-D
                ' array along a row.
                If values IsNot Nothing AndAlso values.Rank = 2 Then
                    For i = 0 To values.GetLength(0) - 1
                        For j = 0 To values.GetLength(1) - 1
                            Sheet.SetCell(Blocks(0).R1 + i, Blocks(0).C1 + j, values.GetValue(i + values.GetLowerBound(0), j + values.GetLowerBound(1)))
                        Next
                    Next
                Else
                    For Each p In CellPositions()
                        Sheet.SetCell(p.R1, p.C1, value)
                    Next
                End If
            End Set
        End Property

        Public ReadOnly Property Worksheet As Worksheet
            Get
                Return Sheet
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return Sheet.Book.App
            End Get
        End Property

        ''' <summary>Becomes the selection of its sheet; its first cell the active cell.</summary>
        Public Function [Select](Optional Replace As Object = Nothing) As Object
            ' Replace is ignored and the sheet is neither checked nor activated, unlike Excel,
            ' whose Select fails when the range's sheet is not the active one.
            Sheet.Selected = Cells
            Sheet.ActiveCell = Part(1, 1)
            Sheet.Book.App.Changed()
            Return True
        End Function

        ''' <summary>Copies to Destination's top-left; several areas are pasted compacted, gaps removed.</summary>
        Public Function Copy(Optional Destination As Object = Nothing) As Object
            ' Copying without a destination throws here, unlike Excel, which copies to the
            ' clipboard.
            If Omitted(Destination) Then Throw Unsupported("Range.Copy to the clipboard")
            Dim target As Range = Destination
            Dim rows = CellPositions().Select(Function(p) p.R1).Distinct().OrderBy(Function(r) r).ToList()
            Dim columns = CellPositions().Select(Function(p) p.C1).Distinct().OrderBy(Function(c) c).ToList()
            Dim copied = CellPositions().Select(Function(p) New With {p.R1, p.C1, .V = Sheet.GetCell(p.R1, p.C1)}).ToList()
            For Each cell In copied
                target.Sheet.SetCell(target.Row + rows.IndexOf(cell.R1), target.Column + columns.IndexOf(cell.C1), cell.V)
            Next
            Return True
        End Function

        ''' <summary>Points from the sheet's left edge, by the column widths.</summary>
        Public ReadOnly Property Left As Double
            Get
                Dim points As Double = 0
                For c = 1 To Column - 1
                    points += Sheet.ColumnPoints(c)
                Next
                Return points
            End Get
        End Property

        ''' <summary>Points from the sheet's top edge, at the standard row height.</summary>
        Public ReadOnly Property Top As Double
            Get
                ' Every row counts as 15 points, unlike Excel, which adds up the actual heights of
                ' the rows above.
                Return (Row - 1) * 15.0
            End Get
        End Property

        Public Property ColumnWidth As Object
            Get
                ' Gives the first column's width even when the columns differ, unlike Excel, which
                ' then returns Null.
                Return Sheet.ColumnWidth(Column)
            End Get
            Set(value As Object)
                For Each a In Blocks
                    For c = a.C1 To a.C2
                        Sheet.Widths(c) = CDbl(value)
                    Next
                Next
                Sheet.Book.App.Changed()
            End Set
        End Property

        Public Function Cut(Optional Destination As Object = Nothing) As Object
            ' Cut, Clear, SpecialCells, Find, FindNext, End, AutoFill, Sort and FormulaArray all
            ' throw NotSupportedException here, unlike Excel, which carries them out.
            Throw Unsupported("Range.Cut")
        End Function

        Public Function Clear() As Object
            Throw Unsupported("Range.Clear")
        End Function

        Public Function SpecialCells(Type As XlCellType, Optional Value As Object = Nothing) As Range
            Throw Unsupported("Range.SpecialCells")
        End Function

        Public Function Find(What As Object, Optional After As Object = Nothing, Optional LookIn As Object = Nothing, Optional LookAt As Object = Nothing, Optional SearchOrder As Object = Nothing, Optional SearchDirection As XlSearchDirection = XlSearchDirection.xlNext, Optional MatchCase As Object = Nothing, Optional MatchByte As Object = Nothing, Optional SearchFormat As Object = Nothing) As Range
            Throw Unsupported("Range.Find")
        End Function

        Public Function FindNext(Optional After As Object = Nothing) As Range
            Throw Unsupported("Range.FindNext")
        End Function

        Public ReadOnly Property [End](Direction As XlDirection) As Range
            Get
                Throw Unsupported("Range.End")
            End Get
        End Property

        Public Function AutoFill(Destination As Range, Optional Type As XlAutoFillType = XlAutoFillType.xlFillDefault) As Object
            Throw Unsupported("Range.AutoFill")
        End Function

        Public Function Sort(Optional Key1 As Object = Nothing, Optional Order1 As XlSortOrder = XlSortOrder.xlAscending, Optional Key2 As Object = Nothing, Optional Type As Object = Nothing, Optional Order2 As XlSortOrder = XlSortOrder.xlAscending, Optional Key3 As Object = Nothing, Optional Order3 As XlSortOrder = XlSortOrder.xlAscending, Optional Header As XlYesNoGuess = XlYesNoGuess.xlNo, Optional OrderCustom As Object = Nothing, Optional MatchCase As Object = Nothing, Optional Orientation As XlSortOrientation = XlSortOrientation.xlSortRows, Optional SortMethod As XlSortMethod = XlSortMethod.xlPinYin) As Object
            Throw Unsupported("Range.Sort")
        End Function

        Public WriteOnly Property FormulaArray As Object
            Set(value As Object)
                Throw Unsupported("Range.FormulaArray")
            End Set
        End Property
    End Class

    Public Class Areas
        Private ReadOnly Owner As Range

        Friend Sub New(owner As Range)
            Me.Owner = owner
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As Range
            Get
                Return New Range(Owner.Sheet, {Owner.Blocks(Index - 1)})
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Owner.Blocks.Count
            End Get
        End Property
    End Class
End Namespace
