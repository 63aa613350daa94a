''' <summary>
''' Shown first by main; closing it ends the application.
''' </summary>
Public Class UserForm22

    Public Sub New()
        MyBase.New()

        'Этот вызов является обязательным для конструктора форм Windows.Forms.
        InitializeComponent()

        'Добавьте все инициализирующие действия после вызова InitializeComponent()

    End Sub

End Class
