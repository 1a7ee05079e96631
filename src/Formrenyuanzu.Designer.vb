<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Formrenyuanzu
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.全选ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.全不选ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.反选ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.复制行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.粘贴行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.zubs = New System.Windows.Forms.BindingSource(Me.components)
        Me.PaibanDataSet = New WindowsApplication1.paibanDataSet()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.RenyuanzuTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.renyuanzuTableAdapter()
        Me.bs = New System.Windows.Forms.BindingSource(Me.components)
        Me.JibenxinxiTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.jibenxinxiTableAdapter()
        Me.bstaizhan = New System.Windows.Forms.BindingSource(Me.components)
        Me.TaizhanTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.taizhanTableAdapter()
        Me.bslinshi = New System.Windows.Forms.BindingSource(Me.components)
        Me.RenyuanzulinshiTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.renyuanzulinshiTableAdapter()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bsrule = New System.Windows.Forms.BindingSource(Me.components)
        Me.PaichutiaojianTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.paichutiaojianTableAdapter()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.zubs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaibanDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bstaizhan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bslinshi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsrule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.NameDataGridViewTextBoxColumn})
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.DataSource = Me.zubs
        Me.DataGridView1.Location = New System.Drawing.Point(44, 38)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(706, 427)
        Me.DataGridView1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.DataGridView1, "多重选中后（支持Ctrl、Shift和鼠标连选），敲击Alt键将勾选所有，敲击空格将去掉所有构选。")
        '
        'Column1
        '
        Me.Column1.Frozen = True
        Me.Column1.HeaderText = "序号"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 60
        '
        'NameDataGridViewTextBoxColumn
        '
        Me.NameDataGridViewTextBoxColumn.DataPropertyName = "name"
        Me.NameDataGridViewTextBoxColumn.Frozen = True
        Me.NameDataGridViewTextBoxColumn.HeaderText = "人员组名称"
        Me.NameDataGridViewTextBoxColumn.Name = "NameDataGridViewTextBoxColumn"
        Me.NameDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.全选ToolStripMenuItem, Me.全不选ToolStripMenuItem, Me.反选ToolStripMenuItem, Me.ToolStripMenuItem3, Me.复制行ToolStripMenuItem, Me.粘贴行ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(107, 120)
        '
        '全选ToolStripMenuItem
        '
        Me.全选ToolStripMenuItem.Name = "全选ToolStripMenuItem"
        Me.全选ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.全选ToolStripMenuItem.Text = "全选"
        '
        '全不选ToolStripMenuItem
        '
        Me.全不选ToolStripMenuItem.Name = "全不选ToolStripMenuItem"
        Me.全不选ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.全不选ToolStripMenuItem.Text = "全不选"
        '
        '反选ToolStripMenuItem
        '
        Me.反选ToolStripMenuItem.Name = "反选ToolStripMenuItem"
        Me.反选ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.反选ToolStripMenuItem.Text = "反选"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(149, 6)
        '
        '复制行ToolStripMenuItem
        '
        Me.复制行ToolStripMenuItem.Name = "复制行ToolStripMenuItem"
        Me.复制行ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.复制行ToolStripMenuItem.Text = "复制行"
        '
        '粘贴行ToolStripMenuItem
        '
        Me.粘贴行ToolStripMenuItem.Name = "粘贴行ToolStripMenuItem"
        Me.粘贴行ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.粘贴行ToolStripMenuItem.Text = "粘贴行"
        '
        'zubs
        '
        Me.zubs.DataMember = "renyuanzu"
        Me.zubs.DataSource = Me.PaibanDataSet
        '
        'PaibanDataSet
        '
        Me.PaibanDataSet.DataSetName = "paibanDataSet"
        Me.PaibanDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(806, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(631, 496)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(95, 29)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "&S 保存" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.Button1, "当修改人员组名称后，所涉及的排班条件要重新设置！")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'RenyuanzuTableAdapter
        '
        Me.RenyuanzuTableAdapter.ClearBeforeFill = True
        '
        'bs
        '
        Me.bs.DataMember = "jibenxinxi"
        Me.bs.DataSource = Me.PaibanDataSet
        '
        'JibenxinxiTableAdapter
        '
        Me.JibenxinxiTableAdapter.ClearBeforeFill = True
        '
        'bstaizhan
        '
        Me.bstaizhan.DataMember = "taizhan"
        Me.bstaizhan.DataSource = Me.PaibanDataSet
        '
        'TaizhanTableAdapter
        '
        Me.TaizhanTableAdapter.ClearBeforeFill = True
        '
        'bslinshi
        '
        Me.bslinshi.DataMember = "renyuanzulinshi"
        Me.bslinshi.DataSource = Me.PaibanDataSet
        '
        'RenyuanzulinshiTableAdapter
        '
        Me.RenyuanzulinshiTableAdapter.ClearBeforeFill = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(429, 496)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(95, 29)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "&A 增加人员组"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Location = New System.Drawing.Point(530, 496)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(95, 29)
        Me.Button3.TabIndex = 7
        Me.Button3.Tag = ""
        Me.Button3.Text = "&D 删除人员组"
        Me.ToolTip1.SetToolTip(Me.Button3, "先通过每行最左端选择行，支持Ctrl,Shift和鼠标连选。")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 15000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.BackColor = System.Drawing.Color.Orange
        Me.Button4.Location = New System.Drawing.Point(631, 551)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(95, 29)
        Me.Button4.TabIndex = 24
        Me.Button4.Text = "返回"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button6.Location = New System.Drawing.Point(44, 530)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(92, 23)
        Me.Button6.TabIndex = 23
        Me.Button6.Text = "人员组下移"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button5.Location = New System.Drawing.Point(44, 482)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(92, 23)
        Me.Button5.TabIndex = 22
        Me.Button5.Text = "人员组上移"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(174, 530)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(185, 12)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "提示：用挑勾的方式定义组成员。"
        '
        'bsrule
        '
        Me.bsrule.DataMember = "paichutiaojian"
        Me.bsrule.DataSource = Me.PaibanDataSet
        '
        'PaichutiaojianTableAdapter
        '
        Me.PaichutiaojianTableAdapter.ClearBeforeFill = True
        '
        'Formrenyuanzu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(806, 645)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "Formrenyuanzu"
        Me.Tag = ""
        Me.Text = "人员组"
        Me.ToolTip1.SetToolTip(Me, "多重选中单元格后（支持Ctrl、Shift和鼠标连选），敲击Alt键将勾选所有，敲击空格将去掉所有勾选。")
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.zubs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaibanDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bstaizhan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bslinshi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsrule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents PaibanDataSet As WindowsApplication1.paibanDataSet
    Friend WithEvents zubs As System.Windows.Forms.BindingSource
    Friend WithEvents RenyuanzuTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.renyuanzuTableAdapter
    Friend WithEvents bs As System.Windows.Forms.BindingSource
    Friend WithEvents JibenxinxiTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.jibenxinxiTableAdapter
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents bstaizhan As System.Windows.Forms.BindingSource
    Friend WithEvents TaizhanTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.taizhanTableAdapter
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents bslinshi As System.Windows.Forms.BindingSource
    Friend WithEvents RenyuanzulinshiTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.renyuanzulinshiTableAdapter
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bsrule As System.Windows.Forms.BindingSource
    Friend WithEvents PaichutiaojianTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.paichutiaojianTableAdapter
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 全选ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全不选ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 反选ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 复制行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 粘贴行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
