' Lets the user build named data groups by picking values in the list boxes that sit at every
' second control index from countControlsInClearForm, and then keep or drop them. Add turns the
' selections into a GroupOfData, registers it through ResizeGroups and AddGroup, and appends its
' name to uf14.AddedGroups. OK merges each pair of added groups whose ranges share rows, then
' deletes the originals. Back, and closing the form, delete every added group instead. All
' handlers work through the shared uf14 instance, so its AddedGroups array is the one list they
' all read and rewrite.
Imports System.ComponentModel

Public Class UserForm14
    Public countControlsInClearForm As Long
    ''' <summary>
    ''' Holds the names of groups added since the form was last confirmed or cancelled; Nothing when
    ''' there are none, never an empty array.
    ''' </summary>
    Public AddedGroups() As String 'Добавленные группы
    Private Sub UserForm14_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel

    End Sub

    ''' <summary>
    ''' Undoes this session: clears the selections, then deletes every group named in AddedGroups
    ''' before returning to the previous form.
    ''' </summary>
    Private Sub CommandButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonBack.Click
        Dim i As Long


        ' Only indices countControlsInClearForm, +2, +4… are cast to ListBox; the controls in
        ' between are skipped. For example, with countControlsInClearForm = 10 and 16 controls,
        ' indices 10, 12 and 14 are visited.
        For i = countControlsInClearForm To uf14.Controls.Count - 1 Step 2
            CType(uf14.Controls(CInt(i)), ListBox).ClearSelected()
        Next i

        uf14.ListBoxGroups.Items.Clear()


        If Not uf14.AddedGroups Is Nothing Then

            For i = 1 To uf14.AddedGroups.GetLength(0)
                DeleteGroup(uf14.AddedGroups(i - 1))
                ' The group store is resized to its current count after each deletion, the same
                ' step the delete handler uses.
                ResizeGroups(GetCountGroups())
            Next i
            ' Cleared so a later OK or Back finds nothing left to delete.
            uf14.AddedGroups = Nothing
            uf14.AddedGroups = Nothing

        End If

        Try
            uf11.Hide()
        Catch
        End Try
        uf14.Hide()
        Forms(Forms_.UserForm4_7).Show()
    End Sub

    Private Sub CommandButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonOK.Click
        Dim i As Long
        Dim k As Long
        Dim j As Long
        Dim m As Long
        Dim n As Long
        Dim p As Long
        Dim Group As GroupOfData
        Dim Group2 As GroupOfData
        Dim f As Boolean = False

        Try
            uf11.Hide()
        Catch
        End Try

        ' Only when the progress form is not already shown does this handler hide the dialog and
        ' own the progress form. The matching Forms(Forms_.UserForm4_7).Show and EndUFP at the end
        ' run only in that case.
        If ufp.Visible = False Then
            f = True
            uf14.Hide()
            BeginUFP(Now(), 1000, 3)
            ufp.Refresh()
        End If

        InitRangeOfGroups()

        If Not uf14.AddedGroups Is Nothing Then

            ' Progress total is the number of unordered pairs, n(n-1)/2, which matches the inner
            ' loop's UpdateUFP calls; 4 added groups give 6 steps.
            InitUFP(Now(), (uf14.AddedGroups.GetLength(0) * uf14.AddedGroups.GetLength(0) - uf14.AddedGroups.GetLength(0)) / 2)

            For m = 1 To uf14.AddedGroups.GetLength(0)
                Group = GetGroupByName(uf14.AddedGroups(m - 1))

                ' Starting j at m + 1 visits each pair once and never pairs a group with itself.
                For j = m + 1 To uf14.AddedGroups.GetLength(0)

                    UpdateUFP()
                    Group2 = GetGroupByName(uf14.AddedGroups(j - 1))

                    CurrentWorkSheet.Activate()

                    Try
                        ' A merged group is made only when the two ranges share at least one
                        ' worksheet row; any exception for a pair is swallowed and that pair is
                        ' skipped.
                        If Not xlApp.Intersect(Group.rng.EntireRow, Group2.rng.EntireRow) Is Nothing Then
                            k = 0
                            Dim newGroup As GroupOfData = New GroupOfData()

                            ' One column per list box, counted as in the add handler:
                            ' (Controls.Count - countControlsInClearForm) / 2.
                            newGroup.countGroupColumns = (uf14.Controls.Count - countControlsInClearForm) / 2
                            ReDim newGroup.valuesGroupColumns(newGroup.countGroupColumns - 1)
                            ReDim newGroup.sizeValuesGroupColumns(newGroup.countGroupColumns - 1)

                            For i = countControlsInClearForm To uf14.Controls.Count - 1 Step 2

                                Dim temp() As String

                                ' The combined column holds Group's values first, then Group2's.
                                ' With 2 and 3 values, temp has 5 slots, and Group2's values land
                                ' at indices 2 to 4.
                                ReDim temp(Group.sizeValuesGroupColumns(k) + Group2.sizeValuesGroupColumns(k) - 1)

                                For n = 1 To Group.sizeValuesGroupColumns(k)
                                    temp(n - 1) = Group.valuesGroupColumns(k).GetValue(n - 1)
                                Next n

                                For n = 1 To Group2.sizeValuesGroupColumns(k)
                                    temp(n + Group.sizeValuesGroupColumns(k) - 1) = Group2.valuesGroupColumns(k).GetValue(n - 1)
                                Next n

                                Dim temp2() As Object = New Object(0) {}
                                Dim temp4() As Long = New Long(0) {}
                                ' When both groups have no values in this column, it stays Nothing
                                ' with size 0, and the copy loop below runs zero times.
                                If temp.GetLength(0) > 0 Then
                                    ReDim temp2(temp.GetLength(0) - 1)
                                    ReDim temp4(temp.GetLength(0) - 1)
                                Else
                                    temp2 = Nothing
                                    temp4 = Nothing
                                    temp2 = Nothing
                                    temp4 = Nothing
                                End If


                                For p = 1 To temp.GetLength(0) - 0
                                    temp2(p - 1) = temp(p - 1)
                                Next p

                                newGroup.valuesGroupColumns(k) = temp2
                                newGroup.sizeValuesGroupColumns(k) = temp.GetLength(0)
                                ' The merged name joins both names with "&", e.g. "A" and "B" give
                                ' "A&B"; it is reassigned per column with the same value.
                                newGroup.name = Group.name + "&" + Group2.name


                                k = k + 1
                            Next i
                            ' The store is grown by one before AddGroup, in the same order as in
                            ' the add handler.
                            ResizeGroups(GetCountGroups() + 1)
                            AddGroup(newGroup)
                        End If
                    Catch
                    End Try
                Next j
            Next m

            ' All original added groups are removed after merging, including those that shared no
            ' rows with any other, so only merged groups remain.
            For i = 1 To uf14.AddedGroups.GetLength(0)
                If Not uf14.AddedGroups(i - 1) Is Nothing Then
                    DeleteGroup(uf14.AddedGroups(i - 1))
                    ResizeGroups(GetCountGroups())
                End If
            Next i
        End If

        ' Called again because the set of groups has changed since the first call.
        InitRangeOfGroups()
        For i = countControlsInClearForm To uf14.Controls.Count - 1 Step 2
            CType(uf14.Controls(CInt(i)), ListBox).ClearSelected()
        Next i

        uf14.ListBoxGroups.Items.Clear()
        uf14.AddedGroups = Nothing
        uf14.AddedGroups = Nothing

        ' Returns to the previous form and ends progress only if this call opened the progress
        ' form.
        If f = True Then
            Forms(Forms_.UserForm4_7).Show()
            EndUFP()
        End If

    End Sub

    Private Sub UserForm14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click

    End Sub

    ''' <summary>
    ''' Closing is cancelled so the form is only hidden; the added groups are reverted first, as
    ''' with Back.
    ''' </summary>
    Private Sub UserForm14_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        CommandButtonBack_Click(Nothing, Nothing)
        e.Cancel = True

    End Sub

    Private Sub CommandButtonAddGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonAddGroup.Click
        ' A result other than -1 is treated as an existing group with this name, and the add is
        ' refused.
        If CheckGroup(uf14.TextBoxNameOfGroup.Text) <> -1 Then
            MsgBox("Группа с таким именем уже существует. Выберите другое имя.")
            Exit Sub
        End If

        Dim selectedItemsCounter As Long
        selectedItemsCounter = 0

        Dim i As Long
        For i = countControlsInClearForm To uf14.Controls.Count - 1 Step 2
            ' Selections are summed over all list boxes; the group needs at least one value
            ' overall, but single columns may be empty.
            selectedItemsCounter = selectedItemsCounter + CType(uf14.Controls(CInt(i)), ListBox).SelectedItems.Count
        Next i

        If selectedItemsCounter = 0 Then
            MsgBox("Выберите значения для группы")
            Exit Sub
        End If

        Dim countControls, j As Long
        countControls = 0

        Dim Group As GroupOfData = New GroupOfData()
        Group.countGroupColumns = (uf14.Controls.Count - countControlsInClearForm) / 2
        ReDim Group.valuesGroupColumns(Group.countGroupColumns - 1)
        ReDim Group.sizeValuesGroupColumns(Group.countGroupColumns - 1)

        For i = countControlsInClearForm To uf14.Controls.Count - 1 Step 2

            Dim ss As Windows.Forms.ListBox.SelectedObjectCollection
            ss = CType(uf14.Controls(CInt(i)), ListBox).SelectedItems
            Dim temp() As Object = New Object(0) {}
            Dim temp4() As Long = New Long(0) {}

            ' A column with no selected values is stored as Nothing with size 0.
            If ss.Count > 0 Then
                ReDim temp(ss.Count - 1)
                ReDim temp4(ss.Count - 1)
            Else
                temp = Nothing
                temp4 = Nothing
                temp = Nothing
                temp4 = Nothing
            End If

            For j = 1 To ss.Count - 0
                temp(j - 1) = ss(j - 1)
            Next j


            Group.valuesGroupColumns(countControls) = temp
            Group.sizeValuesGroupColumns(countControls) = ss.Count
            Group.name = uf14.TextBoxNameOfGroup.Text


            countControls = countControls + 1
        Next i

        uf14.ListBoxGroups.Items.Add(uf14.TextBoxNameOfGroup.Text)
        ' Proposes a numbered default name for the next group; after the second group is listed,
        ' the box reads "Группа 3".
        uf14.TextBoxNameOfGroup.Text = "Группа " + CStr(uf14.ListBoxGroups.Items.Count + 1)
        uf14.TextBoxNameOfGroup.SelectAll()
        uf14.TextBoxNameOfGroup.Focus()

        For i = countControlsInClearForm To uf14.Controls.Count - 1 Step 2
            CType(uf14.Controls(CInt(i)), ListBox).ClearSelected()

        Next i


        ' Store grows by one, then the group is added and its name appended to AddedGroups, so
        ' Back or OK can find it.
        ResizeGroups(GetCountGroups() + 1)
        AddGroup(Group)

        If Not uf14.AddedGroups Is Nothing Then
            ReDim Preserve uf14.AddedGroups(uf14.AddedGroups.GetLength(0) + 1 - 1)
        Else
            ReDim uf14.AddedGroups(0 + 1 - 1)
        End If
        uf14.AddedGroups(uf14.AddedGroups.GetLength(0) - 1) = Group.name


    End Sub

    ''' <summary>
    ''' Acts only when exactly one group is selected in ListBoxGroups.
    ''' </summary>
    Private Sub CommandButtonDeleteGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonDeleteGroup.Click

        If uf14.ListBoxGroups.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        If uf14.ListBoxGroups.SelectedItems.Count > 1 Then
            Exit Sub
        End If

        DeleteGroup(uf14.ListBoxGroups.SelectedItem)
        ResizeGroups(GetCountGroups())

        If Not uf14.AddedGroups Is Nothing Then
            Dim i As Long
            ' Removing a match shifts the later names one slot left, then shrinks the array. For
            ' ["A","B","C"] and "B": index 1 takes "C", giving ["A","C","C"], and ReDim Preserve
            ' trims it to ["A","C"]. The list item is removed only after this loop, so
            ' SelectedItem still names the group here.
            For i = uf14.AddedGroups.GetLength(0) To 1 Step -1
                If uf14.AddedGroups(i - 1) = CStr(uf14.ListBoxGroups.SelectedItem) Then
                    Dim j As Long
                    For j = i To uf14.AddedGroups.GetLength(0) - 1
                        uf14.AddedGroups(j - 1) = uf14.AddedGroups(j)
                    Next j
                    If uf14.AddedGroups.GetLength(0) > 1 Then
                        ReDim Preserve uf14.AddedGroups(uf14.AddedGroups.GetLength(0) - 1 - 1)
                    Else
                        uf14.AddedGroups = Nothing
                        uf14.AddedGroups = Nothing
                    End If
                End If

            Next i
        End If

        uf14.ListBoxGroups.Items.Remove(uf14.ListBoxGroups.SelectedItem)

    End Sub

    Private Sub CommandButtonRenameGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonRenameGroup.Click
        If uf14.ListBoxGroups.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        If uf14.ListBoxGroups.SelectedItems.Count > 1 Then
            Exit Sub
        End If

        ' On a False result from RenameGroup, nothing else is changed and the user is asked for
        ' another name.
        If RenameGroup(uf14.ListBoxGroups.SelectedItem, uf14.TextBoxNameOfGroup.Text) = False Then
            MsgBox("Выберите другое имя группы")
        Else
            ' AddedGroups keeps the new name so that later Back or OK acts on the renamed group.
            If Not uf14.AddedGroups Is Nothing Then
                Dim i As Long
                For i = 1 To uf14.AddedGroups.GetLength(0)
                    If uf14.AddedGroups(i - 1) = CStr(uf14.ListBoxGroups.SelectedItem) Then
                        uf14.AddedGroups(i - 1) = uf14.TextBoxNameOfGroup.Text
                    End If
                Next
            End If
            ' Replaces the list entry in place so it keeps its position.
            uf14.ListBoxGroups.Items(uf14.ListBoxGroups.Items.IndexOf(uf14.ListBoxGroups.SelectedItem)) = uf14.TextBoxNameOfGroup.Text
        End If

    End Sub

    Private Sub CommandButtonGroupInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonGroupInfo.Click

        If uf14.ListBoxGroups.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim ss As Long
        ' With several selected, SelectedItem gives the first one; -1 means no such group, and
        ' nothing is shown.
        ss = CheckGroup(uf14.ListBoxGroups.SelectedItem)
        Dim msg As String = ""

        If ss = -1 Then
            Exit Sub
        End If
        msg = msg + "Группа <" + Groups(ss).name + ">:" + ControlChars.Lf
        Dim j, i As Long
        ' For each column with values, a header line uses GroupColumns(i - 1).nameColumn, then its
        ' values follow comma-separated with a line feed after the last, e.g. "a, b, c".
        For i = 1 To Groups(ss).countGroupColumns
            If Groups(ss).sizeValuesGroupColumns(i - 1) > 0 Then
                msg = msg + "Значение(я) столбца <" + GroupColumns(i - 1).nameColumn + ">:" + ControlChars.Lf
            End If

            For j = 1 To Groups(ss).sizeValuesGroupColumns(i - 1) - 1
                msg = msg + CStr(Groups(ss).valuesGroupColumns(i - 1).GetValue(j - 1)) + ", "
            Next j

            If Groups(ss).sizeValuesGroupColumns(i - 1) > 0 Then
                j = Groups(ss).sizeValuesGroupColumns(i - 1)
                msg = msg + CStr(Groups(ss).valuesGroupColumns(i - 1).GetValue(j - 1)) + ControlChars.Lf
            End If
        Next i

        ' NextForm_ is set before uf11 is shown, and its button is relabelled "Закрыть".
        NextForm_ = Forms_.UserFormNothing

        uf11.CommandButtonOK.Text = "Закрыть"

        InitializeUserForm11("Описание группы <" + Groups(ss).name + ">", msg)
        uf11.Show()

    End Sub

    Private Sub ListBoxGroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxGroups.SelectedIndexChanged

    End Sub

    Private Sub ListBoxGroups_DisplayMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxGroups.DisplayMemberChanged
        MsgBox("eee display")
    End Sub

End Class
