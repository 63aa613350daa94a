' Holds progress counters for a running computation and lets the user ask it to stop, either with
' the cancel button or by closing the window; both paths set the shared BreakCompute flag.
Imports System.ComponentModel
Public Class UserFormProcess

    Public beginTime As Date

    Public countOperation As Long
    Public fullCountOperation As Long

    Public stage As Long
    Public numStages As Long

    Private Sub CommandButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonCancel.Click
        ' comp() sees the flag at its next check and asks whether to stop.
        BreakCompute = True
    End Sub

    Private Sub ProgressBarProcentOfComplete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgressBarProcentOfComplete.Click

    End Sub

    Private Sub UserFormProcess_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        CommandButtonCancel_Click(Nothing, Nothing)
        ' The window stays open, so closing it only asks for a stop.
        e.Cancel = True
    End Sub
End Class
