' Shows two per-person report grids and exports the grid picked by the radio buttons to an Excel
' sheet, and the way both steps work depends on zidong. When zidong is False, Load adds one
' integer column to report6 for each bsbanci row and one to report7 for each bsmap row. It then
' appends a row per bsperson entry, fills the cells from bs_banci and bs_map through the grids,
' and writes the rows back with Update. When zidong is True, Load instead reads lxbs and lxbsmap
' joined to jibenxinxi and builds the grid columns by hand from each row's idid. Button2 rebuilds
' the same column lists as a Jet SELECT INTO, so it relies on those tables and columns existing;
' all commands share the connection con.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class Formbanshu

    ''' <summary>
    ''' Used only by the ALTER statements in the manual branch of Load; the automatic branch
    ''' declares its own local cmd.
    ''' </summary>
    Public cmd As New System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Serves both report6 and report7 by swapping in a new SelectCommand, so any command builder
    ''' only follows the select it was built after.
    ''' </summary>
    Public adapter1 As New System.Data.OleDb.OleDbDataAdapter
    Public bsreport6 As New BindingSource
    Public bsreport7 As New BindingSource
    ' Each opening starts from a new window: the closed one would keep the other mode's grid
    ' columns and data member.
    Private Sub Formbanshu_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub
    Private Sub Formbanshu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.RiqileixingTableAdapter.Fill(Me.PaibanDataSet.riqileixing)
        Me.JibenxinxiTableAdapter.Fill(Me.PaibanDataSet.jibenxinxi)
        '如果排班模式是自动，对报表的处理不同
        If Not zidong Then
            '重组数据表中的列
            Me.BancimapTableAdapter.Fill(Me.PaibanDataSet.bancimap)
            Me.BanciTableAdapter.Fill(Me.PaibanDataSet.banci)
            Dim bsreport6 As New BindingSource
            Dim bsreport7 As New BindingSource
            ' One DataSet holds both report tables, and each binding source picks its table by
            ' DataMember.
            Dim dataset As DataSet
            table_rebulid("report6", "人员")
            table_rebulid("report7", "人员")
            cmd.Connection = con
            bsbanci.MoveFirst()
            con.Open()
            Try
                ' Walks bsbanci from first to last by Current and MoveNext; the count-driven loop
                ' keeps MoveNext from running past the last row.
                For i As Integer = 1 To bsbanci.Count
                    Dim dr As DataRowView
                    dr = bsbanci.Current
                    ' The column is named after the row's name in brackets. If a column of that
                    ' name already exists, ExecuteNonQuery throws, Finally closes con, and the
                    ' exception leaves Load.
                    cmd.CommandText = "Alter   Table   report6   Add   [" & dr.Row("name") & "] integer default 0"
                    '   增加字段
                    cmd.ExecuteNonQuery()
                    bsbanci.MoveNext()
                Next
                bsmap.MoveFirst()
                For j As Integer = 1 To bsmap.Count
                    Dim dr As DataRowView
                    dr = bsmap.Current
                    ' report7 gets the same treatment from bsmap, so its columns follow bsmap
                    ' order just as report6's follow bsbanci order.
                    cmd.CommandText = "Alter   Table   report7   Add   [" & dr.Row("name") & "] integer default 0"
                    '   增加字段
                    cmd.ExecuteNonQuery()
                    bsmap.MoveNext()
                Next
            Finally
                ' The connection is closed again here, also when an ALTER fails. Fill and Update
                ' open and close a closed connection themselves.
                con.Close()
            End Try

            dataset = New DataSet
            adapter1.SelectCommand = New OleDbCommand
            adapter1.SelectCommand.CommandText = "select * from report6"
            adapter1.SelectCommand.Connection = con
            ' The builder is made before Fill so that the later Update can generate INSERT
            ' commands from "select * from report6".
            Dim cb As New OleDbCommandBuilder(adapter1)
            adapter1.Fill(dataset, "report6")
            bsreport6.DataSource = dataset
            bsreport6.DataMember = "report6"
            ' Clearing DataSource first makes the grid drop its earlier binding and take the
            ' columns just added by the ALTERs.
            DataGridView1.DataSource = Nothing
            DataGridView1.DataSource = bsreport6
            adapter1.SelectCommand = New OleDbCommand
            adapter1.SelectCommand.CommandText = "select * from report7"
            adapter1.SelectCommand.Connection = con
            Dim cb2 As New OleDbCommandBuilder(adapter1)
            adapter1.Fill(dataset, "report7")
            bsreport7.DataSource = dataset
            bsreport7.DataMember = "report7"
            DataGridView2.DataSource = Nothing
            DataGridView2.DataSource = bsreport7


            '先写人员名字
            bsperson.MoveFirst()
            For k As Integer = 1 To bsperson.Count
                Dim dr As DataRowView
                Dim dr2, dr3 As DataRowView
                dr = bsperson.Current
                ' AddNew appends a row, MoveLast keeps it current, and EndEdit commits it, so it
                ' counts as an added row for the Update calls below.
                bsreport6.AddNew()
                bsreport6.MoveLast()
                dr2 = bsreport6.Current
                dr2.Row("人员") = dr.Row("name")
                bsreport6.EndEdit()


                ' report7 gets a row in the same position for the same person, so row k-1 in both
                ' grids belongs to the k-th bsperson entry.
                bsreport7.AddNew()
                bsreport7.MoveLast()
                dr3 = bsreport7.Current
                dr3.Row("人员") = dr.Row("name")
                bsperson.MoveNext()
                bsreport7.EndEdit()

            Next
            '给班次数字赋值
            bsperson.MoveFirst()
            ' Values are written through bound grid cells, so each one lands in the DataTable row
            ' behind that cell. Row l-1 is matched with the l-th person only because the rows
            ' above were appended in bsperson order.
            For l As Integer = 1 To bsperson.Count '按行循环
                Dim dr As DataRowView
                dr = bsperson.Current


                For m As Integer = 1 To bsbanci.Count   '按列循环
                    ' The shift columns start at cell index 2, after two leading columns. Example:
                    ' m = 1 writes bs_banci(l-1, 0) into cell 2, the first column added by the
                    ' ALTER loop.
                    DataGridView1.Rows(l - 1).Cells(m + 1).Value = bs_banci(l - 1, m - 1)
                Next
                For n As Integer = 1 To bsmap.Count   '映射班次表填值
                    ' The same offset applies to report7, where column n+1 holds bs_map(l-1, n-1).
                    DataGridView2.Rows(l - 1).Cells(n + 1).Value = bs_map(l - 1, n - 1)
                Next
                bsperson.MoveNext()
            Next
            ' The SelectCommand still in adapter1 is the report7 one, so its text is pointed back
            ' at report6 before a new builder is made for this Update.
            adapter1.SelectCommand.CommandText = "select * from report6"
            adapter1.SelectCommand.Connection = con
            Dim cb3 As New OleDbCommandBuilder(adapter1)
            adapter1.Update(dataset, "report6")

            adapter1.SelectCommand.CommandText = "select * from report7"
            adapter1.SelectCommand.Connection = con
            Dim cb4 As New OleDbCommandBuilder(adapter1)

            adapter1.Update(dataset, "report7")

            DataGridView1.BindingContext = New BindingContext ' Mono shows an empty extra row per added row until it binds again.
            DataGridView2.BindingContext = New BindingContext
            ' Column 0 is hidden and is never written by the cell loops above.
            DataGridView1.Columns(0).Visible = False
            DataGridView2.Columns(0).Visible = False
            ' Setting this fires RadioButton1_CheckedChanged when the state changes, which shows
            ' grid 1 and hides grid 2.
            RadioButton1.Checked = True
        Else
            '自动排班时，使用的是映射班次表，所以报表2要用映射班次表的内容
            '重组数据表中的列
            Me.BancimapTableAdapter.Fill(Me.PaibanDataSet.bancimap)
            Me.LxbsmapTableAdapter.Fill(Me.PaibanDataSet.lxbsmap)
            Me.BanciTableAdapter.Fill(Me.PaibanDataSet.banci)
            Dim cmd As New System.Data.OleDb.OleDbCommand
            Dim adp As New OleDbDataAdapter
            Dim ds, dsmap As New DataSet
            ' Example: rows with idid 3 and 5 give "select jibenxinxi.name ,lxbs.col3,lxbs.col5 ",
            ' with no comma after the last one.
            Dim str As String = "select jibenxinxi.name ,"
            ' With no shifts the select list would end in ",", and with no automatic roster saved
            ' lxbs has no colN columns, so the form returns with both grids unbound.
            If bsbanci.Count = 0 Or getrowcount("lxbs") = 0 Then Return
            bsbanci.MoveFirst()

            For i = 1 To bsbanci.Count
                Dim dr As DataRowView
                dr = bsbanci.Current
                If i = bsbanci.Count Then
                    str = str & "lxbs.col" & dr.Row("idid") & " "
                Else
                    str = str & "lxbs.col" & dr.Row("idid") & ","
                End If

                bsbanci.MoveNext()
            Next

            ' The join on renmingidid keeps only people who have a row in lxbs.
            cmd.CommandText = str + " from jibenxinxi ,lxbs where jibenxinxi.idid = lxbs.renmingidid "

            cmd.CommandType = CommandType.Text
            cmd.Connection = con

            adp.SelectCommand = cmd
            adp.InsertCommand = Nothing
            adp.UpdateCommand = Nothing
            adp.DeleteCommand = Nothing

            Dim cb As New OleDbCommandBuilder(adp)


            ds.Tables.Clear()
            con.Open()
            adp.Fill(ds, "lxbs")
            con.Close()
            ' The query returns columns named name and colN, so the hand-made columns below bind
            ' to them through DataPropertyName.
            DataGridView1.DataSource = ds
            DataGridView1.DataMember = "lxbs"
            DataGridView1.AutoGenerateColumns = False ' Mono would generate them again when it binds.
            DataGridView1.Columns.Clear()

            DataGridView1.Columns.Add("人员", "人员")
            DataGridView1.Columns("人员").DataPropertyName = "name"
            bsbanci.MoveFirst()
            For i As Integer = 1 To bsbanci.Count   '按列循环
                Dim dr As DataRowView
                dr = bsbanci.Current
                ' Each column is keyed "col" plus idid and headed by the row's name, in bsbanci
                ' order, which matches the select list.
                DataGridView1.Columns.Add("col" & dr.Row("idid"), dr.Row("name"))
                DataGridView1.Columns("col" & dr.Row("idid")).DataPropertyName = "col" & dr.Row("idid")
                bsbanci.MoveNext()
            Next
            DataGridView1.BindingContext = New BindingContext ' Mono maps columns to fields only when it binds.
            str = "select jibenxinxi.name ,"
            ' With no bsmap rows, the method returns here. Grid 2 stays unbound and RadioButton1
            ' is left as it was.
            If bsmap.Count = 0 Then Return
            bsmap.MoveFirst()

            For i = 1 To bsmap.Count
                Dim dr As DataRowView
                dr = bsmap.Current
                If i = bsmap.Count Then
                    str = str & "lxbsmap.colmap" & dr.Row("idid") & " "
                Else
                    str = str & "lxbsmap.colmap" & dr.Row("idid") & ","
                End If

                bsmap.MoveNext()
            Next

            ' The same command and adapter are reused for lxbsmap, with the colmap prefix instead
            ' of col.
            cmd.CommandText = str + " from jibenxinxi ,lxbsmap where jibenxinxi.idid = lxbsmap.renmingidid "

            cmd.CommandType = CommandType.Text
            cmd.Connection = con

            adp.SelectCommand = cmd
            adp.InsertCommand = Nothing
            adp.UpdateCommand = Nothing
            adp.DeleteCommand = Nothing

            cb = New OleDbCommandBuilder(adp)


            dsmap.Tables.Clear()
            con.Open()
            adp.Fill(dsmap, "lxbsmap")
            con.Close()
            DataGridView2.DataSource = dsmap
            DataGridView2.DataMember = "lxbsmap"
            DataGridView2.AutoGenerateColumns = False ' Mono would generate them again when it binds.
            DataGridView2.Columns.Clear()

            DataGridView2.Columns.Add("人员", "人员")
            DataGridView2.Columns("人员").DataPropertyName = "name"
            bsmap.MoveFirst()
            For i As Integer = 1 To bsmap.Count   '按列循环
                Dim dr As DataRowView
                dr = bsmap.Current
                ' Mirrors the grid 1 loop, keyed "colmap" plus idid.
                DataGridView2.Columns.Add("colmap" & dr.Row("idid"), dr.Row("name"))
                DataGridView2.Columns("colmap" & dr.Row("idid")).DataPropertyName = "colmap" & dr.Row("idid")
                bsmap.MoveNext()
            Next
            DataGridView2.BindingContext = New BindingContext ' Mono maps columns to fields only when it binds.
            RadioButton1.Checked = True
        End If
    End Sub

    Private Sub BindingSource1_CurrentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bsbanci.CurrentChanged

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

        ' Only RadioButton1's handler switches the grids, so unchecking it shows grid 2.
        If RadioButton1.Checked Then
            DataGridView1.Visible = True
            DataGridView2.Visible = False
        Else
            DataGridView2.Visible = True
            DataGridView1.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Closing raises FormClosed, which disposes the form.
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            If zidong = True Then
                Dim cmd2 As New OleDbCommand
                cmd2.CommandType = CommandType.Text
                If sf2.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
                If My.Computer.FileSystem.FileExists(sf2.FileName) Then
                    ' SELECT INTO an Excel target fails if the sheet already exists, so the old
                    ' file is deleted first.
                    My.Computer.FileSystem.DeleteFile(sf2.FileName)
                End If

                Dim strcol As String = ""
                Dim dr As DataRowView


                ' The export follows whichever grid is chosen, using the same lxbs or lxbsmap
                ' columns Load showed.
                If RadioButton1.Checked = True Then
                    bsbanci.MoveFirst()
                    strcol = "jibenxinxi.name as 人员,"
                    ' The loop adds Count-1 columns with a trailing comma, and the last row is
                    ' appended without one. Example: A (idid 1) and B (idid 2) give
                    ' "jibenxinxi.name as 人员,lxbs.col1 as [A], lxbs.col2 as [B] ". With no rows,
                    ' Current is Nothing, and the error ends in the Catch.
                    For i As Integer = 1 To bsbanci.Count - 1   '按列循环
                        dr = bsbanci.Current
                        strcol = strcol & "lxbs.col" & dr.Row("idid") & " as [" & dr.Row("name") & "], "
                        bsbanci.MoveNext()
                    Next
                    dr = bsbanci.Current
                    strcol = strcol & "lxbs.col" & dr.Row("idid") & " as [" & dr.Row("name") & "] "


                    ' Jet's [Excel 8.0;DATABASE=path].[Sheet1] target makes SELECT INTO create the
                    ' workbook file with one sheet named Sheet1.
                    cmd2.CommandText = "SELECT   " & strcol & "  INTO   [Excel 8.0;DATABASE=" & sf2.FileName & "].[Sheet1] FROM lxbs,jibenxinxi where lxbs.renmingidid=jibenxinxi.idid"
                Else
                    bsmap.MoveFirst()
                    strcol = "jibenxinxi.name as 人员,"
                    For i As Integer = 1 To bsmap.Count - 1   '按列循环
                        dr = bsmap.Current
                        ' Each colmapN column is exported under the row's name as the header.
                        strcol = strcol & "lxbsmap.colmap" & dr.Row("idid") & " as [" & dr.Row("name") & "], "
                        bsmap.MoveNext()
                    Next
                    dr = bsmap.Current
                    strcol = strcol & "lxbsmap.colmap" & dr.Row("idid") & " as [" & dr.Row("name") & "] "


                    cmd2.CommandText = "SELECT   " & strcol & "  INTO   [Excel 8.0;DATABASE=" & sf2.FileName & "].[Sheet1] FROM lxbsmap,jibenxinxi where lxbsmap.renmingidid=jibenxinxi.idid"
                End If
                cmd2.Connection = con

                con.Open()
                cmd2.ExecuteNonQuery()
                con.Close()
            Else

                Dim cmd2 As New OleDbCommand
                cmd2.CommandType = CommandType.Text
                If sf2.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
                If My.Computer.FileSystem.FileExists(sf2.FileName) Then
                    My.Computer.FileSystem.DeleteFile(sf2.FileName)
                End If

                Dim strcol As String = ""
                Dim dr As DataRowView

                If RadioButton1.Checked = True Then
                    bsbanci.MoveFirst()
                    ' In manual mode the export reads report6 by the column names that Load's
                    ' ALTERs gave it from each bsbanci name.
                    strcol = " 人员,"
                    For i As Integer = 1 To bsbanci.Count - 1   '按列循环
                        dr = bsbanci.Current
                        strcol = strcol & "[" & dr.Row("name") & "] , "
                        bsbanci.MoveNext()
                    Next
                    dr = bsbanci.Current
                    strcol = strcol & "[" & dr.Row("name") & "]  "
                    ' The column list must name every report6 column exactly, or Jet rejects the
                    ' statement and the Catch shows its message.
                    cmd2.CommandText = "SELECT   " & strcol & "  INTO   [Excel 8.0;DATABASE=" & sf2.FileName & "].[Sheet1] FROM report6"

                Else
                    bsmap.MoveFirst()
                    strcol = "人员,"
                    For i As Integer = 1 To bsmap.Count - 1   '按列循环
                        dr = bsmap.Current
                        strcol = strcol & "[" & dr.Row("name") & "] , "
                        bsmap.MoveNext()
                    Next
                    dr = bsmap.Current
                    strcol = strcol & "[" & dr.Row("name") & "] "
                    ' report7 is exported the same way, using the bsmap names that Load added as
                    ' columns.
                    cmd2.CommandText = "SELECT   " & strcol & "  INTO   [Excel 8.0;DATABASE=" & sf2.FileName & "].[Sheet1] FROM report7"

                End If

                cmd2.Connection = con
                con.Open()
                cmd2.ExecuteNonQuery()
                con.Close()
            End If


        Catch ex As Exception
            ' Every export failure, including the Jet errors, ends up only in this message box, and
            ' the connection is closed for the next try.
            con.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Hands the table lxb and the column name to table_rebulid, the same routine Load uses
        ' before adding report columns.
        table_rebulid("lxb", "name")

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

    End Sub
End Class
