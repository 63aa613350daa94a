''' <summary>
''' Gathers one numeric value per entry field of this form into RLInIndexes or EDYInFactors, chosen
''' by the shared ItIsRL flag, and sets a status box on uf7_10 to green or red depending on whether
''' any value was numeric. OK and Cancel finish the same way: hide uf13, call
''' UninitializeUserForm13, re-enable uf7_10's Next button, then initialize and show a form from
''' Forms. OK goes to the NextForm_ index and Cancel to ParentForm_. Closing the window is routed
''' through Cancel.
''' </summary>
Public Class UserForm13

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub CommandButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCancel.Click

        'Скрытие формы №13, освобождение памяти, выделенной под форму №13, отображение предыдущей формы (7, 8, 9, 10)
        uf13.Hide()
        ' Form 13 is released before the parent form is initialized and shown again.
        Call UninitializeUserForm13()
        uf7_10.EnableCommandButtonNext()
        Call InitializeForm(ParentForm_)
        Forms(ParentForm_).Show()

    End Sub

    Private Sub CommandButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonOK.Click
        Dim i As Int64
        Dim j As Int64
        Dim k As Int64

        ' The Entered flag is set true before any field is checked, so it is true even when every
        ' field turns out non-numeric.
        k = 0
        If ItIsRL Then
            EnteredRLForEach = True
        Else
            EnteredEDYForEach = True
        End If
        ' Entry fields are taken to sit at even control indexes from 2 upward. j starts at 0 and
        ' counts them, so with 7 controls i runs 2, 4, 6 and fills j = 0, 1, 2.
        For i = 2 To uf13.Controls.Count - 1 Step 2
            If IsNumeric(uf13.Controls(CInt(i)).Text) Then
                k = k + 1
                If ItIsRL Then
                    RLInIndexes(j) = uf13.Controls(CInt(i)).Text
                Else
                    EDYInFactors(j) = uf13.Controls(CInt(i)).Text
                End If
            Else
                ' Empty or non-numeric text is stored as -1 and is not counted in k.
                If ItIsRL Then
                    RLInIndexes(j) = -1
                Else
                    EDYInFactors(j) = -1
                End If
            End If
            j = j + 1

        Next
        If k <> 0 Then
            If Not ItIsRL Then
                uf7_10.TextBoxBorderForRL.BackColor = Color.FromArgb(0, 255, 0)
                uf7_10.TextBoxBorderForRL.Text = "Задано"
                uf7_10.ColorOfTextBoxBorderForRL = "Green"
            Else
                uf7_10.TextBoxBorderForEDY.BackColor = Color.FromArgb(0, 255, 0)
                uf7_10.TextBoxBorderForEDY.Text = "Задано"
                uf7_10.ColorOfTextBoxBorderForEDY = "Green"
            End If
        Else
            If Not ItIsRL Then
                uf7_10.TextBoxBorderForRL.BackColor = Color.FromArgb(255, 0, 0)
                uf7_10.TextBoxBorderForRL.Text = "Не задано"
                uf7_10.ColorOfTextBoxBorderForRL = "Red"
            Else
                uf7_10.TextBoxBorderForEDY.BackColor = Color.FromArgb(255, 0, 0)
                uf7_10.TextBoxBorderForEDY.Text = "Не задано"
                uf7_10.ColorOfTextBoxBorderForEDY = "Red"
            End If
        End If
        'Скрытие формы №13, освобождение памяти, выделенной под форму №13, отображение следующей формы
        uf13.Hide()
        Call UninitializeUserForm13()
        uf7_10.EnableCommandButtonNext()
        Call InitializeForm(NextForm_)
        Forms(NextForm_).Show()
    End Sub

    Private Sub UserForm13_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        'при закрытии формы (через системное меню или через alt+f4) - вызывается процедура триггера, осуществляющего 
        'скрытие формы №13, освобождение памяти, выделенной под форму №13, отображение предыдущей формы
        Call CommandButtonCancel_Click(Nothing, Nothing)
        ' Cancelling the close keeps this form object alive, because the Cancel handler has
        ' already hidden it and shown the parent form.
        e.Cancel = True

    End Sub

End Class
