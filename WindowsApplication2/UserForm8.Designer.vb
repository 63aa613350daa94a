Partial Class UserForm8
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CommandButtonNext As System.Windows.Forms.Button
    Friend WithEvents CommandButtonBack As System.Windows.Forms.Button
    Friend WithEvents CommandButtonCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CommandButtonCheckData As System.Windows.Forms.Button
    Friend WithEvents PageAllData As System.Windows.Forms.TabPage
    Friend WithEvents TextBoxAllData As System.Windows.Forms.TextBox
    Friend WithEvents PageCurrentCell As System.Windows.Forms.TabPage
    Friend WithEvents CheckBoxIgnoreCurrentCell As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxCurrentCell As System.Windows.Forms.TextBox
    Friend WithEvents CommandButtonPrevBadCell As System.Windows.Forms.Button
    Friend WithEvents CommandButtonNextBadCell As System.Windows.Forms.Button
    Friend WithEvents CheckBoxIgnoreAllData As System.Windows.Forms.CheckBox
    Friend WithEvents MultiPageBadData As System.Windows.Forms.TabControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MultiPageBadData = New System.Windows.Forms.TabControl()
        Me.PageAllData = New System.Windows.Forms.TabPage()
        Me.CommandButtonCheckData = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxIgnoreAllData = New System.Windows.Forms.CheckBox()
        Me.TextBoxAllData = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PageCurrentCell = New System.Windows.Forms.TabPage()
        Me.CommandButtonNextBadCell = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxIgnoreCurrentCell = New System.Windows.Forms.CheckBox()
        Me.TextBoxCurrentCell = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CommandButtonPrevBadCell = New System.Windows.Forms.Button()
        Me.CommandButtonNext = New System.Windows.Forms.Button()
        Me.CommandButtonBack = New System.Windows.Forms.Button()
        Me.CommandButtonCancel = New System.Windows.Forms.Button()
        Me.MultiPageBadData.SuspendLayout()
        Me.PageAllData.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.PageCurrentCell.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MultiPageBadData
        '
        Me.MultiPageBadData.Controls.Add(Me.PageAllData)
        Me.MultiPageBadData.Controls.Add(Me.PageCurrentCell)
        Me.MultiPageBadData.Location = New System.Drawing.Point(8, 8)
        Me.MultiPageBadData.Name = "MultiPageBadData"
        Me.MultiPageBadData.SelectedIndex = 0
        Me.MultiPageBadData.Size = New System.Drawing.Size(424, 280)
        Me.MultiPageBadData.TabIndex = 0
        '
        'PageAllData
        '
        Me.PageAllData.BackColor = System.Drawing.SystemColors.Control
        Me.PageAllData.Controls.Add(Me.CommandButtonCheckData)
        Me.PageAllData.Controls.Add(Me.GroupBox1)
        Me.PageAllData.Location = New System.Drawing.Point(4, 22)
        Me.PageAllData.Name = "PageAllData"
        Me.PageAllData.Size = New System.Drawing.Size(416, 254)
        Me.PageAllData.TabIndex = 0
        Me.PageAllData.Text = "Все данные"
        '
        'CommandButtonCheckData
        '
        Me.CommandButtonCheckData.Location = New System.Drawing.Point(160, 200)
        Me.CommandButtonCheckData.Name = "CommandButtonCheckData"
        Me.CommandButtonCheckData.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCheckData.TabIndex = 15
        Me.CommandButtonCheckData.Text = "Проверить"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBoxIgnoreAllData)
        Me.GroupBox1.Controls.Add(Me.TextBoxAllData)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(40, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(328, 144)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Все данные"
        '
        'CheckBoxIgnoreAllData
        '
        Me.CheckBoxIgnoreAllData.Location = New System.Drawing.Point(32, 72)
        Me.CheckBoxIgnoreAllData.Name = "CheckBoxIgnoreAllData"
        Me.CheckBoxIgnoreAllData.Size = New System.Drawing.Size(216, 24)
        Me.CheckBoxIgnoreAllData.TabIndex = 2
        Me.CheckBoxIgnoreAllData.Text = "Игнорировать нецифровые данные"
        '
        'TextBoxAllData
        '
        Me.TextBoxAllData.Location = New System.Drawing.Point(176, 24)
        Me.TextBoxAllData.Name = "TextBoxAllData"
        Me.TextBoxAllData.Size = New System.Drawing.Size(32, 20)
        Me.TextBoxAllData.TabIndex = 1
        Me.TextBoxAllData.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Статус всех данных"
        '
        'PageCurrentCell
        '
        Me.PageCurrentCell.BackColor = System.Drawing.SystemColors.Control
        Me.PageCurrentCell.Controls.Add(Me.CommandButtonNextBadCell)
        Me.PageCurrentCell.Controls.Add(Me.GroupBox2)
        Me.PageCurrentCell.Controls.Add(Me.CommandButtonPrevBadCell)
        Me.PageCurrentCell.Location = New System.Drawing.Point(4, 22)
        Me.PageCurrentCell.Name = "PageCurrentCell"
        Me.PageCurrentCell.Size = New System.Drawing.Size(416, 254)
        Me.PageCurrentCell.TabIndex = 1
        Me.PageCurrentCell.Text = "Текущая ячейка"
        '
        'CommandButtonNextBadCell
        '
        Me.CommandButtonNextBadCell.Location = New System.Drawing.Point(232, 192)
        Me.CommandButtonNextBadCell.Name = "CommandButtonNextBadCell"
        Me.CommandButtonNextBadCell.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonNextBadCell.TabIndex = 4
        Me.CommandButtonNextBadCell.Text = "Следующая"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBoxIgnoreCurrentCell)
        Me.GroupBox2.Controls.Add(Me.TextBoxCurrentCell)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(48, 32)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(328, 136)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Текущая ячейка"
        '
        'CheckBoxIgnoreCurrentCell
        '
        Me.CheckBoxIgnoreCurrentCell.Location = New System.Drawing.Point(32, 72)
        Me.CheckBoxIgnoreCurrentCell.Name = "CheckBoxIgnoreCurrentCell"
        Me.CheckBoxIgnoreCurrentCell.Size = New System.Drawing.Size(200, 32)
        Me.CheckBoxIgnoreCurrentCell.TabIndex = 2
        Me.CheckBoxIgnoreCurrentCell.Text = "Игнорировать текущую ячейку"
        '
        'TextBoxCurrentCell
        '
        Me.TextBoxCurrentCell.Location = New System.Drawing.Point(168, 32)
        Me.TextBoxCurrentCell.Name = "TextBoxCurrentCell"
        Me.TextBoxCurrentCell.Size = New System.Drawing.Size(56, 20)
        Me.TextBoxCurrentCell.TabIndex = 1
        Me.TextBoxCurrentCell.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(24, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 24)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Статус текущей ячейки"
        '
        'CommandButtonPrevBadCell
        '
        Me.CommandButtonPrevBadCell.Location = New System.Drawing.Point(88, 192)
        Me.CommandButtonPrevBadCell.Name = "CommandButtonPrevBadCell"
        Me.CommandButtonPrevBadCell.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonPrevBadCell.TabIndex = 3
        Me.CommandButtonPrevBadCell.Text = "Предыдущая"
        '
        'CommandButtonNext
        '
        Me.CommandButtonNext.Location = New System.Drawing.Point(316, 304)
        Me.CommandButtonNext.Name = "CommandButtonNext"
        Me.CommandButtonNext.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonNext.TabIndex = 9
        Me.CommandButtonNext.Text = "Далее >>"
        '
        'CommandButtonBack
        '
        Me.CommandButtonBack.Location = New System.Drawing.Point(172, 304)
        Me.CommandButtonBack.Name = "CommandButtonBack"
        Me.CommandButtonBack.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonBack.TabIndex = 8
        Me.CommandButtonBack.Text = "<< Назад"
        '
        'CommandButtonCancel
        '
        Me.CommandButtonCancel.Location = New System.Drawing.Point(28, 304)
        Me.CommandButtonCancel.Name = "CommandButtonCancel"
        Me.CommandButtonCancel.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCancel.TabIndex = 7
        Me.CommandButtonCancel.Text = "Выход"
        '
        'UserForm8
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(440, 349)
        Me.Controls.Add(Me.CommandButtonNext)
        Me.Controls.Add(Me.CommandButtonBack)
        Me.Controls.Add(Me.CommandButtonCancel)
        Me.Controls.Add(Me.MultiPageBadData)
        Me.MaximumSize = New System.Drawing.Size(528, 464)
        Me.Name = "UserForm8"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Нецифровые данные"
        Me.TopMost = True
        Me.MultiPageBadData.ResumeLayout(False)
        Me.PageAllData.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.PageCurrentCell.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
