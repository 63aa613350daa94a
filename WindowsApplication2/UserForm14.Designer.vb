<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserForm14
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

    Friend WithEvents CommandButtonOK As System.Windows.Forms.Button
    Friend WithEvents CommandButtonBack As System.Windows.Forms.Button
    Friend WithEvents CommandButtonAddGroup As System.Windows.Forms.Button
    Friend WithEvents ListBoxGroups As System.Windows.Forms.ListBox
    Friend WithEvents TextBoxNameOfGroup As System.Windows.Forms.TextBox
    Friend WithEvents LabelNameOfGroup As System.Windows.Forms.Label
    Friend WithEvents CommandButtonDeleteGroup As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents CommandButtonRenameGroup As System.Windows.Forms.Button
    Friend WithEvents CommandButtonGroupInfo As System.Windows.Forms.Button
    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CommandButtonOK = New System.Windows.Forms.Button
        Me.CommandButtonBack = New System.Windows.Forms.Button
        Me.CommandButtonAddGroup = New System.Windows.Forms.Button
        Me.ListBoxGroups = New System.Windows.Forms.ListBox
        Me.TextBoxNameOfGroup = New System.Windows.Forms.TextBox
        Me.LabelNameOfGroup = New System.Windows.Forms.Label
        Me.CommandButtonDeleteGroup = New System.Windows.Forms.Button
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.CommandButtonRenameGroup = New System.Windows.Forms.Button
        Me.CommandButtonGroupInfo = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'CommandButtonOK
        '
        Me.CommandButtonOK.Location = New System.Drawing.Point(408, 479)
        Me.CommandButtonOK.Name = "CommandButtonOK"
        Me.CommandButtonOK.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonOK.TabIndex = 20
        Me.CommandButtonOK.Text = "Подтвердить"
        '
        'CommandButtonBack
        '
        Me.CommandButtonBack.Location = New System.Drawing.Point(408, 404)
        Me.CommandButtonBack.Name = "CommandButtonBack"
        Me.CommandButtonBack.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonBack.TabIndex = 19
        Me.CommandButtonBack.Text = "Отмена"
        '
        'CommandButtonAddGroup
        '
        Me.CommandButtonAddGroup.Location = New System.Drawing.Point(408, 104)
        Me.CommandButtonAddGroup.Name = "CommandButtonAddGroup"
        Me.CommandButtonAddGroup.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonAddGroup.TabIndex = 21
        Me.CommandButtonAddGroup.Text = "Добавить группу"
        '
        'ListBoxGroups
        '
        Me.ListBoxGroups.CausesValidation = False
        Me.ListBoxGroups.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.ListBoxGroups.Location = New System.Drawing.Point(584, 24)
        Me.ListBoxGroups.Name = "ListBoxGroups"
        Me.ListBoxGroups.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBoxGroups.Size = New System.Drawing.Size(192, 368)
        Me.ListBoxGroups.TabIndex = 22
        '
        'TextBoxNameOfGroup
        '
        Me.TextBoxNameOfGroup.HideSelection = False
        Me.TextBoxNameOfGroup.Location = New System.Drawing.Point(376, 56)
        Me.TextBoxNameOfGroup.Name = "TextBoxNameOfGroup"
        Me.TextBoxNameOfGroup.Size = New System.Drawing.Size(160, 20)
        Me.TextBoxNameOfGroup.TabIndex = 23
        Me.TextBoxNameOfGroup.Text = ""
        '
        'LabelNameOfGroup
        '
        Me.LabelNameOfGroup.Location = New System.Drawing.Point(376, 32)
        Me.LabelNameOfGroup.Name = "LabelNameOfGroup"
        Me.LabelNameOfGroup.Size = New System.Drawing.Size(96, 16)
        Me.LabelNameOfGroup.TabIndex = 24
        Me.LabelNameOfGroup.Text = "Имя группы"
        '
        'CommandButtonDeleteGroup
        '
        Me.CommandButtonDeleteGroup.Location = New System.Drawing.Point(408, 179)
        Me.CommandButtonDeleteGroup.Name = "CommandButtonDeleteGroup"
        Me.CommandButtonDeleteGroup.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonDeleteGroup.TabIndex = 25
        Me.CommandButtonDeleteGroup.Text = "Удалить группу"
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(8, 24)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(314, 134)
        Me.ListBox1.Sorted = True
        Me.ListBox1.TabIndex = 26
        Me.ListBox1.Visible = False
        '
        'CommandButtonRenameGroup
        '
        Me.CommandButtonRenameGroup.Location = New System.Drawing.Point(408, 254)
        Me.CommandButtonRenameGroup.Name = "CommandButtonRenameGroup"
        Me.CommandButtonRenameGroup.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonRenameGroup.TabIndex = 27
        Me.CommandButtonRenameGroup.Text = "Переименовать группу"
        '
        'CommandButtonGroupInfo
        '
        Me.CommandButtonGroupInfo.Location = New System.Drawing.Point(408, 329)
        Me.CommandButtonGroupInfo.Name = "CommandButtonGroupInfo"
        Me.CommandButtonGroupInfo.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonGroupInfo.TabIndex = 28
        Me.CommandButtonGroupInfo.Text = "Описание группы"
        '
        'UserForm14
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(808, 605)
        Me.Controls.Add(Me.CommandButtonGroupInfo)
        Me.Controls.Add(Me.CommandButtonRenameGroup)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.CommandButtonDeleteGroup)
        Me.Controls.Add(Me.LabelNameOfGroup)
        Me.Controls.Add(Me.TextBoxNameOfGroup)
        Me.Controls.Add(Me.ListBoxGroups)
        Me.Controls.Add(Me.CommandButtonAddGroup)
        Me.Controls.Add(Me.CommandButtonOK)
        Me.Controls.Add(Me.CommandButtonBack)
        Me.Name = "UserForm14"
        Me.Text = "UserForm14"
        Me.ResumeLayout(False)

    End Sub

End Class
