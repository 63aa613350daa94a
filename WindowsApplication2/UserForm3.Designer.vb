Partial Class UserForm3
    Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Friend WithEvents CommandButtonNext As System.Windows.Forms.Button
    Friend WithEvents CommandButtonCancel As System.Windows.Forms.Button
    Friend WithEvents CommandButtonBack As System.Windows.Forms.Button
    Friend WithEvents ListBoxOpenedExcelLists As System.Windows.Forms.ListBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CommandButtonNext = New System.Windows.Forms.Button()
        Me.CommandButtonBack = New System.Windows.Forms.Button()
        Me.CommandButtonCancel = New System.Windows.Forms.Button()
        Me.ListBoxOpenedExcelLists = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'CommandButtonNext
        '
        Me.CommandButtonNext.Location = New System.Drawing.Point(384, 248)
        Me.CommandButtonNext.Name = "CommandButtonNext"
        Me.CommandButtonNext.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonNext.TabIndex = 6
        Me.CommandButtonNext.Text = "Далее >>"
        '
        'CommandButtonBack
        '
        Me.CommandButtonBack.Location = New System.Drawing.Point(240, 248)
        Me.CommandButtonBack.Name = "CommandButtonBack"
        Me.CommandButtonBack.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonBack.TabIndex = 5
        Me.CommandButtonBack.Text = "<< Назад"
        '
        'CommandButtonCancel
        '
        Me.CommandButtonCancel.Location = New System.Drawing.Point(96, 248)
        Me.CommandButtonCancel.Name = "CommandButtonCancel"
        Me.CommandButtonCancel.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCancel.TabIndex = 4
        Me.CommandButtonCancel.Text = "Отмена"
        '
        'ListBoxOpenedExcelLists
        '
        Me.ListBoxOpenedExcelLists.HorizontalScrollbar = True
        Me.ListBoxOpenedExcelLists.Location = New System.Drawing.Point(16, 16)
        Me.ListBoxOpenedExcelLists.Name = "ListBoxOpenedExcelLists"
        Me.ListBoxOpenedExcelLists.Size = New System.Drawing.Size(544, 212)
        Me.ListBoxOpenedExcelLists.TabIndex = 7
        Me.ListBoxOpenedExcelLists.TabStop = False
        '
        'UserForm3
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(576, 293)
        Me.Controls.Add(Me.ListBoxOpenedExcelLists)
        Me.Controls.Add(Me.CommandButtonNext)
        Me.Controls.Add(Me.CommandButtonBack)
        Me.Controls.Add(Me.CommandButtonCancel)
        Me.MinimumSize = New System.Drawing.Size(400, 144)
        Me.Name = "UserForm3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Выбор листа"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
End Class
