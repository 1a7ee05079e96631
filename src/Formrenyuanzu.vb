''' <summary>
''' Edits which checkbox items belong to each group, one grid row per group and one checkbox column
''' per row of bs, with the group rows supplied by zubs. Membership is stored in each group's
''' baohanrenyuan as IDIDs framed by "@@". active and checkall rebuild the columns and ticks from
''' that text, while savebiao and the closing handler write the ticks back and update the database.
''' Button5 and Button6 swap the contents of neighbouring groups but leave their idid in place, so
''' each swap is logged in ididmap. After a save, ididsw applies the logged swaps to the group
''' references held in the paichutiaojian rules.
''' </summary>
Public Class Formrenyuanzu

    ''' <summary>
    ''' Rebuilds the grid from the data: column 0 holds serial numbers, column 1 the group name, and
    ''' column k+1 the checkbox for the k-th row of bs, in bs order.
    ''' </summary>
    Sub active()
        Dim rowcou As Integer
        Dim rv, rv2 As DataRowView
        '初始化
        '删除多于两列（第一列为人员组名，其余列是学科及技术名称）的，即已添加的学科及技术列标
        If DataGridView1.ColumnCount >= 3 Then
            If rowcou = 3 Then
                DataGridView1.Columns.Remove(2)
            Else
                ' ColumnCount is read once when the loop starts, so RemoveAt(2) runs ColumnCount-2
                ' times; for example, 5 columns give three removals and leave the first two.
                For rowcou = 3 To DataGridView1.ColumnCount
                    DataGridView1.Columns.RemoveAt(2)
                Next
            End If
        End If

        bs.MoveFirst()

        Dim i As Integer
        '添加学科及技术列标
        For rowcou = 1 To bs.Count
            ' New columns are appended, so the checkbox for bs row rowcou lands at index 1+rowcou;
            ' every other method relies on this offset.
            DataGridView1.Columns.Add(New DataGridViewCheckBoxColumn)
            rv = bs.Current

            DataGridView1.Columns(1 + rowcou).Name = rv.Row("name")
            DataGridView1.Columns(1 + rowcou).Width = 50
            ' DoEvents lets the form repaint while columns are added one at a time.
            Windows.Forms.Application.DoEvents()
            bs.MoveNext()
        Next

        bs.MoveFirst()
        zubs.MoveFirst()
        '逐个人员组循环
        For i = 1 To zubs.Count
            '将当前组所包含的人员打勾
            bs.MoveFirst()
            '逐个学科及技术循环
            For rowcou = 1 To bs.Count
                rv = bs.Current
                rv2 = zubs.Current
                ' The "@@" on both sides stops a partial match: with baohanrenyuan "@@12@@", IDID
                ' 1 does not match, because "@@1@@" is not in it.
                If rv2.Row("baohanrenyuan").Contains("@@" & rv.Row("IDID") & "@@") Then
                    DataGridView1.Rows(i - 1).Cells(rowcou + 1).Value = True
                    Windows.Forms.Application.DoEvents()
                End If
                bs.MoveNext()
            Next
            zubs.MoveNext()
        Next
        RedoSerialNo()
    End Sub

    Private Sub Formrenyuanzu_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub


    ''' <summary>
    ''' Does the same checks and write-back as savebiao, but without messages or a reload; if a
    ''' check fails it returns without updating the database, and the form still closes.
    ''' </summary>
    Private Sub Formrenyuanzu_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim rowcou, colcou As Integer
        For rowcou = 1 To DataGridView1.Rows.Count
            For colcou = 1 To DataGridView1.ColumnCount
                If Trim(DataGridView1.Rows(rowcou - 1).Cells(1).Value.ToString) = "" Then
                    Exit Sub
                End If
            Next
        Next

        Dim zuname() As String
        Dim rv, rv2 As DataRowView
        Dim drv As paibanDataSet.renyuanzuRow
        zubs.MoveFirst()
        '组成员更新
        For rowcou = 1 To DataGridView1.Rows.Count
            rv = zubs.Current
            drv = rv.Row

            ' The text is rebuilt from the ticks, not merged: ticks on the items with IDID 5 and
            ' 12 give "@@5@@12@@", and no ticks leave "@@".
            drv.baohanrenyuan = "@@"

            For colcou = 3 To DataGridView1.ColumnCount
                If DataGridView1.Rows(rowcou - 1).Cells(colcou - 1).Value = True Then
                    ' The checkbox column's Name is the item's name, so bs.Find locates the item
                    ' row and its IDID; two items with the same name would resolve to the first.
                    bs.Position = bs.Find("name", DataGridView1.Columns(colcou - 1).Name)
                    rv2 = bs.Current
                    drv.baohanrenyuan = drv.baohanrenyuan & rv2.Row("IDID") & "@@"
                End If
            Next

            zubs.MoveNext()
        Next
        '生成组名称列表
        ReDim zuname(zubs.Count - 1)
        For rowcou = 1 To zubs.Count
            zuname(rowcou - 1) = DataGridView1.Rows(rowcou - 1).Cells(1).Value
        Next
        '组名称排序
        Array.Sort(zuname)
        '检测组名是否有重复
        If zubs.Count >= 2 Then
            For rowcou = 0 To zubs.Count - 2
                If zuname(rowcou) = zuname(rowcou + 1) Then
                    Exit Sub
                End If
            Next
        End If
        RenyuanzuTableAdapter.Update(Me.PaibanDataSet.renyuanzu)
        ' The database now holds the moved group contents, so the logged swaps are applied to the
        ' rules.
        ididsw()

    End Sub


    Private Sub Formrenyuanzu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.PaichutiaojianTableAdapter.Fill(Me.PaibanDataSet.paichutiaojian)
        Me.RenyuanzulinshiTableAdapter.Fill(Me.PaibanDataSet.renyuanzulinshi)
        Me.JibenxinxiTableAdapter.Fill(Me.PaibanDataSet.jibenxinxi)
        Me.RenyuanzuTableAdapter.Fill(Me.PaibanDataSet.renyuanzu)
        ' ididmapindex -1 means no moves are logged, and ididsw then does nothing.
        value_not = True
        ididmapindex = -1
        If DataGridView1.CurrentRow Is Nothing Then
            ' Gives fuzhihang a starting value so that a paste before any copy does not fail at
            ' fuzhihang(0).
            ReDim fuzhihang(0)
            fuzhihang(0) = "0"
        Else
            ' The buffer holds one "0"/"1" entry per checkbox column, at indexes 0 to
            ' Cells.Count-3.
            ReDim fuzhihang(DataGridView1.CurrentRow.Cells.Count)
            Dim i As Integer
            For i = 1 To DataGridView1.CurrentRow.Cells.Count - 2
                fuzhihang(i - 1) = "0"
            Next
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        savebiao()
        ' savebiao leaves no unsaved change only when it saved; a refused save keeps the moves for later.
        If Not PaibanDataSet.HasChanges() Then ididsw()

        ' Re-enables moving, which adding a group switched off, once the new groups are saved.
        If Not PaibanDataSet.HasChanges() Then
            Button5.Enabled = True
            Button6.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Writes each row's 1-based position into column 0, so the numbering stays continuous after
    ''' rows are added, deleted or reloaded.
    ''' </summary>
    Private Sub RedoSerialNo()
        Dim row As Integer
        For row = 0 To DataGridView1.RowCount - 1
            DataGridView1.Item(0, row).Value = row + 1
        Next
    End Sub

    Private Sub DataGridView1_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseClick
    End Sub

    Private Sub DataGridView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyUp
        ' When only one cell is selected the key is ignored, so the grid's own checkbox editing
        ' applies.
        If DataGridView1.SelectedCells.Count = 1 Then
            Exit Sub
        End If
        ' Only tick-box columns are changed, so names and serial numbers are untouched.
        If e.KeyValue = Keys.Space Then '空格
            '将所有选中单元格的值设为空
            Dim c As DataGridViewCell
            For Each c In DataGridView1.SelectedCells
                If DataGridView1.Columns(c.ColumnIndex).GetType.ToString = "System.Windows.Forms.DataGridViewCheckBoxColumn" Then
                    c.Value = False
                End If
            Next
            ' Clearing CurrentCell ends any cell edit in progress, so the new values show at once.
            DataGridView1.CurrentCell = Nothing
        End If
        ' Keys.Menu is the Alt key; it ticks every selected checkbox cell, as the Space key clears
        ' them.
        If e.KeyValue = Keys.Menu Then 'alt
            '将所有选中单元格的值设为真
            Dim c As DataGridViewCell
            For Each c In DataGridView1.SelectedCells
                If DataGridView1.Columns(c.ColumnIndex).GetType.ToString = "System.Windows.Forms.DataGridViewCheckBoxColumn" Then
                    c.Value = True
                End If
            Next
            DataGridView1.CurrentCell = Nothing
        End If
    End Sub


    Private Sub DataGridView1_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        RedoSerialNo()
    End Sub

    Private Sub DataGridView1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        RedoSerialNo()
    End Sub

    ''' <summary>
    ''' Does the same rebuild as active, through the typed row classes and without DoEvents;
    ''' savebiao uses it after reloading the table.
    ''' </summary>
    Sub checkall()
        Dim rowcou As Integer
        Dim rv, rv2 As DataRowView
        Dim rvp As paibanDataSet.jibenxinxiRow
        Dim rv2p As paibanDataSet.renyuanzuRow
        '初始化
        '删除多于两列（第一列为人员组名，其余列是学科及技术名称）的，即已添加的学科及技术列标
        If DataGridView1.ColumnCount >= 3 Then
            If rowcou = 3 Then
                DataGridView1.Columns.Remove(2)
            Else
                For rowcou = 3 To DataGridView1.ColumnCount
                    DataGridView1.Columns.RemoveAt(2)
                Next
            End If
        End If

        bs.MoveFirst()

        Dim i As Integer
        '添加学科及技术列标
        For rowcou = 1 To bs.Count
            DataGridView1.Columns.Add(New DataGridViewCheckBoxColumn)
            rv = bs.Current
            rvp = rv.Row
            DataGridView1.Columns(1 + rowcou).Name = rvp.name
            DataGridView1.Columns(1 + rowcou).Width = 50
            bs.MoveNext()
        Next

        bs.MoveFirst()
        zubs.MoveFirst()
        '逐个人员组循环
        For i = 1 To zubs.Count
            '将当前组所包含的人员打勾
            bs.MoveFirst()
            '逐个学科及技术循环
            For rowcou = 1 To bs.Count
                rv = bs.Current
                rvp = rv.Row
                rv2 = zubs.Current
                rv2p = rv2.Row
                If rv2p.baohanrenyuan.Contains("@@" & rvp.IDID & "@@") Then
                    DataGridView1.Rows(i - 1).Cells(rowcou + 1).Value = True
                End If
                bs.MoveNext()
            Next
            zubs.MoveNext()
        Next
        RedoSerialNo()
    End Sub
    ''' <summary>
    ''' Validates the grid, writes the ticks back into each group's baohanrenyuan, and updates and
    ''' reloads the table; on a failed check it shows a message and returns with the edits still
    ''' pending.
    ''' </summary>
    Sub savebiao()
        Dim rowcou, colcou As Integer
        For rowcou = 1 To DataGridView1.Rows.Count
            For colcou = 1 To DataGridView1.ColumnCount
                ' Only column 1, the group name, is tested; one blank name stops the whole save.
                If Trim(DataGridView1.Rows(rowcou - 1).Cells(1).Value.ToString) = "" Then
                    MsgBox("人员组名称没有填全，请检查！")
                    Exit Sub
                End If
            Next
        Next

        Dim zuname() As String
        Dim rv, rv2 As DataRowView
        Dim drv As paibanDataSet.renyuanzuRow
        zubs.MoveFirst()
        '组成员更新
        For rowcou = 1 To DataGridView1.Rows.Count
            rv = zubs.Current
            drv = rv.Row

            drv.baohanrenyuan = "@@"

            For colcou = 3 To DataGridView1.ColumnCount
                If DataGridView1.Rows(rowcou - 1).Cells(colcou - 1).Value = True Then
                    bs.Position = bs.Find("name", DataGridView1.Columns(colcou - 1).Name)
                    rv2 = bs.Current
                    drv.baohanrenyuan = drv.baohanrenyuan & rv2.Row("IDID") & "@@"
                End If
            Next

            zubs.MoveNext()
        Next
        '生成组名称列表
        ReDim zuname(zubs.Count - 1)
        For rowcou = 1 To zubs.Count
            zuname(rowcou - 1) = DataGridView1.Rows(rowcou - 1).Cells(1).Value
        Next
        '组名称排序
        Array.Sort(zuname)
        '检测组名是否有重复
        If zubs.Count >= 2 Then
            For rowcou = 0 To zubs.Count - 2
                If zuname(rowcou) = zuname(rowcou + 1) Then
                    MsgBox("组名中有重复项，请检查！", vbOKOnly)
                    Exit Sub
                End If
            Next
        End If
        RenyuanzuTableAdapter.Update(Me.PaibanDataSet.renyuanzu)
        ' Reloading the table resets the bound rows, so checkall must redraw the unbound checkbox
        ' columns from the saved text.
        RenyuanzuTableAdapter.Fill(Me.PaibanDataSet.renyuanzu)
        checkall()

    End Sub

    Private Sub CBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub Formrenyuanzu_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        active()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Under Mono a row from AddNew() is announced to the grid again when it is committed, which
        ' leaves an empty grid row with no data behind it; a row added to the table is announced once.
        PaibanDataSet.renyuanzu.Rows.Add(PaibanDataSet.renyuanzu.NewRow())
        ' The new group is made current, so it is the row the user types into next.
        zubs.MoveLast()
        Button5.Enabled = False
        Button6.Enabled = False
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("请先选择人员组，方法是通过人员组行的最左端选择，支持Ctrl,Shift和鼠标多选。再点击删除按钮或delete键。", vbOKOnly, "删除人员组")
            Exit Sub
        End If
        If MsgBox("确定删除选定人员组吗？", MsgBoxStyle.YesNo, "删除人员组") = vbNo Then
            Exit Sub
        End If
        Dim row As DataGridViewRow
        For Each row In DataGridView1.SelectedRows
            ' Deleting the bound row deletes the group from zubs. The database changes only on
            ' save.
            CType(row.DataBoundItem, DataRowView).Delete()
        Next

    End Sub

    Private Sub Button3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.MouseEnter
        ' Turning the tooltip off and on again resets it, so it can show again on each hover.
        ToolTip1.Active = False
        ToolTip1.Active = True
    End Sub

    ''' <summary>
    ''' Moves the current group up one place by swapping its name, baohanrenyuan and suoshutaizhan
    ''' with the row above; each row keeps its own idid.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim rowcou As Integer
        Dim chk2() As Boolean
        Dim chk3() As Boolean
        ReDim chk2(bs.Count - 1)
        ReDim chk3(bs.Count - 1)
        Dim rv As DataRowView
        Dim rvcell As DataGridViewRow
        Dim rvcell2 As DataGridViewRow
        Dim benhang(2), linhang(2) As Object
        '如果人员组栏是空的则退出
        If zubs.Count = 0 Then
            Exit Sub
        End If
        ' The first row has nothing above it, so there is nothing to swap.
        If zubs.Position = 0 Then
            Exit Sub
        End If

        '读取当前行的值
        rv = zubs.Current
        benhang(0) = rv.Row("name")
        benhang(1) = rv.Row("baohanrenyuan")
        benhang(2) = rv.Row("suoshutaizhan")
        ' Logs the pair (moved row's idid, upper row's idid); for example, moving idid 7 above
        ' idid 4 records (7,4) for ididsw.
        ididmapindex = ididmapindex + 1
        ididmap(ididmapindex, 0) = rv.Row("idid")

        rvcell = DataGridView1.CurrentRow

        zubs.MovePrevious()
        rv = zubs.Current
        linhang(0) = rv.Row("name")
        linhang(1) = rv.Row("baohanrenyuan")
        linhang(2) = rv.Row("suoshutaizhan")

        ididmap(ididmapindex, 1) = rv.Row("idid")

        '将当前行的值写入前一行
        rv.Row("name") = benhang(0)
        rv.Row("baohanrenyuan") = benhang(1)
        rv.Row("suoshutaizhan") = benhang(2)
        ' Taken after MovePrevious, so this is the upper grid row, on the condition that the
        ' grid's current row follows zubs.
        rvcell2 = DataGridView1.CurrentRow
        '将前一行的值写入当前行
        zubs.MoveNext()
        rv = zubs.Current
        rv.Row("name") = linhang(0)
        rv.Row("baohanrenyuan") = linhang(1)
        rv.Row("suoshutaizhan") = linhang(2)
        ' The checkbox cells are not bound to the data, so the two rows' ticks are swapped by hand
        ' to match the swapped fields.
        For rowcou = 1 To bs.Count
            chk2(rowcou - 1) = rvcell.Cells(rowcou + 1).Value
            chk3(rowcou - 1) = rvcell2.Cells(rowcou + 1).Value
        Next
        For rowcou = 1 To bs.Count
            rvcell.Cells(rowcou + 1).Value = chk3(rowcou - 1)
            rvcell2.Cells(rowcou + 1).Value = chk2(rowcou - 1)
        Next
        zubs.EndEdit()
        ' Moves the position back up, so the selection stays on the group that was moved.
        zubs.MovePrevious()
    End Sub
    ''' <summary>
    ''' Mirrors Button5 for a move down: swaps with the next row, logs (current idid, next idid) and
    ''' finishes on the lower row.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim rowcou As Integer
        Dim chk2() As Boolean
        Dim chk3() As Boolean
        ReDim chk2(bs.Count - 1)
        ReDim chk3(bs.Count - 1)
        Dim rv As DataRowView
        Dim rvcell As DataGridViewRow
        Dim rvcell2 As DataGridViewRow
        Dim benhang(2), linhang(2) As Object
        '如果人员组栏是空的则退出
        If zubs.Count = 0 Then
            Exit Sub
        End If
        ' The last row has no row below it to swap with.
        If zubs.Position = zubs.Count - 1 Then
            Exit Sub
        End If

        '读取当前行的值
        rv = zubs.Current
        benhang(0) = rv.Row("name")
        benhang(1) = rv.Row("baohanrenyuan")
        benhang(2) = rv.Row("suoshutaizhan")
        ididmapindex = ididmapindex + 1
        ididmap(ididmapindex, 0) = rv.Row("idid")

        rvcell = DataGridView1.CurrentRow

        zubs.MoveNext()
        rv = zubs.Current
        linhang(0) = rv.Row("name")
        linhang(1) = rv.Row("baohanrenyuan")
        linhang(2) = rv.Row("suoshutaizhan")

        ididmap(ididmapindex, 1) = rv.Row("idid")

        '将当前行的值写入后一行
        rv.Row("name") = benhang(0)
        rv.Row("baohanrenyuan") = benhang(1)
        rv.Row("suoshutaizhan") = benhang(2)

        rvcell2 = DataGridView1.CurrentRow

        '将后一行的值写入当前行
        zubs.MovePrevious()
        rv = zubs.Current
        rv.Row("name") = linhang(0)
        rv.Row("baohanrenyuan") = linhang(1)
        rv.Row("suoshutaizhan") = linhang(2)
        For rowcou = 1 To bs.Count
            chk2(rowcou - 1) = rvcell.Cells(rowcou + 1).Value
            chk3(rowcou - 1) = rvcell2.Cells(rowcou + 1).Value
        Next
        For rowcou = 1 To bs.Count
            rvcell.Cells(rowcou + 1).Value = chk3(rowcou - 1)
            rvcell2.Cells(rowcou + 1).Value = chk2(rowcou - 1)
        Next
        zubs.EndEdit()
        zubs.MoveNext()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub
    Private Sub ididsw()
        If ididmapindex = -1 Then
            Exit Sub
        End If
        ' The fill first drops any unsaved rule edits, so the swaps start from the stored values.
        Me.PaichutiaojianTableAdapter.Fill(Me.PaibanDataSet.paichutiaojian)
        Dim rowcou As Integer
        Dim dtmp As DataRowView
        Dim rowcou2 As Integer
        bsrule.MoveFirst()
        For rowcou = 1 To bsrule.Count
            dtmp = bsrule.Current
            ' Pairs are applied in the order logged, so several moves in a row add up to the final
            ' order.
            For rowcou2 = 0 To ididmapindex
                If dtmp.Row("xuandingrenyuanzu") = True Then
                    ' The swap goes through "@temp@" so the two IDs do not merge: with "@7@@4@"
                    ' and pair (7,4), the steps give "@temp@@4@", then "@temp@@7@", then "@4@@7@".
                    dtmp.Row("renyuanidid") = dtmp.Row("renyuanidid").ToString.Replace("@" & ididmap(rowcou2, 0) & "@", "@temp@")
                    dtmp.Row("renyuanidid") = dtmp.Row("renyuanidid").ToString.Replace("@" & ididmap(rowcou2, 1) & "@", "@" & ididmap(rowcou2, 0) & "@")
                    dtmp.Row("renyuanidid") = dtmp.Row("renyuanidid").ToString.Replace("@temp@", "@" & ididmap(rowcou2, 1) & "@")
                End If
            Next
            bsrule.MoveNext()
        Next
        PaichutiaojianTableAdapter.Update(PaibanDataSet.paichutiaojian)
        Me.PaichutiaojianTableAdapter.Fill(Me.PaibanDataSet.paichutiaojian)
        ' Clears the log, so the same swaps are not applied twice.
        ididmapindex = -1
    End Sub

    Private Sub 全选ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全选ToolStripMenuItem.Click
        Try
            Dim i As Integer
            DataGridView1.EndEdit()
            ' Cells.Count-2 is the number of checkbox columns, which start at index 2.
            For i = 1 To DataGridView1.CurrentRow.Cells.Count - 2
                DataGridView1.CurrentRow.Cells(i + 1).Value = True
            Next
            DataGridView1.EndEdit()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub 全不选ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全不选ToolStripMenuItem.Click
        Try
            Dim i As Integer
            DataGridView1.EndEdit()
            For i = 1 To DataGridView1.CurrentRow.Cells.Count - 2
                DataGridView1.CurrentRow.Cells(i + 1).Value = False
            Next
            DataGridView1.EndEdit()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub 反选ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 反选ToolStripMenuItem.Click
        Try
            Dim i As Integer
            DataGridView1.EndEdit()
            For i = 1 To DataGridView1.CurrentRow.Cells.Count - 2
                ' Inverts each tick; a checkbox cell that was never set is treated as unticked and
                ' becomes True.
                If DataGridView1.CurrentRow.Cells(i + 1).Value = False Then
                    DataGridView1.CurrentRow.Cells(i + 1).Value = True
                Else
                    DataGridView1.CurrentRow.Cells(i + 1).Value = False
                End If
            Next
            DataGridView1.EndEdit()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current row's ticks into fuzhihang as "0"/"1" strings, one for each checkbox
    ''' column.
    ''' </summary>
    Private Sub 复制行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制行ToolStripMenuItem.Click
        Try
            Dim i As Integer
            DataGridView1.EndEdit()
            ReDim fuzhihang(DataGridView1.CurrentRow.Cells.Count)
            For i = 1 To DataGridView1.CurrentRow.Cells.Count - 2
                If DataGridView1.CurrentRow.Cells(i + 1).Value = False Then
                    fuzhihang(i - 1) = "0"
                Else
                    fuzhihang(i - 1) = "1"
                End If
            Next
            DataGridView1.EndEdit()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub 粘贴行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 粘贴行ToolStripMenuItem.Click
        DataGridView1.EndEdit()
        Try
            Dim i As Integer
            For i = 1 To DataGridView1.CurrentRow.Cells.Count - 2
                ' Each entry is applied to the checkbox column at the same position; any value
                ' other than "0" ticks the cell.
                If fuzhihang(i - 1) = "0" Then
                    DataGridView1.CurrentRow.Cells(i + 1).Value = False
                Else
                    DataGridView1.CurrentRow.Cells(i + 1).Value = True
                End If
            Next
        Catch ex As Exception
        End Try
        DataGridView1.EndEdit()
    End Sub
End Class
