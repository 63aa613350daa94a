''' <summary>
''' Builds a selection filter from a form of list boxes. Each list box sits at every other control
''' index, starting at countControlsInClearForm. OK copies each list box's selected items into a
''' fresh compute.Mark, one column per list box, then clears the selections. It then builds and
''' selects the mark range and returns to compute.uf7. Back, and closing the window, only clear the
''' selections and return to uf7.
''' </summary>
Public Class UserForm9
    ''' <summary>
    ''' Index of the first list box; controls below it are never read as list boxes.
    ''' </summary>
    Public countControlsInClearForm As Long

    Private Sub UserForm9_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
    End Sub


    Private Sub CommandButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonBack.Click
        Dim t As Long
        For t = Me.countControlsInClearForm To compute.uf9.Controls.Count - 1 Step 2
            CType(compute.uf9.Controls(CInt(t)), ListBox).ClearSelected()
        Next
        compute.uf9.Hide()
        compute.uf7.Show()
    End Sub

    Private Sub CommandButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonOK.Click
        Dim cnt As Long = 0, t As Long, i As Long
        compute.Mark = New compute.MarkOfData

        ' Every second control from the start index is a list box, so 4 leading controls and 10 in
        ' total give (10 - 4) / 2 = 3 columns.
        compute.Mark.countMarkColumns = (compute.uf9.Controls.Count - Me.countControlsInClearForm) / 2

        ReDim compute.Mark.valuesMarkColumns(compute.Mark.countMarkColumns - 1)
        ReDim compute.Mark.sizeValuesMarkColumns(compute.Mark.countMarkColumns - 1)
        Dim so As ListBox.SelectedObjectCollection

        Dim arr() As Object
        Dim size() As Long

        For t = Me.countControlsInClearForm To compute.uf9.Controls.Count - 1 Step 2
            so = CType(compute.uf9.Controls(CInt(t)), ListBox).SelectedItems
            ReDim arr(0)
            ReDim size(0)

            ' With no selection, arr stays Nothing and the copy loop runs zero times, so that
            ' column stores Nothing with size 0.
            If so.Count > 0 Then
                ReDim arr(so.Count - 1)
                ReDim size(so.Count - 1)
            Else
                arr = Nothing
                size = Nothing

                arr = Nothing
                size = Nothing
            End If

            For i = 1 To so.Count
                arr(i - 1) = so(i - 1)
            Next
            compute.Mark.valuesMarkColumns(cnt) = arr
            compute.Mark.sizeValuesMarkColumns(cnt) = so.Count
            cnt += 1
        Next

        ' Selections are cleared only after being copied, so the form opens clean next time.
        For t = Me.countControlsInClearForm To compute.uf9.Controls.Count - 1 Step 2
            CType(compute.uf9.Controls(CInt(t)), ListBox).ClearSelected()
        Next

        ' Runs only after every column's values and sizes are stored in Mark.
        compute.InitRangeOfMark()
        compute.Mark.rng.Select()
        compute.uf9.Hide()
        compute.uf7.Show()
    End Sub

    Private Sub UserForm9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Dim c As Object
        Dim i As Long

        ' The getter gives the offsets as negative numbers and the setter takes them positive.
        compute.uf9.AutoScrollPosition = New System.Drawing.Point(-compute.uf9.AutoScrollPosition.X, -compute.uf9.AutoScrollPosition.Y)

        For i = 0 To compute.uf9.Controls.Count - 1
            c = compute.uf9.Controls(CInt(i))
        Next

    End Sub

    Private Sub UserForm9_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Reuses Back's clearing and navigation, and cancels the close so the same uf9 instance
        ' can be shown again.
        CommandButtonBack_Click(Nothing, Nothing)
        e.Cancel = True
    End Sub
End Class
