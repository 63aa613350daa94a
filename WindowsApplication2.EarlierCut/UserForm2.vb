''' <summary>
''' Wizard step that picks a workbook from disk or an open one.
''' </summary>
Public Class UserForm2

    Public Sub New()
        MyBase.New()

        'Этот вызов является обязательным для конструктора форм Windows.Forms.
        InitializeComponent()

        'Добавьте все инициализирующие действия после вызова InitializeComponent()

    End Sub

End Class
