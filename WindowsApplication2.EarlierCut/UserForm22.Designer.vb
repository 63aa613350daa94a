Partial Class UserForm22
    Inherits System.Windows.Forms.Form

    'Форма переопределяет метод Dispose, чтобы очистить список компонентов.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Является обязательной для конструктора форм Windows.Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows.Forms
    'Для ее изменения используйте конструктор форм Windows.  
    'Не изменяйте ее в редакторе исходного кода.
    Friend WithEvents CommandButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Button1CommandButtonBack As System.Windows.Forms.Button
    Friend WithEvents CommandButtonNext As System.Windows.Forms.Button
    Friend WithEvents ListBoxOpenedExcelFiles As System.Windows.Forms.ListBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CommandButtonCancel = New System.Windows.Forms.Button()
        Me.Button1CommandButtonBack = New System.Windows.Forms.Button()
        Me.CommandButtonNext = New System.Windows.Forms.Button()
        Me.ListBoxOpenedExcelFiles = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'CommandButtonCancel
        '
        Me.CommandButtonCancel.Location = New System.Drawing.Point(80, 256)
        Me.CommandButtonCancel.Name = "CommandButtonCancel"
        Me.CommandButtonCancel.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCancel.TabIndex = 1
        Me.CommandButtonCancel.Text = "Отмена"
        '
        'Button1CommandButtonBack
        '
        Me.Button1CommandButtonBack.Location = New System.Drawing.Point(224, 256)
        Me.Button1CommandButtonBack.Name = "Button1CommandButtonBack"
        Me.Button1CommandButtonBack.Size = New System.Drawing.Size(96, 32)
        Me.Button1CommandButtonBack.TabIndex = 2
        Me.Button1CommandButtonBack.Text = "<< Назад"
        '
        'CommandButtonNext
        '
        Me.CommandButtonNext.Location = New System.Drawing.Point(368, 256)
        Me.CommandButtonNext.Name = "CommandButtonNext"
        Me.CommandButtonNext.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonNext.TabIndex = 3
        Me.CommandButtonNext.Text = "Далее >>"
        '
        'ListBoxOpenedExcelFiles
        '
        Me.ListBoxOpenedExcelFiles.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ListBoxOpenedExcelFiles.HorizontalScrollbar = True
        Me.ListBoxOpenedExcelFiles.Items.AddRange(New Object() {"11111111111111111111111111111111111111", "22222222222222222222222222222222222222", "33333333333333333333333333333333333333", "44444444444444444444444444444444444444", "55555555555555555555555555555555555555", "66666666666666666666666666666666666666", "77777777777777777777777777777777777777", "88888888888888888888888888888888888888", "99999999999999999999999999999999999999", "00000000000000000000000000000000000000"})
        Me.ListBoxOpenedExcelFiles.Location = New System.Drawing.Point(32, 32)
        Me.ListBoxOpenedExcelFiles.Name = "ListBoxOpenedExcelFiles"
        Me.ListBoxOpenedExcelFiles.Size = New System.Drawing.Size(104, 112)
        Me.ListBoxOpenedExcelFiles.TabIndex = 4
        Me.ListBoxOpenedExcelFiles.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(568, 349)
        Me.Controls.Add(Me.ListBoxOpenedExcelFiles)
        Me.Controls.Add(Me.CommandButtonNext)
        Me.Controls.Add(Me.Button1CommandButtonBack)
        Me.Controls.Add(Me.CommandButtonCancel)
        Me.Name = "Form1"
        Me.Text = "Выбор файла с данными"
        Me.ResumeLayout(False)

    End Sub

End Class
