Partial Class Formpaiban

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Formpaiban))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.IdidDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RiqiDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BanciIDIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.XingmingIDIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ShifouzhibanDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ZhibanshijianDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bs = New System.Windows.Forms.BindingSource(Me.components)
        Me.PaibanDataSet = New WindowsApplication1.paibanDataSet()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.OleDbCommandBuilder1 = New System.Data.OleDb.OleDbCommandBuilder()
        Me.con = New System.Data.OleDb.OleDbConnection()
        Me.DataSettemp = New System.Data.DataSet()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.IdidDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RiqiDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BanciIDIDDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.XingmingIDIDDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ShifouzhibanDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ZhibanshijianDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OdbcSelectCommand3 = New System.Data.Odbc.OdbcCommand()
        Me.OdbcInsertCommand3 = New System.Data.Odbc.OdbcCommand()
        Me.OdbcUpdateCommand3 = New System.Data.Odbc.OdbcCommand()
        Me.OdbcDeleteCommand3 = New System.Data.Odbc.OdbcCommand()
        Me.OdbcDataAdapter3 = New System.Data.Odbc.OdbcDataAdapter()
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.dataadapter1 = New System.Data.OleDb.OleDbDataAdapter()
        Me.bstemp = New System.Windows.Forms.BindingSource(Me.components)
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.OleDbCommandBuilder2 = New System.Data.OleDb.OleDbCommandBuilder()
        Me.OleDbSelectCommand2 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbInsertCommand2 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbConnection2 = New System.Data.OleDb.OleDbConnection()
        Me.OleDbUpdateCommand2 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbDeleteCommand2 = New System.Data.OleDb.OleDbCommand()
        Me.dataadapter2 = New System.Data.OleDb.OleDbDataAdapter()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.sf2 = New System.Windows.Forms.SaveFileDialog()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ZhibandibiaoTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.zhibandibiaoTableAdapter()
        Me.bsrenyuan = New System.Windows.Forms.BindingSource(Me.components)
        Me.JibenxinxiTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.jibenxinxiTableAdapter()
        Me.Del1 = New WindowsApplication1.paibanDataSetTableAdapters.delete1()
        Me.bsrenyuanzu = New System.Windows.Forms.BindingSource(Me.components)
        Me.RenyuanzuTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.renyuanzuTableAdapter()
        Me.bsriqi = New System.Windows.Forms.BindingSource(Me.components)
        Me.RiqileixingTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.riqileixingTableAdapter()
        Me.bsriqizu = New System.Windows.Forms.BindingSource(Me.components)
        Me.RiqizuTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.riqizuTableAdapter()
        Me.bsbanci = New System.Windows.Forms.BindingSource(Me.components)
        Me.BanciTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.banciTableAdapter()
        Me.bsbancizu = New System.Windows.Forms.BindingSource(Me.components)
        Me.BancizuTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.bancizuTableAdapter()
        Me.bsrule = New System.Windows.Forms.BindingSource(Me.components)
        Me.PaichutiaojianTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.paichutiaojianTableAdapter()
        Me.bstiaojian = New System.Windows.Forms.BindingSource(Me.components)
        Me.RiqileixingTableAdapter1 = New WindowsApplication1.paibanDataSetTableAdapters.riqileixingTableAdapter()
        Me.bsmap = New System.Windows.Forms.BindingSource(Me.components)
        Me.BancimapTableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.bancimapTableAdapter()
        Me.PaibanDataSet1BindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button9 = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.Report3BindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PaibanDataSet1 = New WindowsApplication1.paibanDataSet()
        Me.Report3TableAdapter = New WindowsApplication1.paibanDataSetTableAdapters.report3TableAdapter()
        Me.cont1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaibanDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSettemp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bstemp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.bsrenyuan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsrenyuanzu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsriqi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsriqizu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsbanci, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsbancizu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsrule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bstiaojian, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsmap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaibanDataSet1BindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Report3BindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaibanDataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cont1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IdidDataGridViewTextBoxColumn, Me.RiqiDataGridViewTextBoxColumn, Me.BanciIDIDDataGridViewTextBoxColumn, Me.XingmingIDIDDataGridViewTextBoxColumn, Me.ShifouzhibanDataGridViewTextBoxColumn, Me.ZhibanshijianDataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.bs
        Me.DataGridView1.Location = New System.Drawing.Point(19, 103)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(972, 539)
        Me.DataGridView1.TabIndex = 2
        '
        'IdidDataGridViewTextBoxColumn
        '
        Me.IdidDataGridViewTextBoxColumn.DataPropertyName = "idid"
        Me.IdidDataGridViewTextBoxColumn.HeaderText = "idid"
        Me.IdidDataGridViewTextBoxColumn.Name = "IdidDataGridViewTextBoxColumn"
        Me.IdidDataGridViewTextBoxColumn.ReadOnly = True
        Me.IdidDataGridViewTextBoxColumn.Width = 79
        '
        'RiqiDataGridViewTextBoxColumn
        '
        Me.RiqiDataGridViewTextBoxColumn.DataPropertyName = "riqi"
        Me.RiqiDataGridViewTextBoxColumn.HeaderText = "riqi"
        Me.RiqiDataGridViewTextBoxColumn.Name = "RiqiDataGridViewTextBoxColumn"
        Me.RiqiDataGridViewTextBoxColumn.ReadOnly = True
        Me.RiqiDataGridViewTextBoxColumn.Width = 79
        '
        'BanciIDIDDataGridViewTextBoxColumn
        '
        Me.BanciIDIDDataGridViewTextBoxColumn.DataPropertyName = "banciIDID"
        Me.BanciIDIDDataGridViewTextBoxColumn.HeaderText = "banciIDID"
        Me.BanciIDIDDataGridViewTextBoxColumn.Name = "BanciIDIDDataGridViewTextBoxColumn"
        Me.BanciIDIDDataGridViewTextBoxColumn.ReadOnly = True
        Me.BanciIDIDDataGridViewTextBoxColumn.Width = 78
        '
        'XingmingIDIDDataGridViewTextBoxColumn
        '
        Me.XingmingIDIDDataGridViewTextBoxColumn.DataPropertyName = "xingmingIDID"
        Me.XingmingIDIDDataGridViewTextBoxColumn.HeaderText = "xingmingIDID"
        Me.XingmingIDIDDataGridViewTextBoxColumn.Name = "XingmingIDIDDataGridViewTextBoxColumn"
        Me.XingmingIDIDDataGridViewTextBoxColumn.ReadOnly = True
        Me.XingmingIDIDDataGridViewTextBoxColumn.Width = 79
        '
        'ShifouzhibanDataGridViewTextBoxColumn
        '
        Me.ShifouzhibanDataGridViewTextBoxColumn.DataPropertyName = "shifouzhiban"
        Me.ShifouzhibanDataGridViewTextBoxColumn.HeaderText = "shifouzhiban"
        Me.ShifouzhibanDataGridViewTextBoxColumn.Name = "ShifouzhibanDataGridViewTextBoxColumn"
        Me.ShifouzhibanDataGridViewTextBoxColumn.ReadOnly = True
        Me.ShifouzhibanDataGridViewTextBoxColumn.Width = 79
        '
        'ZhibanshijianDataGridViewTextBoxColumn
        '
        Me.ZhibanshijianDataGridViewTextBoxColumn.DataPropertyName = "zhibanshijian"
        Me.ZhibanshijianDataGridViewTextBoxColumn.HeaderText = "zhibanshijian"
        Me.ZhibanshijianDataGridViewTextBoxColumn.Name = "ZhibanshijianDataGridViewTextBoxColumn"
        Me.ZhibanshijianDataGridViewTextBoxColumn.ReadOnly = True
        Me.ZhibanshijianDataGridViewTextBoxColumn.Width = 79
        '
        'bs
        '
        Me.bs.DataMember = "zhibandibiao"
        Me.bs.DataSource = Me.PaibanDataSet
        '
        'PaibanDataSet
        '
        Me.PaibanDataSet.DataSetName = "paibanDataSet"
        Me.PaibanDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(765, 21)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(57, 47)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "删除"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(775, 21)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(53, 47)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "保存"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(770, 21)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(58, 45)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "初始化"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'con
        '
        Me.con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\paiban.mdb"
        '
        'DataSettemp
        '
        Me.DataSettemp.DataSetName = "NewDataSet"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.AutoGenerateColumns = False
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IdidDataGridViewTextBoxColumn1, Me.RiqiDataGridViewTextBoxColumn1, Me.BanciIDIDDataGridViewTextBoxColumn1, Me.XingmingIDIDDataGridViewTextBoxColumn1, Me.ShifouzhibanDataGridViewTextBoxColumn1, Me.ZhibanshijianDataGridViewTextBoxColumn1})
        Me.DataGridView2.DataSource = Me.bs
        Me.DataGridView2.Location = New System.Drawing.Point(19, 103)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowTemplate.Height = 23
        Me.DataGridView2.Size = New System.Drawing.Size(972, 539)
        Me.DataGridView2.TabIndex = 6
        '
        'IdidDataGridViewTextBoxColumn1
        '
        Me.IdidDataGridViewTextBoxColumn1.DataPropertyName = "idid"
        Me.IdidDataGridViewTextBoxColumn1.HeaderText = "idid"
        Me.IdidDataGridViewTextBoxColumn1.Name = "IdidDataGridViewTextBoxColumn1"
        Me.IdidDataGridViewTextBoxColumn1.ReadOnly = True
        Me.IdidDataGridViewTextBoxColumn1.Width = 79
        '
        'RiqiDataGridViewTextBoxColumn1
        '
        Me.RiqiDataGridViewTextBoxColumn1.DataPropertyName = "riqi"
        Me.RiqiDataGridViewTextBoxColumn1.HeaderText = "riqi"
        Me.RiqiDataGridViewTextBoxColumn1.Name = "RiqiDataGridViewTextBoxColumn1"
        Me.RiqiDataGridViewTextBoxColumn1.ReadOnly = True
        Me.RiqiDataGridViewTextBoxColumn1.Width = 79
        '
        'BanciIDIDDataGridViewTextBoxColumn1
        '
        Me.BanciIDIDDataGridViewTextBoxColumn1.DataPropertyName = "banciIDID"
        Me.BanciIDIDDataGridViewTextBoxColumn1.HeaderText = "banciIDID"
        Me.BanciIDIDDataGridViewTextBoxColumn1.Name = "BanciIDIDDataGridViewTextBoxColumn1"
        Me.BanciIDIDDataGridViewTextBoxColumn1.ReadOnly = True
        Me.BanciIDIDDataGridViewTextBoxColumn1.Width = 78
        '
        'XingmingIDIDDataGridViewTextBoxColumn1
        '
        Me.XingmingIDIDDataGridViewTextBoxColumn1.DataPropertyName = "xingmingIDID"
        Me.XingmingIDIDDataGridViewTextBoxColumn1.HeaderText = "xingmingIDID"
        Me.XingmingIDIDDataGridViewTextBoxColumn1.Name = "XingmingIDIDDataGridViewTextBoxColumn1"
        Me.XingmingIDIDDataGridViewTextBoxColumn1.ReadOnly = True
        Me.XingmingIDIDDataGridViewTextBoxColumn1.Width = 79
        '
        'ShifouzhibanDataGridViewTextBoxColumn1
        '
        Me.ShifouzhibanDataGridViewTextBoxColumn1.DataPropertyName = "shifouzhiban"
        Me.ShifouzhibanDataGridViewTextBoxColumn1.HeaderText = "shifouzhiban"
        Me.ShifouzhibanDataGridViewTextBoxColumn1.Name = "ShifouzhibanDataGridViewTextBoxColumn1"
        Me.ShifouzhibanDataGridViewTextBoxColumn1.ReadOnly = True
        Me.ShifouzhibanDataGridViewTextBoxColumn1.Width = 79
        '
        'ZhibanshijianDataGridViewTextBoxColumn1
        '
        Me.ZhibanshijianDataGridViewTextBoxColumn1.DataPropertyName = "zhibanshijian"
        Me.ZhibanshijianDataGridViewTextBoxColumn1.HeaderText = "zhibanshijian"
        Me.ZhibanshijianDataGridViewTextBoxColumn1.Name = "ZhibanshijianDataGridViewTextBoxColumn1"
        Me.ZhibanshijianDataGridViewTextBoxColumn1.ReadOnly = True
        Me.ZhibanshijianDataGridViewTextBoxColumn1.Width = 79
        '
        'OdbcDataAdapter3
        '
        Me.OdbcDataAdapter3.DeleteCommand = Me.OdbcDeleteCommand3
        Me.OdbcDataAdapter3.InsertCommand = Me.OdbcInsertCommand3
        Me.OdbcDataAdapter3.SelectCommand = Me.OdbcSelectCommand3
        Me.OdbcDataAdapter3.UpdateCommand = Me.OdbcUpdateCommand3
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT jibenxinxi.*, zhibandibiao.*" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FROM jibenxinxi, zhibandibiao"
        Me.OleDbSelectCommand1.Connection = Me.OleDbConnection1
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=I:\2009\排班软件4.0\排班软件4.0\" & _
            "paiban.mdb"
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO `zhibandibiao` (`riqi`, `banciIDID`, `ID`, `xingmingIDID`, `shifouzh" & _
            "iban`, `zuijinzhibanshijian`, `zhibanshijian`) VALUES (?, ?, ?, ?, ?, ?, ?)"
        Me.OleDbInsertCommand1.Connection = Me.OleDbConnection1
        Me.OleDbInsertCommand1.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("riqi", System.Data.OleDb.OleDbType.[Date], 0, "riqi"), New System.Data.OleDb.OleDbParameter("banciIDID", System.Data.OleDb.OleDbType.[Integer], 0, "banciIDID"), New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.[Integer], 0, "ID"), New System.Data.OleDb.OleDbParameter("xingmingIDID", System.Data.OleDb.OleDbType.[Integer], 0, "xingmingIDID"), New System.Data.OleDb.OleDbParameter("shifouzhiban", System.Data.OleDb.OleDbType.VarWChar, 0, "shifouzhiban"), New System.Data.OleDb.OleDbParameter("zuijinzhibanshijian", System.Data.OleDb.OleDbType.VarWChar, 0, "zuijinzhibanshijian"), New System.Data.OleDb.OleDbParameter("zhibanshijian", System.Data.OleDb.OleDbType.VarWChar, 0, "zhibanshijian")})
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = resources.GetString("OleDbUpdateCommand1.CommandText")
        Me.OleDbUpdateCommand1.Connection = Me.OleDbConnection1
        Me.OleDbUpdateCommand1.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("riqi", System.Data.OleDb.OleDbType.[Date], 0, "riqi"), New System.Data.OleDb.OleDbParameter("banciIDID", System.Data.OleDb.OleDbType.[Integer], 0, "banciIDID"), New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.[Integer], 0, "ID"), New System.Data.OleDb.OleDbParameter("xingmingIDID", System.Data.OleDb.OleDbType.[Integer], 0, "xingmingIDID"), New System.Data.OleDb.OleDbParameter("shifouzhiban", System.Data.OleDb.OleDbType.VarWChar, 0, "shifouzhiban"), New System.Data.OleDb.OleDbParameter("zuijinzhibanshijian", System.Data.OleDb.OleDbType.VarWChar, 0, "zuijinzhibanshijian"), New System.Data.OleDb.OleDbParameter("zhibanshijian", System.Data.OleDb.OleDbType.VarWChar, 0, "zhibanshijian"), New System.Data.OleDb.OleDbParameter("IsNull_riqi", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "riqi", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_riqi", System.Data.OleDb.OleDbType.[Date], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "riqi", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_banciIDID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "banciIDID", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_banciIDID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "banciIDID", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_ID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_xingmingIDID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "xingmingIDID", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_xingmingIDID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "xingmingIDID", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_shifouzhiban", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "shifouzhiban", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_shifouzhiban", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "shifouzhiban", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_zuijinzhibanshijian", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "zuijinzhibanshijian", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_zuijinzhibanshijian", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "zuijinzhibanshijian", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_zhibanshijian", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "zhibanshijian", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_zhibanshijian", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "zhibanshijian", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("Original_idid", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "idid", System.Data.DataRowVersion.Original, Nothing)})
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = resources.GetString("OleDbDeleteCommand1.CommandText")
        Me.OleDbDeleteCommand1.Connection = Me.OleDbConnection1
        Me.OleDbDeleteCommand1.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("IsNull_riqi", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "riqi", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_riqi", System.Data.OleDb.OleDbType.[Date], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "riqi", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_banciIDID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "banciIDID", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_banciIDID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "banciIDID", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_ID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_xingmingIDID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "xingmingIDID", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_xingmingIDID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "xingmingIDID", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_shifouzhiban", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "shifouzhiban", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_shifouzhiban", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "shifouzhiban", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_zuijinzhibanshijian", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "zuijinzhibanshijian", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_zuijinzhibanshijian", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "zuijinzhibanshijian", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_zhibanshijian", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "zhibanshijian", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_zhibanshijian", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "zhibanshijian", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("Original_idid", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "idid", System.Data.DataRowVersion.Original, Nothing)})
        '
        'dataadapter1
        '
        Me.dataadapter1.DeleteCommand = Me.OleDbDeleteCommand1
        Me.dataadapter1.InsertCommand = Me.OleDbInsertCommand1
        Me.dataadapter1.SelectCommand = Me.OleDbSelectCommand1
        Me.dataadapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Table", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("jibenxinxi.ID", "jibenxinxi.ID"), New System.Data.Common.DataColumnMapping("name", "name"), New System.Data.Common.DataColumnMapping("age", "age"), New System.Data.Common.DataColumnMapping("sex", "sex"), New System.Data.Common.DataColumnMapping("jiguan", "jiguan"), New System.Data.Common.DataColumnMapping("zhengzhi", "zhengzhi"), New System.Data.Common.DataColumnMapping("zhicheng", "zhicheng"), New System.Data.Common.DataColumnMapping("banshukongjian", "banshukongjian"), New System.Data.Common.DataColumnMapping("qianyibanxuhao", "qianyibanxuhao"), New System.Data.Common.DataColumnMapping("jiatingzhuzhi", "jiatingzhuzhi"), New System.Data.Common.DataColumnMapping("jibenxinxi.idid", "jibenxinxi.idid"), New System.Data.Common.DataColumnMapping("suoshuzuID", "suoshuzuID"), New System.Data.Common.DataColumnMapping("jibenxinxi.zuijinzhibanshijian", "jibenxinxi.zuijinzhibanshijian"), New System.Data.Common.DataColumnMapping("zuijinbanciID", "zuijinbanciID"), New System.Data.Common.DataColumnMapping("lianxutianshu", "lianxutianshu"), New System.Data.Common.DataColumnMapping("julixiangliang", "julixiangliang"), New System.Data.Common.DataColumnMapping("zhibancishu", "zhibancishu"), New System.Data.Common.DataColumnMapping("suoshutaizhan", "suoshutaizhan"), New System.Data.Common.DataColumnMapping("riqi", "riqi"), New System.Data.Common.DataColumnMapping("banciIDID", "banciIDID"), New System.Data.Common.DataColumnMapping("zhibandibiao.ID", "zhibandibiao.ID"), New System.Data.Common.DataColumnMapping("xingmingIDID", "xingmingIDID"), New System.Data.Common.DataColumnMapping("shifouzhiban", "shifouzhiban"), New System.Data.Common.DataColumnMapping("zhibandibiao.zuijinzhibanshijian", "zhibandibiao.zuijinzhibanshijian"), New System.Data.Common.DataColumnMapping("zhibanshijian", "zhibanshijian"), New System.Data.Common.DataColumnMapping("zhibandibiao.idid", "zhibandibiao.idid")})})
        Me.dataadapter1.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'bstemp
        '
        Me.bstemp.AllowNew = True
        Me.bstemp.DataSource = Me.DataSettemp
        Me.bstemp.Position = 0
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(765, 23)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(66, 45)
        Me.Button4.TabIndex = 8
        Me.Button4.Text = "增加字段"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(775, 31)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(65, 26)
        Me.Button5.TabIndex = 9
        Me.Button5.Text = "删除字段"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'OleDbSelectCommand2
        '
        Me.OleDbSelectCommand2.CommandText = "SELECT report.*" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FROM report"
        Me.OleDbSelectCommand2.Connection = Me.con
        '
        'OleDbInsertCommand2
        '
        Me.OleDbInsertCommand2.CommandText = "INSERT INTO `report` (`riqi`) VALUES (?)"
        Me.OleDbInsertCommand2.Connection = Me.OleDbConnection2
        Me.OleDbInsertCommand2.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("riqi", System.Data.OleDb.OleDbType.[Date], 0, "riqi")})
        '
        'OleDbConnection2
        '
        Me.OleDbConnection2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\paiban.mdb"
        '
        'OleDbUpdateCommand2
        '
        Me.OleDbUpdateCommand2.CommandText = "UPDATE `report` SET `riqi` = ? WHERE (((? = 1 AND `riqi` IS NULL) OR (`riqi` = ?" & _
            ")) AND (`idid` = ?))"
        Me.OleDbUpdateCommand2.Connection = Me.OleDbConnection2
        Me.OleDbUpdateCommand2.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("riqi", System.Data.OleDb.OleDbType.[Date], 0, "riqi"), New System.Data.OleDb.OleDbParameter("IsNull_riqi", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "riqi", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_riqi", System.Data.OleDb.OleDbType.[Date], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "riqi", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("Original_idid", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "idid", System.Data.DataRowVersion.Original, Nothing)})
        '
        'OleDbDeleteCommand2
        '
        Me.OleDbDeleteCommand2.CommandText = "DELETE FROM `report` WHERE (((? = 1 AND `riqi` IS NULL) OR (`riqi` = ?)) AND (`i" & _
            "did` = ?))"
        Me.OleDbDeleteCommand2.Connection = Me.OleDbConnection2
        Me.OleDbDeleteCommand2.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("IsNull_riqi", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "riqi", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_riqi", System.Data.OleDb.OleDbType.[Date], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "riqi", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("Original_idid", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "idid", System.Data.DataRowVersion.Original, Nothing)})
        '
        'dataadapter2
        '
        Me.dataadapter2.DeleteCommand = Me.OleDbDeleteCommand2
        Me.dataadapter2.InsertCommand = Me.OleDbInsertCommand2
        Me.dataadapter2.SelectCommand = Me.OleDbSelectCommand2
        Me.dataadapter2.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "report", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("riqi", "riqi"), New System.Data.Common.DataColumnMapping("idid", "idid")})})
        Me.dataadapter2.UpdateCommand = Me.OleDbUpdateCommand2
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(597, 21)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(140, 38)
        Me.Button8.TabIndex = 12
        Me.Button8.Text = "点击自动生成排班表"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(133, 74)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(19, 46)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "人员视图"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(19, 16)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "班次视图"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(182, 76)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(333, 10)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 16
        '
        'Button7
        '
        Me.Button7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button7.Location = New System.Drawing.Point(823, 660)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(115, 30)
        Me.Button7.TabIndex = 18
        Me.Button7.Text = "导出为excel表"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'sf2
        '
        Me.sf2.DefaultExt = "xls"
        Me.sf2.Filter = "excel文件|*.xls"
        '
        'Button6
        '
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button6.Location = New System.Drawing.Point(681, 660)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(120, 30)
        Me.Button6.TabIndex = 20
        Me.Button6.Text = "工时统计"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(246, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 12)
        Me.Label1.TabIndex = 21
        '
        'ZhibandibiaoTableAdapter
        '
        Me.ZhibandibiaoTableAdapter.ClearBeforeFill = True
        '
        'bsrenyuan
        '
        Me.bsrenyuan.DataMember = "jibenxinxi"
        Me.bsrenyuan.DataSource = Me.PaibanDataSet
        Me.bsrenyuan.Sort = ""
        '
        'JibenxinxiTableAdapter
        '
        Me.JibenxinxiTableAdapter.ClearBeforeFill = True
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
        'bsriqi
        '
        Me.bsriqi.DataMember = "riqileixing"
        Me.bsriqi.DataSource = Me.PaibanDataSet
        '
        'RiqileixingTableAdapter
        '
        Me.RiqileixingTableAdapter.ClearBeforeFill = True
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
        'bsbanci
        '
        Me.bsbanci.DataMember = "banci"
        Me.bsbanci.DataSource = Me.PaibanDataSet
        '
        'BanciTableAdapter
        '
        Me.BanciTableAdapter.ClearBeforeFill = True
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
        'bstiaojian
        '
        Me.bstiaojian.DataMember = "paichutiaojian"
        Me.bstiaojian.DataSource = Me.PaibanDataSet
        '
        'RiqileixingTableAdapter1
        '
        Me.RiqileixingTableAdapter1.ClearBeforeFill = True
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
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 30000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'Button9
        '
        Me.Button9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button9.Location = New System.Drawing.Point(525, 660)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(115, 30)
        Me.Button9.TabIndex = 23
        Me.Button9.Text = "保存为历史资料"
        Me.Button9.UseVisualStyleBackColor = True
        Me.Button9.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1016, 746)
        Me.TabControl1.TabIndex = 24
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Button9)
        Me.TabPage1.Controls.Add(Me.Button5)
        Me.TabPage1.Controls.Add(Me.Button8)
        Me.TabPage1.Controls.Add(Me.Button4)
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.Button6)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.ProgressBar1)
        Me.TabPage1.Controls.Add(Me.Button7)
        Me.TabPage1.Controls.Add(Me.DataGridView2)
        Me.TabPage1.Controls.Add(Me.DataGridView1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1008, 721)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "排班表"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Button15)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.ProgressBar2)
        Me.TabPage2.Controls.Add(Me.Button16)
        Me.TabPage2.Controls.Add(Me.Button14)
        Me.TabPage2.Controls.Add(Me.Button13)
        Me.TabPage2.Controls.Add(Me.Button12)
        Me.TabPage2.Controls.Add(Me.ComboBox1)
        Me.TabPage2.Controls.Add(Me.Button11)
        Me.TabPage2.Controls.Add(Me.Button10)
        Me.TabPage2.Controls.Add(Me.DataGridView3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1008, 721)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "手动编辑"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button15.Location = New System.Drawing.Point(881, -93)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(127, 45)
        Me.Button15.TabIndex = 11
        Me.Button15.Text = "保存草稿"
        Me.Button15.UseVisualStyleBackColor = True
        Me.Button15.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(482, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(0, 12)
        Me.Label7.TabIndex = 10
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(470, 50)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(180, 10)
        Me.ProgressBar2.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar2.TabIndex = 9
        Me.ProgressBar2.Visible = False
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(183, 22)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(102, 45)
        Me.Button16.TabIndex = 8
        Me.Button16.Text = "调出上次草稿"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(32, 22)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(124, 45)
        Me.Button14.TabIndex = 7
        Me.Button14.Text = "构建空班表"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(821, 6)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(116, 45)
        Me.Button13.TabIndex = 6
        Me.Button13.Text = "人员表生成"
        Me.Button13.UseVisualStyleBackColor = True
        Me.Button13.Visible = False
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(310, 22)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(128, 45)
        Me.Button12.TabIndex = 5
        Me.Button12.Text = "保存并生成排班表"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(291, 40)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 20)
        Me.ComboBox1.TabIndex = 4
        Me.ComboBox1.Visible = False
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(878, 73)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(124, 45)
        Me.Button11.TabIndex = 3
        Me.Button11.Text = "生成表"
        Me.Button11.UseVisualStyleBackColor = True
        Me.Button11.Visible = False
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(6, 16)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(75, 23)
        Me.Button10.TabIndex = 1
        Me.Button10.Text = "Button10"
        Me.Button10.UseVisualStyleBackColor = True
        Me.Button10.Visible = False
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Location = New System.Drawing.Point(32, 73)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.ReadOnly = True
        Me.DataGridView3.RowTemplate.Height = 23
        Me.DataGridView3.Size = New System.Drawing.Size(953, 586)
        Me.DataGridView3.TabIndex = 0
        '
        'Report3BindingSource
        '
        Me.Report3BindingSource.DataMember = "report3"
        Me.Report3BindingSource.DataSource = Me.PaibanDataSet1
        '
        'PaibanDataSet1
        '
        Me.PaibanDataSet1.DataSetName = "paibanDataSet"
        Me.PaibanDataSet1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Report3TableAdapter
        '
        Me.Report3TableAdapter.ClearBeforeFill = True
        '
        'cont1
        '
        Me.cont1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.cont1.Name = "cont1"
        Me.cont1.Size = New System.Drawing.Size(153, 48)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItem1.Text = "清除"
        '
        'Formpaiban
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1016, 746)
        Me.ContextMenuStrip = Me.cont1
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "Formpaiban"
        Me.Text = "生成排班"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaibanDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSettemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bstemp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.bsrenyuan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsrenyuanzu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsriqi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsriqizu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsbanci, System.ComponentModel.ISupportInitialize).EndInit()
        ' Mono sorts a BindingSource only once EndInit has bound it to its table.
        Me.bsriqi.Sort = "idid"
        Me.bsbanci.Sort = "kaishimiaoxu desc,qishishijian,idid"
        CType(Me.bsbancizu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsrule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bstiaojian, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsmap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaibanDataSet1BindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Report3BindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaibanDataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cont1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
