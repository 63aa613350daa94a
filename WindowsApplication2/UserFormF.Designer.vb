Partial Class UserFormF
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxFisher As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxGroup1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxGroup2 As System.Windows.Forms.ComboBox
    Friend WithEvents ListBoxGroups As System.Windows.Forms.ListBox
    Friend WithEvents CommandButtonAdd As System.Windows.Forms.Button
    Friend WithEvents CommandButtonOK As System.Windows.Forms.Button
    Friend WithEvents CommandButtonDelete As System.Windows.Forms.Button
    Friend WithEvents CommandButtonProblem3 As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxFisher = New System.Windows.Forms.TextBox()
        Me.ComboBoxGroup1 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxGroup2 = New System.Windows.Forms.ComboBox()
        Me.ListBoxGroups = New System.Windows.Forms.ListBox()
        Me.CommandButtonAdd = New System.Windows.Forms.Button()
        Me.CommandButtonDelete = New System.Windows.Forms.Button()
        Me.CommandButtonOK = New System.Windows.Forms.Button()
        Me.CommandButtonProblem3 = New System.Windows.Forms.Button()
        Me.CommandButtonCancel = New System.Windows.Forms.Button()
        Me.CommandButtonBack = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(32, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 24)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Уровень значимости:"
        '
        'TextBoxFisher
        '
        Me.TextBoxFisher.BackColor = System.Drawing.Color.Lime
        Me.TextBoxFisher.Location = New System.Drawing.Point(160, 40)
        Me.TextBoxFisher.Name = "TextBoxFisher"
        Me.TextBoxFisher.Size = New System.Drawing.Size(72, 20)
        Me.TextBoxFisher.TabIndex = 16
        Me.TextBoxFisher.Text = "0,05"
        Me.TextBoxFisher.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBoxGroup1
        '
        Me.ComboBoxGroup1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGroup1.Location = New System.Drawing.Point(24, 96)
        Me.ComboBoxGroup1.Name = "ComboBoxGroup1"
        Me.ComboBoxGroup1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxGroup1.TabIndex = 18
        '
        'ComboBoxGroup2
        '
        Me.ComboBoxGroup2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGroup2.Location = New System.Drawing.Point(24, 136)
        Me.ComboBoxGroup2.Name = "ComboBoxGroup2"
        Me.ComboBoxGroup2.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxGroup2.TabIndex = 19
        '
        'ListBoxGroups
        '
        Me.ListBoxGroups.HorizontalScrollbar = True
        Me.ListBoxGroups.Location = New System.Drawing.Point(304, 24)
        Me.ListBoxGroups.Name = "ListBoxGroups"
        Me.ListBoxGroups.Size = New System.Drawing.Size(192, 290)
        Me.ListBoxGroups.TabIndex = 20
        '
        'CommandButtonAdd
        '
        Me.CommandButtonAdd.Location = New System.Drawing.Point(176, 96)
        Me.CommandButtonAdd.Name = "CommandButtonAdd"
        Me.CommandButtonAdd.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonAdd.TabIndex = 22
        Me.CommandButtonAdd.Text = "Добавить"
        '
        'CommandButtonDelete
        '
        Me.CommandButtonDelete.Location = New System.Drawing.Point(176, 176)
        Me.CommandButtonDelete.Name = "CommandButtonDelete"
        Me.CommandButtonDelete.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonDelete.TabIndex = 23
        Me.CommandButtonDelete.Text = "Удалить"
        '
        'CommandButtonOK
        '
        Me.CommandButtonOK.Location = New System.Drawing.Point(176, 256)
        Me.CommandButtonOK.Name = "CommandButtonOK"
        Me.CommandButtonOK.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonOK.TabIndex = 24
        Me.CommandButtonOK.Text = "Выполнить"
        '
        'CommandButtonProblem3
        '
        Me.CommandButtonProblem3.Location = New System.Drawing.Point(208, 344)
        Me.CommandButtonProblem3.Name = "CommandButtonProblem3"
        Me.CommandButtonProblem3.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonProblem3.TabIndex = 25
        Me.CommandButtonProblem3.Text = "Градуировка"
        '
        'CommandButtonCancel
        '
        Me.CommandButtonCancel.Location = New System.Drawing.Point(360, 344)
        Me.CommandButtonCancel.Name = "CommandButtonCancel"
        Me.CommandButtonCancel.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCancel.TabIndex = 26
        Me.CommandButtonCancel.Text = "Выход"
        '
        'CommandButtonBack
        '
        Me.CommandButtonBack.Location = New System.Drawing.Point(40, 344)
        Me.CommandButtonBack.Name = "CommandButtonBack"
        Me.CommandButtonBack.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonBack.TabIndex = 27
        Me.CommandButtonBack.Text = "Назад"
        '
        'UserFormF
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(512, 405)
        Me.Controls.Add(Me.CommandButtonBack)
        Me.Controls.Add(Me.CommandButtonCancel)
        Me.Controls.Add(Me.CommandButtonProblem3)
        Me.Controls.Add(Me.CommandButtonOK)
        Me.Controls.Add(Me.CommandButtonDelete)
        Me.Controls.Add(Me.CommandButtonAdd)
        Me.Controls.Add(Me.ListBoxGroups)
        Me.Controls.Add(Me.ComboBoxGroup2)
        Me.Controls.Add(Me.ComboBoxGroup1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxFisher)
        Me.Name = "UserFormF"
        Me.Text = "Критерий Фишера"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CommandButtonCancel As System.Windows.Forms.Button
    Friend WithEvents CommandButtonBack As System.Windows.Forms.Button

End Class
