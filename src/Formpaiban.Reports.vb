' Builds two duty-schedule reports in the Access file paiban.mdb and shows them in grids. lxb1
' gives one row per date with a column per shift listing the people on it, plus a rest column.
' lxb2 gives one row per date with a column per person listing that person's shifts. Each first
' cuts its report table back to its first two columns, empties it and compacts the database
' through temp.mdb, then adds columns from the current bsbanci or bsrenyuan rows. It then walks
' bsriqi date by date, queries zhibandibiao for every cell, saves through a fresh command builder
' and rebuilds the grid columns, leaving the shared binding sources moved past their last row.
Partial Public Class Formpaiban

    '排班表----------开始

    Private Sub lxb1()  '按班次横向排
        ' Regenerates the table report: each shift in bsbanci gets an ntext column named after the
        ' shift, and 休息 collects people who have an entry for that date not marked shifouzhiban
        ' '1'.
        Dim comtemp As New OleDb.OleDbCommand
        Dim dataadtemp As New OleDb.OleDbDataAdapter
        Dim countbanci As Integer
        Dim bsrenyuantemp As New BindingSource
        Dim strtemp As String
        Dim ds As DataSet
        Dim ds2 As DataSet
        Dim drv As DataRowView
        Dim drv2 As DataRowView
        Dim drv3 As DataRowView
        Dim drv4 As DataRowView
        Dim i, j, i1 As Integer
        Dim jetEngine As New JRO.JetEngine
        Dim bsriqitemp As BindingSource
        ds = New DataSet

        ' From here on, a failing statement stops this routine and its message is shown, so no
        ' step runs on a broken table (paiban.mdb is not replaced after a failed compaction).
        On Error GoTo baocuo
        ' 删除以前所有表资料
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        Dim cbd As New OleDb.OleDbCommandBuilder(dataadapter2)
        ' This fill only serves to read the table's current column names before they are dropped.
        dataadapter2.Fill(ds, "report")
        countbanci = ds.Tables("report").Columns.Count
        ' Columns 0 and 1 are kept and every later one is dropped, e.g. with 5 columns i runs 1 to
        ' 3 and drops indexes 2, 3 and 4; riqi must be among the kept two, since it is written
        ' below and never re-added.
        For i = 1 To countbanci - 2
            strtemp = ds.Tables("report").Columns.Item(i + 1).ColumnName
            comtemp.Connection = con
            comtemp.CommandType = CommandType.Text
            ' Each ALTER opens and closes con by itself, so the connection is closed again before
            ' the database file is compacted and replaced.
            comtemp.CommandText = "Alter   Table   report   drop   " & strtemp
            con.Open()
            comtemp.ExecuteNonQuery()
            con.Close()
            Application.DoEvents()
        Next
        comtemp.Connection = con
        comtemp.CommandType = CommandType.Text
        comtemp.CommandText = "delete * from report  "
        con.Open()
        comtemp.ExecuteNonQuery()
        con.Close()
        ' CompactDatabase will not write over an existing destination, so a temp.mdb left from an
        ' earlier run is sent to the recycle bin first.
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\temp.mdb") = True Then
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\temp.mdb", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
        End If
        ' 用JRO的Compact重新整理
        jetEngine.CompactDatabase(con.ConnectionString, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Application.StartupPath + "\temp.mdb")
        ' The compacted copy takes the place of paiban.mdb; this needs con closed, which every
        ' step above ensures.
        My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\paiban.mdb", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
        My.Computer.FileSystem.MoveFile(Application.StartupPath & "\temp.mdb", Application.StartupPath & "\paiban.mdb")
        ' 添加列
        comtemp.Connection = con
        comtemp.CommandType = CommandType.Text
        bsbanci.MoveFirst()
        ' bsbanci is walked by moving its position from the first row; a shift name is used
        ' verbatim as the column name, so two shifts with the same name make the second ALTER fail
        ' and jump to baocuo.
        For i = 1 To bsbanci.Count
            drv = bsbanci.Current
            comtemp.CommandText = "Alter   Table   report   Add   " & drv.Row("name") & "  ntext"
            con.Open()
            comtemp.ExecuteNonQuery()
            con.Close()
            bsbanci.MoveNext()
            Application.DoEvents()
        Next
        ' 添加一休息列
        comtemp.CommandText = "Alter   Table   report   Add   休息  ntext"
        con.Open()
        comtemp.ExecuteNonQuery()
        con.Close()
        ' 添值
        ds = New DataSet
        bsriqitemp = New BindingSource
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        Dim cb As New OleDb.OleDbCommandBuilder(dataadapter2)
        dataadapter2.Fill(ds, "report")
        bsriqitemp.DataSource = ds
        bsriqitemp.DataMember = "report"
        bsriqi.MoveFirst()
        For i = 1 To bsriqi.Count
            drv2 = bsriqi.Current
            ' AddNew followed by MoveLast makes Current the new row, which collects this date's
            ' text until EndEdit.
            bsriqitemp.AddNew()
            bsriqitemp.MoveLast()
            drv = bsriqitemp.Current
            ' Any riqigeshi value other than the two named ones falls through to the weekday name
            ' alone.
            If My.Settings.riqigeshi = "日期和星期" Then
                drv.Row("riqi") = Format(drv2.Row("riqi"), "yyyy-MM-dd dddd")
            Else
                If My.Settings.riqigeshi = "仅日期" Then
                    drv.Row("riqi") = Format(drv2.Row("riqi"), "yyyy-MM-dd")
                Else
                    drv.Row("riqi") = Format(drv2.Row("riqi"), "dddd")
                End If
            End If
            bsbanci.MoveFirst()
            For j = 1 To bsbanci.Count
                drv3 = bsbanci.Current
                dataadtemp = New OleDb.OleDbDataAdapter
                comtemp.CommandType = CommandType.Text
                comtemp.Connection = con
                ' One query per date and shift: the join supplies the person's name from
                ' jibenxinxi, and the date is written as a Jet #yyyy-MM-dd# literal.
                comtemp.CommandText = "select * from zhibandibiao,jibenxinxi where zhibandibiao.xingmingidid = jibenxinxi.idid and  shifouzhiban = '1' and riqi = #" + Format(drv2.Row("riqi"), "yyyy-MM-dd") + "# and banciidid = " & drv3.Row("idid")
                dataadtemp.SelectCommand = comtemp
                ds2 = New DataSet
                bsrenyuantemp = New BindingSource
                Application.DoEvents()
                dataadtemp.Fill(ds2, "zhibandibiao")
                bsrenyuantemp.DataSource = ds2
                bsrenyuantemp.DataMember = "zhibandibiao"
                bsrenyuantemp.MoveFirst()
                For i1 = 1 To bsrenyuantemp.Count
                    drv4 = bsrenyuantemp.Current
                    ' Names are appended after two spaces, so a shift worked by A and B reads "  A
                    ' B".
                    drv.Row(drv3.Row("name")) = drv.Row(drv3.Row("name")) & "  " & drv4.Row("name")
                    bsrenyuantemp.MoveNext()
                Next
                bsbanci.MoveNext()
            Next
            Application.DoEvents()
            dataadtemp = New OleDb.OleDbDataAdapter
            comtemp.CommandType = CommandType.Text
            comtemp.Connection = con
            ' People whose entries for this date are not marked on duty go to 休息; grouping by
            ' person lists each of them once even with several such entries.
            comtemp.CommandText = "select xingmingidid, jibenxinxi.name from zhibandibiao,jibenxinxi where zhibandibiao.xingmingidid = jibenxinxi.idid and  not shifouzhiban = '1' and riqi = #" + Format(drv2.Row("riqi"), "yyyy-MM-dd") + "# group by xingmingidid, jibenxinxi.name"
            dataadtemp.SelectCommand = comtemp
            ds2 = New DataSet
            bsrenyuantemp = New BindingSource
            Application.DoEvents()
            dataadtemp.Fill(ds2, "zhibandibiao")
            bsrenyuantemp.DataSource = ds2
            bsrenyuantemp.DataMember = "zhibandibiao"
            bsrenyuantemp.MoveFirst()
            For i1 = 1 To bsrenyuantemp.Count
                drv4 = bsrenyuantemp.Current
                drv.Row("休息") = drv.Row("休息") & "  " & drv4.Row("name")
                bsrenyuantemp.MoveNext()
            Next
            bsriqi.MoveNext()
        Next
        ' The commands are cleared again so the builder regenerates them for the filled table
        ' before Update writes the new rows.
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        Dim cbb As New OleDb.OleDbCommandBuilder(dataadapter2)
        ' EndEdit commits the last added row; without it that date would be missing from the rows
        ' Update inserts.
        bsriqitemp.EndEdit()
        dataadapter2.Update(ds, "report")
        DataGridView1.DataSource = ds
        DataGridView1.DataMember = "report"
        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add("riqi", "日期")
        DataGridView1.Columns.Item("riqi").DataPropertyName = "riqi"
        bsbanci.MoveFirst()
        For i = 1 To bsbanci.Count
            drv = bsbanci.Current
            DataGridView1.Columns.Add("banci" & i, drv.Row("name"))
            DataGridView1.Columns.Item("banci" & i).DataPropertyName = drv.Row("name")
            bsbanci.MoveNext()
            Application.DoEvents()
        Next
        If My.Settings.riqigeshi = "日期和星期" Then
            DataGridView1.Columns.Item("riqi").DefaultCellStyle.Format = "yyyy-MM-dd dddd"
        Else
            If My.Settings.riqigeshi = "仅日期" Then
                DataGridView1.Columns.Item("riqi").DefaultCellStyle.Format = "yyyy-MM-dd"
            Else
                DataGridView1.Columns.Item("riqi").DefaultCellStyle.Format = "dddd"
            End If
        End If
        Exit Sub
