' Stand-in for Excel (Microsoft.Office.Interop.Excel): Excel's window. It shows the active workbook's
' sheets as tabs over a grid of cells and lets the user select cells, several blocks with Ctrl.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Microsoft.Office.Interop.Excel

    Friend Class ExcelView
        Inherits Form
        Private ReadOnly App As Application
        Private ReadOnly Tabs As New TabControl With {.Dock = DockStyle.Top, .Height = 24}
        ''' <summary>
        ''' ReadOnly lets the user select cells but not type into them, unlike Excel's window, where
        ''' cells can be edited.
        ''' </summary>
        Private ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .VirtualMode = True, .ReadOnly = True,
            .AllowUserToAddRows = False, .MultiSelect = True, .SelectionMode = DataGridViewSelectionMode.CellSelect, .RowHeadersWidth = 60}
        ''' <summary>
        ''' Program changes reach the window only on this 250 ms tick and only when Dirty is set, so
        ''' they can show up to a quarter second late.
        ''' </summary>
        Private ReadOnly Ticker As New Timer With {.Interval = 250}
        Private Shown As Worksheet
        Private ShownSelection As Range
        Private Syncing As Boolean
        Friend Dirty As Boolean = True

        Friend Sub New(app As Application)
            Me.App = app
            Size = New Size(900, 600)
            Controls.Add(Grid)
            Controls.Add(Tabs)
            AddHandler Grid.CellValueNeeded, Sub(s, e) e.Value = Shown?.GetCell(e.RowIndex + 1, e.ColumnIndex + 1)
            AddHandler Grid.SelectionChanged, AddressOf UserSelected
            AddHandler Tabs.SelectedIndexChanged, Sub() If Not Syncing AndAlso Tabs.SelectedIndex >= 0 Then App.Book.SheetList(Tabs.SelectedIndex).Activate()
            AddHandler Ticker.Tick, AddressOf Follow
            AddHandler FormClosing, Sub(s, e) If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True : Hide()
            Ticker.Start()
        End Sub

        ''' <summary>Shows what the program changed: workbook, sheets, active sheet, values, widths, selection.</summary>
        Private Sub Follow(sender As Object, e As EventArgs)
            If Not Dirty OrElse App.Book Is Nothing Then Return
            Dirty = False
            Syncing = True
            Dim book = App.Book
            Text = "Excel - " & book.Name
            If Tabs.TabPages.Count <> book.SheetList.Count OrElse Enumerable.Range(0, book.SheetList.Count).Any(Function(i) Tabs.TabPages(i).Text <> book.SheetList(i).Name) Then
                Tabs.TabPages.Clear()
                For Each sheet In book.SheetList
                    Tabs.TabPages.Add(sheet.Name)
                Next
            End If
            Tabs.SelectedIndex = book.SheetList.IndexOf(book.ActiveSheet)
            If Shown IsNot book.ActiveSheet Then
                Shown = book.ActiveSheet
                Grid.ClearSelection()
            End If
            Dim used = Shown.UsedBounds()
            ' Only the used area plus a margin gets columns and rows, at least 26 columns and 100
            ' rows. Excel's grid spans the whole sheet.
            Grid.ColumnCount = Math.Max(used.C2 + 5, 26)
            For c = 0 To Grid.ColumnCount - 1
                Grid.Columns(c).HeaderText = Worksheet.ColumnName(c + 1)
                Grid.Columns(c).SortMode = DataGridViewColumnSortMode.NotSortable
                Grid.Columns(c).Width = CInt(Shown.ColumnPoints(c + 1) * 4 / 3)
            Next
            Grid.RowCount = Math.Max(used.R2 + 20, 100)
            For r = 0 To Grid.RowCount - 1
                Grid.Rows(r).HeaderCell.Value = CStr(r + 1)
            Next
            If Shown.Selected IsNot ShownSelection Then
                ShownSelection = Shown.Selected
                ' As Excel does, the selection's first cell comes into view.
                Grid.CurrentCell = Grid(Math.Min(ShownSelection.Blocks(0).C1, Grid.ColumnCount) - 1, Math.Min(ShownSelection.Blocks(0).R1, Grid.RowCount) - 1)
                Grid.ClearSelection()
                For Each a In ShownSelection.Blocks
                    For r = a.R1 To Math.Min(a.R2, Grid.RowCount)
                        For c = a.C1 To Math.Min(a.C2, Grid.ColumnCount)
                            Grid(c - 1, r - 1).Selected = True
                        Next
                    Next
                Next
            End If
            Grid.Invalidate()
            Syncing = False
        End Sub

        ''' <summary>The selected cells as areas: runs of rows per column, joined across adjoining columns.</summary>
        Private Sub UserSelected(sender As Object, e As EventArgs)
            If Syncing OrElse Shown Is Nothing OrElse Grid.SelectedCells.Count = 0 Then Return
            Dim runs As New List(Of Rect)
            For Each column In Grid.SelectedCells.Cast(Of DataGridViewCell).GroupBy(Function(cell) cell.ColumnIndex + 1).OrderBy(Function(g) g.Key)
                Dim rows = column.Select(Function(cell) cell.RowIndex + 1).OrderBy(Function(r) r).ToList()
                Dim start = 0
                For i = 1 To rows.Count
                    If i = rows.Count OrElse rows(i) <> rows(i - 1) + 1 Then
                        runs.Add(New Rect(rows(start), column.Key, rows(i - 1), column.Key))
                        start = i
                    End If
                Next
            Next
            App.UserSelected(New Range(Shown, Application.Merge(runs)))
            ShownSelection = Shown.Selected
        End Sub
    End Class
End Namespace
