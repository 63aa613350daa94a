Partial Class UserForm10
#Region "Windows Form Designer generated code "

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

	Friend WithEvents CheckBoxComputeRL As System.Windows.Forms.CheckBox
	Friend WithEvents CheckBoxComputeEDY As System.Windows.Forms.CheckBox
	Friend WithEvents CheckBoxComputeAll As System.Windows.Forms.CheckBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CommandButtonNext As System.Windows.Forms.Button
    Friend WithEvents CommandButtonBack As System.Windows.Forms.Button
    Friend WithEvents CommandButtonCancel As System.Windows.Forms.Button
	Friend WithEvents TextBoxDefaultAlpha As System.Windows.Forms.TextBox
	Friend WithEvents TextBoxDefaultBeta As System.Windows.Forms.TextBox
	Friend WithEvents TextBoxBorderForRL As System.Windows.Forms.TextBox
	Friend WithEvents TextBoxBorderForEDY As System.Windows.Forms.TextBox
	Friend WithEvents RadioButtonDefaultAlpha As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButtonDefaultBeta As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButtonAssignAlpha As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButtonAssignBeta As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxValueForBeta As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxValueForAlpha As System.Windows.Forms.TextBox
    Friend WithEvents CommandButtonBordersForRL As System.Windows.Forms.Button
    Friend WithEvents CommandButtonBordersForEDY As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CheckBoxComputeRL = New System.Windows.Forms.CheckBox
        Me.CheckBoxComputeEDY = New System.Windows.Forms.CheckBox
        Me.CheckBoxComputeAll = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CommandButtonBordersForRL = New System.Windows.Forms.Button
        Me.TextBoxBorderForRL = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CommandButtonBordersForEDY = New System.Windows.Forms.Button
        Me.TextBoxBorderForEDY = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.TextBoxDefaultAlpha = New System.Windows.Forms.TextBox
        Me.TextBoxValueForAlpha = New System.Windows.Forms.TextBox
        Me.RadioButtonDefaultAlpha = New System.Windows.Forms.RadioButton
        Me.RadioButtonAssignAlpha = New System.Windows.Forms.RadioButton
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.TextBoxDefaultBeta = New System.Windows.Forms.TextBox
        Me.TextBoxValueForBeta = New System.Windows.Forms.TextBox
        Me.RadioButtonDefaultBeta = New System.Windows.Forms.RadioButton
        Me.RadioButtonAssignBeta = New System.Windows.Forms.RadioButton
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CommandButtonNext = New System.Windows.Forms.Button
        Me.CommandButtonBack = New System.Windows.Forms.Button
        Me.CommandButtonCancel = New System.Windows.Forms.Button
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBoxComputeRL
        '
        Me.CheckBoxComputeRL.Location = New System.Drawing.Point(16, 16)
        Me.CheckBoxComputeRL.Name = "CheckBoxComputeRL"
        Me.CheckBoxComputeRL.Size = New System.Drawing.Size(160, 24)
        Me.CheckBoxComputeRL.TabIndex = 0
        Me.CheckBoxComputeRL.Text = "по  ЭДУ фактора"
        '
        'CheckBoxComputeEDY
        '
        Me.CheckBoxComputeEDY.Location = New System.Drawing.Point(16, 16)
        Me.CheckBoxComputeEDY.Name = "CheckBoxComputeEDY"
        Me.CheckBoxComputeEDY.Size = New System.Drawing.Size(176, 24)
        Me.CheckBoxComputeEDY.TabIndex = 1
        Me.CheckBoxComputeEDY.Text = "по КЧ индекса"
        '
        'CheckBoxComputeAll
        '
        Me.CheckBoxComputeAll.Location = New System.Drawing.Point(16, 24)
        Me.CheckBoxComputeAll.Name = "CheckBoxComputeAll"
        Me.CheckBoxComputeAll.Size = New System.Drawing.Size(136, 24)
        Me.CheckBoxComputeAll.TabIndex = 2
        Me.CheckBoxComputeAll.Text = "Вычислить КЧ и ЭДУ"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBoxComputeRL)
        Me.GroupBox1.Controls.Add(Me.CommandButtonBordersForRL)
        Me.GroupBox1.Controls.Add(Me.TextBoxBorderForRL)
        Me.GroupBox1.Location = New System.Drawing.Point(256, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(208, 96)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Вычислить КЧ индекса"
        '
        'CommandButtonBordersForRL
        '
        Me.CommandButtonBordersForRL.Location = New System.Drawing.Point(96, 48)
        Me.CommandButtonBordersForRL.Name = "CommandButtonBordersForRL"
        Me.CommandButtonBordersForRL.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonBordersForRL.TabIndex = 13
        Me.CommandButtonBordersForRL.Text = "Задать"
        '
        'TextBoxBorderForRL
        '
        Me.TextBoxBorderForRL.Enabled = False
        Me.TextBoxBorderForRL.Location = New System.Drawing.Point(16, 54)
        Me.TextBoxBorderForRL.Name = "TextBoxBorderForRL"
        Me.TextBoxBorderForRL.ReadOnly = True
        Me.TextBoxBorderForRL.Size = New System.Drawing.Size(64, 20)
        Me.TextBoxBorderForRL.TabIndex = 1
        Me.TextBoxBorderForRL.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CommandButtonBordersForEDY)
        Me.GroupBox2.Controls.Add(Me.CheckBoxComputeEDY)
        Me.GroupBox2.Controls.Add(Me.TextBoxBorderForEDY)
        Me.GroupBox2.Location = New System.Drawing.Point(256, 112)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(208, 96)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Вычислить ЭДУ фактора"
        '
        'CommandButtonBordersForEDY
        '
        Me.CommandButtonBordersForEDY.Location = New System.Drawing.Point(96, 48)
        Me.CommandButtonBordersForEDY.Name = "CommandButtonBordersForEDY"
        Me.CommandButtonBordersForEDY.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonBordersForEDY.TabIndex = 14
        Me.CommandButtonBordersForEDY.Text = "Задать"
        '
        'TextBoxBorderForEDY
        '
        Me.TextBoxBorderForEDY.Enabled = False
        Me.TextBoxBorderForEDY.Location = New System.Drawing.Point(16, 54)
        Me.TextBoxBorderForEDY.Name = "TextBoxBorderForEDY"
        Me.TextBoxBorderForEDY.ReadOnly = True
        Me.TextBoxBorderForEDY.Size = New System.Drawing.Size(64, 20)
        Me.TextBoxBorderForEDY.TabIndex = 2
        Me.TextBoxBorderForEDY.Text = ""
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBoxComputeAll)
        Me.GroupBox3.Location = New System.Drawing.Point(256, 216)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(208, 64)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Вычислить КЧ и ЭДУ"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Controls.Add(Me.GroupBox6)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(240, 272)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Параметры"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextBoxDefaultAlpha)
        Me.GroupBox5.Controls.Add(Me.TextBoxValueForAlpha)
        Me.GroupBox5.Controls.Add(Me.RadioButtonDefaultAlpha)
        Me.GroupBox5.Controls.Add(Me.RadioButtonAssignAlpha)
        Me.GroupBox5.Location = New System.Drawing.Point(16, 24)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(216, 104)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Минимальная граница предст-ти"
        '
        'TextBoxDefaultAlpha
        '
        Me.TextBoxDefaultAlpha.AutoSize = False
        Me.TextBoxDefaultAlpha.Enabled = False
        Me.TextBoxDefaultAlpha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TextBoxDefaultAlpha.Location = New System.Drawing.Point(128, 56)
        Me.TextBoxDefaultAlpha.Name = "TextBoxDefaultAlpha"
        Me.TextBoxDefaultAlpha.ReadOnly = True
        Me.TextBoxDefaultAlpha.Size = New System.Drawing.Size(72, 20)
        Me.TextBoxDefaultAlpha.TabIndex = 4
        Me.TextBoxDefaultAlpha.Text = "0,3"
        '
        'TextBoxValueForAlpha
        '
        Me.TextBoxValueForAlpha.Location = New System.Drawing.Point(128, 24)
        Me.TextBoxValueForAlpha.Name = "TextBoxValueForAlpha"
        Me.TextBoxValueForAlpha.Size = New System.Drawing.Size(72, 20)
        Me.TextBoxValueForAlpha.TabIndex = 3
        Me.TextBoxValueForAlpha.Text = ""
        '
        'RadioButtonDefaultAlpha
        '
        Me.RadioButtonDefaultAlpha.Checked = True
        Me.RadioButtonDefaultAlpha.Location = New System.Drawing.Point(16, 56)
        Me.RadioButtonDefaultAlpha.Name = "RadioButtonDefaultAlpha"
        Me.RadioButtonDefaultAlpha.TabIndex = 2
        Me.RadioButtonDefaultAlpha.TabStop = True
        Me.RadioButtonDefaultAlpha.Text = "По умолчанию"
        '
        'RadioButtonAssignAlpha
        '
        Me.RadioButtonAssignAlpha.Location = New System.Drawing.Point(16, 24)
        Me.RadioButtonAssignAlpha.Name = "RadioButtonAssignAlpha"
        Me.RadioButtonAssignAlpha.TabIndex = 1
        Me.RadioButtonAssignAlpha.Text = "Задать"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.TextBoxDefaultBeta)
        Me.GroupBox6.Controls.Add(Me.TextBoxValueForBeta)
        Me.GroupBox6.Controls.Add(Me.RadioButtonDefaultBeta)
        Me.GroupBox6.Controls.Add(Me.RadioButtonAssignBeta)
        Me.GroupBox6.Location = New System.Drawing.Point(16, 144)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(216, 104)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Минимальная граница точности"
        '
        'TextBoxDefaultBeta
        '
        Me.TextBoxDefaultBeta.AutoSize = False
        Me.TextBoxDefaultBeta.Enabled = False
        Me.TextBoxDefaultBeta.Location = New System.Drawing.Point(128, 56)
        Me.TextBoxDefaultBeta.Name = "TextBoxDefaultBeta"
        Me.TextBoxDefaultBeta.ReadOnly = True
        Me.TextBoxDefaultBeta.Size = New System.Drawing.Size(72, 20)
        Me.TextBoxDefaultBeta.TabIndex = 4
        Me.TextBoxDefaultBeta.Text = "0,8"
        '
        'TextBoxValueForBeta
        '
        Me.TextBoxValueForBeta.Location = New System.Drawing.Point(128, 24)
        Me.TextBoxValueForBeta.Name = "TextBoxValueForBeta"
        Me.TextBoxValueForBeta.Size = New System.Drawing.Size(72, 20)
        Me.TextBoxValueForBeta.TabIndex = 3
        Me.TextBoxValueForBeta.Text = ""
        '
        'RadioButtonDefaultBeta
        '
        Me.RadioButtonDefaultBeta.Checked = True
        Me.RadioButtonDefaultBeta.Location = New System.Drawing.Point(16, 56)
        Me.RadioButtonDefaultBeta.Name = "RadioButtonDefaultBeta"
        Me.RadioButtonDefaultBeta.TabIndex = 2
        Me.RadioButtonDefaultBeta.TabStop = True
        Me.RadioButtonDefaultBeta.Text = "По умолчанию"
        '
        'RadioButtonAssignBeta
        '
        Me.RadioButtonAssignBeta.Location = New System.Drawing.Point(16, 24)
        Me.RadioButtonAssignBeta.Name = "RadioButtonAssignBeta"
        Me.RadioButtonAssignBeta.TabIndex = 1
        Me.RadioButtonAssignBeta.Text = "Задать"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(40, 288)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 6
        Me.CheckBox1.Text = "Плотность"
        '
        'CommandButtonNext
        '
        Me.CommandButtonNext.Location = New System.Drawing.Point(336, 328)
        Me.CommandButtonNext.Name = "CommandButtonNext"
        Me.CommandButtonNext.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonNext.TabIndex = 12
        Me.CommandButtonNext.Text = "Вычислить"
        '
        'CommandButtonBack
        '
        Me.CommandButtonBack.Location = New System.Drawing.Point(192, 328)
        Me.CommandButtonBack.Name = "CommandButtonBack"
        Me.CommandButtonBack.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonBack.TabIndex = 11
        Me.CommandButtonBack.Text = "<< Назад"
        '
        'CommandButtonCancel
        '
        Me.CommandButtonCancel.Location = New System.Drawing.Point(48, 328)
        Me.CommandButtonCancel.Name = "CommandButtonCancel"
        Me.CommandButtonCancel.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCancel.TabIndex = 10
        Me.CommandButtonCancel.Text = "Выход"
        '
        'CheckBox2
        '
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Location = New System.Drawing.Point(152, 288)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 13
        Me.CheckBox2.Text = "Без плотности"
        '
        'UserForm10
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(472, 381)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CommandButtonNext)
        Me.Controls.Add(Me.CommandButtonBack)
        Me.Controls.Add(Me.CommandButtonCancel)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Name = "UserForm10"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Параметры алгоритма поиска границ"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
