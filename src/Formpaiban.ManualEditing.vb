' Handles manual editing of the schedule grid DataGridView3 and moves its contents to and from
' database tables. A single ComboBox1 is laid over the clicked cell, and its text is written back
' when the cell is left. save_caogao stores the whole grid as one record per date in table caogao.
' loadcaogao puts it back only when the record count and the first and last dates match bsriqi.
' build_zidong rebuilds tables report4 and report5 for the bsriqi dates from tables report and
' report2, and grid row i-1 stands for the i-th bsriqi date throughout, which is why column
' sorting is turned off.
Imports System.Data.OleDb
Partial Public Class Formpaiban

    ''' <summary>
    ''' Rebuilds report4 and report5 in a fixed order: read column counts, drop every column after
    ''' the first two, delete rows in the date range, compact the file, add one ntext column per
    ''' bsmap (report4) or bsrenyuan (report5) entry, then append one row per date filled from
    ''' report and report2. The columns must exist again before the second Fill, since the copy
    ''' addresses them by name.
    ''' </summary>
    Private Sub build_zidong()
        Dim no As Integer
        Dim report4_colnum As Integer, report5_colnum As Integer
        Dim i As Integer
        Dim bs1 As BindingSource, bs2 As BindingSource, bs3 As BindingSource, bs4 As BindingSource
        Dim comm As New OleDbCommand, tempstr As String
        Dim combui As New OleDbCommandBuilder
        Dim paibanda As New DataSet
        Dim row11, row22, row33, row44, row5, row6 As DataRowView
        Dim jro_engine As New JRO.JetEngine
        bs1 = New BindingSource
        bs2 = New BindingSource
        Dim j As Integer
        Dim endday, startday As String

        ' The command builder derives insert, update and delete from the adapter's current select
        ' text, so the old commands are cleared and a new builder is made each time that text
        ' changes; the same pattern repeats below.
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        combui = New OleDbCommandBuilder(dataadapter2)

        ' paibanda is a fresh DataSet, so Remove finds no table and throws; the empty Catch lets
        ' the step pass either way.
        Try
            paibanda.Tables.Remove("report4")
        Catch ex As Exception
        End Try

        dataadapter2.SelectCommand.CommandText = "select * from report4"
        dataadapter2.Fill(paibanda, "report4")
        ' The count is taken before any column is dropped and fixes how many the loop below
        ' removes.
        report4_colnum = paibanda.Tables("report4").Columns.Count

        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing

        dataadapter2.SelectCommand.CommandText = "select * from report5"
        combui = New OleDbCommandBuilder(dataadapter2)

        Try
            paibanda.Tables.Remove("report5")
        Catch ex As Exception
        End Try

        dataadapter2.Fill(paibanda, "report5")
        report5_colnum = paibanda.Tables("report5").Columns.Count

        'comm删掉整理一次后额外的列，因为只整理后两周，假如怕上周两周日期不同，会报错，所以先删除它们。
        comm.Connection = con
        ' i runs from 1 to count-2 and drops Columns(i+1), so indexes 2 through count-1 go and the
        ' first two columns stay; e.g. 6 columns drop indexes 2 to 5. Names come from the filled
        ' DataTable, which the ALTER does not change.
        For i = 1 To report5_colnum - 2
            tempstr = paibanda.Tables("report5").Columns(i + 1).ColumnName
            comm.CommandType = CommandType.Text
            comm.CommandText = "Alter   Table   report5   drop   " & tempstr
            con.Open()
            comm.ExecuteNonQuery()
            con.Close()
            Application.DoEvents()
        Next
        For i = 1 To report4_colnum - 2
            tempstr = paibanda.Tables("report4").Columns(i + 1).ColumnName
            comm.CommandType = CommandType.Text
            comm.CommandText = "Alter   Table   report4   drop   " & tempstr
            con.Open()
            comm.ExecuteNonQuery()
            con.Close()
            Application.DoEvents()
        Next

        ' The first and last bsriqi rows are taken as the range ends, formatted with the weekday
        ' name, the same text written into riqi further down.
        bsriqi.MoveFirst()
        row33 = bsriqi.Current
        startday = CDate(row33.Row("riqi")).ToString("yyyy-MM-dd dddd")

        bsriqi.MoveLast()
        row33 = bsriqi.Current
        endday = CDate(row33.Row("riqi")).ToString("yyyy-MM-dd dddd")
        '先删除报表的整理后的那2周，上周可能不是两周，
        comm.Connection = con
        comm.CommandType = CommandType.Text
        ' OleDb binds ? markers by position, not by name, so endday must be added before startday
        ' to pair with riqi <= ? and riqi >= ?. riqi is compared as text; the yyyy-MM-dd prefix
        ' makes text order follow date order. One parameter list serves both DELETEs and is
        ' cleared only after the second.
        comm.CommandText = "delete * from report4 where riqi <=  ? and riqi >= ?"
        comm.Parameters.Clear()
        comm.Parameters.AddWithValue("@endday", endday)
        comm.Parameters.AddWithValue("@startday", startday)
        con.Open()
        comm.ExecuteNonQuery()
        con.Close()
        comm.CommandText = "delete * from report5 where riqi <=  ? and riqi >= ?"
        con.Open()
        comm.ExecuteNonQuery()
        con.Close()
        comm.Parameters.Clear()

        ' Compacting writes a new file, so a leftover temp.mdb is removed first; con was closed
        ' after the deletes. The compacted copy then takes the name paiban.mdb.
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\temp.mdb") Then
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\temp.mdb", FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
        End If
        jro_engine.CompactDatabase(con.ConnectionString, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\temp.mdb")
        My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\paiban.mdb", FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
        My.Computer.FileSystem.MoveFile(Application.StartupPath & "\temp.mdb", Application.StartupPath & "\paiban.mdb")

        comm.Connection = con
        comm.CommandType = CommandType.Text
        bsmap.MoveFirst()
        tempstr = ""

        ' The connection stays open across both column loops and the 休息 column. Names are coltemp
        ' plus the idid of each bsmap row (report4) or bsrenyuan row (report5), e.g. idid 7 gives
        ' coltemp7.
        con.Open()
        For j = 1 To bsmap.Count
            row11 = bsmap.Current
            tempstr = "coltemp" & row11.Row("idid")
            comm.CommandText = "Alter   Table   report4   Add   " & tempstr & "  ntext"
            comm.ExecuteNonQuery()
            bsmap.MoveNext()
            Application.DoEvents()
        Next


        bsrenyuan.MoveFirst()

        For j = 1 To bsrenyuan.Count
            row11 = bsrenyuan.Current
            tempstr = "coltemp" & row11.Row("idid")
            comm.CommandText = "Alter   Table   report5   Add   " & tempstr & "  ntext"
            comm.ExecuteNonQuery()
            bsrenyuan.MoveNext()
            Application.DoEvents()
        Next
        comm.CommandText = "Alter   Table   report4   Add   休息  ntext"
        comm.ExecuteNonQuery()
        con.Close()

        ' A new DataSet replaces the one holding the schema from before the drops, so all four
        ' tables are read with their current columns.
        paibanda = New DataSet
        bs1 = New BindingSource
        bs2 = New BindingSource


        dataadapter2.SelectCommand.CommandText = "select * from report4"
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        combui = New OleDbCommandBuilder(dataadapter2)
        dataadapter2.Fill(paibanda, "report4")

        dataadapter2.SelectCommand.CommandText = "select * from report5"
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        combui = New OleDbCommandBuilder(dataadapter2)
        dataadapter2.Fill(paibanda, "report5")

        dataadapter2.SelectCommand.CommandText = "select * from report"
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        combui = New OleDbCommandBuilder(dataadapter2)
        dataadapter2.Fill(paibanda, "report")

        dataadapter2.SelectCommand.CommandText = "select * from report2"
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        combui = New OleDbCommandBuilder(dataadapter2)
        dataadapter2.Fill(paibanda, "report2")


        bs3 = New BindingSource
        bs4 = New BindingSource

        bs3.DataSource = paibanda
        bs4.DataSource = paibanda
        bs1.DataSource = paibanda
        bs2.DataSource = paibanda

        bs1.DataMember = "report4"
        bs2.DataMember = "report5"
        bs3.DataMember = "report"
        bs4.DataMember = "report2"

        ' Each date adds one new row to both report4 and report5; MoveLast makes Current the row
        ' just added so its riqi and coltemp fields can be set.
        bsriqi.MoveFirst()
        For no = 1 To bsriqi.Count

            row5 = bsriqi.Current

            bs2.AddNew()
            bs1.AddNew()
            bs1.MoveLast()
            bs2.MoveLast()
            row22 = bs2.Current
            row11 = bs1.Current
            row11.Row("riqi") = CDate(row5.Row("riqi")).ToString("yyyy-MM-dd dddd")
            row22.Row("riqi") = CDate(row5.Row("riqi")).ToString("yyyy-MM-dd dddd")


            '获得匹配的行
            bs3.Position = bs3.Find("riqi", CDate(row5.Row("riqi")).ToString("yyyy-MM-dd dddd"))
            ' Find matches riqi by the same formatted text, so report and report2 must hold dates
            ' as yyyy-MM-dd dddd for a row to be found.
            bs4.Position = bs4.Find("riqi", CDate(row5.Row("riqi")).ToString("yyyy-MM-dd dddd"))

            row33 = bs3.Current
            row44 = bs4.Current

            ' Every bsmap id is copied by column name from the matching report row, so report
            ' needs a coltemp column for each id; bsrenyuan does the same from report2 into
            ' report5.
            bsmap.MoveFirst()
            For i = 1 To bsmap.Count
                row6 = bsmap.Current
                row11.Row.Item("coltemp" & row6.Row("idid")) = row33.Row.Item("coltemp" & row6.Row("idid"))
                bsmap.MoveNext()
            Next

            row11.Row.Item("休息") = row33.Row.Item("休息")


            bsrenyuan.MoveFirst()
            For i = 1 To bsrenyuan.Count
                row6 = bsrenyuan.Current
                row22.Row.Item("coltemp" & row6.Row("idid")) = row44.Row.Item("coltemp" & row6.Row("idid"))
                bsrenyuan.MoveNext()
            Next
            bsriqi.MoveNext()
        Next


        ' EndEdit commits the last added rows before Update; each table gets a builder made from
        ' its own select text, so the generated INSERTs target that table.
        bs1.EndEdit()
        bs2.EndEdit()
        con.Open()
        dataadapter2.SelectCommand.CommandText = "select * from report4"
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        combui = New OleDbCommandBuilder(dataadapter2)
        dataadapter2.Update(paibanda, "report4")
        dataadapter2.SelectCommand.CommandText = "select * from report5"
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing
        combui = New OleDbCommandBuilder(dataadapter2)
        dataadapter2.Update(paibanda, "report5")

        con.Close()
    End Sub

    Private Sub DataGridView3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView3.CellContentClick

    End Sub

    ''' <summary>
    ''' Writes the combo's text into the cell being left, using e's row and column. It returns early
    ''' while the grid is being cleared, for DimGray cells, and when the combo is hidden, so a cell
    ''' that was never opened keeps its value.
    ''' </summary>
    Private Sub DataGridView3_CellLeave(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView3.CellLeave
        '写结果

        If datagridview3_clearing = True Then Exit Sub
        If Me.DataGridView3.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Color.DimGray Then Exit Sub
        If Me.DataGridView3.Controls("combobox1").Visible = False Then Exit Sub
        Me.DataGridView3.Controls("combobox1").Visible = False
        Me.DataGridView3.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Me.ComboBox1.Text


    End Sub

    Private Sub DataGridView3_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView3.CellMouseClick

        ' The header row (-1), column 0 and DimGray cells never get the combo.
        If e.RowIndex = -1 Or e.ColumnIndex = 0 Then Exit Sub
        If Me.DataGridView3.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Color.DimGray Then Exit Sub

        Try


            Dim rr As Rectangle


            Me.DataGridView3.Controls("combobox1").Visible = True
            ' With cutOverflow True the rectangle covers only the visible part of the cell, so a
            ' partly scrolled cell gets a smaller combo.
            rr = Me.DataGridView3.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
            Me.DataGridView3.Controls("combobox1").Size = New Size(rr.Width, rr.Height)
            Me.DataGridView3.Controls("combobox1").Location = New Point(rr.X, rr.Y)
            ' An empty cell leaves the combo holding the text of the last pick, which leaving the
            ' cell then writes in. A cell whose Value is Nothing makes ToString throw; the empty
            ' Catch leaves the combo shown with its old text.
            If Me.DataGridView3.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = "" Then

            Else
                Me.ComboBox1.Text = Me.DataGridView3.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

            End If


        Catch ex As Exception
        End Try
    End Sub

    Private Sub DataGridView3_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGridView3.Scroll
        ' The combo sits at fixed coordinates, so it is hidden on scroll; once hidden, the next
        ' CellLeave returns early and the pending pick is not written.
        Me.DataGridView3.Controls("combobox1").Visible = False

    End Sub

    ''' <summary>
    ''' The grid is saved as a draft before one of two result builders runs, picked by the
    ''' zongzuobiao setting; zidong is cleared before either.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Me.ProgressBar2.Visible = True
        Me.Label7.Text = "正在整理最后结果报表，请稍候。"
        Application.DoEvents()
        save_caogao()
        zidong = False


        If My.Settings.zongzuobiao = "日期" Then
            build_shoudong()
        Else
            build_shoudong_lxb3()
        End If

        Me.ProgressBar2.Visible = False
        Me.Label7.Text = ""


    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
    End Sub


    ''' <summary>
    ''' Stores the grid in caogao after table_rebulid: one nvarchar(50) column per renshu unit of
    ''' each bsbanci row is added, then each grid row is written as one record.
    ''' </summary>
    Private Sub save_caogao()
        ' Under Mono the grid raises no CellLeave when a button takes the focus: a pick still open in
        ' ComboBox1 is written into its cell first.
        If ComboBox1.Visible Then DataGridView3_CellLeave("", New DataGridViewCellEventArgs(DataGridView3.CurrentCell.ColumnIndex, DataGridView3.CurrentCell.RowIndex))
        Try
            Dim comm As New OleDbCommand
            comm.Connection = conn
            table_rebulid("caogao", "riqi")

            bsbanci.MoveFirst()

            Dim row1, row2 As DataRowView
            conn.Open()
            ' Columns are named col<i>_<j>, where i is the position of the bsbanci row and j runs
            ' to its renshu; e.g. renshu 2 then 3 gives col1_1, col1_2, col2_1, col2_2, col2_3. A
            ' renshu of 0 adds no columns for that row.
            For i = 1 To bsbanci.Count
                row1 = bsbanci.Current
                For j = 1 To row1.Row("renshu")
                    comm.CommandText = "alter table caogao add col" & i & "_" & j & "  nvarchar(50)"
                    comm.ExecuteNonQuery()
                Next
                bsbanci.MoveNext()
                Application.DoEvents()
            Next

            conn.Close()
            Dim dapter As New OleDbDataAdapter
            Dim bs As BindingSource
            Dim comb As OleDbCommandBuilder
            dapter.SelectCommand = New OleDbCommand
            dapter.SelectCommand.Connection = conn

            dapter.SelectCommand.CommandText = "select * from caogao"

            comb = New OleDbCommandBuilder(dapter)
            Dim dataset2 As New DataSet
            bs = New BindingSource

            dapter.Fill(dataset2, "caogao")

            bs.DataSource = dataset2
            bs.DataMember = "caogao"
            ' Grid row i-1 goes into record i, and grid cell j-1 into record column j, so caogao
            ' column 0 is not filled from the grid. The grid needs at least bsriqi.Count rows and
            ' caogao at least one column more than the grid, or the index throws and the Catch
            ' reports it.
            bsriqi.MoveFirst()
            For i = 1 To bsriqi.Count

                bs.AddNew()
                bs.MoveLast()
                row2 = bs.Current
                For j = 1 To Me.DataGridView3.Columns.Count
                    row2.Row(j) = Me.DataGridView3.Rows(i - 1).Cells(j - 1).Value
                Next
                bsriqi.MoveNext()
            Next
            bs.EndEdit()
            dapter.Update(dataset2, "caogao")

        Catch ex As Exception
            ' A failed step leaves no draft saved: the connection is closed and the user told.
            conn.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub Button9_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' The draft is stored before report4 and report5 are rebuilt.
        save_caogao()
        build_zidong()
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Me.ProgressBar2.Visible = True
        Me.Label7.Text = "正在构建空表，请稍候。"
        Application.DoEvents()
        creat_shoudong()

        Me.ProgressBar2.Visible = False
        Me.Label7.Text = ""

        ' Saving and loading pair grid rows with bsriqi dates by position, so a sorted grid would
        ' store values under the wrong dates.
        For Each col As DataGridViewColumn In DataGridView3.Columns

            col.SortMode = DataGridViewColumnSortMode.NotSortable

        Next

    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click

        Me.ProgressBar2.Visible = True
        Me.Label7.Text = "正在调出草稿，请稍候。"
        Application.DoEvents()
        loaddata()
        Me.ProgressBar2.Visible = False
        Me.Label7.Text = ""
        For Each col As DataGridViewColumn In DataGridView3.Columns

            col.SortMode = DataGridViewColumnSortMode.NotSortable

        Next

    End Sub

    ''' <summary>
    ''' Dates here are yyyy-MM-dd without weekday, the form loadcaogao compares against caogao
    ''' column 1. Any exception, e.g. an empty bsriqi leaving Current as Nothing, is swallowed and
    ''' nothing is loaded.
    ''' </summary>
    Private Sub loaddata()
        Try
            bsriqi.MoveFirst()
            Dim startday, endday As String
            Dim row1 As DataRowView
            row1 = bsriqi.Current
            startday = CDate(row1.Row("riqi")).ToString("yyyy-MM-dd")

            bsriqi.MoveLast()
            row1 = bsriqi.Current
            endday = CDate(row1.Row("riqi")).ToString("yyyy-MM-dd")
            ' When getrowcount("caogao") is 0, the grid is not rebuilt and no draft is loaded.
            If getrowcount("caogao") = 0 Then Exit Sub
            ' The grid is rebuilt first so it has cells to receive the draft; if loadcaogao then
            ' rejects the draft, the grid stays as creat_shoudong built it.
            creat_shoudong()
            loadcaogao(startday, endday)

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Loads caogao only when it has one record per bsriqi date and the first and last records'
    ''' column 1 equal startday and endday. Column 1 holds grid column 0 as save_caogao wrote it, so
    ''' the check passes only when that column held the date as yyyy-MM-dd text.
    ''' </summary>
    Sub loadcaogao(ByVal startday As String, ByVal endday As String)
        If getrowcount("caogao") <> bsriqi.Count Then
            MsgBox("草稿存储日期与现有日期不符,无法载入。", MsgBoxStyle.Information, "载入草稿")
            Exit Sub
        End If

        Dim comm As New OleDbCommand
        Dim dapter As New OleDbDataAdapter
        Dim dataset2 As New DataSet
        Dim bs As New BindingSource
        Dim row1 As DataRowView
        conn.Open()
        comm.Connection = conn
        comm.CommandText = "select * from caogao"
        dapter.SelectCommand = comm
        Dim endtime As String, starttime As String

        ' A failed Fill is swallowed; bs then has no rows and Current is Nothing, so reading row1
        ' below throws to the caller's Catch.
        Try
            dapter.Fill(dataset2, "cols")
            bs.DataSource = dataset2
            bs.DataMember = "cols"
        Catch ex As Exception
        End Try

        conn.Close()
        bs.MoveFirst()
        row1 = bs.Current
        starttime = row1.Row(1)
        bs.MoveLast()
        row1 = bs.Current
        endtime = row1.Row(1)
        If starttime = startday And endday = endtime Then

        Else
            MsgBox("草稿存储日期与现有日期不符,无法载入。", MsgBoxStyle.Information, "载入草稿")
            Exit Sub
        End If
        ' Record column j goes back into grid cell j-1, the reverse of save_caogao; DBNull fields
        ' are skipped, so those cells keep what creat_shoudong put there.
        bs.MoveFirst()
        For i = 1 To bs.Count
            For j = 1 To Me.DataGridView3.Columns.Count
                row1 = bs.Current
                If row1.Row(j) Is DBNull.Value Then
                Else
                    Me.DataGridView3.Rows(i - 1).Cells(j - 1).Value = row1.Row(j)
                End If
            Next
            bs.MoveNext()
        Next

    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        save_caogao()


    End Sub

    Private Sub cont1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cont1.Opening
    End Sub

    ''' <summary>
    ''' Clearing the combo text makes the next CellLeave, while the combo is shown, write an empty
    ''' value into the open cell.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Me.ComboBox1.Text = ""
    End Sub
End Class
