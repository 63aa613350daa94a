Partial Class UserForm2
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
    Friend WithEvents CommandButtonBack As System.Windows.Forms.Button
    Friend WithEvents CommandButtonNext As System.Windows.Forms.Button
    Friend WithEvents OptionButtonFileFromDisk As System.Windows.Forms.RadioButton
    Friend WithEvents OptionButtonFileIsOpen As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.OptionButtonFileFromDisk = New System.Windows.Forms.RadioButton()
        Me.OptionButtonFileIsOpen = New System.Windows.Forms.RadioButton()
        Me.CommandButtonCancel = New System.Windows.Forms.Button()
        Me.CommandButtonBack = New System.Windows.Forms.Button()
        Me.CommandButtonNext = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'OptionButtonFileFromDisk
        '
        Me.OptionButtonFileFromDisk.Location = New System.Drawing.Point(32, 72)
        Me.OptionButtonFileFromDisk.Name = "OptionButtonFileFromDisk"
        Me.OptionButtonFileFromDisk.TabIndex = 0
        Me.OptionButtonFileFromDisk.Text = "Файл с диска"
        '
        'OptionButtonFileIsOpen
        '
        Me.OptionButtonFileIsOpen.Location = New System.Drawing.Point(32, 96)
        Me.OptionButtonFileIsOpen.Name = "OptionButtonFileIsOpen"
        Me.OptionButtonFileIsOpen.Size = New System.Drawing.Size(112, 24)
        Me.OptionButtonFileIsOpen.TabIndex = 1
        Me.OptionButtonFileIsOpen.Text = "Открытый файл"
        '
        'CommandButtonCancel
        '
        Me.CommandButtonCancel.Location = New System.Drawing.Point(32, 160)
        Me.CommandButtonCancel.Name = "CommandButtonCancel"
        Me.CommandButtonCancel.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCancel.TabIndex = 2
        Me.CommandButtonCancel.Text = "Отмена"
        '
        'CommandButtonBack
        '
        Me.CommandButtonBack.Location = New System.Drawing.Point(136, 160)
        Me.CommandButtonBack.Name = "CommandButtonBack"
        Me.CommandButtonBack.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonBack.TabIndex = 3
        Me.CommandButtonBack.Text = "<< Назад"
        '
        'CommandButtonNext
        '
        Me.CommandButtonNext.Location = New System.Drawing.Point(240, 160)
        Me.CommandButtonNext.Name = "CommandButtonNext"
        Me.CommandButtonNext.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonNext.TabIndex = 4
        Me.CommandButtonNext.Text = "Далее >>"
        '
        'UserForm2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(368, 229)
        Me.Controls.Add(Me.CommandButtonNext)
        Me.Controls.Add(Me.CommandButtonBack)
        Me.Controls.Add(Me.CommandButtonCancel)
        Me.Controls.Add(Me.OptionButtonFileIsOpen)
        Me.Controls.Add(Me.OptionButtonFileFromDisk)
        Me.Name = "UserForm2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Выбор файла для анализа"
        Me.ResumeLayout(False)

    End Sub

End Class
