<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.FormryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormrenyuanzuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormbanciToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormbancizuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormriqizuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormruleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormsettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormpaibanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormbanshuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FormryToolStripMenuItem, Me.FormrenyuanzuToolStripMenuItem, Me.FormbanciToolStripMenuItem, Me.FormbancizuToolStripMenuItem, Me.FormriqizuToolStripMenuItem, Me.FormruleToolStripMenuItem, Me.FormsettingsToolStripMenuItem, Me.FormpaibanToolStripMenuItem, Me.FormbanshuToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(792, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'FormryToolStripMenuItem
        '
        Me.FormryToolStripMenuItem.Name = "FormryToolStripMenuItem"
        Me.FormryToolStripMenuItem.Text = "人员设置"
        '
        'FormrenyuanzuToolStripMenuItem
        '
        Me.FormrenyuanzuToolStripMenuItem.Name = "FormrenyuanzuToolStripMenuItem"
        Me.FormrenyuanzuToolStripMenuItem.Text = "人员组"
        '
        'FormbanciToolStripMenuItem
        '
        Me.FormbanciToolStripMenuItem.Name = "FormbanciToolStripMenuItem"
        Me.FormbanciToolStripMenuItem.Text = "班次设置"
        '
        'FormbancizuToolStripMenuItem
        '
        Me.FormbancizuToolStripMenuItem.Name = "FormbancizuToolStripMenuItem"
        Me.FormbancizuToolStripMenuItem.Text = "班次组"
        '
        'FormriqizuToolStripMenuItem
        '
        Me.FormriqizuToolStripMenuItem.Name = "FormriqizuToolStripMenuItem"
        Me.FormriqizuToolStripMenuItem.Text = "日期组"
        '
        'FormruleToolStripMenuItem
        '
        Me.FormruleToolStripMenuItem.Name = "FormruleToolStripMenuItem"
        Me.FormruleToolStripMenuItem.Text = "排班条件"
        '
        'FormsettingsToolStripMenuItem
        '
        Me.FormsettingsToolStripMenuItem.Name = "FormsettingsToolStripMenuItem"
        Me.FormsettingsToolStripMenuItem.Text = "设置"
        '
        'FormpaibanToolStripMenuItem
        '
        Me.FormpaibanToolStripMenuItem.Name = "FormpaibanToolStripMenuItem"
        Me.FormpaibanToolStripMenuItem.Text = "生成排班"
        '
        'FormbanshuToolStripMenuItem
        '
        Me.FormbanshuToolStripMenuItem.Name = "FormbanshuToolStripMenuItem"
        Me.FormbanshuToolStripMenuItem.Text = "班次数统计"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(792, 25)
        Me.ToolStrip1.TabIndex = 1
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "排班软件"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents FormryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormrenyuanzuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormbanciToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormbancizuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormriqizuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormruleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormsettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormpaibanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormbanshuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
