<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserForm7
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents CommandButtonSelectBeginOfData As System.Windows.Forms.Button
    Friend WithEvents CommandButtonClearBeginOfData As System.Windows.Forms.Button
    Friend WithEvents TextBoxStatusGroupsOfData As System.Windows.Forms.TextBox
    Friend WithEvents CommandButtonClearGroupsOfData As System.Windows.Forms.Button
    Friend WithEvents CommandButtonSelectGroupsOfData As System.Windows.Forms.Button
    Friend WithEvents CommandButtonClearAll As System.Windows.Forms.Button
    Friend WithEvents CommandButtonBack As System.Windows.Forms.Button
    Friend WithEvents CommandButtonOK As System.Windows.Forms.Button
    Friend WithEvents TextBoxStatusSelectBeginOfData As System.Windows.Forms.TextBox
    Friend WithEvents CommandButtonIdetifyGroups As System.Windows.Forms.Button
    Friend WithEvents CommandButtonCheckData As System.Windows.Forms.Button
    Friend WithEvents GroupBoxData As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxGroupsOfData As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxDataOfFactors As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxDataOfIndexes As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxStatusSelectIndexes As System.Windows.Forms.TextBox
    Friend WithEvents CommandButtonSelectIndexes As System.Windows.Forms.Button
    Friend WithEvents CommandButtonCheckFactors As System.Windows.Forms.Button
    Friend WithEvents CommandButtonClearFactors As System.Windows.Forms.Button
    Friend WithEvents CoomandButtonSelectFactors As System.Windows.Forms.Button
    Friend WithEvents CommandButtonCheckIndexes As System.Windows.Forms.Button
    Friend WithEvents TextBoxStatusSelectFactors As System.Windows.Forms.TextBox
    Friend WithEvents CommandButtonClearIndexes As System.Windows.Forms.Button
    Friend WithEvents CommandButtonSelectMarks As System.Windows.Forms.Button
    Friend WithEvents CommandButtonClearNames As System.Windows.Forms.Button
    Friend WithEvents CommandButtonSelectNames As System.Windows.Forms.Button
    Friend WithEvents GroupBoxNamesOfData As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxStatusSelectNames As System.Windows.Forms.TextBox
    Friend WithEvents CommandButtonIdentifyMarks As System.Windows.Forms.Button
    Friend WithEvents GroupBoxMarksOfData As System.Windows.Forms.GroupBox
    Friend WithEvents CommandButtonClearMarks As System.Windows.Forms.Button
    Friend WithEvents TextBoxStatusSelectMarksOfData As System.Windows.Forms.TextBox

