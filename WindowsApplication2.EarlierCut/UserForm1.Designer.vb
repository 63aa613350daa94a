Partial Class UserForm1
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
    Friend WithEvents CommandButtonNext As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CommandButtonCancel = New System.Windows.Forms.Button()
        Me.CommandButtonNext = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CommandButtonCancel
        '
        Me.CommandButtonCancel.Location = New System.Drawing.Point(84, 256)
        Me.CommandButtonCancel.Name = "CommandButtonCancel"
        Me.CommandButtonCancel.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCancel.TabIndex = 0
        Me.CommandButtonCancel.Text = "Отмена"
        '
        'CommandButtonNext
        '
        Me.CommandButtonNext.Location = New System.Drawing.Point(236, 256)
        Me.CommandButtonNext.Name = "CommandButtonNext"
        Me.CommandButtonNext.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonNext.TabIndex = 1
        Me.CommandButtonNext.Text = "Далее"
        '
        'UserForm1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(416, 341)
        Me.Controls.Add(Me.CommandButtonNext)
        Me.Controls.Add(Me.CommandButtonCancel)
        Me.Name = "UserForm1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Приветствие"
        Me.ResumeLayout(False)

    End Sub

End Class
