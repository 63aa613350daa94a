<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserForm1
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CommandButtonCancel As System.Windows.Forms.Button
    Friend WithEvents CommandButtonNext As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UserForm1))
        Me.CommandButtonCancel = New System.Windows.Forms.Button
        Me.CommandButtonNext = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'CommandButtonCancel
        '
        Me.CommandButtonCancel.Location = New System.Drawing.Point(84, 256)
        Me.CommandButtonCancel.Name = "CommandButtonCancel"
        Me.CommandButtonCancel.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCancel.TabIndex = 1
        Me.CommandButtonCancel.Text = "Выход"
        '
        'CommandButtonNext
        '
        Me.CommandButtonNext.Location = New System.Drawing.Point(236, 256)
        Me.CommandButtonNext.Name = "CommandButtonNext"
        Me.CommandButtonNext.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonNext.TabIndex = 0
        Me.CommandButtonNext.Text = "Далее"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(40, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(336, 224)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Что вы будете делать?"
        '
        'UserForm1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(416, 341)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CommandButtonNext)
        Me.Controls.Add(Me.CommandButtonCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(424, 368)
        Me.MinimumSize = New System.Drawing.Size(424, 368)
        Me.Name = "UserForm1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Приветствие"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
End Class
