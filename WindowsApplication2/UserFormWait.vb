''' <summary>
''' Declares a form class with no members or code of its own.
''' </summary>
Public Class UserFormWait

End Class
