''' <summary>
''' Screen slot 5 (Forms_.UserForm5_): no file gives it controls or handlers, and InitializeForm
''' has nothing to do for it.
''' </summary>
Public Class UserForm5
    Inherits System.Windows.Forms.Form
End Class
