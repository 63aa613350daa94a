Partial Class UserForm22
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CommandButtonCancel As System.Windows.Forms.Button
    Friend WithEvents CommandButtonBack As System.Windows.Forms.Button
    Friend WithEvents CommandButtonNext As System.Windows.Forms.Button
    Friend WithEvents ListBoxOpenedExcelFiles As System.Windows.Forms.ListBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CommandButtonCancel = New System.Windows.Forms.Button
        Me.CommandButtonBack = New System.Windows.Forms.Button
        Me.CommandButtonNext = New System.Windows.Forms.Button
        Me.ListBoxOpenedExcelFiles = New System.Windows.Forms.ListBox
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
        'CommandButtonBack
        '
        Me.CommandButtonBack.Location = New System.Drawing.Point(224, 256)
        Me.CommandButtonBack.Name = "CommandButtonBack"
        Me.CommandButtonBack.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonBack.TabIndex = 2
        Me.CommandButtonBack.Text = "<< Назад"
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
        Me.ListBoxOpenedExcelFiles.HorizontalScrollbar = True
        Me.ListBoxOpenedExcelFiles.Location = New System.Drawing.Point(32, 32)
        Me.ListBoxOpenedExcelFiles.Name = "ListBoxOpenedExcelFiles"
        Me.ListBoxOpenedExcelFiles.Size = New System.Drawing.Size(472, 173)
        Me.ListBoxOpenedExcelFiles.TabIndex = 4
        Me.ListBoxOpenedExcelFiles.TabStop = False
        '
        'UserForm22
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(568, 349)
        Me.Controls.Add(Me.ListBoxOpenedExcelFiles)
        Me.Controls.Add(Me.CommandButtonNext)
        Me.Controls.Add(Me.CommandButtonBack)
        Me.Controls.Add(Me.CommandButtonCancel)
        Me.MaximumSize = New System.Drawing.Size(576, 376)
        Me.MinimumSize = New System.Drawing.Size(576, 376)
        Me.Name = "UserForm22"
        Me.Text = "Выбор файла с данными"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
