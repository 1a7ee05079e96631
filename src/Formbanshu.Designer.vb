<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Formbanshu
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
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
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.con = New System.Data.OleDb.OleDbConnection()
        Me.bsbanci = New System.Windows.Forms.BindingSource(Me.components)
        Me.PaibanDataSet = New WindowsApplication1.paibanDataSet()
        Me.BanciTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.banciTableAdapter()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.bsmap = New System.Windows.Forms.BindingSource(Me.components)
        Me.LxbsmapTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.lxbsmapTableAdapter()
        Me.BancimapTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.bancimapTableAdapter()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.sf2 = New System.Windows.Forms.SaveFileDialog()
        Me.bsperson = New System.Windows.Forms.BindingSource(Me.components)
        Me.JibenxinxiTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.jibenxinxiTableAdapter()
        Me.bsriqi = New System.Windows.Forms.BindingSource(Me.components)
        Me.RiqileixingTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.riqileixingTableAdapter()
        Me.Button3 = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsbanci, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaibanDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsmap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsperson, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsriqi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(52, 49)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(681, 469)
        Me.DataGridView1.TabIndex = 0
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Location = New System.Drawing.Point(52, 49)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowTemplate.Height = 23
        Me.DataGridView2.Size = New System.Drawing.Size(681, 469)
        Me.DataGridView2.TabIndex = 1
        '
        'con
        '
        Me.con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\paiban.mdb"
        '
        'bsbanci
        '
        Me.bsbanci.DataMember = "banci"
        Me.bsbanci.DataSource = Me.PaibanDataSet
        '
        'PaibanDataSet
        '
        Me.PaibanDataSet.DataSetName = "paibanDataSet"
        Me.PaibanDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'BanciTableAdapter
        '
        Me.BanciTableAdapter.ClearBeforeFill = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(64, 12)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(95, 16)
        Me.RadioButton1.TabIndex = 2
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "显示原始班次"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(199, 12)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(95, 16)
        Me.RadioButton2.TabIndex = 3
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "显示映射班次"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'bsmap
        '
        Me.bsmap.DataMember = "bancimap"
        Me.bsmap.DataSource = Me.PaibanDataSet
        '
        'LxbsmapTableAdapter
        '
        Me.LxbsmapTableAdapter.ClearBeforeFill = True
        '
        'BancimapTableAdapter
        '
        Me.BancimapTableAdapter.ClearBeforeFill = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(636, 548)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(97, 28)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "&E 退出"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(512, 548)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(97, 28)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "&O 导出班数表"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'sf2
        '
        Me.sf2.Filter = "excel文件|*.xls"
        '
        'bsperson
        '
        Me.bsperson.DataMember = "jibenxinxi"
        Me.bsperson.DataSource = Me.PaibanDataSet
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
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(342, 548)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Formbanshu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(792, 588)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.DataGridView2)
        Me.Name = "Formbanshu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "班次数统计"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsbanci, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaibanDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsmap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsperson, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsriqi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents con As System.Data.OleDb.OleDbConnection
    Friend WithEvents bsbanci As System.Windows.Forms.BindingSource
    Friend WithEvents PaibanDataSet As WindowsApplication1.paibanDataSet
    Friend WithEvents BanciTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.banciTableAdapter
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents bsmap As System.Windows.Forms.BindingSource
    Friend WithEvents LxbsmapTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.lxbsmapTableAdapter
    Friend WithEvents BancimapTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.bancimapTableAdapter
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents sf2 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents bsperson As System.Windows.Forms.BindingSource
    Friend WithEvents JibenxinxiTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.jibenxinxiTableAdapter
    Friend WithEvents bsriqi As System.Windows.Forms.BindingSource
    Friend WithEvents RiqileixingTableAdapter As WindowsApplication1.paibanDataSetTableAdapters.riqileixingTableAdapter
    Friend WithEvents Button3 As System.Windows.Forms.Button

End Class
