<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserFormProcess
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

	Friend WithEvents LabelCaptionTime As System.Windows.Forms.Label
	Friend WithEvents LabelTime As System.Windows.Forms.Label
	Friend WithEvents ProgressBarProcentOfComplete As System.Windows.Forms.ProgressBar
	Friend WithEvents LabelProcent As System.Windows.Forms.Label
	Friend WithEvents CommandButtonCancel As System.Windows.Forms.Button
	'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
	'Для ее изменения используйте конструктор форм Windows Form.  
	'Не изменяйте ее в редакторе исходного кода.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
Me.CommandButtonCancel = New System.Windows.Forms.Button
Me.LabelCaptionTime = New System.Windows.Forms.Label
Me.LabelTime = New System.Windows.Forms.Label
Me.LabelProcent = New System.Windows.Forms.Label
Me.ProgressBarProcentOfComplete = New System.Windows.Forms.ProgressBar
Me.SuspendLayout()
'
'CommandButtonCancel
'
Me.CommandButtonCancel.Location = New System.Drawing.Point(152, 232)
Me.CommandButtonCancel.Name = "CommandButtonCancel"
Me.CommandButtonCancel.Size = New System.Drawing.Size(96, 32)
Me.CommandButtonCancel.TabIndex = 0
Me.CommandButtonCancel.Text = "Отмена"
Me.CommandButtonCancel.Visible = False
'
'LabelCaptionTime
'
Me.LabelCaptionTime.Location = New System.Drawing.Point(32, 136)
Me.LabelCaptionTime.Name = "LabelCaptionTime"
Me.LabelCaptionTime.Size = New System.Drawing.Size(152, 32)
Me.LabelCaptionTime.TabIndex = 1
Me.LabelCaptionTime.Text = "Оставшееся время:"
'
'LabelTime
'
Me.LabelTime.Location = New System.Drawing.Point(224, 134)
Me.LabelTime.Name = "LabelTime"
Me.LabelTime.Size = New System.Drawing.Size(152, 32)
Me.LabelTime.TabIndex = 2
Me.LabelTime.Text = "не известно"
Me.LabelTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
'
'LabelProcent
'
Me.LabelProcent.Location = New System.Drawing.Point(168, 72)
Me.LabelProcent.Name = "LabelProcent"
Me.LabelProcent.Size = New System.Drawing.Size(64, 24)
Me.LabelProcent.TabIndex = 3
Me.LabelProcent.Text = "0%"
Me.LabelProcent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
'
'ProgressBarProcentOfComplete
'
Me.ProgressBarProcentOfComplete.Location = New System.Drawing.Point(72, 104)
Me.ProgressBarProcentOfComplete.Name = "ProgressBarProcentOfComplete"
Me.ProgressBarProcentOfComplete.Size = New System.Drawing.Size(256, 24)
Me.ProgressBarProcentOfComplete.TabIndex = 4
'
'UserFormProcess
'
Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
Me.ClientSize = New System.Drawing.Size(400, 301)
Me.Controls.Add(Me.ProgressBarProcentOfComplete)
Me.Controls.Add(Me.LabelProcent)
Me.Controls.Add(Me.LabelTime)
Me.Controls.Add(Me.LabelCaptionTime)
Me.Controls.Add(Me.CommandButtonCancel)
Me.MaximumSize = New System.Drawing.Size(408, 328)
Me.MinimumSize = New System.Drawing.Size(408, 328)
Me.Name = "UserFormProcess"
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
Me.Text = "..."
Me.ResumeLayout(False)

End Sub
End Class