#Region "Windows Form Designer generated code"

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBoxData = New System.Windows.Forms.GroupBox
        Me.CommandButtonCheckData = New System.Windows.Forms.Button
        Me.TextBoxStatusSelectBeginOfData = New System.Windows.Forms.TextBox
        Me.CommandButtonClearBeginOfData = New System.Windows.Forms.Button
        Me.CommandButtonSelectBeginOfData = New System.Windows.Forms.Button
        Me.GroupBoxGroupsOfData = New System.Windows.Forms.GroupBox
        Me.CommandButtonIdetifyGroups = New System.Windows.Forms.Button
        Me.TextBoxStatusGroupsOfData = New System.Windows.Forms.TextBox
        Me.CommandButtonClearGroupsOfData = New System.Windows.Forms.Button
        Me.CommandButtonSelectGroupsOfData = New System.Windows.Forms.Button
        Me.GroupBoxMarksOfData = New System.Windows.Forms.GroupBox
        Me.CommandButtonIdentifyMarks = New System.Windows.Forms.Button
        Me.TextBoxStatusSelectMarksOfData = New System.Windows.Forms.TextBox
        Me.CommandButtonClearMarks = New System.Windows.Forms.Button
        Me.CommandButtonSelectMarks = New System.Windows.Forms.Button
        Me.CommandButtonClearAll = New System.Windows.Forms.Button
        Me.CommandButtonBack = New System.Windows.Forms.Button
        Me.CommandButtonOK = New System.Windows.Forms.Button
        Me.GroupBoxDataOfIndexes = New System.Windows.Forms.GroupBox
        Me.CommandButtonCheckIndexes = New System.Windows.Forms.Button
        Me.TextBoxStatusSelectIndexes = New System.Windows.Forms.TextBox
        Me.CommandButtonClearIndexes = New System.Windows.Forms.Button
        Me.CommandButtonSelectIndexes = New System.Windows.Forms.Button
        Me.GroupBoxDataOfFactors = New System.Windows.Forms.GroupBox
        Me.CommandButtonCheckFactors = New System.Windows.Forms.Button
        Me.TextBoxStatusSelectFactors = New System.Windows.Forms.TextBox
        Me.CommandButtonClearFactors = New System.Windows.Forms.Button
        Me.CoomandButtonSelectFactors = New System.Windows.Forms.Button
        Me.GroupBoxNamesOfData = New System.Windows.Forms.GroupBox
        Me.TextBoxStatusSelectNames = New System.Windows.Forms.TextBox
        Me.CommandButtonClearNames = New System.Windows.Forms.Button
        Me.CommandButtonSelectNames = New System.Windows.Forms.Button
        Me.GroupBoxData.SuspendLayout()
        Me.GroupBoxGroupsOfData.SuspendLayout()
        Me.GroupBoxMarksOfData.SuspendLayout()
        Me.GroupBoxDataOfIndexes.SuspendLayout()
        Me.GroupBoxDataOfFactors.SuspendLayout()
        Me.GroupBoxNamesOfData.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxData
        '
        Me.GroupBoxData.Controls.Add(Me.CommandButtonCheckData)
        Me.GroupBoxData.Controls.Add(Me.TextBoxStatusSelectBeginOfData)
        Me.GroupBoxData.Controls.Add(Me.CommandButtonClearBeginOfData)
        Me.GroupBoxData.Controls.Add(Me.CommandButtonSelectBeginOfData)
        Me.GroupBoxData.Location = New System.Drawing.Point(16, 16)
        Me.GroupBoxData.Name = "GroupBoxData"
        Me.GroupBoxData.Size = New System.Drawing.Size(448, 96)
        Me.GroupBoxData.TabIndex = 0
        Me.GroupBoxData.TabStop = False
        Me.GroupBoxData.Text = "Данные"
        '
        'CommandButtonCheckData
        '
        Me.CommandButtonCheckData.Location = New System.Drawing.Point(336, 32)
        Me.CommandButtonCheckData.Name = "CommandButtonCheckData"
        Me.CommandButtonCheckData.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCheckData.TabIndex = 12
        Me.CommandButtonCheckData.Text = "Проверить"
        Me.CommandButtonCheckData.Visible = False
        '
        'TextBoxStatusSelectBeginOfData
        '
        Me.TextBoxStatusSelectBeginOfData.BackColor = System.Drawing.Color.Red
        Me.TextBoxStatusSelectBeginOfData.Location = New System.Drawing.Point(128, 40)
        Me.TextBoxStatusSelectBeginOfData.Name = "TextBoxStatusSelectBeginOfData"
        Me.TextBoxStatusSelectBeginOfData.ReadOnly = True
        Me.TextBoxStatusSelectBeginOfData.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxStatusSelectBeginOfData.TabIndex = 10
        Me.TextBoxStatusSelectBeginOfData.Text = "Не выбрано"
        Me.TextBoxStatusSelectBeginOfData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CommandButtonClearBeginOfData
        '
        Me.CommandButtonClearBeginOfData.Location = New System.Drawing.Point(224, 32)
        Me.CommandButtonClearBeginOfData.Name = "CommandButtonClearBeginOfData"
        Me.CommandButtonClearBeginOfData.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonClearBeginOfData.TabIndex = 9
        Me.CommandButtonClearBeginOfData.Text = "Очистить"
        '
        'CommandButtonSelectBeginOfData
        '
        Me.CommandButtonSelectBeginOfData.Location = New System.Drawing.Point(16, 32)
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
        Me.GroupBoxGroupsOfData.Location = New System.Drawing.Point(16, 128)
        Me.GroupBoxGroupsOfData.Name = "GroupBoxGroupsOfData"
        Me.GroupBoxGroupsOfData.Size = New System.Drawing.Size(448, 96)
        Me.GroupBoxGroupsOfData.TabIndex = 11
        Me.GroupBoxGroupsOfData.TabStop = False
        Me.GroupBoxGroupsOfData.Text = "Выделение однородных групп данных"
        '
        'CommandButtonIdetifyGroups
        '
        Me.CommandButtonIdetifyGroups.Location = New System.Drawing.Point(336, 32)
        Me.CommandButtonIdetifyGroups.Name = "CommandButtonIdetifyGroups"
        Me.CommandButtonIdetifyGroups.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonIdetifyGroups.TabIndex = 11
        Me.CommandButtonIdetifyGroups.Text = "Выбор групп"
        '
        'TextBoxStatusGroupsOfData
        '
        Me.TextBoxStatusGroupsOfData.BackColor = System.Drawing.Color.Red
        Me.TextBoxStatusGroupsOfData.Location = New System.Drawing.Point(128, 40)
        Me.TextBoxStatusGroupsOfData.Name = "TextBoxStatusGroupsOfData"
        Me.TextBoxStatusGroupsOfData.ReadOnly = True
        Me.TextBoxStatusGroupsOfData.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxStatusGroupsOfData.TabIndex = 10
        Me.TextBoxStatusGroupsOfData.Text = "Не выбрано"
        Me.TextBoxStatusGroupsOfData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CommandButtonClearGroupsOfData
        '
        Me.CommandButtonClearGroupsOfData.Location = New System.Drawing.Point(224, 32)
        Me.CommandButtonClearGroupsOfData.Name = "CommandButtonClearGroupsOfData"
        Me.CommandButtonClearGroupsOfData.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonClearGroupsOfData.TabIndex = 9
        Me.CommandButtonClearGroupsOfData.Text = "Очистить"
        '
        'CommandButtonSelectGroupsOfData
        '
        Me.CommandButtonSelectGroupsOfData.Location = New System.Drawing.Point(16, 32)
        Me.CommandButtonSelectGroupsOfData.Name = "CommandButtonSelectGroupsOfData"
        Me.CommandButtonSelectGroupsOfData.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonSelectGroupsOfData.TabIndex = 8
        Me.CommandButtonSelectGroupsOfData.Text = "Выбрать"
        '
        'GroupBoxMarksOfData
        '
        Me.GroupBoxMarksOfData.Controls.Add(Me.CommandButtonIdentifyMarks)
        Me.GroupBoxMarksOfData.Controls.Add(Me.TextBoxStatusSelectMarksOfData)
        Me.GroupBoxMarksOfData.Controls.Add(Me.CommandButtonClearMarks)
        Me.GroupBoxMarksOfData.Controls.Add(Me.CommandButtonSelectMarks)
        Me.GroupBoxMarksOfData.Location = New System.Drawing.Point(16, 464)
        Me.GroupBoxMarksOfData.Name = "GroupBoxMarksOfData"
        Me.GroupBoxMarksOfData.Size = New System.Drawing.Size(448, 96)
        Me.GroupBoxMarksOfData.TabIndex = 12
        Me.GroupBoxMarksOfData.TabStop = False
        Me.GroupBoxMarksOfData.Text = "Метки данных"
        '
        'CommandButtonIdentifyMarks
        '
        Me.CommandButtonIdentifyMarks.Location = New System.Drawing.Point(336, 32)
        Me.CommandButtonIdentifyMarks.Name = "CommandButtonIdentifyMarks"
        Me.CommandButtonIdentifyMarks.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonIdentifyMarks.TabIndex = 12
        Me.CommandButtonIdentifyMarks.Text = "Выбор меток"
        '
        'TextBoxStatusSelectMarksOfData
        '
        Me.TextBoxStatusSelectMarksOfData.BackColor = System.Drawing.Color.Red
        Me.TextBoxStatusSelectMarksOfData.Location = New System.Drawing.Point(128, 40)
        Me.TextBoxStatusSelectMarksOfData.Name = "TextBoxStatusSelectMarksOfData"
        Me.TextBoxStatusSelectMarksOfData.ReadOnly = True
        Me.TextBoxStatusSelectMarksOfData.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxStatusSelectMarksOfData.TabIndex = 10
        Me.TextBoxStatusSelectMarksOfData.Text = "Не выбрано"
        Me.TextBoxStatusSelectMarksOfData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CommandButtonClearMarks
        '
        Me.CommandButtonClearMarks.Location = New System.Drawing.Point(224, 32)
        Me.CommandButtonClearMarks.Name = "CommandButtonClearMarks"
        Me.CommandButtonClearMarks.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonClearMarks.TabIndex = 9
        Me.CommandButtonClearMarks.Text = "Очистить"
        '
        'CommandButtonSelectMarks
        '
        Me.CommandButtonSelectMarks.Location = New System.Drawing.Point(16, 32)
        Me.CommandButtonSelectMarks.Name = "CommandButtonSelectMarks"
        Me.CommandButtonSelectMarks.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonSelectMarks.TabIndex = 8
        Me.CommandButtonSelectMarks.Text = "Выбрать"
        '
        'CommandButtonClearAll
        '
        Me.CommandButtonClearAll.Location = New System.Drawing.Point(480, 48)
        Me.CommandButtonClearAll.Name = "CommandButtonClearAll"
        Me.CommandButtonClearAll.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonClearAll.TabIndex = 13
        Me.CommandButtonClearAll.Text = "Очистить всё"
        '
        'CommandButtonBack
        '
        Me.CommandButtonBack.Location = New System.Drawing.Point(480, 160)
        Me.CommandButtonBack.Name = "CommandButtonBack"
        Me.CommandButtonBack.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonBack.TabIndex = 15
        Me.CommandButtonBack.Text = "Отмена"
        '
        'CommandButtonOK
        '
        Me.CommandButtonOK.Location = New System.Drawing.Point(480, 280)
        Me.CommandButtonOK.Name = "CommandButtonOK"
        Me.CommandButtonOK.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonOK.TabIndex = 16
        Me.CommandButtonOK.Text = "Подтвердить"
        '
        'GroupBoxDataOfIndexes
        '
        Me.GroupBoxDataOfIndexes.Controls.Add(Me.CommandButtonCheckIndexes)
        Me.GroupBoxDataOfIndexes.Controls.Add(Me.TextBoxStatusSelectIndexes)
        Me.GroupBoxDataOfIndexes.Controls.Add(Me.CommandButtonClearIndexes)
        Me.GroupBoxDataOfIndexes.Controls.Add(Me.CommandButtonSelectIndexes)
        Me.GroupBoxDataOfIndexes.Location = New System.Drawing.Point(16, 240)
        Me.GroupBoxDataOfIndexes.Name = "GroupBoxDataOfIndexes"
        Me.GroupBoxDataOfIndexes.Size = New System.Drawing.Size(448, 96)
        Me.GroupBoxDataOfIndexes.TabIndex = 17
        Me.GroupBoxDataOfIndexes.TabStop = False
        Me.GroupBoxDataOfIndexes.Text = "Индексы"
        '
        'CommandButtonCheckIndexes
        '
        Me.CommandButtonCheckIndexes.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButtonCheckIndexes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButtonCheckIndexes.Location = New System.Drawing.Point(336, 32)
        Me.CommandButtonCheckIndexes.Name = "CommandButtonCheckIndexes"
        Me.CommandButtonCheckIndexes.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCheckIndexes.TabIndex = 12
        Me.CommandButtonCheckIndexes.Text = "Проверить"
        Me.CommandButtonCheckIndexes.Visible = False
        '
        'TextBoxStatusSelectIndexes
        '
        Me.TextBoxStatusSelectIndexes.BackColor = System.Drawing.Color.Red
        Me.TextBoxStatusSelectIndexes.Location = New System.Drawing.Point(128, 40)
        Me.TextBoxStatusSelectIndexes.Name = "TextBoxStatusSelectIndexes"
        Me.TextBoxStatusSelectIndexes.ReadOnly = True
        Me.TextBoxStatusSelectIndexes.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxStatusSelectIndexes.TabIndex = 10
        Me.TextBoxStatusSelectIndexes.Text = "Не выбрано"
        Me.TextBoxStatusSelectIndexes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CommandButtonClearIndexes
        '
        Me.CommandButtonClearIndexes.Location = New System.Drawing.Point(224, 32)
        Me.CommandButtonClearIndexes.Name = "CommandButtonClearIndexes"
        Me.CommandButtonClearIndexes.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonClearIndexes.TabIndex = 9
        Me.CommandButtonClearIndexes.Text = "Очистить"
        '
        'CommandButtonSelectIndexes
        '
        Me.CommandButtonSelectIndexes.Location = New System.Drawing.Point(16, 32)
        Me.CommandButtonSelectIndexes.Name = "CommandButtonSelectIndexes"
        Me.CommandButtonSelectIndexes.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonSelectIndexes.TabIndex = 8
        Me.CommandButtonSelectIndexes.Text = "Выбрать"
        '
        'GroupBoxDataOfFactors
        '
        Me.GroupBoxDataOfFactors.Controls.Add(Me.CommandButtonCheckFactors)
        Me.GroupBoxDataOfFactors.Controls.Add(Me.TextBoxStatusSelectFactors)
        Me.GroupBoxDataOfFactors.Controls.Add(Me.CommandButtonClearFactors)
        Me.GroupBoxDataOfFactors.Controls.Add(Me.CoomandButtonSelectFactors)
        Me.GroupBoxDataOfFactors.Location = New System.Drawing.Point(16, 352)
        Me.GroupBoxDataOfFactors.Name = "GroupBoxDataOfFactors"
        Me.GroupBoxDataOfFactors.Size = New System.Drawing.Size(448, 96)
        Me.GroupBoxDataOfFactors.TabIndex = 18
        Me.GroupBoxDataOfFactors.TabStop = False
        Me.GroupBoxDataOfFactors.Text = "Факторы"
        '
        'CommandButtonCheckFactors
        '
        Me.CommandButtonCheckFactors.Location = New System.Drawing.Point(336, 32)
        Me.CommandButtonCheckFactors.Name = "CommandButtonCheckFactors"
        Me.CommandButtonCheckFactors.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCheckFactors.TabIndex = 12
        Me.CommandButtonCheckFactors.Text = "Проверить"
        Me.CommandButtonCheckFactors.Visible = False
        '
        'TextBoxStatusSelectFactors
        '
        Me.TextBoxStatusSelectFactors.BackColor = System.Drawing.Color.Red
        Me.TextBoxStatusSelectFactors.Location = New System.Drawing.Point(128, 40)
        Me.TextBoxStatusSelectFactors.Name = "TextBoxStatusSelectFactors"
        Me.TextBoxStatusSelectFactors.ReadOnly = True
        Me.TextBoxStatusSelectFactors.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxStatusSelectFactors.TabIndex = 10
        Me.TextBoxStatusSelectFactors.Text = "Не выбрано"
        Me.TextBoxStatusSelectFactors.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CommandButtonClearFactors
        '
        Me.CommandButtonClearFactors.Location = New System.Drawing.Point(224, 32)
        Me.CommandButtonClearFactors.Name = "CommandButtonClearFactors"
        Me.CommandButtonClearFactors.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonClearFactors.TabIndex = 9
        Me.CommandButtonClearFactors.Text = "Очистить"
        '
        'CoomandButtonSelectFactors
        '
        Me.CoomandButtonSelectFactors.Location = New System.Drawing.Point(16, 32)
        Me.CoomandButtonSelectFactors.Name = "CoomandButtonSelectFactors"
        Me.CoomandButtonSelectFactors.Size = New System.Drawing.Size(96, 32)
        Me.CoomandButtonSelectFactors.TabIndex = 8
        Me.CoomandButtonSelectFactors.Text = "Выбрать"
        '
        'GroupBoxNamesOfData
        '
        Me.GroupBoxNamesOfData.Controls.Add(Me.TextBoxStatusSelectNames)
        Me.GroupBoxNamesOfData.Controls.Add(Me.CommandButtonClearNames)
        Me.GroupBoxNamesOfData.Controls.Add(Me.CommandButtonSelectNames)
        Me.GroupBoxNamesOfData.Location = New System.Drawing.Point(16, 576)
        Me.GroupBoxNamesOfData.Name = "GroupBoxNamesOfData"
        Me.GroupBoxNamesOfData.Size = New System.Drawing.Size(448, 96)
        Me.GroupBoxNamesOfData.TabIndex = 19
        Me.GroupBoxNamesOfData.TabStop = False
        Me.GroupBoxNamesOfData.Text = "Названия"
        '
        'TextBoxStatusSelectNames
        '
        Me.TextBoxStatusSelectNames.BackColor = System.Drawing.Color.Red
        Me.TextBoxStatusSelectNames.Location = New System.Drawing.Point(128, 40)
        Me.TextBoxStatusSelectNames.Name = "TextBoxStatusSelectNames"
        Me.TextBoxStatusSelectNames.ReadOnly = True
        Me.TextBoxStatusSelectNames.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxStatusSelectNames.TabIndex = 10
        Me.TextBoxStatusSelectNames.Text = "Не выбрано"
        Me.TextBoxStatusSelectNames.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CommandButtonClearNames
        '
        Me.CommandButtonClearNames.Location = New System.Drawing.Point(224, 32)
        Me.CommandButtonClearNames.Name = "CommandButtonClearNames"
        Me.CommandButtonClearNames.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonClearNames.TabIndex = 9
        Me.CommandButtonClearNames.Text = "Очистить"
        '
        'CommandButtonSelectNames
        '
        Me.CommandButtonSelectNames.Location = New System.Drawing.Point(16, 32)
        Me.CommandButtonSelectNames.Name = "CommandButtonSelectNames"
        Me.CommandButtonSelectNames.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonSelectNames.TabIndex = 8
        Me.CommandButtonSelectNames.Text = "Выбрать"
        '
        'UserForm7
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(592, 693)
        Me.Controls.Add(Me.GroupBoxDataOfFactors)
        Me.Controls.Add(Me.GroupBoxDataOfIndexes)
        Me.Controls.Add(Me.CommandButtonOK)
        Me.Controls.Add(Me.CommandButtonBack)
        Me.Controls.Add(Me.CommandButtonClearAll)
        Me.Controls.Add(Me.GroupBoxMarksOfData)
        Me.Controls.Add(Me.GroupBoxData)
        Me.Controls.Add(Me.GroupBoxGroupsOfData)
        Me.Controls.Add(Me.GroupBoxNamesOfData)
        Me.Name = "UserForm7"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Подготовка таблицы данных"
        Me.TopMost = True
        Me.GroupBoxData.ResumeLayout(False)
        Me.GroupBoxGroupsOfData.ResumeLayout(False)
        Me.GroupBoxMarksOfData.ResumeLayout(False)
        Me.GroupBoxDataOfIndexes.ResumeLayout(False)
        Me.GroupBoxDataOfFactors.ResumeLayout(False)
        Me.GroupBoxNamesOfData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
