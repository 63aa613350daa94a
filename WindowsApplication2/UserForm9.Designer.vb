<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserForm9
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents CommandButtonOK As System.Windows.Forms.Button
    Friend WithEvents CommandButtonBack As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CommandButtonOK = New System.Windows.Forms.Button
        Me.CommandButtonBack = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'CommandButtonOK
        '
        Me.CommandButtonOK.Location = New System.Drawing.Point(496, 208)
        Me.CommandButtonOK.Name = "CommandButtonOK"
        Me.CommandButtonOK.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonOK.TabIndex = 18
        Me.CommandButtonOK.Text = "Подтвердить"
        '
        'CommandButtonBack
        '
        Me.CommandButtonBack.Location = New System.Drawing.Point(496, 112)
        Me.CommandButtonBack.Name = "CommandButtonBack"
        Me.CommandButtonBack.Size = New System.Drawing.Size(96, 32)
        Me.CommandButtonBack.TabIndex = 17
        Me.CommandButtonBack.Text = "Отмена"
        '
        'UserForm9
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(8, 8)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(688, 485)
        Me.Controls.Add(Me.CommandButtonOK)
        Me.Controls.Add(Me.CommandButtonBack)
        Me.Name = "UserForm9"
        Me.Text = "Выделение групп"
        Me.ResumeLayout(False)

    End Sub
End Class
