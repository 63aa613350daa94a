' Status window: OK and the close box both hide the shared compute.uf11 and show the form named by
' compute.NextForm_, while resizing re-lays out the controls.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Public Class UserForm11
	
  Private Sub CommandButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButtonOK.Click
    compute.uf11.Hide()
    If compute.NextForm_ <> compute.Forms_.UserFormNothing Then compute.Forms(compute.NextForm_).Show()
  End Sub


  Private Sub UserForm11_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    ' The handler works on compute.uf11 rather than Me, so it skips resizing until that instance
    ' is set.
    If compute.uf11 Is Nothing Then Exit Sub

    ' Centres the button horizontally near the bottom: width 300, button 80 gives x = 150 - 40 - 4
    ' = 106.
    compute.uf11.CommandButtonOK.Location = New System.Drawing.Point(compute.uf11.Size.Width / 2 - compute.uf11.CommandButtonOK.Size.Width / 2 - 4, compute.uf11.Size.Height - (compute.uf11.CommandButtonOK.Size.Height + 16 + 24))

    compute.uf11.RichTextBoxStatusMore.Size = New System.Drawing.Size(compute.uf11.Size.Width - 24, compute.uf11.Size.Height - (24 + compute.uf11.CommandButtonOK.Size.Height + 16 + 24))
  End Sub

  Private Sub UserForm11_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    CommandButtonOK_Click(Nothing, Nothing)
    ' Cancelling keeps the form alive, so it can be shown again.
    e.Cancel = True
  End Sub
End Class
