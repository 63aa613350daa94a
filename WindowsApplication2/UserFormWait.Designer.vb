<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserFormWait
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
	'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
	'Для ее изменения используйте конструктор форм Windows Form.  
	'Не изменяйте ее в редакторе исходного кода.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
Me.Label1 = New System.Windows.Forms.Label
Me.SuspendLayout()
'
'Label1
'
Me.Label1.Location = New System.Drawing.Point(56, 24)
Me.Label1.Name = "Label1"
Me.Label1.Size = New System.Drawing.Size(240, 32)
Me.Label1.TabIndex = 0
Me.Label1.Text = "Пожалуйста подождите, идет загрузка ..."
'
'UserFormWait
'
Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
Me.ClientSize = New System.Drawing.Size(328, 69)
Me.Controls.Add(Me.Label1)
Me.Name = "UserFormWait"
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
Me.Text = "Загрузка"
Me.TopMost = True
Me.ResumeLayout(False)

End Sub
End Class
