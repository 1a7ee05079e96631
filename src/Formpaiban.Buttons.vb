' Builds and exports duty-roster tables. It rebuilds the Jet tables report and report2 with one
' ntext column per shift-map entry or per date, fills report2 with each person's shifts per day,
' lays out the manual scheduling grid DataGridView3, and exports the selected view to an Excel
' sheet. Both rebuild routines follow the same sequence: drop every column after the first two,
' delete all rows, compact paiban.mdb through JRO into temp.mdb and swap it in, then add fresh
' coltemp columns named from idid values. They share the connection con, opened and closed around
' each command, and the binding sources bsriqi, bsrenyuan, bsmap and bsbanci, whose cursors serve
' as loop counters and are left at the end. Button7_Click reads the coltemp columns that lxb3 or
' reportcreat created.
Imports System.Data.OleDb

Partial Public Class Formpaiban

    ''' <summary>
    ''' Rebuilds report2 as a person-by-date table and saves it. Each bsrenyuan person gets one row,
    ''' with the person's name in the riqi column. Each bsriqi date gets one coltemp column holding
    ''' that day's shift names or a rest marker. DataGridView2 is then bound to the result.
    ''' </summary>
    Private Sub lxb3()
        Dim cmd2 As New OleDbCommand
        Dim cmd3 As New OleDbCommand
        Dim adapter1 As OleDbDataAdapter
        Dim builder As OleDbCommandBuilder
        Dim s As String
        Dim ds As DataSet
        Dim sdr As DataRowView
        Dim sdr_temp As DataRowView
        Dim i2 As Integer
        Dim i3 As Integer
        Dim engine As New JRO.JetEngine
        Dim bs As BindingSource
        Dim adap As OleDbDataAdapter
        ds = New DataSet
        Dim zc As DataRowView
        Dim ds_temp As DataSet
        Dim bs_temp As BindingSource
        adapter1 = New OleDbDataAdapter
        adapter1.InsertCommand = Nothing
        adapter1.UpdateCommand = Nothing
        adapter1.DeleteCommand = Nothing

        cmd2.CommandType = CommandType.Text
        cmd2.CommandText = "select * from report2"
        cmd2.Connection = con
        adapter1.SelectCommand = cmd2
        ' The builder is attached to adapter1 so that later Update calls get insert commands
        ' derived from select * from report2.
        builder = New OleDbCommandBuilder(adapter1)
        adapter1.Fill(ds, "report2")
        Dim i1 As Integer
        ' This first Fill is only used to read the current column names.
        i1 = ds.Tables("report2").Columns.Count
        ' Column indices 2 to Count-1 are dropped, so the first two columns survive; with 6
        ' columns, i2 runs 1 to 4 and drops indices 2 to 5.
        For i2 = 1 To i1 - 2
            s = ds.Tables("report2").Columns(i2 + 1).ColumnName
            cmd3.Connection = con
            cmd3.CommandType = CommandType.Text
            cmd3.CommandText = "Alter   Table   report2   drop   " & s
            con.Open()
            cmd3.ExecuteNonQuery()
            con.Close()
            Application.DoEvents()
        Next i2
        cmd3.Connection = con
        cmd3.CommandType = CommandType.Text
        ' Rows are removed before compaction so the compacted copy holds an empty report2.
        cmd3.CommandText = "delete * from report2  "
        con.Open()
        cmd3.ExecuteNonQuery()
        con.Close()
        ' CompactDatabase raises an error if the destination file already exists, so any leftover
        ' temp.mdb is removed first.
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\temp.mdb") Then
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\temp.mdb")
        End If
        ' con was closed after every statement above, so the source file is not held open while it
        ' is compacted.
        engine.CompactDatabase(con.ConnectionString, "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Application.StartupPath & "\temp.mdb")
        ' The compacted copy takes the name paiban.mdb, so con's connection string still points at
        ' the current database.
        My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\paiban.mdb")
        My.Computer.FileSystem.MoveFile(Application.StartupPath & "\temp.mdb", Application.StartupPath & "\paiban.mdb")

        cmd3.Connection = con
        cmd3.CommandType = CommandType.Text
        bsriqi.MoveFirst()
        ' One ntext column is added per date, named coltemp plus the date row's idid; bsriqi is
        ' stepped as the loop cursor.
        For i2 = 1 To bsriqi.Count
            sdr_temp = bsriqi.Current
            s = "coltemp" & sdr_temp.Row("idid")

            cmd3.CommandText = "Alter   Table   report2   Add   " & s & " ntext"
            con.Open()
            cmd3.ExecuteNonQuery()
            con.Close()

            bsriqi.MoveNext()
        Next i2
        ds = New DataSet
        bs = New BindingSource
        ' The generated commands are cleared and a new builder is attached, so update statements
        ' come from the altered column set.
        adapter1.InsertCommand = Nothing
        adapter1.UpdateCommand = Nothing
        adapter1.DeleteCommand = Nothing

        builder = New OleDbCommandBuilder(adapter1)
        ' The refill picks up the new coltemp columns and an empty row set.
        adapter1.Fill(ds, "report2")
        bs.DataSource = ds
        bs.DataMember = "report2"

        bsrenyuan.MoveFirst()
        For i2 = 1 To bsrenyuan.Count
            sdr_temp = bsrenyuan.Current
            ' AddNew appends a row; MoveLast and Current give the DataRowView that the inner loop
            ' fills.
            bs.AddNew()
            bs.MoveLast()
            sdr = bs.Current
            sdr.Row("riqi") = sdr_temp.Row("name")
            Application.DoEvents()
            bsriqi.MoveFirst()
            For i3 = 1 To bsriqi.Count
                zc = bsriqi.Current
                adap = New OleDbDataAdapter
                cmd3.CommandType = CommandType.Text
                cmd3.Connection = con
                ' Only records with shifouzhiban = '1' for this date and person count. The date is
                ' embedded as a Jet #yyyy-MM-dd# literal, and the person's idid is passed as the
                ' positional ? parameter.
                cmd3.CommandText = "select * from zhibandibiao,jibenxinxi,banci,bancimap where banci.bancimapname = bancimap.name and zhibandibiao.banciidid = banci.idid and zhibandibiao.xingmingidid = jibenxinxi.idid and  shifouzhiban = '1' and riqi = #" & Format(zc.Row("riqi"), "yyyy-MM-dd") & "# " + "and xingmingidid = ?"
                cmd3.Parameters.Clear()
                cmd3.Parameters.AddWithValue("?", sdr_temp.Row("idid"))
                adap.SelectCommand = cmd3
                ' Each query fills a new DataSet, so results from earlier dates or persons do not
                ' accumulate.
                ds_temp = New DataSet
                bs_temp = New BindingSource
                adap.Fill(ds_temp, "zhibandibiao")
                bs_temp.DataSource = ds_temp
                bs_temp.DataMember = "zhibandibiao"
                bs_temp.MoveFirst()
                ' The target column is read from the date row before zc is reused below for result
                ' rows; the bsriqi cursor itself is unaffected.
                s = "coltemp" & zc.Row("idid")
                If bs_temp.Count = 0 Then
                    sdr.Row(s) = "  休息"
                End If
                For i1 = 1 To bs_temp.Count
                    zc = bs_temp.Current
                    ' Each matching shift-map name is appended after two spaces, so shifts A and B
                    ' on one day give a cell ending in "  A  B".
                    sdr.Row(s) = sdr.Row(s) & "  " & zc.Row("bancimap.name")
                    bs_temp.MoveNext()
                    Application.DoEvents()
                Next i1
                bsriqi.MoveNext()
            Next i3
            bsrenyuan.MoveNext()
        Next i2

        adapter1.InsertCommand = Nothing
        adapter1.UpdateCommand = Nothing
        adapter1.DeleteCommand = Nothing
        builder = New OleDbCommandBuilder(adapter1)
        ' Pending edits on the last added row are committed before Update writes all new rows to
        ' report2.
        bs.EndEdit()
        bsrenyuan.EndEdit()
        adapter1.Update(ds, "report2")
        DataGridView2.DataSource = ds
        DataGridView2.DataMember = "report2"
        DataGridView2.Columns.Clear()
        DataGridView2.Columns.Add("riqi", "人员")
        DataGridView2.Columns("riqi").DataPropertyName = "riqi"
        bsriqi.MoveFirst()
        For i2 = 1 To bsriqi.Count
            sdr = bsriqi.Current
            ' My.Settings.riqigeshi picks the header format: date with weekday name, date only, or
            ' otherwise weekday name alone (dddd).
            If My.Settings.riqigeshi = "日期和星期" Then
                DataGridView2.Columns.Add("riqi" & i2, Format(sdr.Row("riqi"), "yyyy-MM-dd dddd"))
            ElseIf My.Settings.riqigeshi = "仅日期" Then
                DataGridView2.Columns.Add("riqi" & i2, Format(sdr.Row("riqi"), "yyyy-MM-dd"))
            Else
                DataGridView2.Columns.Add("riqi" & i2, Format(sdr.Row("riqi"), "dddd"))
            End If
            s = "coltemp" & sdr.Row("idid")
            DataGridView2.Columns("riqi" & i2).DataPropertyName = s
            bsriqi.MoveNext()
            Application.DoEvents()
        Next i2
        DataGridView2.BindingContext = New BindingContext ' Mono maps columns to fields only when it binds.


    End Sub

    ''' <summary>
    ''' Runs the full initialization: builds the manual grid with creat_shoudong, hides both result
    ''' grids and the related buttons, calls sum, then resets the view. Button8 stays disabled
    ''' meanwhile so the work cannot be started twice.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Label1.Text = "正在初始化排班任务，请稍等。"

        Button8.Enabled = False
        ' DoEvents lets the label and the disabled button repaint before the long work starts.
        Application.DoEvents()
        zidong = True
        creat_shoudong()
        DataGridView1.Visible = False
        DataGridView2.Visible = False
        ProgressBar1.Visible = False
        Button6.Visible = False
        Button7.Visible = False
        sum()
        Label1.Text = ""
        ' Checking RadioButton1 lets RadioButton1_CheckedChanged select the DataGridView1 view
        ' when the state changes.
        RadioButton1.Checked = True
        ' Freezing column 0 keeps the first column visible during horizontal scrolling; both grids
        ' must already have at least one column here.
        DataGridView1.Columns(0).Frozen = True
        DataGridView2.Columns(0).Frozen = True
        ' DataGridView3 columns are made unsortable, so clicking a header cannot reorder the date
        ' rows.
        For Each col As DataGridViewColumn In DataGridView3.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Button8.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows exactly one of the two result grids and fits its column widths to the contents.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            DataGridView1.Visible = True
            DataGridView2.Visible = False
            DataGridView1.AutoResizeColumns()
        Else
            DataGridView1.Visible = False
            DataGridView2.Visible = True
            DataGridView2.AutoResizeColumns()
        End If
    End Sub

    ''' <summary>
    ''' Exports the selected view to Sheet1 of a new Excel 8.0 workbook through a Jet SELECT ...
    ''' INTO, aliasing each coltemp column to a readable header.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim cmd1 As New OleDbCommand
        Dim sdr As DataRowView
        Dim i As Integer
        Dim s As String
        Dim s1 As String
        Dim s2 As String
        Dim sqlText As String

        ' Unless macode is one of the listed values, a trial build (shiyong True) stops here with
        ' a message.
        If macode = "3221340161NS082344681111111" Or macode = "3221340161" Or macode = "1262481938..CN13740664003R.6NVHZ1X" Then

        Else
            If shiyong = True Then
                MsgBox("抱歉，试用版不能使用该功能，请注册。")
                Exit Sub
            End If
        End If
        cmd1.CommandType = CommandType.Text
        If sf2.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        ' An existing file is deleted first so that SELECT INTO writes into a fresh workbook.
        If My.Computer.FileSystem.FileExists(sf2.FileName) Then
            My.Computer.FileSystem.DeleteFile(sf2.FileName)
        End If
        If RadioButton1.Checked Then
            bsmap.MoveFirst()
            s1 = ""
            s2 = ""
            For i = 1 To bsmap.Count
                sdr = bsmap.Current
                s = "coltemp" & sdr.Row("idid")
                ' Each bsmap entry contributes ", coltempN as [name]"; for example, idid 3 with
                ' name X adds ", coltemp3 as [X]". The 休息 column is then appended unaliased.
                s1 = s1 & ", " & s & " as [" & sdr.Row("name") & "]"
                bsmap.MoveNext()
            Next i
            s1 = s1 & ",休息"
            cmd1.CommandText = "SELECT   riqi as  日期" & s1 & " INTO   [Excel 8.0;DATABASE=" + sf2.FileName + "].[Sheet1] FROM report"
        Else
            ' Otherwise report2 is exported, and My.Settings.zongzuobiao decides whether columns
            ' are named per person from bsrenyuan or per date from bsriqi.
            If My.Settings.zongzuobiao = "日期" Then
                bsrenyuan.MoveFirst()
                s1 = ""
                s2 = ""
                For i = 1 To bsrenyuan.Count
                    sdr = bsrenyuan.Current
                    s = "coltemp" & sdr.Row("idid")
                    s1 = s1 & ", " & s & " as [" & sdr.Row("name") & "]"
                    bsrenyuan.MoveNext()
                Next i
                cmd1.CommandText = "SELECT   riqi as  日期" & s1 & " INTO   [Excel 8.0;DATABASE=" + sf2.FileName + "].[Sheet1] FROM report2"
            Else
                bsriqi.MoveFirst()
                s1 = ""
                s2 = ""
                For i = 1 To bsriqi.Count
                    sdr = bsriqi.Current
                    s = "coltemp" & sdr.Row("idid")
                    ' Date headers use the same three riqigeshi formats as DataGridView2 in lxb3.
                    If My.Settings.riqigeshi = "日期和星期" Then
                        s1 = s1 & ", " & s & " as [" & Format(sdr.Row("riqi"), "yyyy-MM-dd dddd") & "]"
                    ElseIf My.Settings.riqigeshi = "仅日期" Then
                        s1 = s1 & ", " & s & " as [" & Format(sdr.Row("riqi"), "yyyy-MM-dd") & "]"
                    Else
                        s1 = s1 & ", " & s & " as [" & Format(sdr.Row("riqi"), "dddd") & "]"
                    End If
                    bsriqi.MoveNext()
                Next i
                cmd1.CommandText = "SELECT   riqi as  人员" & s1 & " INTO   [Excel 8.0;DATABASE=" + sf2.FileName + "].[Sheet1] FROM report2"
            End If
        End If

        cmd1.Connection = con
        con.Open()
        cmd1.ExecuteNonQuery()
        con.Close()
    End Sub

    ''' <summary>
    ''' Recomputes the row heights of both result grids to fit their content.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DataGridView1.AutoResizeRows()
        DataGridView2.AutoResizeRows()
    End Sub

    Private Sub Button6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Formworktime.ShowDialog()
    End Sub

    ''' <summary>
    ''' Rebuilds report with one ntext column per bsmap entry plus a 休息 column, using the same drop,
    ''' delete, compact and swap sequence as lxb3. It then binds DataGridView3 to the table with one
    ''' blank row and lays two child controls over the first cell.
    ''' </summary>
    Private Sub reportcreat()

        Dim engine As New JRO.JetEngine
        Dim bdr As OleDbCommandBuilder
        Dim ds As DataSet
        Dim cmd As OleDbCommand
        Dim bs As BindingSource
        Dim sdr As DataRowView
        Dim s As String
        Dim i1 As Integer
        Dim i2 As Integer
        bdr = New OleDbCommandBuilder
        ds = New DataSet
        cmd = New OleDbCommand
        bs = New BindingSource

        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        bdr = New OleDbCommandBuilder(dataadapter2)
        ' Only the column names of this fill are used, to decide which columns to drop.
        dataadapter2.Fill(ds, "report")

        i1 = ds.Tables("report").Columns.Count
        ' As in lxb3, the first two columns are kept and all later ones are dropped.
        For i2 = 1 To i1 - 2
            s = ds.Tables("report").Columns(i2 + 1).ColumnName
            cmd.Connection = con
            cmd.CommandType = CommandType.Text
            cmd.CommandText = "Alter   Table   report   drop   " & s
            con.Open()
            cmd.ExecuteNonQuery()
            con.Close()
            Application.DoEvents()
        Next i2

        cmd.Connection = con
        cmd.CommandType = CommandType.Text
        cmd.CommandText = "delete * from report  "
        con.Open()
        cmd.ExecuteNonQuery()
        con.Close()

        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\temp.mdb") Then
            ' Here the leftover temp.mdb goes to the recycle bin, showing only error dialogs;
            ' CompactDatabase needs the destination absent.
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\temp.mdb", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
        End If

        engine.CompactDatabase(con.ConnectionString, "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Application.StartupPath & "\temp.mdb")
        My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\paiban.mdb", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
        My.Computer.FileSystem.MoveFile(Application.StartupPath & "\temp.mdb", Application.StartupPath & "\paiban.mdb")

        cmd.Connection = con
        cmd.CommandType = CommandType.Text
        bsmap.MoveFirst()
        For i1 = 1 To bsmap.Count
            sdr = bsmap.Current
            s = "coltemp" & sdr.Row("idid")
            cmd.CommandText = "Alter   Table   report   Add   " & s & "  ntext"
            con.Open()
            cmd.ExecuteNonQuery()
            con.Close()
            bsmap.MoveNext()
            Application.DoEvents()
        Next i1
        ' The rest column is added after all map columns, so it ends up last.
        cmd.CommandText = "Alter   Table   report   Add   " & "休息" & "  ntext"
        con.Open()
        cmd.ExecuteNonQuery()
        con.Close()

        ds = New DataSet
        bs = New BindingSource

        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        bdr = New OleDbCommandBuilder(dataadapter2)
        dataadapter2.Fill(ds, "report")
        bs.DataSource = ds
        bs.DataMember = "report"

        DataGridView3.DataSource = bs
        ' One blank row is added so the grid shows an editable line under the new headers.
        bs.AddNew()
        bsmap.MoveFirst()
        For i2 = 1 To bsmap.Count
            sdr = bsmap.Current
            ' Columns 0 and 1 are the two kept columns, so map entries land on indices 2 to Count
            ' + 1 in bsmap order, the order in which they were added.
            DataGridView3.Columns(i2 + 1).HeaderText = sdr.Row("name")
            bsmap.MoveNext()
            Application.DoEvents()
        Next i2
        ' After column 0 is removed, the former column 1 comes first and receives the 日期 header.
        DataGridView3.Columns.Remove(DataGridView3.Columns(0))
        DataGridView3.Columns(0).HeaderText = "日期"

        ' Refreshing first lets the cell rectangle reflect the rebuilt columns.
        DataGridView3.Refresh()
        Dim rect As Rectangle = DataGridView3.GetCellDisplayRectangle(0, 0, True)

        ' Controls(2) and Controls(3) sit side by side over cell (0,0), each half its width. The
        ' Double division is rounded on conversion: width 101 at X 10 gives width 50 for both,
        ' with the second placed at X 60.
        DataGridView3.Controls(2).Size = New Size(rect.Width / 2, rect.Height)
        DataGridView3.Controls(2).Location = New Point(rect.X, rect.Y)

        DataGridView3.Controls(3).Size = New Size(rect.Width / 2, rect.Height)
        DataGridView3.Controls(3).Location = New Point(rect.X + rect.Width / 2, rect.Y)

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        reportcreat()
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        creat_shoudong()

    End Sub

    ''' <summary>
    ''' Lays out DataGridView3 unbound for manual scheduling. It has a date column, then each
    ''' bsbanci shift repeated renshu times, and one row per bsriqi date. A shift cell is greyed
    ''' when no shift with that header name applies to the date.
    ''' </summary>
    Private Sub creat_shoudong()

        Dim engine As New JRO.JetEngine
        Dim ds As DataSet
        Dim cmd As OleDbCommand
        Dim adap As OleDbDataAdapter
        Dim bs2 As BindingSource
        Dim ds_map As DataSet
        Dim sdr_1 As DataRowView
        Dim sdr As DataRowView
        Dim mbs As Integer
        Dim mds As Integer
        Dim s As String
        Dim i1 As Integer
        Dim i4 As Integer
        Dim date1 As Date
        Dim dayOfWeekValue As DayOfWeek
        Dim dgc As DataGridViewCell
        ds = New DataSet
        cmd = New OleDbCommand
        ds_map = New DataSet
        adap = New OleDbDataAdapter
        bs2 = New BindingSource


        ' datagridview3_clearing is True only while the data source is detached and the columns
        ' are cleared.
        datagridview3_clearing = True
        ' reportcreat may have bound the grid, and rows cannot be added to a bound grid.
        DataGridView3.DataSource = Nothing
        DataGridView3.Columns.Clear()
        datagridview3_clearing = False
        DataGridView3.Columns.Add("riqi", "日期")
        bsbanci.MoveFirst()
        For i1 = 1 To bsbanci.Count
            sdr_1 = bsbanci.Current
            s = "coltemp" & sdr_1.Row("idid")
            ' renshu sets how many columns a shift gets, and all of them share the name coltemp
            ' plus idid and the shift name as header. For example, renshu 3 gives three identical
            ' headers, and renshu 0 gives none.
            For i4 = 1 To sdr_1.Row("renshu")
                DataGridView3.Columns.Add("coltemp" & sdr_1.Row("idid"), sdr_1.Row("name"))
            Next i4
            bsbanci.MoveNext()
            Application.DoEvents()
        Next i1

        cmd.Connection = con
        adap.SelectCommand = cmd
        ' con stays open across every Fill in the loop and is closed once at the end.
        con.Open()

        bsriqi.MoveFirst()
        For i1 = 1 To bsriqi.Count
            DataGridView3.Rows.Add()
            sdr_1 = bsriqi.Current

            date1 = sdr_1.Row("riqi")
            dayOfWeekValue = date1.DayOfWeek()

            ' Weekend rows are tinted so they stand out.
            If dayOfWeekValue = DayOfWeek.Saturday Or dayOfWeekValue = DayOfWeek.Sunday Then
                DataGridView3.Rows(DataGridView3.RowCount - 1).DefaultCellStyle.BackColor = Color.MistyRose
            End If
            ' Rows(i1 - 1) is the row just added; this relies on the grid having no rows before
            ' the loop.
            DataGridView3.Rows(i1 - 1).Cells(0).Value = date1.ToString("yyyy-MM-dd")

            For Each dgc In DataGridView3.Rows(i1 - 1).Cells
                If dgc.ColumnIndex > 0 Then
                    ' Without date groups, a shift applies if the date exists in riqileixing and
                    ' banci has a row named like the column header. The header text is the only
                    ' link from the cell back to its shift.
                    If bsriqizu.Count = 0 Then
                        cmd.CommandText = "select * from banci,riqileixing where  format(riqileixing.riqi,'yyyy-MM-dd') = ? and banci.name = ? "
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("?", date1.ToString("yyyy-MM-dd"))
                        cmd.Parameters.AddWithValue("?", DataGridView3.Columns(dgc.ColumnIndex).HeaderText)

                        ' The table is cleared before each Fill, because Fill would otherwise
                        ' append rows and inflate the count.
                        ds.Tables.Clear()
                        adap.Fill(ds, "search")
                        bs2 = New BindingSource
                        bs2.DataSource = ds
                        bs2.DataMember = "search"
                        mbs = bs2.Count
                    Else
                        ' With date groups defined, mds counts shifts whose fenbu names a riqizu
                        ' group whose baohanriqi contains this date wrapped in @ signs.
                        cmd.CommandText = "select * from banci,riqileixing,riqizu where  format(riqileixing.riqi,'yyyy-MM-dd') = ? and instr(riqizu.baohanriqi ,'@' &  format(riqileixing.riqi,'yyyy-MM-dd') & '@') and banci.fenbu = riqizu.riqizumingcheng and banci.name = ? "
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("?", date1.ToString("yyyy-MM-dd"))
                        cmd.Parameters.AddWithValue("?", DataGridView3.Columns(dgc.ColumnIndex).HeaderText)

                        ds.Tables.Clear()
                        adap.Fill(ds, "search")
                        bs2 = New BindingSource
                        bs2.DataSource = ds
                        bs2.DataMember = "search"
                        mds = bs2.Count


                        ' A second count adds shifts marked for all dates, whatever the groups
                        ' say.
                        cmd.CommandText = "select * from banci,riqileixing where  format(riqileixing.riqi,'yyyy-MM-dd') = ? and  banci.fenbu= '@所有日期@' and banci.name = ? "
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("?", date1.ToString("yyyy-MM-dd"))
                        cmd.Parameters.AddWithValue("?", DataGridView3.Columns(dgc.ColumnIndex).HeaderText)

                        ds.Tables.Clear()
                        adap.Fill(ds, "search")
                        bs2 = New BindingSource
                        bs2.DataSource = ds
                        bs2.DataMember = "search"
                        mbs = bs2.Count

                        ' A cell counts as available when either count is nonzero; mds 0 and mbs 1
                        ' give 1, so the cell stays ungreyed.
                        mbs = mds + mbs
                    End If
                    If mbs = 0 Then
                        dgc.Style.BackColor = Color.DimGray
                    End If
                End If
            Next

            bsriqi.MoveNext()

        Next i1
        con.Close()
    End Sub
End Class
