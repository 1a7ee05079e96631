<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Formbanci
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Formbanci))
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.班次名称 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.起始时间 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ciri = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.终止时间 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.fenbu = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RenshuDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BanciBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PaibanDataSet = New WindowsApplication1.paibanDataSet
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button4 = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.BanciTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.banciTableAdapter
        Me.riqizubs = New System.Windows.Forms.BindingSource(Me.components)
        Me.RiqizuTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.riqizuTableAdapter
        Me.bs = New System.Windows.Forms.BindingSource(Me.components)
        Me.PaibanDataSet1 = New WindowsApplication1.paibanDataSet
        Me.Setting1TableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.setting1TableAdapter
        Me.bsmap = New System.Windows.Forms.BindingSource(Me.components)
        Me.BancimapTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.bancimapTableAdapter
        Me.bsbancizu = New System.Windows.Forms.BindingSource(Me.components)
        Me.BancizuTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.bancizuTableAdapter
        Me.bsrule = New System.Windows.Forms.BindingSource(Me.components)
        Me.PaichutiaojianTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.paichutiaojianTableAdapter
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.DataGridView2 = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button8 = New System.Windows.Forms.Button
        Me.bsrenyuan = New System.Windows.Forms.BindingSource(Me.components)
        Me.JibenxinxiTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.jibenxinxiTableAdapter
        Me.bsriqi = New System.Windows.Forms.BindingSource(Me.components)
        Me.RiqileixingTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.riqileixingTableAdapter
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BanciBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaibanDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riqizubs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaibanDataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsmap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsbancizu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsrule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.bsrenyuan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsriqi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"1", "2"})
        Me.ComboBox1.Location = New System.Drawing.Point(583, 322)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(102, 20)
        Me.ComboBox1.TabIndex = 9
        Me.ComboBox1.Visible = False
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "HH:mm"
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(467, 322)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.ShowUpDown = True
        Me.DateTimePicker1.Size = New System.Drawing.Size(110, 21)
        Me.DateTimePicker1.TabIndex = 8
        Me.DateTimePicker1.Value = New Date(2009, 9, 10, 0, 0, 0, 0)
        Me.DateTimePicker1.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.班次名称, Me.起始时间, Me.ciri, Me.终止时间, Me.fenbu, Me.RenshuDataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.BanciBindingSource
        Me.DataGridView1.Location = New System.Drawing.Point(8, 6)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(957, 361)
        Me.DataGridView1.TabIndex = 7
        '
        '班次名称
        '
        Me.班次名称.DataPropertyName = "name"
        Me.班次名称.Frozen = True
        Me.班次名称.HeaderText = "班次名称"
        Me.班次名称.Name = "班次名称"
        Me.班次名称.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.班次名称.Width = 160
        '
        '起始时间
        '
        Me.起始时间.DataPropertyName = "qishishijian"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.起始时间.DefaultCellStyle = DataGridViewCellStyle1
        Me.起始时间.HeaderText = "起始时间"
        Me.起始时间.Name = "起始时间"
        Me.起始时间.ReadOnly = True
        Me.起始时间.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.起始时间.Width = 80
        '
        'ciri
        '
        Me.ciri.DataPropertyName = "ciri"
        Me.ciri.HeaderText = "是否跨日"
        Me.ciri.Name = "ciri"
        Me.ciri.Width = 60
        '
        '终止时间
        '
        Me.终止时间.DataPropertyName = "zhongzhishijian"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.终止时间.DefaultCellStyle = DataGridViewCellStyle2
        Me.终止时间.HeaderText = "终止时间"
        Me.终止时间.Name = "终止时间"
        Me.终止时间.ReadOnly = True
        Me.终止时间.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.终止时间.Width = 80
        '
        'fenbu
        '
        Me.fenbu.DataPropertyName = "fenbu"
        Me.fenbu.HeaderText = "分布日期"
        Me.fenbu.Name = "fenbu"
        Me.fenbu.ReadOnly = True
        Me.fenbu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'RenshuDataGridViewTextBoxColumn
        '
        Me.RenshuDataGridViewTextBoxColumn.DataPropertyName = "renshu"
        Me.RenshuDataGridViewTextBoxColumn.HeaderText = "人数"
        Me.RenshuDataGridViewTextBoxColumn.Name = "RenshuDataGridViewTextBoxColumn"
        Me.RenshuDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RenshuDataGridViewTextBoxColumn.Width = 60
        '
        'BanciBindingSource
        '
        Me.BanciBindingSource.DataMember = "banci"
        Me.BanciBindingSource.DataSource = Me.PaibanDataSet
        Me.BanciBindingSource.Sort = ""
        '
        'PaibanDataSet
        '
        Me.PaibanDataSet.DataSetName = "paibanDataSet"
        Me.PaibanDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(522, 531)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(163, 40)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "&S 保存" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.Button1, "当修改班次名称后，所涉及的班次组和排班条件要重新设置！")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(516, 394)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(95, 29)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "&A 增加班次"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Location = New System.Drawing.Point(653, 394)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(95, 29)
        Me.Button3.TabIndex = 13
        Me.Button3.Text = "&D 删除班次"
        Me.ToolTip1.SetToolTip(Me.Button3, "先通过每行最左端选择行，支持Ctrl,Shift和鼠标连选。")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(18, 188)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(137, 30)
        Me.Button4.TabIndex = 14
        Me.Button4.Text = "班次映射定义"
        Me.ToolTip1.SetToolTip(Me.Button4, "班次映射是建立多个排班班次对应一个报表班次的映射。")
        Me.Button4.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(19, 154)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(96, 16)
        Me.CheckBox1.TabIndex = 15
        Me.CheckBox1.Text = "启用班次映射"
        Me.ToolTip1.SetToolTip(Me.CheckBox1, "班次映射是建立多个排班班次对应一个报表班次的映射。")
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5.BackColor = System.Drawing.Color.Orange
        Me.Button5.Location = New System.Drawing.Point(813, 542)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(112, 29)
        Me.Button5.TabIndex = 22
        Me.Button5.Text = "返回" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.Button5, "当修改班次名称后，所涉及的班次组和排班条件要重新设置！")
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(819, 28)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "班次映射举例。例如：某班次在不同的分布日期人数不同，如平日里人数为1人而周末人数为2人，在班次定义中不能归为一个班次，" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "而分为平日和周末两个" & _
            "班次，但这两个班次本质上是一个班次,在报表中也为一个班次，就可将这两班次映射为一个班次。"
        '
        'Button6
        '
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button6.Location = New System.Drawing.Point(17, 432)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(71, 23)
        Me.Button6.TabIndex = 21
        Me.Button6.Text = "班次下移"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button7.Location = New System.Drawing.Point(17, 397)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(71, 23)
        Me.Button7.TabIndex = 20
        Me.Button7.Text = "班次上移"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'BanciTableAdapter
        '
        Me.BanciTableAdapter.ClearBeforeFill = True
        '
        'riqizubs
        '
        Me.riqizubs.DataMember = "riqizu"
        Me.riqizubs.DataSource = Me.PaibanDataSet
        '
        'RiqizuTableAdapter
        '
        Me.RiqizuTableAdapter.ClearBeforeFill = True
        '
        'bs
        '
        Me.bs.DataMember = "setting1"
        Me.bs.DataSource = Me.PaibanDataSet1
        '
        'PaibanDataSet1
        '
        Me.PaibanDataSet1.DataSetName = "paibanDataSet"
        Me.PaibanDataSet1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Setting1TableAdapter
        '
        Me.Setting1TableAdapter.ClearBeforeFill = True
        '
        'bsmap
        '
        Me.bsmap.DataMember = "bancimap"
        Me.bsmap.DataSource = Me.PaibanDataSet
        '
        'BancimapTableAdapter
        '
        Me.BancimapTableAdapter.ClearBeforeFill = True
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
        'bsrule
        '
        Me.bsrule.DataMember = "paichutiaojian"
        Me.bsrule.DataSource = Me.PaibanDataSet
        '
        'PaichutiaojianTableAdapter
        '
        Me.PaichutiaojianTableAdapter.ClearBeforeFill = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(2, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(988, 497)
        Me.TabControl1.TabIndex = 23
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Button7)
        Me.TabPage1.Controls.Add(Me.DataGridView1)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.Button6)
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(980, 472)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "基本设置"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.DataGridView2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(980, 472)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "更多设置"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 380)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(725, 72)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "后一班次最小间隔小时数举例：例如夜班，如果转天不能安排值班，则班次夜班的" & Global.Microsoft.VisualBasic.ChrW(34) & _
            "后一班次最小间隔小时数" & Global.Microsoft.VisualBasic.ChrW(34) & "属性设为24，也就是24小时" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "内不能再值班。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "非有效工时举例：例如某班次8：00-18：00上" & _
            "班，但中午有2小时的休息时间，则该班次非有效工时为2。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "优先级决定班次的安排顺序，优先级越高则越先安排，在优先级相同" & _
            "的情况下，时间早的班次先安排。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.AutoGenerateColumns = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10})
        Me.DataGridView2.DataSource = Me.BanciBindingSource
        Me.DataGridView2.Location = New System.Drawing.Point(8, 6)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.RowTemplate.Height = 23
        Me.DataGridView2.Size = New System.Drawing.Size(957, 361)
        Me.DataGridView2.TabIndex = 8
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "name"
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn2.Frozen = True
        Me.DataGridViewTextBoxColumn2.HeaderText = "班次名称"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 160
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "qishishijian"
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn3.HeaderText = "起始时间"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn3.Width = 80
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.DataPropertyName = "ciri"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle5.NullValue = False
        Me.DataGridViewCheckBoxColumn1.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewCheckBoxColumn1.HeaderText = "是否跨日"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.ReadOnly = True
        Me.DataGridViewCheckBoxColumn1.Width = 60
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "zhongzhishijian"
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle6.NullValue = Nothing
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn4.HeaderText = "终止时间"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn4.Width = 80
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "fenbu"
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn5.HeaderText = "分布日期"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "renshu"
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn6.HeaderText = "人数"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn6.Width = 60
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "houju"
        Me.DataGridViewTextBoxColumn7.HeaderText = "后一班次最小间隔小时数"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn7.Width = 150
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "qianju"
        Me.DataGridViewTextBoxColumn8.HeaderText = "非有效工时"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn8.Width = 80
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "xinshui"
        Me.DataGridViewTextBoxColumn9.HeaderText = "奖金"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn9.Width = 70
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "kaishimiaoxu"
        Me.DataGridViewTextBoxColumn10.HeaderText = "优先级"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.Width = 70
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.Button4)
        Me.TabPage3.Controls.Add(Me.CheckBox1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(980, 472)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "班次映射"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Maroon
        Me.Label3.Location = New System.Drawing.Point(196, 531)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 12)
        Me.Label3.TabIndex = 23
        '
        'Button8
        '
        Me.Button8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button8.BackColor = System.Drawing.Color.Cyan
        Me.Button8.Location = New System.Drawing.Point(83, 526)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(80, 27)
        Me.Button8.TabIndex = 22
        Me.Button8.Text = "工时预算"
        Me.Button8.UseVisualStyleBackColor = False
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
        'bsriqi
        '
        Me.bsriqi.DataMember = "riqileixing"
        Me.bsriqi.DataSource = Me.PaibanDataSet
        '
        'RiqileixingTableAdapter
        '
        Me.RiqileixingTableAdapter.ClearBeforeFill = True
        '
        'Formbanci
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(992, 666)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Formbanci"
        Me.Text = "班次设置"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BanciBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaibanDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riqizubs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaibanDataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsmap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsbancizu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsrule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.bsrenyuan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsriqi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents PaibanDataSet As WindowsApplication1.paibanDataSet
    Friend WithEvents BanciBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents BanciTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.banciTableAdapter
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents riqizubs As System.Windows.Forms.BindingSource
    Friend WithEvents RiqizuTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.riqizuTableAdapter
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents bs As System.Windows.Forms.BindingSource
    Friend WithEvents PaibanDataSet1 As WindowsApplication1.paibanDataSet
    Friend WithEvents Setting1TableAdapter As WindowsApplication1.paibanDataSetTableAdapters.setting1TableAdapter
    Friend WithEvents bsmap As System.Windows.Forms.BindingSource
    Friend WithEvents BancimapTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.bancimapTableAdapter
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents bsbancizu As System.Windows.Forms.BindingSource
    Friend WithEvents BancizuTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.bancizuTableAdapter
    Friend WithEvents bsrule As System.Windows.Forms.BindingSource
    Friend WithEvents PaichutiaojianTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.paichutiaojianTableAdapter
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents 班次名称 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 起始时间 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ciri As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents 终止时间 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fenbu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RenshuDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents bsrenyuan As System.Windows.Forms.BindingSource
    Friend WithEvents JibenxinxiTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.jibenxinxiTableAdapter
    Friend WithEvents bsriqi As System.Windows.Forms.BindingSource
    Friend WithEvents RiqileixingTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.riqileixingTableAdapter
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
