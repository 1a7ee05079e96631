' Rebuilds the two manual schedule reports from the hand-edited grid DataGridView3, then shows
' them. It clears the report and report2 tables down to their first two columns and compacts
' paiban.mdb. It then adds one column per map entry to report and one per person to report2. Each
' date row of bsriqi is paired with the grid row at the same index, and each filled cell fills
' both reports and adds to the per-person totals and the bs_map and bs_banci count arrays. Both
' tables are then saved and bound to DataGridView1 and DataGridView2.
Partial Public Class Formpaiban

    Private Sub build_shoudong()

        Dim i2 As Integer
        Dim bs_report As BindingSource
        Dim bs_report2 As BindingSource
        Dim bshour As Single
        Dim cmd As New Data.OleDb.OleDbCommand
        Dim oledbb1 As New Data.OleDb.OleDbCommandBuilder
        Dim colname As String
        Dim ds1 As New DataSet
        Dim currow As DataRowView
        Dim renyuanrow As DataRowView
        Dim bancirow As DataRowView
        Dim riqirow As DataRowView
        Dim bancirow2 As DataRowView
        Dim maprow As DataRowView

        Dim tmapname As String
        Dim col As Integer
        Dim randial As Boolean
        Dim dtdbengine As New JRO.JetEngine
        bs_report = New BindingSource
        bs_report2 = New BindingSource
        Dim banci As String



        ' Both arrays are sized person by shift and person by map entry from the current counts,
        ' so any change to those lists must happen before this method runs.
        ReDim Module1.bs_banci(bsrenyuan.Count - 1, bsbanci.Count - 1)

        ReDim bs_map(bsrenyuan.Count - 1, bsmap.Count - 1)

        '清空计算数组

        bsrenyuan.MoveFirst()
        ' Both count arrays start at zero, because the loop over dates below only ever adds to
        ' them.
        For i1 As Integer = 0 To bsrenyuan.Count - 1
            For i2 = 0 To bsbanci.Count - 1
                Module1.bs_banci(i1, i2) = 0

            Next
            bsrenyuan.MoveNext()
        Next
        For row As Integer = 0 To bsrenyuan.Count - 1
            For col = 0 To bsmap.Count - 1
                bs_map(row, col) = 0
            Next
        Next

        '清空 表
        cmd.Connection = con
        ' With the old commands cleared, the new builder generates insert, update and delete
        ' commands from whatever SelectCommand holds when Update is called.
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        oledbb1 = New Data.OleDb.OleDbCommandBuilder(dataadapter2)
        '清空 表
        Try
            ' Remove throws when ds1 holds no such table, and the empty Catch lets the method go
            ' on.
            ds1.Tables.Remove("report")
        Catch ex As Exception
        End Try

        dataadapter2.SelectCommand.CommandText = "select * from report"
        dataadapter2.Fill(ds1, "report")
        col = ds1.Tables("report").Columns.Count
        ' Columns 0 and 1 are kept and columns 2 to the last are dropped. With 6 columns, i2 runs
        ' 1 to 4 and drops columns 2 to 5.
        For i2 = 1 To col - 2
            colname = ds1.Tables("report").Columns(i2 + 1).ColumnName
            cmd.CommandType = System.Data.CommandType.Text
            cmd.CommandText = "Alter   Table   report   drop   " + colname
            con.Open()
            cmd.ExecuteNonQuery()
            con.Close()

            Application.DoEvents()
        Next
        '清空表2
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        dataadapter2.SelectCommand.CommandText = "select * from report2"
        oledbb1 = New Data.OleDb.OleDbCommandBuilder(dataadapter2)
        '清空 表2
        Try
            ds1.Tables.Remove("report2")
        Catch ex As Exception
        End Try

        dataadapter2.Fill(ds1, "report2")
        col = ds1.Tables("report2").Columns.Count
        For i2 = 1 To col - 2
            colname = ds1.Tables("report2").Columns(i2 + 1).ColumnName
            cmd.CommandType = System.Data.CommandType.Text
            cmd.CommandText = "Alter   Table   report2   drop   " + colname
            con.Open()
            cmd.ExecuteNonQuery()
            con.Close()

            Application.DoEvents()
        Next

        cmd.Connection = con
        cmd.CommandType = System.Data.CommandType.Text

        ' Rows are deleted only after the extra columns are gone, which leaves both tables empty
        ' with their base columns.
        cmd.CommandText = "delete * from report "
        con.Open()
        cmd.ExecuteNonQuery()
        con.Close()
        cmd.CommandText = "delete * from report2 "
        con.Open()
        cmd.ExecuteNonQuery()
        con.Close()
        ' A leftover temp.mdb is deleted first, because CompactDatabase needs a target file that
        ' does not exist yet.
        If My.Computer.FileSystem.FileExists(Application.StartupPath + "\temp.mdb") Then
            My.Computer.FileSystem.DeleteFile(Application.StartupPath + "\temp.mdb")
        End If

        ' The connection is closed here, so Jet can compact paiban.mdb into temp.mdb, which then
        ' replaces the original file.
        dtdbengine.CompactDatabase(con.ConnectionString, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Application.StartupPath + "\temp.mdb")

        My.Computer.FileSystem.DeleteFile(Application.StartupPath + "\paiban.mdb")
        My.Computer.FileSystem.MoveFile(Application.StartupPath + "\temp.mdb", Application.StartupPath + "\paiban.mdb")
        '添加 列 ＝ banci

        cmd.Connection = con
        cmd.CommandType = System.Data.CommandType.Text
        bsmap.MoveFirst()
        banci = ""
        con.Open()
        randial = False
        ' One text column is added to report for each map entry, named coltemp plus the entry's
        ' idid. The fill loop and DataGridView1 look columns up by this same name.
        For i1 = 1 To bsmap.Count
            currow = bsmap.Current
            tmapname = "coltemp" & currow.Row.Item("idid")

            cmd.CommandText = "Alter   Table   report   Add   " + ( _
                     tmapname & "  ntext")
            cmd.ExecuteNonQuery()
            bsmap.MoveNext()
            Application.DoEvents()
        Next
        bsrenyuan.MoveFirst()
        ' report2 gets one coltemp column per person, keyed by the person's idid, so it holds one
        ' shift entry per person per date.
        For i1 = 1 To bsrenyuan.Count
            currow = bsrenyuan.Current
            tmapname = "coltemp" & currow.Row.Item("idid")

            cmd.CommandText = "Alter   Table   report2   Add   " + ( _
                     tmapname & "  ntext")
            cmd.ExecuteNonQuery()
            bsrenyuan.MoveNext()
            Application.DoEvents()
        Next
        ' The 休息 column collects, for each date, the names of people with no filled cell in that
        ' date's grid row.
        cmd.CommandText = "Alter   Table   report   Add   休息  ntext"
        cmd.ExecuteNonQuery()
        con.Close()


        ' A new DataSet and adapter fill picks up the new column layout. The tables filled before
        ' the columns changed would not have it.
        ds1 = New DataSet
        bs_report = New BindingSource
        bs_report2 = New BindingSource
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        oledbb1 = New Data.OleDb.OleDbCommandBuilder(dataadapter2)

        dataadapter2.SelectCommand.CommandText = "select * from report"
        dataadapter2.Fill(ds1, "report")
        dataadapter2.SelectCommand.CommandText = "select * from report2"
        dataadapter2.Fill(ds1, "report2")
        bs_report.DataSource = ds1
        bs_report2.DataSource = ds1
        bs_report.DataMember = "report"
        bs_report2.DataMember = "report2"
        bsriqi.MoveFirst()

        ' banciworktime is filled in bsbanci order, so the fill loop later indexes it by
        ' bsbanci.Position.
        Dim banciworktime() As Object = New Object(bsbanci.Count - 1) {}

        bsbanci.MoveFirst()

        For i1 = 1 To bsbanci.Count
            bancirow = bsbanci.Current
            ' For a same-day shift, hours are end minus start minus qianju, so 08:00 to 17:00 with
            ' qianju 1 gives 8.
            If Not bancirow.Row.Item("ciri") Then
                Dim dtt As TimeSpan
                dtt = CDate(bancirow.Row.Item("zhongzhishijian")) - CDate(bancirow.Row.Item("qishishijian"))
                bshour = dtt.TotalHours
                bshour -= bancirow.Row.Item("qianju")
            Else
                Dim dtt As TimeSpan
                dtt = CDate(bancirow.Row.Item("zhongzhishijian")) - CDate(bancirow.Row.Item("qishishijian"))
                ' When ciri is set the shift ends the next day and 24 is added, so 22:00 to 06:00
                ' gives -16 + 24 = 8, less qianju.
                bshour = dtt.TotalHours + 24
                bshour -= bancirow.Row.Item("qianju")
            End If

            banciworktime(i1 - 1) = bshour

            bsbanci.MoveNext()
        Next
        ' The person totals are zeroed and saved before counting, so each rebuild starts from
        ' nothing instead of adding to the last run.
        bsrenyuan.MoveFirst()
        For i2 = 1 To bsrenyuan.Count
            renyuanrow = bsrenyuan.Current
            renyuanrow.Row.Item("worktime") = 0
            renyuanrow.Row.Item("julixiangliang") = 0
            renyuanrow.Row.Item("banshukongjian") = 0
            renyuanrow.Row.Item("zhibancishu") = 0
            bsrenyuan.MoveNext()
        Next

        JibenxinxiTableAdapter.Update(PaibanDataSet.jibenxinxi)
        JibenxinxiTableAdapter.Fill(PaibanDataSet.jibenxinxi)

        ' Date i1 is taken from bsriqi and its cells from DataGridView3 row i1 - 1, so the grid
        ' rows must follow bsriqi order.
        For i1 = 1 To bsriqi.Count
            riqirow = bsriqi.Current
            bs_report2.AddNew()
            bs_report.AddNew()
            bs_report.MoveLast()
            bs_report2.MoveLast()
            bancirow = bs_report2.Current
            currow = bs_report.Current
            ' The date text follows the riqigeshi setting: date with weekday, date only, or
            ' weekday only for any other value.
            If My.Settings.riqigeshi = "日期和星期" Then
                currow.Row.Item("riqi") = CDate(riqirow.Row.Item("riqi")).ToString("yyyy-MM-dd dddd")
                bancirow.Row.Item("riqi") = CDate(riqirow.Row.Item("riqi")).ToString("yyyy-MM-dd dddd")
            Else
                If My.Settings.riqigeshi = "仅日期" Then
                    currow.Row.Item("riqi") = CDate(riqirow.Row.Item("riqi")).ToString("yyyy-MM-dd")
                    bancirow.Row.Item("riqi") = CDate(riqirow.Row.Item("riqi")).ToString("yyyy-MM-dd")
                Else
                    currow.Row.Item("riqi") = CDate(riqirow.Row.Item("riqi")).ToString("dddd")
                    bancirow.Row.Item("riqi") = CDate(riqirow.Row.Item("riqi")).ToString("dddd")
                End If
            End If
            ' rencheck copies every cell of the grid row, column 0 included, so the rest check
            ' below can tell who was scheduled.
            Dim rencheck(DataGridView3.Rows(i1 - 1).Cells.Count - 1) As String

            For Each cell As DataGridViewCell In DataGridView3.Rows(i1 - 1).Cells
                rencheck(cell.ColumnIndex) = CStr(cell.Value)

                If cell.ColumnIndex > 0 Then
                    ' Grid columns from index 1 on are named coltemp plus a shift idid, so
                    ' removing the prefix finds the shift row in bsbanci.
                    bsbanci.Position = bsbanci.Find("idid", DataGridView3.Columns(cell.ColumnIndex).Name.Replace("coltemp", ""))

                    bancirow2 = bsbanci.Current
                    ' The shift's bancimapname selects the map entry, and that entry's idid
                    ' chooses the report column and its name is the text written to report2.
                    bsmap.Position = bsmap.Find("name", bancirow2.Row.Item("bancimapname"))
                    maprow = bsmap.Current
                    banci = maprow.Row.Item("name")

                    ' Blank cells are skipped, so they add no names, counts or hours.
                    If cell.Value <> "" Then

                        ' Names are appended with a leading space, so two people in one map column
                        ' on one date read " A B".
                        currow.Row.Item("coltemp" & maprow.Row.Item("idid")) = currow.Row.Item("coltemp" & maprow.Row.Item("idid")) _
                                & " " & cell.Value.ToString.Trim
                        bsrenyuan.Position = bsrenyuan.Find("name", cell.Value)
                        renyuanrow = bsrenyuan.Current
                        ' The map name is appended with no separator, so a person with two shifts
                        ' on one date gets both names run together.
                        bancirow.Row.Item("coltemp" & renyuanrow.Row.Item("idid")) = bancirow.Row.Item("coltemp" & renyuanrow.Row.Item("idid")) _
                                & banci.Trim
                        ' Counts per person and map entry, and per person and shift; the shift is
                        ' indexed in idid order, the order Formbanshu reads the counts in.
                        bs_map(bsrenyuan.Position, bsmap.Position) += 1
                        Module1.bs_banci(bsrenyuan.Position, PaibanDataSet.banci.Rows.IndexOf(bancirow2.Row)) += 1
                        ' Hours come from banciworktime at bsbanci.Position, which the Find call
                        ' above set to the cell's shift.
                        renyuanrow.Row.Item("worktime") = renyuanrow.Row.Item("worktime") + banciworktime(bsbanci.Position)
                        renyuanrow.Row.Item("zhibancishu") = renyuanrow.Row.Item("zhibancishu") + 1


                        ' julixiangliang adds up each shift's xinshui for the person.
                        renyuanrow.Row.Item("julixiangliang") = renyuanrow.Row.Item("julixiangliang") + bancirow2.Row.Item("xinshui")
                    End If
                End If
            Next
            bsrenyuan.MoveFirst()
            For i2 = 1 To bsrenyuan.Count
                renyuanrow = bsrenyuan.Current


                randial = False
                For checkcolindex As Integer = 1 To DataGridView3.Rows(i1 - 1).Cells.Count
                    ' A person counts as working if their name equals any cell in the row.
                    If rencheck(checkcolindex - 1) = renyuanrow.Row.Item("name") Then randial = True
                Next
                ' An unscheduled person is added to that date's 休息 list, gets 休息 in their report2
                ' cell, and has banshukongjian raised by one.
                If randial = False Then
                    currow.Row.Item("休息") = currow.Row.Item("休息") & " " & renyuanrow.Row.Item("name")
                    bancirow.Row.Item("coltemp" & renyuanrow.Row.Item("idid")) = "休息"
                    renyuanrow.Row.Item("banshukongjian") = renyuanrow.Row.Item("banshukongjian") + 1

                End If

                bsrenyuan.MoveNext()
            Next
            bsriqi.MoveNext()
        Next
        ' EndEdit commits the last row added to each BindingSource, so that row goes out with the
        ' adapter updates below.
        bs_report.EndEdit()
        bs_report2.EndEdit()
        con.Open()

        dataadapter2.SelectCommand.CommandText = "select * from report"

        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        ' The builder is rebuilt after each SelectCommand change so the generated commands target
        ' that table. Reusing the report builder would write report2 rows to the wrong table.
        oledbb1 = New Data.OleDb.OleDbCommandBuilder(dataadapter2)
        dataadapter2.Update(ds1, "report")

        dataadapter2.SelectCommand.CommandText = "select * from report2"


        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        oledbb1 = New Data.OleDb.OleDbCommandBuilder(dataadapter2)
        dataadapter2.Update(ds1, "report2")
        con.Close()
        ' The person totals from the fill loop are saved and reloaded, so other views see this
        ' run's hours and counts.
        JibenxinxiTableAdapter.Update(PaibanDataSet.jibenxinxi)
        JibenxinxiTableAdapter.Fill(PaibanDataSet.jibenxinxi)

        Dim hh As BindingSource
        hh = New BindingSource
        hh.DataSource = ds1
        hh.DataMember = "report"

        ' The columns are rebuilt by hand, so the map entries appear in bsmap order with their
        ' names as headers, and 休息 comes last.
        DataGridView1.DataSource = hh
        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add("riqi", "日期")
        DataGridView1.Columns("riqi").DataPropertyName = "riqi"

        bsmap.MoveFirst()
        For i2 = 1 To bsmap.Count
            currow = bsmap.Current
            DataGridView1.Columns.Add("banci" & i2, currow.Row.Item("name"))
            tmapname = "coltemp" & currow.Row.Item("idid")
            DataGridView1.Columns("banci" & i2).DataPropertyName = tmapname
            bsmap.MoveNext()
            Application.DoEvents()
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

        ' report2 is shown one column per person, in bsrenyuan order, headed by the person's name.
        Dim hh2 As New BindingSource
        hh2.DataSource = ds1
        hh2.DataMember = "report2"
        Me.DataGridView2.DataSource = Nothing

        Me.DataGridView2.DataSource = hh2
        Me.DataGridView2.Columns.Clear()
        DataGridView2.Columns.Add("riqi", "日期")
        DataGridView2.Columns("riqi").DataPropertyName = "riqi"

        bsrenyuan.MoveFirst()
        For i2 = 1 To bsrenyuan.Count
            renyuanrow = bsrenyuan.Current

            DataGridView2.Columns.Add("renyuan" & i2, renyuanrow.Row.Item("name"))
            DataGridView2.Columns("renyuan" & i2).DataPropertyName = "coltemp" & renyuanrow.Row.Item("idid")
            bsrenyuan.MoveNext()
            Application.DoEvents()
        Next
        DataGridView2.BindingContext = New BindingContext ' Mono maps columns to fields only when it binds.

        If My.Settings.riqigeshi = "日期和星期" Then
            DataGridView2.Columns("riqi").DefaultCellStyle.Format = "yyyy-MM-dd dddd"
        Else
            If My.Settings.riqigeshi = "仅日期" Then
                DataGridView2.Columns("riqi").DefaultCellStyle.Format = "yyyy-MM-dd"
            Else
                DataGridView2.Columns("riqi").DefaultCellStyle.Format = "dddd"
            End If
        End If

        ' DataGridView1 is shown first and DataGridView2 is hidden, with RadioButton1 checked to
        ' match. The date column of each grid is frozen.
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
        Me.TabControl1.SelectedIndex = 0
        ' zidong is set to False after a manual build.
        zidong = False

    End Sub

End Class
