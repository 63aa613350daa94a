<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UserForm7_10
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBoxDataOfFactors As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxStatusSelectFactors As System.Windows.Forms.TextBox
    Friend WithEvents CommandButtonClearFactors As System.Windows.Forms.Button
    Friend WithEvents CoomandButtonSelectFactors As System.Windows.Forms.Button
    Friend WithEvents GroupBoxDataOfIndexes As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxStatusSelectIndexes As System.Windows.Forms.TextBox
    Friend WithEvents CommandButtonClearIndexes As System.Windows.Forms.Button
    Friend WithEvents CommandButtonSelectIndexes As System.Windows.Forms.Button
    Friend WithEvents GroupBoxNamesOfData As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxStatusSelectNames As System.Windows.Forms.TextBox
    Friend WithEvents CommandButtonClearNames As System.Windows.Forms.Button
    Friend WithEvents CommandButtonSelectNames As System.Windows.Forms.Button
    Friend WithEvents CommandButtonOK As System.Windows.Forms.Button
    Friend WithEvents CommandButtonCancel As System.Windows.Forms.Button
    Friend WithEvents CommandButtonClearAll As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxDefaultAlpha As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxValueForAlpha As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonDefaultAlpha As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAssignAlpha As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxDefaultBeta As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxValueForBeta As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonDefaultBeta As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAssignBeta As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBoxComputeAll As System.Windows.Forms.CheckBox
    Friend WithEvents CommandButtonBordersForEDY As System.Windows.Forms.Button
    Friend WithEvents CheckBoxComputeEDY As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxBorderForEDY As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxComputeRL As System.Windows.Forms.CheckBox
    Friend WithEvents CommandButtonBordersForRL As System.Windows.Forms.Button
    Friend WithEvents TextBoxBorderForRL As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonWithDensity As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonWitoutDensity As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxAlgorithm As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxRL_EDY As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxEDY As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxRL As System.Windows.Forms.GroupBox
    Friend WithEvents CommandButtonBack As System.Windows.Forms.Button
    Friend WithEvents ComboBoxRLBorders As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxEDYBorders As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxRLEDYBorders_RL As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxRLEDYBorders_EDY As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBoxDataOfFactors = New System.Windows.Forms.GroupBox
        Me.TextBoxStatusSelectFactors = New System.Windows.Forms.TextBox
        Me.CommandButtonClearFactors = New System.Windows.Forms.Button
        Me.CoomandButtonSelectFactors = New System.Windows.Forms.Button
        Me.GroupBoxDataOfIndexes = New System.Windows.Forms.GroupBox
        Me.TextBoxStatusSelectIndexes = New System.Windows.Forms.TextBox
        Me.CommandButtonClearIndexes = New System.Windows.Forms.Button
        Me.CommandButtonSelectIndexes = New System.Windows.Forms.Button
        Me.GroupBoxNamesOfData = New System.Windows.Forms.GroupBox
        Me.TextBoxStatusSelectNames = New System.Windows.Forms.TextBox
        Me.CommandButtonClearNames = New System.Windows.Forms.Button
        Me.CommandButtonSelectNames = New System.Windows.Forms.Button
        Me.CommandButtonOK = New System.Windows.Forms.Button
        Me.CommandButtonCancel = New System.Windows.Forms.Button
        Me.CommandButtonClearAll = New System.Windows.Forms.Button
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
        Me.GroupBoxRL_EDY = New System.Windows.Forms.GroupBox
        Me.ComboBoxRLEDYBorders_EDY = New System.Windows.Forms.ComboBox
        Me.CheckBoxComputeAll = New System.Windows.Forms.CheckBox
        Me.ComboBoxRLEDYBorders_RL = New System.Windows.Forms.ComboBox
        Me.GroupBoxEDY = New System.Windows.Forms.GroupBox
        Me.ComboBoxEDYBorders = New System.Windows.Forms.ComboBox
        Me.CommandButtonBordersForEDY = New System.Windows.Forms.Button
        Me.CheckBoxComputeEDY = New System.Windows.Forms.CheckBox
        Me.TextBoxBorderForEDY = New System.Windows.Forms.TextBox
        Me.GroupBoxRL = New System.Windows.Forms.GroupBox
        Me.ComboBoxRLBorders = New System.Windows.Forms.ComboBox
        Me.CheckBoxComputeRL = New System.Windows.Forms.CheckBox
        Me.CommandButtonBordersForRL = New System.Windows.Forms.Button
        Me.TextBoxBorderForRL = New System.Windows.Forms.TextBox
        Me.RadioButtonWithDensity = New System.Windows.Forms.RadioButton
        Me.RadioButtonWitoutDensity = New System.Windows.Forms.RadioButton
        Me.GroupBoxAlgorithm = New System.Windows.Forms.GroupBox
        Me.CommandButtonBack = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBoxDataOfFactors.SuspendLayout()
        Me.GroupBoxDataOfIndexes.SuspendLayout()
        Me.GroupBoxNamesOfData.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBoxRL_EDY.SuspendLayout()
        Me.GroupBoxEDY.SuspendLayout()
        Me.GroupBoxRL.SuspendLayout()
        Me.GroupBoxAlgorithm.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxDataOfFactors
        '
        Me.GroupBoxDataOfFactors.Controls.Add(Me.TextBoxStatusSelectFactors)
        Me.GroupBoxDataOfFactors.Controls.Add(Me.CommandButtonClearFactors)
        Me.GroupBoxDataOfFactors.Controls.Add(Me.CoomandButtonSelectFactors)
        Me.GroupBoxDataOfFactors.Location = New System.Drawing.Point(16, 128)
        Me.GroupBoxDataOfFactors.Name = "GroupBoxDataOfFactors"
        Me.GroupBoxDataOfFactors.Size = New System.Drawing.Size(448, 96)
        Me.GroupBoxDataOfFactors.TabIndex = 20
        Me.GroupBoxDataOfFactors.TabStop = False
        Me.GroupBoxDataOfFactors.Text = "Выделить столбец градуировочного фактора"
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
        'GroupBoxDataOfIndexes
        '
        Me.GroupBoxDataOfIndexes.Controls.Add(Me.TextBoxStatusSelectIndexes)
        Me.GroupBoxDataOfIndexes.Controls.Add(Me.CommandButtonClearIndexes)
        Me.GroupBoxDataOfIndexes.Controls.Add(Me.CommandButtonSelectIndexes)
        Me.GroupBoxDataOfIndexes.Location = New System.Drawing.Point(16, 16)
        Me.GroupBoxDataOfIndexes.Name = "GroupBoxDataOfIndexes"
        Me.GroupBoxDataOfIndexes.Size = New System.Drawing.Size(448, 96)
        Me.GroupBoxDataOfIndexes.TabIndex = 19
        Me.GroupBoxDataOfIndexes.TabStop = False
        Me.GroupBoxDataOfIndexes.Text = "Выделить столбец градуируемого индекса"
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
        'GroupBoxNamesOfData
        '
        Me.GroupBoxNamesOfData.Controls.Add(Me.TextBoxStatusSelectNames)
        Me.GroupBoxNamesOfData.Controls.Add(Me.CommandButtonClearNames)
        Me.GroupBoxNamesOfData.Controls.Add(Me.CommandButtonSelectNames)
        Me.GroupBoxNamesOfData.Location = New System.Drawing.Point(16, 240)
        Me.GroupBoxNamesOfData.Name = "GroupBoxNamesOfData"
        Me.GroupBoxNamesOfData.Size = New System.Drawing.Size(448, 96)
        Me.GroupBoxNamesOfData.TabIndex = 21
        Me.GroupBoxNamesOfData.TabStop = False
        Me.GroupBoxNamesOfData.Text = "Дать имена столбцам выбранных индекса и фактора"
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
        'CommandButtonOK
        '
        Me.CommandButtonOK.Location = New System.Drawing.Point(496, 136)
        Me.CommandButtonOK.Name = "CommandButtonOK"
        Me.CommandButtonOK.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonOK.TabIndex = 24
        Me.CommandButtonOK.Text = "Подтвердить"
        '
        'CommandButtonCancel
        '
        Me.CommandButtonCancel.Location = New System.Drawing.Point(496, 80)
        Me.CommandButtonCancel.Name = "CommandButtonCancel"
        Me.CommandButtonCancel.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCancel.TabIndex = 23
        Me.CommandButtonCancel.Text = "Выход"
        '
        'CommandButtonClearAll
        '
        Me.CommandButtonClearAll.Location = New System.Drawing.Point(496, 24)
        Me.CommandButtonClearAll.Name = "CommandButtonClearAll"
        Me.CommandButtonClearAll.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonClearAll.TabIndex = 22
        Me.CommandButtonClearAll.Text = "Очистить всё"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Controls.Add(Me.GroupBox6)
        Me.GroupBox4.Location = New System.Drawing.Point(16, 352)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(232, 288)
        Me.GroupBox4.TabIndex = 28
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Параметры"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextBoxDefaultAlpha)
        Me.GroupBox5.Controls.Add(Me.TextBoxValueForAlpha)
        Me.GroupBox5.Controls.Add(Me.RadioButtonDefaultAlpha)
        Me.GroupBox5.Controls.Add(Me.RadioButtonAssignAlpha)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 24)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(216, 120)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Минимальная граница представительности"
        '
        'TextBoxDefaultAlpha
        '
        Me.TextBoxDefaultAlpha.AutoSize = False
        Me.TextBoxDefaultAlpha.Enabled = False
        Me.TextBoxDefaultAlpha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TextBoxDefaultAlpha.Location = New System.Drawing.Point(128, 72)
        Me.TextBoxDefaultAlpha.Name = "TextBoxDefaultAlpha"
        Me.TextBoxDefaultAlpha.ReadOnly = True
        Me.TextBoxDefaultAlpha.Size = New System.Drawing.Size(72, 20)
        Me.TextBoxDefaultAlpha.TabIndex = 4
        Me.TextBoxDefaultAlpha.Text = "0,3"
        '
        'TextBoxValueForAlpha
        '
        Me.TextBoxValueForAlpha.Location = New System.Drawing.Point(128, 32)
        Me.TextBoxValueForAlpha.Name = "TextBoxValueForAlpha"
        Me.TextBoxValueForAlpha.Size = New System.Drawing.Size(72, 20)
        Me.TextBoxValueForAlpha.TabIndex = 3
        Me.TextBoxValueForAlpha.Text = ""
        '
        'RadioButtonDefaultAlpha
        '
        Me.RadioButtonDefaultAlpha.Checked = True
        Me.RadioButtonDefaultAlpha.Location = New System.Drawing.Point(16, 72)
        Me.RadioButtonDefaultAlpha.Name = "RadioButtonDefaultAlpha"
        Me.RadioButtonDefaultAlpha.TabIndex = 2
        Me.RadioButtonDefaultAlpha.TabStop = True
        Me.RadioButtonDefaultAlpha.Text = "По умолчанию"
        '
        'RadioButtonAssignAlpha
        '
        Me.RadioButtonAssignAlpha.Location = New System.Drawing.Point(16, 32)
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
        Me.GroupBox6.Location = New System.Drawing.Point(8, 152)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(216, 128)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Минимальная граница точности"
        '
        'TextBoxDefaultBeta
        '
        Me.TextBoxDefaultBeta.AutoSize = False
        Me.TextBoxDefaultBeta.Enabled = False
        Me.TextBoxDefaultBeta.Location = New System.Drawing.Point(128, 72)
        Me.TextBoxDefaultBeta.Name = "TextBoxDefaultBeta"
        Me.TextBoxDefaultBeta.ReadOnly = True
        Me.TextBoxDefaultBeta.Size = New System.Drawing.Size(72, 20)
        Me.TextBoxDefaultBeta.TabIndex = 4
        Me.TextBoxDefaultBeta.Text = "0,8"
        '
        'TextBoxValueForBeta
        '
        Me.TextBoxValueForBeta.Location = New System.Drawing.Point(128, 32)
        Me.TextBoxValueForBeta.Name = "TextBoxValueForBeta"
        Me.TextBoxValueForBeta.Size = New System.Drawing.Size(72, 20)
        Me.TextBoxValueForBeta.TabIndex = 3
        Me.TextBoxValueForBeta.Text = ""
        '
        'RadioButtonDefaultBeta
        '
        Me.RadioButtonDefaultBeta.Checked = True
        Me.RadioButtonDefaultBeta.Location = New System.Drawing.Point(16, 72)
        Me.RadioButtonDefaultBeta.Name = "RadioButtonDefaultBeta"
        Me.RadioButtonDefaultBeta.TabIndex = 2
        Me.RadioButtonDefaultBeta.TabStop = True
        Me.RadioButtonDefaultBeta.Text = "По умолчанию"
        '
        'RadioButtonAssignBeta
        '
        Me.RadioButtonAssignBeta.Location = New System.Drawing.Point(16, 32)
        Me.RadioButtonAssignBeta.Name = "RadioButtonAssignBeta"
        Me.RadioButtonAssignBeta.TabIndex = 1
        Me.RadioButtonAssignBeta.Text = "Задать"
        '
        'GroupBoxRL_EDY
        '
        Me.GroupBoxRL_EDY.Controls.Add(Me.Label2)
        Me.GroupBoxRL_EDY.Controls.Add(Me.Label1)
        Me.GroupBoxRL_EDY.Controls.Add(Me.ComboBoxRLEDYBorders_EDY)
        Me.GroupBoxRL_EDY.Controls.Add(Me.CheckBoxComputeAll)
        Me.GroupBoxRL_EDY.Controls.Add(Me.ComboBoxRLEDYBorders_RL)
        Me.GroupBoxRL_EDY.Location = New System.Drawing.Point(256, 560)
        Me.GroupBoxRL_EDY.Name = "GroupBoxRL_EDY"
        Me.GroupBoxRL_EDY.Size = New System.Drawing.Size(352, 80)
        Me.GroupBoxRL_EDY.TabIndex = 27
        Me.GroupBoxRL_EDY.TabStop = False
        Me.GroupBoxRL_EDY.Text = "Вычислить КЧ и ЭДУ"
        '
        'ComboBoxRLEDYBorders_EDY
        '
        Me.ComboBoxRLEDYBorders_EDY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRLEDYBorders_EDY.Items.AddRange(New Object() {"Верхняя граница", "Нижняя граница", "Обе границы"})
        Me.ComboBoxRLEDYBorders_EDY.Location = New System.Drawing.Point(224, 48)
        Me.ComboBoxRLEDYBorders_EDY.Name = "ComboBoxRLEDYBorders_EDY"
        Me.ComboBoxRLEDYBorders_EDY.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxRLEDYBorders_EDY.TabIndex = 17
        '
        'CheckBoxComputeAll
        '
        Me.CheckBoxComputeAll.Location = New System.Drawing.Point(16, 24)
        Me.CheckBoxComputeAll.Name = "CheckBoxComputeAll"
        Me.CheckBoxComputeAll.Size = New System.Drawing.Size(136, 24)
        Me.CheckBoxComputeAll.TabIndex = 2
        Me.CheckBoxComputeAll.Text = "Вычислить КЧ и ЭДУ"
        '
        'ComboBoxRLEDYBorders_RL
        '
        Me.ComboBoxRLEDYBorders_RL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRLEDYBorders_RL.Items.AddRange(New Object() {"Верхняя граница", "Нижняя граница", "Обе границы"})
        Me.ComboBoxRLEDYBorders_RL.Location = New System.Drawing.Point(224, 16)
        Me.ComboBoxRLEDYBorders_RL.Name = "ComboBoxRLEDYBorders_RL"
        Me.ComboBoxRLEDYBorders_RL.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxRLEDYBorders_RL.TabIndex = 16
        '
        'GroupBoxEDY
        '
        Me.GroupBoxEDY.Controls.Add(Me.ComboBoxEDYBorders)
        Me.GroupBoxEDY.Controls.Add(Me.CommandButtonBordersForEDY)
        Me.GroupBoxEDY.Controls.Add(Me.CheckBoxComputeEDY)
        Me.GroupBoxEDY.Controls.Add(Me.TextBoxBorderForEDY)
        Me.GroupBoxEDY.Location = New System.Drawing.Point(256, 456)
        Me.GroupBoxEDY.Name = "GroupBoxEDY"
        Me.GroupBoxEDY.Size = New System.Drawing.Size(352, 96)
        Me.GroupBoxEDY.TabIndex = 26
        Me.GroupBoxEDY.TabStop = False
        Me.GroupBoxEDY.Text = "Вычислить ЭДУ фактора"
        '
        'ComboBoxEDYBorders
        '
        Me.ComboBoxEDYBorders.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEDYBorders.Items.AddRange(New Object() {"Верхняя граница", "Нижняя граница", "Обе границы"})
        Me.ComboBoxEDYBorders.Location = New System.Drawing.Point(224, 38)
        Me.ComboBoxEDYBorders.Name = "ComboBoxEDYBorders"
        Me.ComboBoxEDYBorders.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxEDYBorders.TabIndex = 15
        '
        'CommandButtonBordersForEDY
        '
        Me.CommandButtonBordersForEDY.Location = New System.Drawing.Point(96, 48)
        Me.CommandButtonBordersForEDY.Name = "CommandButtonBordersForEDY"
        Me.CommandButtonBordersForEDY.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonBordersForEDY.TabIndex = 14
        Me.CommandButtonBordersForEDY.Text = "Задать"
        '
        'CheckBoxComputeEDY
        '
        Me.CheckBoxComputeEDY.Location = New System.Drawing.Point(16, 16)
        Me.CheckBoxComputeEDY.Name = "CheckBoxComputeEDY"
        Me.CheckBoxComputeEDY.Size = New System.Drawing.Size(176, 24)
        Me.CheckBoxComputeEDY.TabIndex = 1
        Me.CheckBoxComputeEDY.Text = "по КЧ индекса"
        '
        'TextBoxBorderForEDY
        '
        Me.TextBoxBorderForEDY.Enabled = False
        Me.TextBoxBorderForEDY.Location = New System.Drawing.Point(16, 54)
        Me.TextBoxBorderForEDY.Name = "TextBoxBorderForEDY"
        Me.TextBoxBorderForEDY.ReadOnly = True
        Me.TextBoxBorderForEDY.Size = New System.Drawing.Size(64, 20)
        Me.TextBoxBorderForEDY.TabIndex = 2
        Me.TextBoxBorderForEDY.Text = "Не задано"
        Me.TextBoxBorderForEDY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBoxRL
        '
        Me.GroupBoxRL.Controls.Add(Me.ComboBoxRLBorders)
        Me.GroupBoxRL.Controls.Add(Me.CheckBoxComputeRL)
        Me.GroupBoxRL.Controls.Add(Me.CommandButtonBordersForRL)
        Me.GroupBoxRL.Controls.Add(Me.TextBoxBorderForRL)
        Me.GroupBoxRL.Location = New System.Drawing.Point(256, 352)
        Me.GroupBoxRL.Name = "GroupBoxRL"
        Me.GroupBoxRL.Size = New System.Drawing.Size(352, 96)
        Me.GroupBoxRL.TabIndex = 25
        Me.GroupBoxRL.TabStop = False
        Me.GroupBoxRL.Text = "Вычислить КЧ индекса"
        '
        'ComboBoxRLBorders
        '
        Me.ComboBoxRLBorders.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRLBorders.Items.AddRange(New Object() {"Верхняя граница", "Нижняя граница", "Обе границы"})
        Me.ComboBoxRLBorders.Location = New System.Drawing.Point(224, 40)
        Me.ComboBoxRLBorders.Name = "ComboBoxRLBorders"
        Me.ComboBoxRLBorders.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxRLBorders.TabIndex = 14
        '
        'CheckBoxComputeRL
        '
        Me.CheckBoxComputeRL.Location = New System.Drawing.Point(16, 16)
        Me.CheckBoxComputeRL.Name = "CheckBoxComputeRL"
        Me.CheckBoxComputeRL.Size = New System.Drawing.Size(160, 24)
        Me.CheckBoxComputeRL.TabIndex = 0
        Me.CheckBoxComputeRL.Text = "по  ЭДУ фактора"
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
        Me.TextBoxBorderForRL.Text = "Не задано"
        Me.TextBoxBorderForRL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadioButtonWithDensity
        '
        Me.RadioButtonWithDensity.Location = New System.Drawing.Point(16, 24)
        Me.RadioButtonWithDensity.Name = "RadioButtonWithDensity"
        Me.RadioButtonWithDensity.TabIndex = 29
        Me.RadioButtonWithDensity.Text = "Плотность"
        '
        'RadioButtonWitoutDensity
        '
        Me.RadioButtonWitoutDensity.Checked = True
        Me.RadioButtonWitoutDensity.Location = New System.Drawing.Point(16, 56)
        Me.RadioButtonWitoutDensity.Name = "RadioButtonWitoutDensity"
        Me.RadioButtonWitoutDensity.TabIndex = 30
        Me.RadioButtonWitoutDensity.TabStop = True
        Me.RadioButtonWitoutDensity.Text = "Точность"
        '
        'GroupBoxAlgorithm
        '
        Me.GroupBoxAlgorithm.Controls.Add(Me.RadioButtonWithDensity)
        Me.GroupBoxAlgorithm.Controls.Add(Me.RadioButtonWitoutDensity)
        Me.GroupBoxAlgorithm.Location = New System.Drawing.Point(480, 240)
        Me.GroupBoxAlgorithm.Name = "GroupBoxAlgorithm"
        Me.GroupBoxAlgorithm.Size = New System.Drawing.Size(128, 96)
        Me.GroupBoxAlgorithm.TabIndex = 31
        Me.GroupBoxAlgorithm.TabStop = False
        Me.GroupBoxAlgorithm.Text = "Алгоритм"
        '
        'CommandButtonBack
        '
        Me.CommandButtonBack.Location = New System.Drawing.Point(496, 192)
        Me.CommandButtonBack.Name = "CommandButtonBack"
        Me.CommandButtonBack.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonBack.TabIndex = 32
        Me.CommandButtonBack.Text = "Назад"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(192, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 16)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "КЧ"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(184, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 16)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "ЭДУ"
        '
        'UserForm7_10
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(622, 653)
        Me.Controls.Add(Me.GroupBoxAlgorithm)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBoxRL_EDY)
        Me.Controls.Add(Me.GroupBoxEDY)
        Me.Controls.Add(Me.GroupBoxRL)
        Me.Controls.Add(Me.CommandButtonOK)
        Me.Controls.Add(Me.CommandButtonCancel)
        Me.Controls.Add(Me.CommandButtonClearAll)
        Me.Controls.Add(Me.GroupBoxNamesOfData)
        Me.Controls.Add(Me.GroupBoxDataOfFactors)
        Me.Controls.Add(Me.GroupBoxDataOfIndexes)
        Me.Controls.Add(Me.CommandButtonBack)
        Me.MaximumSize = New System.Drawing.Size(630, 680)
        Me.MinimumSize = New System.Drawing.Size(630, 680)
        Me.Name = "UserForm7_10"
        Me.Text = "UserForm7_10"
        Me.GroupBoxDataOfFactors.ResumeLayout(False)
        Me.GroupBoxDataOfIndexes.ResumeLayout(False)
        Me.GroupBoxNamesOfData.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBoxRL_EDY.ResumeLayout(False)
        Me.GroupBoxEDY.ResumeLayout(False)
        Me.GroupBoxRL.ResumeLayout(False)
        Me.GroupBoxAlgorithm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
