Partial Public Class UserForm12
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBoxGistSum As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CommandButtonCancel As System.Windows.Forms.Button
    Friend WithEvents CheckBoxGist As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButtonResultNewSheet As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonResultNewBook As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxStatVariation As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CommandButtonOK As System.Windows.Forms.Button
    Friend WithEvents CheckBoxStatAverage As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxStatDispersion As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxStatMode As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxStatMedian As System.Windows.Forms.CheckBox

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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CheckBoxStatVariation = New System.Windows.Forms.CheckBox
        Me.CheckBoxStatDispersion = New System.Windows.Forms.CheckBox
        Me.CheckBoxStatMode = New System.Windows.Forms.CheckBox
        Me.CheckBoxStatMedian = New System.Windows.Forms.CheckBox
        Me.CheckBoxStatAverage = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CheckBoxGistSum = New System.Windows.Forms.CheckBox
        Me.CheckBoxGist = New System.Windows.Forms.CheckBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CommandButtonOK = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RadioButtonResultNewBook = New System.Windows.Forms.RadioButton
        Me.RadioButtonResultNewSheet = New System.Windows.Forms.RadioButton
        Me.CommandButtonCancel = New System.Windows.Forms.Button
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBoxStatVariation)
        Me.GroupBox2.Controls.Add(Me.CheckBoxStatDispersion)
        Me.GroupBox2.Controls.Add(Me.CheckBoxStatMode)
        Me.GroupBox2.Controls.Add(Me.CheckBoxStatMedian)
        Me.GroupBox2.Controls.Add(Me.CheckBoxStatAverage)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(136, 224)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Статистики"
        '
        'CheckBoxStatVariation
        '
        Me.CheckBoxStatVariation.Location = New System.Drawing.Point(16, 192)
        Me.CheckBoxStatVariation.Name = "CheckBoxStatVariation"
        Me.CheckBoxStatVariation.Size = New System.Drawing.Size(112, 24)
        Me.CheckBoxStatVariation.TabIndex = 4
        Me.CheckBoxStatVariation.Text = "Коэф. вариации"
        '
        'CheckBoxStatDispersion
        '
        Me.CheckBoxStatDispersion.Location = New System.Drawing.Point(16, 150)
        Me.CheckBoxStatDispersion.Name = "CheckBoxStatDispersion"
        Me.CheckBoxStatDispersion.TabIndex = 3
        Me.CheckBoxStatDispersion.Text = "Дисперсия"
        '
        'CheckBoxStatMode
        '
        Me.CheckBoxStatMode.Location = New System.Drawing.Point(16, 108)
        Me.CheckBoxStatMode.Name = "CheckBoxStatMode"
        Me.CheckBoxStatMode.TabIndex = 2
        Me.CheckBoxStatMode.Text = "Мода"
        '
        'CheckBoxStatMedian
        '
        Me.CheckBoxStatMedian.Location = New System.Drawing.Point(16, 66)
        Me.CheckBoxStatMedian.Name = "CheckBoxStatMedian"
        Me.CheckBoxStatMedian.TabIndex = 1
        Me.CheckBoxStatMedian.Text = "Медиана"
        '
        'CheckBoxStatAverage
        '
        Me.CheckBoxStatAverage.Location = New System.Drawing.Point(16, 24)
        Me.CheckBoxStatAverage.Name = "CheckBoxStatAverage"
        Me.CheckBoxStatAverage.TabIndex = 0
        Me.CheckBoxStatAverage.Text = "Среднее"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBoxGistSum)
        Me.GroupBox1.Controls.Add(Me.CheckBoxGist)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(152, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(136, 120)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Гистограммы"
        '
        'CheckBoxGistSum
        '
        Me.CheckBoxGistSum.Enabled = False
        Me.CheckBoxGistSum.Location = New System.Drawing.Point(16, 58)
        Me.CheckBoxGistSum.Name = "CheckBoxGistSum"
        Me.CheckBoxGistSum.Size = New System.Drawing.Size(112, 24)
        Me.CheckBoxGistSum.TabIndex = 1
        Me.CheckBoxGistSum.Text = "Накопительная"
        '
        'CheckBoxGist
        '
        Me.CheckBoxGist.Enabled = False
        Me.CheckBoxGist.Location = New System.Drawing.Point(16, 24)
        Me.CheckBoxGist.Name = "CheckBoxGist"
        Me.CheckBoxGist.TabIndex = 0
        Me.CheckBoxGist.Text = "Обычная"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(16, 88)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(40, 20)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Text = "10"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(64, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "делений"
        '
        'CommandButtonOK
        '
        Me.CommandButtonOK.Location = New System.Drawing.Point(172, 248)
        Me.CommandButtonOK.Name = "CommandButtonOK"
        Me.CommandButtonOK.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonOK.TabIndex = 2
        Me.CommandButtonOK.Text = "Выполнить"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButtonResultNewBook)
        Me.GroupBox3.Controls.Add(Me.RadioButtonResultNewSheet)
        Me.GroupBox3.Location = New System.Drawing.Point(152, 144)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(136, 96)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Результат в"
        Me.GroupBox3.Visible = False
        '
        'RadioButtonResultNewBook
        '
        Me.RadioButtonResultNewBook.Enabled = False
        Me.RadioButtonResultNewBook.Location = New System.Drawing.Point(16, 56)
        Me.RadioButtonResultNewBook.Name = "RadioButtonResultNewBook"
        Me.RadioButtonResultNewBook.TabIndex = 1
        Me.RadioButtonResultNewBook.Text = "новой книге"
        '
        'RadioButtonResultNewSheet
        '
        Me.RadioButtonResultNewSheet.Checked = True
        Me.RadioButtonResultNewSheet.Location = New System.Drawing.Point(16, 24)
        Me.RadioButtonResultNewSheet.Name = "RadioButtonResultNewSheet"
        Me.RadioButtonResultNewSheet.TabIndex = 0
        Me.RadioButtonResultNewSheet.TabStop = True
        Me.RadioButtonResultNewSheet.Text = "новом листе"
        '
        'CommandButtonCancel
        '
        Me.CommandButtonCancel.Location = New System.Drawing.Point(28, 248)
        Me.CommandButtonCancel.Name = "CommandButtonCancel"
        Me.CommandButtonCancel.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonCancel.TabIndex = 4
        Me.CommandButtonCancel.Text = "Назад"
        '
        'UserForm12
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(296, 293)
        Me.Controls.Add(Me.CommandButtonCancel)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.CommandButtonOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Name = "UserForm12"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Вычислить статистики"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
