' Rebuilds two report tables from the manual schedule grid DataGridView3, whose rows are dates and
' whose shift columns hold person names. build_shoudong_lxb3 cuts report and report2 back to their
' first two columns, empties them and compacts the database file. It then adds one column per
' shift group to report and one column per date to report2. A single pass over the grid fills the
' by-date table report, the by-person table report2, the shared counter arrays bs_banci and
' bs_map, and the per-person totals in jibenxinxi. Last, it saves both tables and rebinds
' DataGridView1 and DataGridView2 to them.
Imports System.Data.OleDb
Imports System.Windows.Forms.Application

Partial Public Class Formpaiban

    ''' <summary>
    ''' Row k of DataGridView3 is read as the date at bsriqi position k, and each column after the
    ''' first must be named "coltemp" plus a bsbanci idid. con must be closed on entry, because the
    ''' method opens it itself.
    ''' </summary>
    Private Sub build_shoudong_lxb3()
        Dim columnCount As Integer
        Dim banciworktime() As Object
        Dim bs_rq_banci As BindingSource
        Dim bs_rq_renyuan As BindingSource
        Dim bs1 As New BindingSource
        Dim bs2 As New BindingSource
        Dim cmod As New OleDbCommand
        Dim cmodbuilder As New OleDbCommandBuilder
        Dim colname As String
        Dim ds As New DataSet
        Dim dr, dr_bs_rq_renyuan, dr1, dr2, dr3, dr4 As System.Data.DataRowView
        Dim tag2 As Boolean
        Dim jro_engine As New JRO.JetEngine
        Dim tmapname As String
        Dim rencheck() As String
        Dim temp As String = ""
        Dim temp1 As TimeSpan
        Dim worktime As Single
        ' Per-person counters, indexed by bsrenyuan position against the shift's idid order and
        ' bsmap position.
        ' They are sized fresh on every run because both lists can change length between runs.
        ReDim bs_banci(bsrenyuan.Count - 1, bsbanci.Count - 1)
        ReDim bs_map(bsrenyuan.Count - 1, bsmap.Count - 1)
        bsrenyuan.MoveFirst()
        For i = 0 To bsrenyuan.Count - 1
            For j = 0 To bsbanci.Count - 1
                bs_banci(i, j) = 0
            Next
            bsrenyuan.MoveNext()
        Next
        For i = 0 To bsrenyuan.Count - 1
            For j = 0 To bsmap.Count - 1
                bs_map(i, j) = 0
            Next
        Next

        cmod.Connection = con

        ' The adapter's commands are cleared before a new OleDbCommandBuilder is made. The builder
        ' then derives insert, update and delete from the select text now in use, not from the
        ' previous table's.
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        cmodbuilder = New System.Data.OleDb.OleDbCommandBuilder(dataadapter2)
        ' ds is a new DataSet here, so Remove throws and the error is swallowed; Fill still starts
        ' with no "report" table.
        Try
            ds.Tables.Remove("report")
        Catch ex As Exception
        End Try

        dataadapter2.SelectCommand.CommandText = "select * from report"
        dataadapter2.Fill(ds, "report")
        columnCount = ds.Tables("report").Columns.Count
        ' Columns at indices 2 through Count-1 are dropped by name, and the first two are kept.
        ' With 5 columns, i runs 1 to 3 and drops indices 2, 3 and 4. The two kept columns must
        ' include riqi, because rows are written to riqi later.
        For i = 1 To columnCount - 2
            colname = ds.Tables("report").Columns(i + 1).ColumnName
            cmod.CommandType = CommandType.Text
            cmod.CommandText = "Alter   Table   report   drop   " & colname
            con.Open()
            cmod.ExecuteNonQuery()
            con.Close()
            DoEvents()
        Next


        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        dataadapter2.SelectCommand.CommandText = "select * from report2"
        cmodbuilder = New System.Data.OleDb.OleDbCommandBuilder(dataadapter2)
        Try
            ds.Tables.Remove("report2")
        Catch ex As Exception
        End Try

        dataadapter2.Fill(ds, "report2")
        columnCount = ds.Tables("report2").Columns.Count

        For i = 1 To columnCount - 2
            colname = ds.Tables("report2").Columns(i + 1).ColumnName
            cmod.CommandType = CommandType.Text
            cmod.CommandText = "Alter   Table   report2   drop   " & colname
            con.Open()
            cmod.ExecuteNonQuery()
            con.Close()
            DoEvents()
        Next

        ' Both tables are emptied as well as narrowed, so each run writes every row from scratch.
        cmod.Connection = con
        cmod.CommandType = CommandType.Text
        cmod.CommandText = "delete * from report "
        con.Open()
        cmod.ExecuteNonQuery()
        con.Close()
        cmod.CommandText = "delete * from report2 "
        con.Open()
        cmod.ExecuteNonQuery()
        con.Close()

        ' CompactDatabase fails if the target file already exists, so any leftover temp.mdb is
        ' deleted first.
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\temp.mdb") Then
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\temp.mdb")
        End If
        ' con is closed at this point, which the compaction needs. The compacted copy replaces
        ' paiban.mdb under the same name, so con's connection string still points at the rebuilt
        ' file.
        jro_engine.CompactDatabase(con.ConnectionString, ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\temp.mdb"))
        My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\paiban.mdb")
        My.Computer.FileSystem.MoveFile(Application.StartupPath & "\temp.mdb", Application.StartupPath & "\paiban.mdb")


        cmod.Connection = con
        cmod.CommandType = CommandType.Text

        bsmap.MoveFirst()
        con.Open()
        ' report gets one ntext column per shift group in bsmap, named "coltemp" plus the group's
        ' idid. Every shift mapped to that group writes into the same column.
        For i = 1 To bsmap.Count
            dr = bsmap.Current()
            tmapname = "coltemp" & dr.Row("idid")
            cmod.CommandText = "Alter   Table   report   Add   " & tmapname & "  ntext"
            cmod.ExecuteNonQuery()

            bsmap.MoveNext()
            DoEvents()
        Next


        bsriqi.MoveFirst()
        ' report2 gets one column per date, in bsriqi order. With two kept columns in front, date
        ' n (1-based) lands at column index n+1, which the fill loop relies on.
        For i = 1 To bsriqi.Count
            dr = bsriqi.Current()
            tmapname = "coltemp" & dr.Row("idid")
            cmod.CommandText = "Alter   Table   report2   Add   " & tmapname & "  ntext"
            cmod.ExecuteNonQuery()
            bsriqi.MoveNext()
            DoEvents()
        Next

        ' The rest column is added to report only; report2 marks rest days inside its date
        ' columns.
        cmod.CommandText = "Alter   Table   report   Add   休息  ntext"
        cmod.ExecuteNonQuery()
        con.Close()


        ' A fresh DataSet is filled so that its schema includes the columns just added.
        ds = New DataSet
        bs1 = New BindingSource
        bs2 = New BindingSource
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing

        cmodbuilder = New System.Data.OleDb.OleDbCommandBuilder(dataadapter2)
        dataadapter2.SelectCommand.CommandText = "select * from report"
        dataadapter2.Fill(ds, "report")
        dataadapter2.SelectCommand.CommandText = "select * from report2"
        dataadapter2.Fill(ds, "report2")
        bs1.DataSource = ds
        bs2.DataSource = ds
        bs1.DataMember = "report"
        bs2.DataMember = "report2"
        bsriqi.MoveFirst()
        temp = ""
        ReDim banciworktime(bsbanci.Count - 1)


        bsbanci.MoveFirst()
        ' Hours are end minus start, less qianju. ciri adds 24 hours for a shift that runs past
        ' midnight. For example, 22:00 to 06:00 with ciri set gives -16 + 24 = 8, and 7.5 after a
        ' qianju of 0.5.
        For i = 1 To bsbanci.Count
            dr1 = bsbanci.Current
            If Not dr1.Row("ciri") Then
                temp1 = CDate(dr1.Row("zhongzhishijian")) - CDate(dr1.Row("qishishijian"))
                worktime = CSng(temp1.TotalHours)
                worktime = worktime - dr1.Row("qianju")
            Else
                temp1 = CDate(dr1.Row("zhongzhishijian")) - CDate(dr1.Row("qishishijian"))
                worktime = CSng(temp1.TotalHours + 24)
                worktime = worktime - dr1.Row("qianju")
            End If
            ' banciworktime(k) must match bsbanci position k, because totals below read it by
            ' bsbanci.Position.
            banciworktime(i - 1) = worktime
            bsbanci.MoveNext()
        Next


        tag2 = False

        ' All four per-person totals are zeroed and saved before they are recomputed, so results
        ' from an earlier run do not carry over.
        bsrenyuan.MoveFirst()
        For i = 1 To bsrenyuan.Count
            dr3 = bsrenyuan.Current
            dr3.Row("worktime") = 0
            dr3.Row("julixiangliang") = 0
            dr3.Row("banshukongjian") = 0
            dr3.Row("zhibancishu") = 0
            bsrenyuan.MoveNext()
        Next

        JibenxinxiTableAdapter.Update(PaibanDataSet.jibenxinxi)
        JibenxinxiTableAdapter.Fill(PaibanDataSet.jibenxinxi)
        bsrenyuan.MoveFirst()
        ' One report2 row is added per person, in bsrenyuan order, with the name stored in riqi.
        ' Row k of report2 is therefore the person at bsrenyuan position k, which bs2.Position =
        ' bsrenyuan.Position depends on.
        For i = 1 To bsrenyuan.Count
            dr3 = bsrenyuan.Current
            bs2.AddNew()
            bs2.MoveLast()
            dr_bs_rq_renyuan = bs2.Current
            dr_bs_rq_renyuan.Row("riqi") = dr3.Row("name")

            bsrenyuan.MoveNext()
        Next
        bs2.EndEdit()
        bsriqi.MoveFirst()
        For i = 1 To bsriqi.Count
            dr4 = bsriqi.Current
            bs1.AddNew()
            bs1.MoveLast()
            dr = bs1.Current
            ' riqi is stored as text in the format the setting chooses. Any value other than the
            ' two named settings stores the weekday name only.
            If My.Settings.riqigeshi = "日期和星期" Then
                dr.Row("riqi") = CDate(dr4.Row("riqi")).ToString("yyyy-MM-dd dddd")
            Else
                If My.Settings.riqigeshi = "仅日期" Then
                    dr.Row("riqi") = CDate(dr4.Row("riqi")).ToString("yyyy-MM-dd")
                Else
                    dr.Row("riqi") = CDate(dr4.Row("riqi")).ToString("dddd")
                End If
            End If
            ' rencheck keeps every cell value of this grid row, column 0 included, for the rest
            ' check below.
            ReDim rencheck(DataGridView3.Rows(i - 1).Cells.Count - 1)
            For Each dc As DataGridViewCell In DataGridView3.Rows(i - 1).Cells
                rencheck(dc.ColumnIndex) = dc.Value
                If dc.ColumnIndex > 0 Then
                    ' The column name minus "coltemp" gives the shift's idid. That shift's
                    ' bancimapname then selects the shift group and its report column.
                    bsbanci.Position = bsbanci.Find("idid", DataGridView3.Columns(dc.ColumnIndex).Name.Replace("coltemp", ""))
                    dr1 = bsbanci.Current
                    bsmap.Position = bsmap.Find("name", dr1.Row("bancimapname"))
                    dr2 = bsmap.Current
                    temp = dr2.Row("name")
                    If dc.Value <> "" Then
                        ' Several people in one group on the same date are joined with leading
                        ' spaces, for example " A B".
                        dr.Row("coltemp" & dr2.Row("idid")) = dr.Row("coltemp" & dr2.Row("idid")) & " " & dc.Value.ToString.Trim
                        bsrenyuan.Position = bsrenyuan.Find("name", dc.Value)
                        dr3 = bsrenyuan.Current
                        bs2.Position = bsrenyuan.Position
                        dr_bs_rq_renyuan = bs2.Current
                        ' Column i+1 of the person's report2 row is date i, so each shift name is
                        ' appended under that date.
                        dr_bs_rq_renyuan.Row(i + 1) = dr_bs_rq_renyuan.Row(i + 1) & " " & dr1.Row("name").ToString.Trim
                        bs_map(bsrenyuan.Position, bsmap.Position) = bs_map(bsrenyuan.Position, bsmap.Position) + 1
                        ' The second index here is the shift's row index in PaibanDataSet.banci,
                        ' while the worktime line below uses bsbanci.Position.
                        bs_banci(bsrenyuan.Position, PaibanDataSet.banci.Rows.IndexOf(dr1.Row)) += 1
                        dr3.Row("worktime") = dr3.Row("worktime") + banciworktime(bsbanci.Position)
                        dr3.Row("zhibancishu") = dr3.Row("zhibancishu") + 1
                        dr3.Row("julixiangliang") = dr3.Row("julixiangliang") + dr1.Row("xinshui")

                    End If
                End If
            Next
            ' Anyone in bsrenyuan whose name appears in no cell of this grid row is treated as
            ' resting on this date.
            bsrenyuan.MoveFirst()
            For j = 1 To bsrenyuan.Count
                dr3 = bsrenyuan.Current
                tag2 = False
                For h = 1 To DataGridView3.Rows(i - 1).Cells.Count
                    If rencheck(h - 1) = dr3.Row("name") Then
                        tag2 = True
                    End If
                Next
                If Not tag2 Then
                    dr.Row("休息") = dr.Row("休息") & " " & dr3.Row("name")
                    bs2.Position = bsrenyuan.Position
                    dr_bs_rq_renyuan = bs2.Current
                    ' The rest mark replaces whatever that person's cell for this date held.
                    dr_bs_rq_renyuan.Row(i + 1) = "休息"
                    dr3.Row("banshukongjian") = dr3.Row("banshukongjian") + 1
                End If
                bsrenyuan.MoveNext()
            Next
            bsriqi.MoveNext()
        Next
        bs1.EndEdit()
        bs2.EndEdit()
        con.Open()

        dataadapter2.SelectCommand.CommandText = "select * from report"

        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        cmodbuilder = New System.Data.OleDb.OleDbCommandBuilder(dataadapter2)
        ' Every row in ds was added in this run, so Update writes them all as inserts through the
        ' rebuilt commands.
        dataadapter2.Update(ds, "report")

        dataadapter2.SelectCommand.CommandText = "select * from report2"
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        cmodbuilder = New System.Data.OleDb.OleDbCommandBuilder(dataadapter2)
        dataadapter2.Update(ds, "report2")
        con.Close()
        ' The recalculated person totals are saved, then reloaded into PaibanDataSet.
        JibenxinxiTableAdapter.Update(PaibanDataSet.jibenxinxi)
        JibenxinxiTableAdapter.Fill(PaibanDataSet.jibenxinxi)
        bs_rq_banci = New BindingSource
        bs_rq_banci.DataSource = ds
        bs_rq_banci.DataMember = "report"
        DataGridView1.DataSource = bs_rq_banci
        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add("riqi", "日期")
        DataGridView1.Columns("riqi").DataPropertyName = "riqi"
        bsmap.MoveFirst()
        ' Each column header is the shift group's name and is bound to that group's "coltemp"
        ' column. The bsmap order set here matches the order in which the columns were added.
        For i = 1 To bsmap.Count
            dr = bsmap.Current()
            DataGridView1.Columns.Add("banci" & CStr(i), dr.Row("name"))
            tmapname = "coltemp" & dr.Row("idid")
            DataGridView1.Columns("banci" & CStr(i)).DataPropertyName = tmapname
            bsmap.MoveNext()
            DoEvents()
        Next
        DataGridView1.Columns.Add("休息", "休息")
        DataGridView1.Columns("休息").DataPropertyName = "休息"
        DataGridView1.BindingContext = New BindingContext ' Mono maps columns to fields only when it binds.

        If My.Settings.riqigeshi = "日期和星期" Then
            DataGridView1.Columns("riqi").DefaultCellStyle.Format = "yyyy-MM-dd dddd"
        Else
            If My.Settings.riqigeshi = "仅日期" Then
                DataGridView1.Columns("riqi").DefaultCellStyle.Format = "yyyy-MM-dd"
            Else
                DataGridView1.Columns("riqi").DefaultCellStyle.Format = "dddd"
            End If
        End If


        bs_rq_renyuan = New BindingSource
        bs_rq_renyuan.DataSource = (ds)
        bs_rq_renyuan.DataMember = "report2"
        DataGridView2.DataSource = Nothing
        DataGridView2.DataSource = (bs_rq_renyuan)
        DataGridView2.Columns.Clear()
        DataGridView2.Columns.Add("renyuan", "人员")
        DataGridView2.Columns("renyuan").DataPropertyName = "riqi"
        bsriqi.MoveFirst()
        For i = 1 To bsriqi.Count
            dr = bsriqi.Current()
            If My.Settings.riqigeshi = "日期和星期" Then
                DataGridView2.Columns.Add("riqi" & CStr(i), CDate(dr.Row("riqi")).ToString("yyyy-MM-dd dddd"))
            Else
                If My.Settings.riqigeshi = "仅日期" Then
                    DataGridView2.Columns.Add("riqi" & CStr(i), CDate(dr.Row("riqi")).ToString("yyyy-MM-dd"))
                Else
                    DataGridView2.Columns.Add("riqi" & CStr(i), CDate(dr.Row("riqi")).ToString("dddd"))
                End If
            End If
            ' Each date column is bound to "coltemp" plus that date's idid, the column created for
            ' it in report2.
            DataGridView2.Columns("riqi" & CStr(i)).DataPropertyName = "coltemp" & dr.Row("idid")
            bsriqi.MoveNext()
            DoEvents()
        Next
        DataGridView2.BindingContext = New BindingContext ' Mono maps columns to fields only when it binds.
        ' The by-date grid is shown first with its first column frozen. DataGridView2 stays hidden
        ' until the user switches to it.
        GroupBox1.Visible = True
        ProgressBar1.Visible = False
        DataGridView1.Visible = True
        DataGridView1.AutoResizeColumns()
        DataGridView2.Visible = False
        Button6.Visible = True
        Button7.Visible = True
        Label1.Text = ""
        RadioButton1.Checked = True
        DataGridView1.Columns(0).Frozen = True
        DataGridView2.Columns(0).Frozen = True

        TabControl1.SelectedIndex = 0
        zidong = False
    End Sub


End Class
