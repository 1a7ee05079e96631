<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Formrule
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Formrule))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.RenyuanDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PaizaiDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RiqiDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BanciDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bs = New System.Windows.Forms.BindingSource(Me.components)
        Me.PaibanDataSetBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PaibanDataSet = New WindowsApplication1.paibanDataSet()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.PaichutiaojianTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.paichutiaojianTableAdapter()
        Me.bsrenyuan = New System.Windows.Forms.BindingSource(Me.components)
        Me.JibenxinxiTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.jibenxinxiTableAdapter()
        Me.bsdate = New System.Windows.Forms.BindingSource(Me.components)
        Me.RiqileixingTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.riqileixingTableAdapter()
        Me.bsbanci = New System.Windows.Forms.BindingSource(Me.components)
        Me.BanciTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.banciTableAdapter()
        Me.bsrenyuanzu = New System.Windows.Forms.BindingSource(Me.components)
        Me.RenyuanzuTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.renyuanzuTableAdapter()
        Me.bsriqizu = New System.Windows.Forms.BindingSource(Me.components)
        Me.RiqizuTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.riqizuTableAdapter()
        Me.bsbancizu = New System.Windows.Forms.BindingSource(Me.components)
        Me.BancizuTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.bancizuTableAdapter()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.bstaizhan = New System.Windows.Forms.BindingSource(Me.components)
        Me.TaizhanTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.taizhanTableAdapter()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaibanDataSetBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaibanDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.bsrenyuan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsbanci, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsrenyuanzu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsriqizu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsbancizu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bstaizhan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.RenyuanDataGridViewTextBoxColumn, Me.PaizaiDataGridViewTextBoxColumn, Me.RiqiDataGridViewTextBoxColumn, Me.BanciDataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.bs
        Me.DataGridView1.Location = New System.Drawing.Point(54, 37)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(740, 257)
        Me.DataGridView1.TabIndex = 0
        '
        'RenyuanDataGridViewTextBoxColumn
        '
        Me.RenyuanDataGridViewTextBoxColumn.DataPropertyName = "renyuan"
        Me.RenyuanDataGridViewTextBoxColumn.HeaderText = "人员"
        Me.RenyuanDataGridViewTextBoxColumn.Name = "RenyuanDataGridViewTextBoxColumn"
        Me.RenyuanDataGridViewTextBoxColumn.ReadOnly = True
        Me.RenyuanDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PaizaiDataGridViewTextBoxColumn
        '
        Me.PaizaiDataGridViewTextBoxColumn.DataPropertyName = "paizai"
        Me.PaizaiDataGridViewTextBoxColumn.HeaderText = ""
        Me.PaizaiDataGridViewTextBoxColumn.Name = "PaizaiDataGridViewTextBoxColumn"
        Me.PaizaiDataGridViewTextBoxColumn.ReadOnly = True
        Me.PaizaiDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'RiqiDataGridViewTextBoxColumn
        '
        Me.RiqiDataGridViewTextBoxColumn.DataPropertyName = "riqi"
        Me.RiqiDataGridViewTextBoxColumn.HeaderText = "日期"
        Me.RiqiDataGridViewTextBoxColumn.Name = "RiqiDataGridViewTextBoxColumn"
        Me.RiqiDataGridViewTextBoxColumn.ReadOnly = True
        Me.RiqiDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'BanciDataGridViewTextBoxColumn
        '
        Me.BanciDataGridViewTextBoxColumn.DataPropertyName = "banci"
        Me.BanciDataGridViewTextBoxColumn.HeaderText = "班次"
        Me.BanciDataGridViewTextBoxColumn.Name = "BanciDataGridViewTextBoxColumn"
        Me.BanciDataGridViewTextBoxColumn.ReadOnly = True
        Me.BanciDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'bs
        '
        Me.bs.DataMember = "paichutiaojian"
        Me.bs.DataSource = Me.PaibanDataSet 'Mono does not resolve the DataMember through PaibanDataSetBindingSource
        '
        'PaibanDataSetBindingSource
        '
        Me.PaibanDataSetBindingSource.DataSource = Me.PaibanDataSet
        Me.PaibanDataSetBindingSource.Position = 0
        '
        'PaibanDataSet
        '
        Me.PaibanDataSet.DataSetName = "paibanDataSet"
        Me.PaibanDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GroupBox3)
        Me.GroupBox4.Controls.Add(Me.GroupBox2)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.ComboBox4)
        Me.GroupBox4.Controls.Add(Me.ComboBox3)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.ComboBox2)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.ComboBox1)
        Me.GroupBox4.Controls.Add(Me.GroupBox1)
        Me.GroupBox4.Location = New System.Drawing.Point(54, 345)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(740, 241)
        Me.GroupBox4.TabIndex = 15
        Me.GroupBox4.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton6)
        Me.GroupBox3.Controls.Add(Me.RadioButton5)
        Me.GroupBox3.Location = New System.Drawing.Point(593, 64)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(131, 90)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(6, 58)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(92, 24)
        Me.RadioButton6.TabIndex = 3
        Me.RadioButton6.Text = "选择班次组"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.Checked = True
        Me.RadioButton5.Location = New System.Drawing.Point(6, 20)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(92, 24)
        Me.RadioButton5.TabIndex = 2
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "选择班次"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton4)
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Location = New System.Drawing.Point(413, 64)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(131, 90)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(6, 58)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(92, 24)
        Me.RadioButton4.TabIndex = 3
        Me.RadioButton4.Text = "选择日期组"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.Checked = True
        Me.RadioButton3.Location = New System.Drawing.Point(6, 20)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(92, 24)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "选择日期"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(629, 207)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(95, 29)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "&A 增加此条件"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(593, 170)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(131, 22)
        Me.ComboBox4.TabIndex = 13
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(413, 170)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(131, 22)
        Me.ComboBox3.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.Location = New System.Drawing.Point(553, 174)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "的"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.Location = New System.Drawing.Point(255, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 16)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "条件连接词："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(590, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 16)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "班次选择："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(410, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "日期选择："
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"不排在", "限排在", "优先排在"})
        Me.ComboBox2.Location = New System.Drawing.Point(258, 170)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(101, 22)
        Me.ComboBox2.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 176)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 14)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "排班条件："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(83, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "人员选择："
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(86, 170)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(131, 22)
        Me.ComboBox1.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(86, 64)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(131, 90)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(6, 58)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(92, 24)
        Me.RadioButton2.TabIndex = 3
        Me.RadioButton2.Text = "选择人员组"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(6, 20)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(92, 24)
        Me.RadioButton1.TabIndex = 2
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "选择人员"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'PaichutiaojianTableAdapter
        '
        Me.PaichutiaojianTableAdapter.ClearBeforeFill = True
        '
        'bsrenyuan
        '
        Me.bsrenyuan.DataMember = "jibenxinxi"
        Me.bsrenyuan.DataSource = Me.PaibanDataSet
        '
        'JibenxinxiTableAdapter
        '
        Me.JibenxinxiTableAdapter.ClearBeforeFill = True
        '
        'bsdate
        '
        Me.bsdate.DataMember = "riqileixing"
        Me.bsdate.DataSource = Me.PaibanDataSet
        '
        'RiqileixingTableAdapter
        '
        Me.RiqileixingTableAdapter.ClearBeforeFill = True
        '
        'bsbanci
        '
        Me.bsbanci.DataMember = "banci"
        Me.bsbanci.DataSource = Me.PaibanDataSet
        '
        'BanciTableAdapter
        '
        Me.BanciTableAdapter.ClearBeforeFill = True
        '
        'bsrenyuanzu
        '
        Me.bsrenyuanzu.DataMember = "renyuanzu"
        Me.bsrenyuanzu.DataSource = Me.PaibanDataSet
        '
        'RenyuanzuTableAdapter
        '
        Me.RenyuanzuTableAdapter.ClearBeforeFill = True
        '
        'bsriqizu
        '
        Me.bsriqizu.DataMember = "riqizu"
        Me.bsriqizu.DataSource = Me.PaibanDataSet
        '
        'RiqizuTableAdapter
        '
        Me.RiqizuTableAdapter.ClearBeforeFill = True
        '
        'bsbancizu
        '
        Me.bsbancizu.DataMember = "bancizu"
        Me.bsbancizu.DataSource = Me.PaibanDataSet
        '
        'BancizuTableAdapter
        '
        Me.BancizuTableAdapter.ClearBeforeFill = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(683, 315)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(95, 29)
        Me.Button2.TabIndex = 17
        Me.Button2.Text = "&S 保存"
        Me.Button2.UseVisualStyleBackColor = True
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
        'ToolStrip1
        '
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(804, 25)
        Me.ToolStrip1.TabIndex = 20
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(561, 315)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(116, 29)
        Me.Button3.TabIndex = 21
        Me.Button3.Text = "&D 删除选定条件"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(54, 329)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(105, 23)
        Me.Button6.TabIndex = 26
        Me.Button6.Text = "排班条件下移"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(54, 300)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(105, 23)
        Me.Button5.TabIndex = 25
        Me.Button5.Text = "排班条件上移"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Orange
        Me.Button4.Location = New System.Drawing.Point(683, 604)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(95, 29)
        Me.Button4.TabIndex = 27
        Me.Button4.Text = "返回"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label8.Location = New System.Drawing.Point(54, 604)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(623, 120)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = resources.GetString("Label8.Text")
        '
        'Formrule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(804, 746)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.DataGridView1)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Name = "Formrule"
        Me.Text = "排班条件设置"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaibanDataSetBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaibanDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.bsrenyuan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsbanci, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bsbanci.Sort = "qishishijian" 'Mono takes the Sort only after EndInit
        CType(Me.bsrenyuanzu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsriqizu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsbancizu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bstaizhan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents PaibanDataSetBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents PaibanDataSet As WindowsApplication1.paibanDataSet
    Friend WithEvents bs As System.Windows.Forms.BindingSource
    Friend WithEvents PaichutiaojianTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.paichutiaojianTableAdapter
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents bsrenyuan As System.Windows.Forms.BindingSource
    Friend WithEvents JibenxinxiTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.jibenxinxiTableAdapter
    Friend WithEvents bsdate As System.Windows.Forms.BindingSource
    Friend WithEvents RiqileixingTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.riqileixingTableAdapter
    Friend WithEvents bsbanci As System.Windows.Forms.BindingSource
    Friend WithEvents BanciTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.banciTableAdapter
    Friend WithEvents bsrenyuanzu As System.Windows.Forms.BindingSource
    Friend WithEvents RenyuanzuTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.renyuanzuTableAdapter
    Friend WithEvents bsriqizu As System.Windows.Forms.BindingSource
    Friend WithEvents RiqizuTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.riqizuTableAdapter
    Friend WithEvents bsbancizu As System.Windows.Forms.BindingSource
    Friend WithEvents BancizuTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.bancizuTableAdapter
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents bstaizhan As System.Windows.Forms.BindingSource
    Friend WithEvents TaizhanTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.taizhanTableAdapter
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents RenyuanDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PaizaiDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RiqiDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BanciDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
