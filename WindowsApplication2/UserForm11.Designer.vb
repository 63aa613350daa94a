Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class UserForm11
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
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
	Friend WithEvents RichTextBoxStatusMore As System.Windows.Forms.RichTextBox
	Friend WithEvents CommandButtonOK As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.RichTextBoxStatusMore = New System.Windows.Forms.RichTextBox
		Me.CommandButtonOK = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'RichTextBoxStatusMore
		'
		Me.RichTextBoxStatusMore.Location = New System.Drawing.Point(8, 8)
		Me.RichTextBoxStatusMore.Name = "RichTextBoxStatusMore"
		Me.RichTextBoxStatusMore.ReadOnly = True
		Me.RichTextBoxStatusMore.Size = New System.Drawing.Size(280, 256)
		Me.RichTextBoxStatusMore.TabIndex = 0
		Me.RichTextBoxStatusMore.Text = ""
		'
		'CommandButtonOK
		'
		Me.CommandButtonOK.Location = New System.Drawing.Point(100, 280)
		Me.CommandButtonOK.Name = "CommandButtonOK"
		Me.CommandButtonOK.Size = New System.Drawing.Size(96, 32)
		Me.CommandButtonOK.TabIndex = 11
		Me.CommandButtonOK.Text = "Вернуться"
		'
		'UserForm11
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(296, 325)
		Me.Controls.Add(Me.CommandButtonOK)
		Me.Controls.Add(Me.RichTextBoxStatusMore)
		Me.MinimumSize = New System.Drawing.Size(112, 128)
		Me.Name = "UserForm11"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Статус данных"
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
