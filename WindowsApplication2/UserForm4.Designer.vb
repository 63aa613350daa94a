Partial Class UserForm4
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents CommandButtonSelectData As System.Windows.Forms.Button
    Friend WithEvents CommandButtonNext As System.Windows.Forms.Button
    Friend WithEvents CommandButtonBack As System.Windows.Forms.Button
    Friend WithEvents CommandButtonCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxDeleteElements As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDeleteData As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButtonDeleteElementsDefault As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDeleteElements As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDeleteDataDefault As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDeleteData As System.Windows.Forms.RadioButton
    Friend WithEvents TextBoxDeleteElements As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDeleteDataDefault As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDeleteData As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDeleteElementsDefault As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNElements As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonNElements As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2Elements As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAllElements As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4Elements As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3Elements As System.Windows.Forms.RadioButton
    Friend WithEvents CommandButtonStatusMore As System.Windows.Forms.Button
    Friend WithEvents LabelNumberOfGroups As System.Windows.Forms.Label
    Friend WithEvents CommandButtonStatusRefresh As System.Windows.Forms.Button
    Friend WithEvents CommandButtonStatistics As System.Windows.Forms.Button
    Friend WithEvents LabelNumberOfData As System.Windows.Forms.Label
    Friend WithEvents TextBoxFisher As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CommandButtonSelectData = New System.Windows.Forms.Button
        Me.CommandButtonNext = New System.Windows.Forms.Button
        Me.CommandButtonBack = New System.Windows.Forms.Button
        Me.CommandButtonCancel = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CommandButtonStatusRefresh = New System.Windows.Forms.Button
        Me.CommandButtonStatusMore = New System.Windows.Forms.Button
        Me.LabelNumberOfGroups = New System.Windows.Forms.Label
        Me.LabelNumberOfData = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TextBoxDeleteElementsDefault = New System.Windows.Forms.TextBox
        Me.TextBoxDeleteElements = New System.Windows.Forms.TextBox
        Me.RadioButtonDeleteElementsDefault = New System.Windows.Forms.RadioButton
        Me.RadioButtonDeleteElements = New System.Windows.Forms.RadioButton
        Me.CheckBoxDeleteElements = New System.Windows.Forms.CheckBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.RadioButton4Elements = New System.Windows.Forms.RadioButton
        Me.RadioButton3Elements = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBoxNElements = New System.Windows.Forms.TextBox
        Me.RadioButtonNElements = New System.Windows.Forms.RadioButton
        Me.RadioButton2Elements = New System.Windows.Forms.RadioButton
        Me.RadioButtonAllElements = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TextBoxDeleteDataDefault = New System.Windows.Forms.TextBox
        Me.TextBoxDeleteData = New System.Windows.Forms.TextBox
        Me.RadioButtonDeleteDataDefault = New System.Windows.Forms.RadioButton
        Me.RadioButtonDeleteData = New System.Windows.Forms.RadioButton
        Me.CheckBoxDeleteData = New System.Windows.Forms.CheckBox
        Me.CommandButtonStatistics = New System.Windows.Forms.Button
        Me.TextBoxFisher = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'CommandButtonSelectData
        '
        Me.CommandButtonSelectData.Location = New System.Drawing.Point(208, 368)
        Me.CommandButtonSelectData.Name = "CommandButtonSelectData"
        Me.CommandButtonSelectData.Size = New System.Drawing.Size(240, 48)
        Me.CommandButtonSelectData.TabIndex = 0
        Me.CommandButtonSelectData.Text = "Подготовить таблицу данных"
        '
        'CommandButtonNext
        '
        Me.CommandButtonNext.Location = New System.Drawing.Point(352, 432)
        Me.CommandButtonNext.Name = "CommandButtonNext"
        Me.CommandButtonNext.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonNext.TabIndex = 9
        Me.CommandButtonNext.Text = "Далее >>"
        '
        'CommandButtonBack
        '
        Me.CommandButtonBack.Location = New System.Drawing.Point(208, 432)
        Me.CommandButtonBack.Name = "CommandButtonBack"
        Me.CommandButtonBack.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonBack.TabIndex = 8
        Me.CommandButtonBack.Text = "<< Назад"
        '
        'CommandButtonCancel
        '
        Me.CommandButtonCancel.Location = New System.Drawing.Point(64, 432)
        Me.CommandButtonCancel.Name = "CommandButtonCancel"
        Me.CommandButtonCancel.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCancel.TabIndex = 7
        Me.CommandButtonCancel.Text = "Выход"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CommandButtonStatusRefresh)
        Me.GroupBox1.Controls.Add(Me.CommandButtonStatusMore)
        Me.GroupBox1.Controls.Add(Me.LabelNumberOfGroups)
        Me.GroupBox1.Controls.Add(Me.LabelNumberOfData)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(232, 160)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(240, 128)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Статус данных"
        '
        'CommandButtonStatusRefresh
        '
        Me.CommandButtonStatusRefresh.Location = New System.Drawing.Point(16, 80)
        Me.CommandButtonStatusRefresh.Name = "CommandButtonStatusRefresh"
        Me.CommandButtonStatusRefresh.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonStatusRefresh.TabIndex = 9
        Me.CommandButtonStatusRefresh.Text = "Обновить"
        '
        'CommandButtonStatusMore
        '
        Me.CommandButtonStatusMore.Location = New System.Drawing.Point(128, 80)
        Me.CommandButtonStatusMore.Name = "CommandButtonStatusMore"
        Me.CommandButtonStatusMore.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonStatusMore.TabIndex = 8
        Me.CommandButtonStatusMore.Text = "Подробнее"
        '
        'LabelNumberOfGroups
        '
        Me.LabelNumberOfGroups.Location = New System.Drawing.Point(192, 48)
        Me.LabelNumberOfGroups.Name = "LabelNumberOfGroups"
        Me.LabelNumberOfGroups.Size = New System.Drawing.Size(32, 16)
        Me.LabelNumberOfGroups.TabIndex = 3
        Me.LabelNumberOfGroups.Text = "0"
        Me.LabelNumberOfGroups.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelNumberOfData
        '
        Me.LabelNumberOfData.Location = New System.Drawing.Point(160, 24)
        Me.LabelNumberOfData.Name = "LabelNumberOfData"
        Me.LabelNumberOfData.Size = New System.Drawing.Size(64, 16)
        Me.LabelNumberOfData.TabIndex = 2
        Me.LabelNumberOfData.Text = "0/0"
        Me.LabelNumberOfData.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(184, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Число групп однородных данных:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Общее число наблюдений"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Controls.Add(Me.GroupBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(480, 296)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Подготовка данных"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBoxDeleteElementsDefault)
        Me.GroupBox3.Controls.Add(Me.TextBoxDeleteElements)
        Me.GroupBox3.Controls.Add(Me.RadioButtonDeleteElementsDefault)
        Me.GroupBox3.Controls.Add(Me.RadioButtonDeleteElements)
        Me.GroupBox3.Controls.Add(Me.CheckBoxDeleteElements)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 24)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(216, 128)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Редкие виды"
        '
        'TextBoxDeleteElementsDefault
        '
        Me.TextBoxDeleteElementsDefault.AutoSize = False
        Me.TextBoxDeleteElementsDefault.Enabled = False
        Me.TextBoxDeleteElementsDefault.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TextBoxDeleteElementsDefault.Location = New System.Drawing.Point(128, 88)
        Me.TextBoxDeleteElementsDefault.Name = "TextBoxDeleteElementsDefault"
        Me.TextBoxDeleteElementsDefault.ReadOnly = True
        Me.TextBoxDeleteElementsDefault.Size = New System.Drawing.Size(72, 20)
        Me.TextBoxDeleteElementsDefault.TabIndex = 8
        Me.TextBoxDeleteElementsDefault.Text = "0,05"
        '
        'TextBoxDeleteElements
        '
        Me.TextBoxDeleteElements.Location = New System.Drawing.Point(128, 56)
        Me.TextBoxDeleteElements.Name = "TextBoxDeleteElements"
        Me.TextBoxDeleteElements.Size = New System.Drawing.Size(72, 20)
        Me.TextBoxDeleteElements.TabIndex = 7
        Me.TextBoxDeleteElements.Text = ""
        '
        'RadioButtonDeleteElementsDefault
        '
        Me.RadioButtonDeleteElementsDefault.Checked = True
        Me.RadioButtonDeleteElementsDefault.Location = New System.Drawing.Point(16, 88)
        Me.RadioButtonDeleteElementsDefault.Name = "RadioButtonDeleteElementsDefault"
        Me.RadioButtonDeleteElementsDefault.TabIndex = 6
        Me.RadioButtonDeleteElementsDefault.TabStop = True
        Me.RadioButtonDeleteElementsDefault.Text = "По умолчанию"
        '
        'RadioButtonDeleteElements
        '
        Me.RadioButtonDeleteElements.Location = New System.Drawing.Point(16, 56)
        Me.RadioButtonDeleteElements.Name = "RadioButtonDeleteElements"
        Me.RadioButtonDeleteElements.TabIndex = 5
        Me.RadioButtonDeleteElements.Text = "Задать порог"
        '
        'CheckBoxDeleteElements
        '
        Me.CheckBoxDeleteElements.Location = New System.Drawing.Point(16, 24)
        Me.CheckBoxDeleteElements.Name = "CheckBoxDeleteElements"
        Me.CheckBoxDeleteElements.Size = New System.Drawing.Size(184, 24)
        Me.CheckBoxDeleteElements.TabIndex = 0
        Me.CheckBoxDeleteElements.Text = "Удалить редкие виды"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.RadioButton4Elements)
        Me.GroupBox5.Controls.Add(Me.RadioButton3Elements)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.TextBoxNElements)
        Me.GroupBox5.Controls.Add(Me.RadioButtonNElements)
        Me.GroupBox5.Controls.Add(Me.RadioButton2Elements)
        Me.GroupBox5.Controls.Add(Me.RadioButtonAllElements)
        Me.GroupBox5.Location = New System.Drawing.Point(232, 24)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(240, 128)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Минимальное число видов в пробе"
        '
        'RadioButton4Elements
        '
        Me.RadioButton4Elements.Location = New System.Drawing.Point(120, 56)
        Me.RadioButton4Elements.Name = "RadioButton4Elements"
        Me.RadioButton4Elements.Size = New System.Drawing.Size(112, 24)
        Me.RadioButton4Elements.TabIndex = 12
        Me.RadioButton4Elements.Text = "минимум 4 вида"
        '
        'RadioButton3Elements
        '
        Me.RadioButton3Elements.Location = New System.Drawing.Point(120, 24)
        Me.RadioButton3Elements.Name = "RadioButton3Elements"
        Me.RadioButton3Elements.Size = New System.Drawing.Size(112, 24)
        Me.RadioButton3Elements.TabIndex = 11
        Me.RadioButton3Elements.Text = "минимум 3 вида"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(184, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 16)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "видов"
        '
        'TextBoxNElements
        '
        Me.TextBoxNElements.Location = New System.Drawing.Point(104, 88)
        Me.TextBoxNElements.Name = "TextBoxNElements"
        Me.TextBoxNElements.Size = New System.Drawing.Size(72, 20)
        Me.TextBoxNElements.TabIndex = 9
        Me.TextBoxNElements.Text = ""
        '
        'RadioButtonNElements
        '
        Me.RadioButtonNElements.Location = New System.Drawing.Point(16, 86)
        Me.RadioButtonNElements.Name = "RadioButtonNElements"
        Me.RadioButtonNElements.Size = New System.Drawing.Size(72, 24)
        Me.RadioButtonNElements.TabIndex = 8
        Me.RadioButtonNElements.Text = "минимум"
        '
        'RadioButton2Elements
        '
        Me.RadioButton2Elements.Location = New System.Drawing.Point(16, 56)
        Me.RadioButton2Elements.Name = "RadioButton2Elements"
        Me.RadioButton2Elements.Size = New System.Drawing.Size(112, 24)
        Me.RadioButton2Elements.TabIndex = 7
        Me.RadioButton2Elements.Text = "минимум 2 вида"
        '
        'RadioButtonAllElements
        '
        Me.RadioButtonAllElements.Checked = True
        Me.RadioButtonAllElements.Location = New System.Drawing.Point(16, 24)
        Me.RadioButtonAllElements.Name = "RadioButtonAllElements"
        Me.RadioButtonAllElements.Size = New System.Drawing.Size(72, 24)
        Me.RadioButtonAllElements.TabIndex = 6
        Me.RadioButtonAllElements.TabStop = True
        Me.RadioButtonAllElements.Text = "все виды"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextBoxDeleteDataDefault)
        Me.GroupBox4.Controls.Add(Me.TextBoxDeleteData)
        Me.GroupBox4.Controls.Add(Me.RadioButtonDeleteDataDefault)
        Me.GroupBox4.Controls.Add(Me.RadioButtonDeleteData)
        Me.GroupBox4.Controls.Add(Me.CheckBoxDeleteData)
        Me.GroupBox4.Location = New System.Drawing.Point(24, 184)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(216, 128)
        Me.GroupBox4.TabIndex = 12
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Бедные пробы"
        '
        'TextBoxDeleteDataDefault
        '
        Me.TextBoxDeleteDataDefault.AutoSize = False
        Me.TextBoxDeleteDataDefault.Enabled = False
        Me.TextBoxDeleteDataDefault.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TextBoxDeleteDataDefault.Location = New System.Drawing.Point(128, 88)
        Me.TextBoxDeleteDataDefault.Name = "TextBoxDeleteDataDefault"
        Me.TextBoxDeleteDataDefault.ReadOnly = True
        Me.TextBoxDeleteDataDefault.Size = New System.Drawing.Size(72, 20)
        Me.TextBoxDeleteDataDefault.TabIndex = 8
        Me.TextBoxDeleteDataDefault.Text = "0,3"
        '
        'TextBoxDeleteData
        '
        Me.TextBoxDeleteData.Location = New System.Drawing.Point(128, 56)
        Me.TextBoxDeleteData.Name = "TextBoxDeleteData"
        Me.TextBoxDeleteData.Size = New System.Drawing.Size(72, 20)
        Me.TextBoxDeleteData.TabIndex = 7
        Me.TextBoxDeleteData.Text = ""
        '
        'RadioButtonDeleteDataDefault
        '
        Me.RadioButtonDeleteDataDefault.Checked = True
        Me.RadioButtonDeleteDataDefault.Location = New System.Drawing.Point(16, 88)
        Me.RadioButtonDeleteDataDefault.Name = "RadioButtonDeleteDataDefault"
        Me.RadioButtonDeleteDataDefault.TabIndex = 6
        Me.RadioButtonDeleteDataDefault.TabStop = True
        Me.RadioButtonDeleteDataDefault.Text = "По умолчанию"
        '
        'RadioButtonDeleteData
        '
        Me.RadioButtonDeleteData.Location = New System.Drawing.Point(16, 56)
        Me.RadioButtonDeleteData.Name = "RadioButtonDeleteData"
        Me.RadioButtonDeleteData.TabIndex = 5
        Me.RadioButtonDeleteData.Text = "Задать порог"
        '
        'CheckBoxDeleteData
        '
        Me.CheckBoxDeleteData.Location = New System.Drawing.Point(16, 24)
        Me.CheckBoxDeleteData.Name = "CheckBoxDeleteData"
        Me.CheckBoxDeleteData.Size = New System.Drawing.Size(184, 24)
        Me.CheckBoxDeleteData.TabIndex = 0
        Me.CheckBoxDeleteData.Text = "Удалить бедные пробы"
        '
        'CommandButtonStatistics
        '
        Me.CommandButtonStatistics.Location = New System.Drawing.Point(64, 376)
        Me.CommandButtonStatistics.Name = "CommandButtonStatistics"
        Me.CommandButtonStatistics.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonStatistics.TabIndex = 13
        Me.CommandButtonStatistics.Text = "Гистограммы"
        '
        'TextBoxFisher
        '
        Me.TextBoxFisher.BackColor = System.Drawing.Color.Lime
        Me.TextBoxFisher.Location = New System.Drawing.Point(160, 337)
        Me.TextBoxFisher.Name = "TextBoxFisher"
        Me.TextBoxFisher.Size = New System.Drawing.Size(72, 20)
        Me.TextBoxFisher.TabIndex = 14
        Me.TextBoxFisher.Text = "0,95"
        Me.TextBoxFisher.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 336)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 23)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Порог критерия Фишера"
        '
        'UserForm4
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(512, 477)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxFisher)
        Me.Controls.Add(Me.CommandButtonStatistics)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.CommandButtonNext)
        Me.Controls.Add(Me.CommandButtonBack)
        Me.Controls.Add(Me.CommandButtonCancel)
        Me.Controls.Add(Me.CommandButtonSelectData)
        Me.Name = "UserForm4"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Параметры"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
