Partial Class UserForm4_7
    Inherits System.Windows.Forms.Form

    'Форма переопределяет метод Dispose для очистки списка компонентов.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: для создания или изменения данной процедуры пользуйтесь конструктором форм Windows Form.  
    '(в действительности следует использовать конструктор форм Windows). Не используйте
    ' редактор исходного кода.
    Friend WithEvents GroupBoxData As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxStatusSelectBeginOfData As System.Windows.Forms.TextBox
    Friend WithEvents CommandButtonClearBeginOfData As System.Windows.Forms.Button
    Friend WithEvents CommandButtonSelectBeginOfData As System.Windows.Forms.Button
    Friend WithEvents GroupBoxGroupsOfData As System.Windows.Forms.GroupBox
    Friend WithEvents CommandButtonIdetifyGroups As System.Windows.Forms.Button
    Friend WithEvents TextBoxStatusGroupsOfData As System.Windows.Forms.TextBox
    Friend WithEvents CommandButtonClearGroupsOfData As System.Windows.Forms.Button
    Friend WithEvents CommandButtonSelectGroupsOfData As System.Windows.Forms.Button
    Friend WithEvents GroupBoxMarksOfData As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxStatusSelectMarksOfData As System.Windows.Forms.TextBox
    Friend WithEvents CommandButtonClearMarks As System.Windows.Forms.Button
    Friend WithEvents CommandButtonSelectMarks As System.Windows.Forms.Button
    Friend WithEvents CommandButtonOK As System.Windows.Forms.Button
    Friend WithEvents CommandButtonClearAll As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxDeleteDataDefault As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDeleteData As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonDeleteDataDefault As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDeleteData As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBoxDeleteData As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxDeleteElementsDefault As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDeleteElements As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonDeleteElementsDefault As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDeleteElements As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBoxDeleteElements As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CommandButtonStatusRefresh As System.Windows.Forms.Button
    Friend WithEvents CommandButtonStatusMore As System.Windows.Forms.Button
    Friend WithEvents LabelNumberOfGroups As System.Windows.Forms.Label
    Friend WithEvents LabelNumberOfData As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton4Elements As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3Elements As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNElements As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonNElements As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2Elements As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAllElements As System.Windows.Forms.RadioButton
    Friend WithEvents CommandButtonStatistics As System.Windows.Forms.Button
    Friend WithEvents CommandButtonCancel As System.Windows.Forms.Button
    Friend WithEvents RadioButton1Elements As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBoxData = New System.Windows.Forms.GroupBox
        Me.TextBoxStatusSelectBeginOfData = New System.Windows.Forms.TextBox
        Me.CommandButtonClearBeginOfData = New System.Windows.Forms.Button
        Me.CommandButtonSelectBeginOfData = New System.Windows.Forms.Button
        Me.GroupBoxGroupsOfData = New System.Windows.Forms.GroupBox
        Me.CommandButtonIdetifyGroups = New System.Windows.Forms.Button
        Me.TextBoxStatusGroupsOfData = New System.Windows.Forms.TextBox
        Me.CommandButtonClearGroupsOfData = New System.Windows.Forms.Button
        Me.CommandButtonSelectGroupsOfData = New System.Windows.Forms.Button
        Me.GroupBoxMarksOfData = New System.Windows.Forms.GroupBox
        Me.TextBoxStatusSelectMarksOfData = New System.Windows.Forms.TextBox
        Me.CommandButtonClearMarks = New System.Windows.Forms.Button
        Me.CommandButtonSelectMarks = New System.Windows.Forms.Button
        Me.CommandButtonOK = New System.Windows.Forms.Button
        Me.CommandButtonCancel = New System.Windows.Forms.Button
        Me.CommandButtonClearAll = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TextBoxDeleteDataDefault = New System.Windows.Forms.TextBox
        Me.TextBoxDeleteData = New System.Windows.Forms.TextBox
        Me.RadioButtonDeleteDataDefault = New System.Windows.Forms.RadioButton
        Me.RadioButtonDeleteData = New System.Windows.Forms.RadioButton
        Me.CheckBoxDeleteData = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TextBoxDeleteElementsDefault = New System.Windows.Forms.TextBox
        Me.TextBoxDeleteElements = New System.Windows.Forms.TextBox
        Me.RadioButtonDeleteElementsDefault = New System.Windows.Forms.RadioButton
        Me.RadioButtonDeleteElements = New System.Windows.Forms.RadioButton
        Me.CheckBoxDeleteElements = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CommandButtonStatusRefresh = New System.Windows.Forms.Button
        Me.CommandButtonStatusMore = New System.Windows.Forms.Button
        Me.LabelNumberOfGroups = New System.Windows.Forms.Label
        Me.LabelNumberOfData = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.RadioButton1Elements = New System.Windows.Forms.RadioButton
        Me.RadioButton4Elements = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBoxNElements = New System.Windows.Forms.TextBox
        Me.RadioButtonNElements = New System.Windows.Forms.RadioButton
        Me.RadioButton2Elements = New System.Windows.Forms.RadioButton
        Me.RadioButtonAllElements = New System.Windows.Forms.RadioButton
        Me.CommandButtonStatistics = New System.Windows.Forms.Button
        Me.RadioButton3Elements = New System.Windows.Forms.RadioButton
        Me.GroupBoxData.SuspendLayout()
        Me.GroupBoxGroupsOfData.SuspendLayout()
        Me.GroupBoxMarksOfData.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxData
        '
        Me.GroupBoxData.Controls.Add(Me.TextBoxStatusSelectBeginOfData)
        Me.GroupBoxData.Controls.Add(Me.CommandButtonClearBeginOfData)
        Me.GroupBoxData.Controls.Add(Me.CommandButtonSelectBeginOfData)
        Me.GroupBoxData.Location = New System.Drawing.Point(16, 16)
        Me.GroupBoxData.Name = "GroupBoxData"
        Me.GroupBoxData.Size = New System.Drawing.Size(448, 72)
        Me.GroupBoxData.TabIndex = 12
        Me.GroupBoxData.TabStop = False
        Me.GroupBoxData.Text = "Выделение первого столбца атрибутов пробы"
        '
        'TextBoxStatusSelectBeginOfData
        '
        Me.TextBoxStatusSelectBeginOfData.BackColor = System.Drawing.Color.Red
        Me.TextBoxStatusSelectBeginOfData.Location = New System.Drawing.Point(128, 32)
        Me.TextBoxStatusSelectBeginOfData.Name = "TextBoxStatusSelectBeginOfData"
        Me.TextBoxStatusSelectBeginOfData.ReadOnly = True
        Me.TextBoxStatusSelectBeginOfData.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxStatusSelectBeginOfData.TabIndex = 10
        Me.TextBoxStatusSelectBeginOfData.Text = "Не выбрано"
        Me.TextBoxStatusSelectBeginOfData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CommandButtonClearBeginOfData
        '
        Me.CommandButtonClearBeginOfData.Location = New System.Drawing.Point(224, 24)
        Me.CommandButtonClearBeginOfData.Name = "CommandButtonClearBeginOfData"
        Me.CommandButtonClearBeginOfData.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonClearBeginOfData.TabIndex = 9
        Me.CommandButtonClearBeginOfData.Text = "Очистить"
        '
        'CommandButtonSelectBeginOfData
        '
        Me.CommandButtonSelectBeginOfData.Location = New System.Drawing.Point(16, 24)
        Me.CommandButtonSelectBeginOfData.Name = "CommandButtonSelectBeginOfData"
        Me.CommandButtonSelectBeginOfData.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonSelectBeginOfData.TabIndex = 8
        Me.CommandButtonSelectBeginOfData.Text = "Выбрать"
        '
        'GroupBoxGroupsOfData
        '
        Me.GroupBoxGroupsOfData.Controls.Add(Me.CommandButtonIdetifyGroups)
        Me.GroupBoxGroupsOfData.Controls.Add(Me.TextBoxStatusGroupsOfData)
        Me.GroupBoxGroupsOfData.Controls.Add(Me.CommandButtonClearGroupsOfData)
        Me.GroupBoxGroupsOfData.Controls.Add(Me.CommandButtonSelectGroupsOfData)
        Me.GroupBoxGroupsOfData.Location = New System.Drawing.Point(16, 336)
        Me.GroupBoxGroupsOfData.Name = "GroupBoxGroupsOfData"
        Me.GroupBoxGroupsOfData.Size = New System.Drawing.Size(448, 72)
        Me.GroupBoxGroupsOfData.TabIndex = 13
        Me.GroupBoxGroupsOfData.TabStop = False
        Me.GroupBoxGroupsOfData.Text = "Выделение атрибутов станции, значения которых задают однородные группы"
        '
        'CommandButtonIdetifyGroups
        '
        Me.CommandButtonIdetifyGroups.Location = New System.Drawing.Point(336, 24)
        Me.CommandButtonIdetifyGroups.Name = "CommandButtonIdetifyGroups"
        Me.CommandButtonIdetifyGroups.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonIdetifyGroups.TabIndex = 11
        Me.CommandButtonIdetifyGroups.Text = "Выбор групп"
        '
        'TextBoxStatusGroupsOfData
        '
        Me.TextBoxStatusGroupsOfData.BackColor = System.Drawing.Color.Red
        Me.TextBoxStatusGroupsOfData.Location = New System.Drawing.Point(128, 32)
        Me.TextBoxStatusGroupsOfData.Name = "TextBoxStatusGroupsOfData"
        Me.TextBoxStatusGroupsOfData.ReadOnly = True
        Me.TextBoxStatusGroupsOfData.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxStatusGroupsOfData.TabIndex = 10
        Me.TextBoxStatusGroupsOfData.Text = "Не выбрано"
        Me.TextBoxStatusGroupsOfData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CommandButtonClearGroupsOfData
        '
        Me.CommandButtonClearGroupsOfData.Location = New System.Drawing.Point(224, 24)
        Me.CommandButtonClearGroupsOfData.Name = "CommandButtonClearGroupsOfData"
        Me.CommandButtonClearGroupsOfData.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonClearGroupsOfData.TabIndex = 9
        Me.CommandButtonClearGroupsOfData.Text = "Очистить"
        '
        'CommandButtonSelectGroupsOfData
        '
        Me.CommandButtonSelectGroupsOfData.Location = New System.Drawing.Point(16, 24)
        Me.CommandButtonSelectGroupsOfData.Name = "CommandButtonSelectGroupsOfData"
        Me.CommandButtonSelectGroupsOfData.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonSelectGroupsOfData.TabIndex = 8
        Me.CommandButtonSelectGroupsOfData.Text = "Выбрать"
        '
        'GroupBoxMarksOfData
        '
        Me.GroupBoxMarksOfData.Controls.Add(Me.TextBoxStatusSelectMarksOfData)
        Me.GroupBoxMarksOfData.Controls.Add(Me.CommandButtonClearMarks)
        Me.GroupBoxMarksOfData.Controls.Add(Me.CommandButtonSelectMarks)
        Me.GroupBoxMarksOfData.Location = New System.Drawing.Point(16, 104)
        Me.GroupBoxMarksOfData.Name = "GroupBoxMarksOfData"
        Me.GroupBoxMarksOfData.Size = New System.Drawing.Size(448, 72)
        Me.GroupBoxMarksOfData.TabIndex = 14
        Me.GroupBoxMarksOfData.TabStop = False
        Me.GroupBoxMarksOfData.Text = "Сохранение существенных атрибутов наблюдения"
        '
        'TextBoxStatusSelectMarksOfData
        '
        Me.TextBoxStatusSelectMarksOfData.BackColor = System.Drawing.Color.Red
        Me.TextBoxStatusSelectMarksOfData.Location = New System.Drawing.Point(128, 32)
        Me.TextBoxStatusSelectMarksOfData.Name = "TextBoxStatusSelectMarksOfData"
        Me.TextBoxStatusSelectMarksOfData.ReadOnly = True
        Me.TextBoxStatusSelectMarksOfData.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxStatusSelectMarksOfData.TabIndex = 10
        Me.TextBoxStatusSelectMarksOfData.Text = "Не выбрано"
        Me.TextBoxStatusSelectMarksOfData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CommandButtonClearMarks
        '
        Me.CommandButtonClearMarks.Location = New System.Drawing.Point(224, 24)
        Me.CommandButtonClearMarks.Name = "CommandButtonClearMarks"
        Me.CommandButtonClearMarks.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonClearMarks.TabIndex = 9
        Me.CommandButtonClearMarks.Text = "Очистить"
        '
        'CommandButtonSelectMarks
        '
        Me.CommandButtonSelectMarks.Location = New System.Drawing.Point(16, 24)
        Me.CommandButtonSelectMarks.Name = "CommandButtonSelectMarks"
        Me.CommandButtonSelectMarks.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonSelectMarks.TabIndex = 8
        Me.CommandButtonSelectMarks.Text = "Выбрать"
        '
        'CommandButtonOK
        '
        Me.CommandButtonOK.Location = New System.Drawing.Point(512, 240)
        Me.CommandButtonOK.Name = "CommandButtonOK"
        Me.CommandButtonOK.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonOK.TabIndex = 19
        Me.CommandButtonOK.Text = "Подтвердить"
        '
        'CommandButtonCancel
        '
        Me.CommandButtonCancel.Location = New System.Drawing.Point(512, 128)
        Me.CommandButtonCancel.Name = "CommandButtonCancel"
        Me.CommandButtonCancel.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCancel.TabIndex = 18
        Me.CommandButtonCancel.Text = "Выход"
        '
        'CommandButtonClearAll
        '
        Me.CommandButtonClearAll.Location = New System.Drawing.Point(512, 32)
        Me.CommandButtonClearAll.Name = "CommandButtonClearAll"
        Me.CommandButtonClearAll.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonClearAll.TabIndex = 17
        Me.CommandButtonClearAll.Text = "Очистить всё"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextBoxDeleteDataDefault)
        Me.GroupBox4.Controls.Add(Me.TextBoxDeleteData)
        Me.GroupBox4.Controls.Add(Me.RadioButtonDeleteDataDefault)
        Me.GroupBox4.Controls.Add(Me.RadioButtonDeleteData)
        Me.GroupBox4.Controls.Add(Me.CheckBoxDeleteData)
        Me.GroupBox4.Location = New System.Drawing.Point(16, 192)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(216, 128)
        Me.GroupBox4.TabIndex = 20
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
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBoxDeleteElementsDefault)
        Me.GroupBox3.Controls.Add(Me.TextBoxDeleteElements)
        Me.GroupBox3.Controls.Add(Me.RadioButtonDeleteElementsDefault)
        Me.GroupBox3.Controls.Add(Me.RadioButtonDeleteElements)
        Me.GroupBox3.Controls.Add(Me.CheckBoxDeleteElements)
        Me.GroupBox3.Location = New System.Drawing.Point(248, 192)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(216, 128)
        Me.GroupBox3.TabIndex = 21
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CommandButtonStatusRefresh)
        Me.GroupBox1.Controls.Add(Me.CommandButtonStatusMore)
        Me.GroupBox1.Controls.Add(Me.LabelNumberOfGroups)
        Me.GroupBox1.Controls.Add(Me.LabelNumberOfData)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(400, 424)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(240, 128)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Статус данных"
        Me.GroupBox1.Visible = False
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
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.RadioButton1Elements)
        Me.GroupBox5.Controls.Add(Me.RadioButton4Elements)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.TextBoxNElements)
        Me.GroupBox5.Controls.Add(Me.RadioButtonNElements)
        Me.GroupBox5.Controls.Add(Me.RadioButton2Elements)
        Me.GroupBox5.Controls.Add(Me.RadioButtonAllElements)
        Me.GroupBox5.Controls.Add(Me.CommandButtonStatistics)
        Me.GroupBox5.Controls.Add(Me.RadioButton3Elements)
        Me.GroupBox5.Location = New System.Drawing.Point(16, 424)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(368, 128)
        Me.GroupBox5.TabIndex = 24
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Минимальное число видов в пробе"
        '
        'RadioButton1Elements
        '
        Me.RadioButton1Elements.Location = New System.Drawing.Point(120, 24)
        Me.RadioButton1Elements.Name = "RadioButton1Elements"
        Me.RadioButton1Elements.Size = New System.Drawing.Size(112, 24)
        Me.RadioButton1Elements.TabIndex = 13
        Me.RadioButton1Elements.Text = "минимум 1 вид"
        '
        'RadioButton4Elements
        '
        Me.RadioButton4Elements.Location = New System.Drawing.Point(120, 56)
        Me.RadioButton4Elements.Name = "RadioButton4Elements"
        Me.RadioButton4Elements.Size = New System.Drawing.Size(112, 24)
        Me.RadioButton4Elements.TabIndex = 12
        Me.RadioButton4Elements.Text = "минимум 4 вида"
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
        Me.RadioButton2Elements.Location = New System.Drawing.Point(232, 24)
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
        'CommandButtonStatistics
        '
        Me.CommandButtonStatistics.Location = New System.Drawing.Point(248, 72)
        Me.CommandButtonStatistics.Name = "CommandButtonStatistics"
        Me.CommandButtonStatistics.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonStatistics.TabIndex = 25
        Me.CommandButtonStatistics.Text = "Гистограммы"
        '
        'RadioButton3Elements
        '
        Me.RadioButton3Elements.Location = New System.Drawing.Point(16, 56)
        Me.RadioButton3Elements.Name = "RadioButton3Elements"
        Me.RadioButton3Elements.Size = New System.Drawing.Size(112, 24)
        Me.RadioButton3Elements.TabIndex = 11
        Me.RadioButton3Elements.Text = "минимум 3 вида"
        '
        'UserForm4_7
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(656, 565)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.CommandButtonOK)
        Me.Controls.Add(Me.CommandButtonCancel)
        Me.Controls.Add(Me.CommandButtonClearAll)
        Me.Controls.Add(Me.GroupBoxMarksOfData)
        Me.Controls.Add(Me.GroupBoxData)
        Me.Controls.Add(Me.GroupBoxGroupsOfData)
        Me.Name = "UserForm4_7"
        Me.Text = "Подготовка таблицы данных"
        Me.GroupBoxData.ResumeLayout(False)
        Me.GroupBoxGroupsOfData.ResumeLayout(False)
        Me.GroupBoxMarksOfData.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