baocuo:
        ' Any failure after On Error lands here; the message is shown and the rest of the rebuild
        ' is skipped.
        MsgBox(Err.Description)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Rebuilds and shows the per-shift report.
        lxb1()
    End Sub


    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Hides both report grids and the progress bar until a report is built again.
        DataGridView1.Visible = False
        DataGridView2.Visible = False
        ProgressBar1.Visible = False
        Del1.DeleteQuery()
    End Sub


    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Switches the view from the per-shift grid to the per-person grid.
        DataGridView2.Visible = True
        DataGridView1.Visible = False
    End Sub

    Private Sub lxb2()  '按人员横向排
        ' Regenerates the table report2 with one column per person in bsrenyuan, each cell listing
        ' that person's shift-map names for the date, or 休息 when none.
        Dim comtemp As New OleDb.OleDbCommand
        Dim dataadtemp As New OleDb.OleDbDataAdapter
        Dim countbanci As Integer
        Dim bsrenyuantemp As New BindingSource
        Dim comtemp2 As New OleDb.OleDbCommand
        Dim strtemp As String
        Dim ds As DataSet
        Dim ds2 As DataSet
        Dim drv As DataRowView
        Dim drv2 As DataRowView
        Dim drv3 As DataRowView
        Dim drv4 As DataRowView
        Dim i, j, i1 As Integer
        Dim jetEngine As New JRO.JetEngine
        Dim bsriqitemp As BindingSource
        Dim colname As String

        ' This report uses its own adapter with an explicit select on report2 instead of
        ' dataadapter2.
        ds = New DataSet
        Dim da As New OleDb.OleDbDataAdapter
        da.InsertCommand = Nothing
        da.UpdateCommand = Nothing
        da.DeleteCommand = Nothing
        comtemp2.CommandType = CommandType.Text
        comtemp2.CommandText = "select * from report2"
        comtemp2.Connection = con
        da.SelectCommand = comtemp2
        Dim cbd As New OleDb.OleDbCommandBuilder(da)
        da.Fill(ds, "report2")
        countbanci = ds.Tables("report2").Columns.Count
        ' Same rule as lxb1: the first two columns survive and every later one is dropped.
        For i = 1 To countbanci - 2
            strtemp = ds.Tables("report2").Columns.Item(i + 1).ColumnName
            comtemp.Connection = con
            comtemp.CommandType = CommandType.Text
            comtemp.CommandText = "Alter   Table   report2   drop   " & strtemp
            con.Open()
            comtemp.ExecuteNonQuery()
            con.Close()
            Application.DoEvents()
        Next
        comtemp.Connection = con
        comtemp.CommandType = CommandType.Text
        comtemp.CommandText = "delete * from report2  "
        con.Open()
        comtemp.ExecuteNonQuery()
        con.Close()
        If My.Computer.FileSystem.FileExists(Application.StartupPath + "\temp.mdb") = True Then
            ' Unlike lxb1, the leftover temp.mdb and the old paiban.mdb are deleted outright
            ' rather than sent to the recycle bin.
            My.Computer.FileSystem.DeleteFile(Application.StartupPath + "\temp.mdb")
        End If
        ' 用JRO的Compact重新整理
        jetEngine.CompactDatabase(con.ConnectionString, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Application.StartupPath + "\temp.mdb")
        My.Computer.FileSystem.DeleteFile(Application.StartupPath + "\paiban.mdb")
        My.Computer.FileSystem.MoveFile(Application.StartupPath + "\temp.mdb", Application.StartupPath + "\paiban.mdb")
        comtemp.Connection = con
        comtemp.CommandType = CommandType.Text
        bsrenyuan.MoveFirst()
        For i = 1 To bsrenyuan.Count
            drv = bsrenyuan.Current()
            ' Columns are named from the person's idid, e.g. idid 7 gives coltemp7, so display
            ' names never become column names; the grid shows the name as header instead.
            strtemp = "coltemp" & drv.Row("idid")
            comtemp.CommandText = "Alter   Table   report2   Add   " + strtemp + " ntext"
            con.Open()
            comtemp.ExecuteNonQuery()
            con.Close()
            bsrenyuan.MoveNext()
        Next
        ds = New DataSet
        bsriqitemp = New BindingSource
        da.InsertCommand = Nothing
        da.UpdateCommand = Nothing
        da.DeleteCommand = Nothing
        cbd = New OleDb.OleDbCommandBuilder(da)
        da.Fill(ds, "report2")
        bsriqitemp.DataSource = ds
        bsriqitemp.DataMember = "report2"
        bsriqi.MoveFirst()
        For i = 1 To bsriqi.Count
            drv2 = bsriqi.Current()
            bsriqitemp.AddNew()
            bsriqitemp.MoveLast()
            drv = bsriqitemp.Current()
            If My.Settings.riqigeshi = "日期和星期" Then
                drv.Row("riqi") = Format(drv2.Row("riqi"), "yyyy-MM-dd dddd")
            Else
                If My.Settings.riqigeshi = "仅日期" Then
                    drv.Row("riqi") = Format(drv2.Row("riqi"), "yyyy-MM-dd")
                Else
                    drv.Row("riqi") = Format(drv2.Row("riqi"), "dddd")
                End If
            End If
            Application.DoEvents()
            bsrenyuan.MoveFirst()
            For j = 1 To bsrenyuan.Count
                drv3 = bsrenyuan.Current
                dataadtemp = New OleDb.OleDbDataAdapter
                comtemp.CommandType = CommandType.Text
                comtemp.Connection = con
                ' Joining banci and bancimap turns the person's duty rows for this date into
                ' shift-map names.
                comtemp.CommandText = "select * from zhibandibiao,jibenxinxi,banci,bancimap where banci.bancimapname = bancimap.name and zhibandibiao.banciidid = banci.idid and zhibandibiao.xingmingidid = jibenxinxi.idid and  shifouzhiban = '1' and riqi = #" + Format(drv2.Row("riqi"), "yyyy-MM-dd") + "# and xingmingidid = " & drv3.Row("idid")
                dataadtemp.SelectCommand = comtemp

                ds2 = New DataSet
                bsrenyuantemp = New BindingSource
                dataadtemp.Fill(ds2, "zhibandibiao")
                bsrenyuantemp.DataSource = ds2
                bsrenyuantemp.DataMember = "zhibandibiao"
                bsrenyuantemp.MoveFirst()
                colname = "coltemp" & drv3.Row("idid")
                ' With no duty rows the cell gets 休息 with the same two-space lead that appended
                ' entries carry.
                If bsrenyuantemp.Count = 0 Then
                    drv.Row(colname) = "  休息"
                End If
                For i1 = 1 To bsrenyuantemp.Count
                    drv4 = bsrenyuantemp.Current
                    ' Each shift-map name is appended after two spaces, e.g. two duties give "  X
                    ' Y".
                    drv.Row(colname) = drv.Row(colname) & "  " & drv4.Row("bancimap.name")
                    bsrenyuantemp.MoveNext()
                    Application.DoEvents()
                Next

                bsrenyuan.MoveNext()
            Next

            bsriqi.MoveNext()
        Next
        da.InsertCommand = Nothing
        da.UpdateCommand = Nothing
        da.DeleteCommand = Nothing
        ' As in lxb1, the cleared commands are regenerated for the rebuilt report2 schema before
        ' Update saves the rows.
        cbd = New OleDb.OleDbCommandBuilder(da)
        bsriqitemp.EndEdit()
        bsrenyuan.EndEdit()
        da.Update(ds, "report2")
        DataGridView2.DataSource = ds
        DataGridView2.DataMember = "report2"

        DataGridView2.Columns.Clear()
        DataGridView2.Columns.Add("riqi", "日期")
        DataGridView2.Columns.Item("riqi").DataPropertyName = "riqi"
        bsrenyuan.MoveFirst()
        ' Each person's column is headed with the display name but bound to the matching coltemp
        ' column, e.g. renyuan1 shows coltemp7.
        For i = 1 To bsrenyuan.Count
            drv = bsrenyuan.Current
            DataGridView2.Columns.Add("renyuan" & i, drv.Row("name"))
            colname = "coltemp" & drv.Row("idid")
            DataGridView2.Columns.Item("renyuan" & i).DataPropertyName = colname
            bsrenyuan.MoveNext()
            Application.DoEvents()
        Next
        DataGridView2.BindingContext = New BindingContext ' Mono maps columns to fields only when it binds.
        If My.Settings.riqigeshi = "日期和星期" Then
            DataGridView2.Columns.Item("riqi").DefaultCellStyle.Format = "yyyy-MM-dd dddd"
        Else
            If My.Settings.riqigeshi = "仅日期" Then
                DataGridView2.Columns.Item("riqi").DefaultCellStyle.Format = "yyyy-MM-dd"
            Else
                DataGridView2.Columns.Item("riqi").DefaultCellStyle.Format = "dddd"
            End If
        End If
    End Sub

End Class
