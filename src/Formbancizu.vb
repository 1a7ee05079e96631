' Edits groups from the bancizu table in a grid with one row per group: column 0 holds a serial
' number, column 1 the group name, and Load appends one checkbox column per banci row. Shown ticks
' the boxes from each group's baohanbanci string of "@@"-delimited idid values. Saving (Button1,
' or silently on closing) rebuilds those strings from the ticks, refuses blank or duplicate names,
' and writes bancizu back. Button5 and Button6 swap a group's fields with a neighbour and log the
' two idid values in ididmap, which ididsw replays over paichutiaojian rows before resetting
' ididmapindex to -1. Menu handlers set, clear, invert, copy and paste the current row's ticks
' through fuzhihang.
Partial Public Class Formbancizu

    ''' <summary>
    ''' Disposing on close means a closed instance cannot be shown again; each opening needs a new
    ''' form.
    ''' </summary>
    Private Sub Formbancizu_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub Formbancizu_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Shown runs after Load, so the checkbox columns that active writes into already exist.
        active()  '标记已有排班条件的项目

    End Sub

    ''' <summary>
    ''' Walks every group and banci pair by stepping zubs in the outer loop and bs in the inner
    ''' loop. It assumes grid row k matches zubs position k and that checkbox column k+1 matches bs
    ''' position k, as Load built them. Boxes are only set to True here and are never cleared.
    ''' </summary>
    Private Sub active()
        '根据 已有的班次组 与班次 的包含关系，定位DataGridview1的位置。

        Dim bancizuidindex, bancisummeber As Integer
        Dim drv As DataRowView
        Dim dr As paibanDataSet.banciRow
        Dim drv1 As DataRowView
        Dim dr1 As paibanDataSet.bancizuRow
        zubs.MoveFirst()

        For bancizuidindex = 1 To zubs.Count
            ' bs is rewound for each group so that every group is tested against the whole list.
            bs.MoveFirst()
            For bancisummeber = 1 To bs.Count
                drv = bs.Current
                dr = drv.Row
                drv1 = zubs.Current
                dr1 = drv1.Row

                ' From here to the end of the method, a runtime error skips to the next statement
                ' instead of stopping the loops.
                On Error Resume Next
                ' The "@@" on both sides keeps idid 7 from matching inside 17. For example, with
                ' baohanbanci "@@3@@7@@" and the banci with idid 7 at the second bs position, cell
                ' (row, 3) is ticked.
                If dr1.baohanbanci.Contains("@@" & dr.idid & "@@") Then
                    DataGridView1.Rows.Item(bancizuidindex - 1).Cells(bancisummeber + 1).Value = True

                End If

                bs.MoveNext()
            Next
            zubs.MoveNext()
        Next
        ' Under Mono the grid raises no RowsAdded for bound rows, so the numbers are set here.
        RedoSerialNo()
    End Sub

    ''' <summary>
    ''' Runs the same save as Button1 without messages. Returning early skips the save but does not
    ''' set e.Cancel, so the form still closes.
    ''' </summary>
    Private Sub Formbancizu_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim drv, drv1 As DataRowView
        Dim dr1 As paibanDataSet.bancizuRow
        Dim zuname As String() '组名，查重名用
        Dim rownumber, columnnumber As Integer
        '检查空行
        For rownumber = 1 To DataGridView1.Rows.Count
            For columnnumber = 1 To DataGridView1.ColumnCount
                ' Only the name cell, Cells(1), is tested; the inner loop repeats that same test
                ' once per column.
                If Trim(DataGridView1.Rows.Item(rownumber - 1).Cells(1).Value.ToString) = "" Then
                    Return
                End If
            Next
        Next
        '执行班次组保存

        zubs.MoveFirst()
        ' Rebuilds each group's baohanbanci from its ticks, pairing grid rows with zubs positions
        ' in order. Ticks on the banci with idid 3 and 7 give "@@3@@7@@", and no ticks leave "@@".
        For rownumber = 1 To DataGridView1.Rows.Count
            drv1 = zubs.Current
            dr1 = drv1.Row
            dr1.baohanbanci = "@@"
            For columnnumber = 3 To DataGridView1.ColumnCount
                If DataGridView1.Rows.Item(rownumber - 1).Cells(columnnumber - 1).Value = True Then
                    ' The column Name was set to the banci name in Load, so Find maps the column
                    ' back to its banci row. With duplicate names, Find returns the first match.
                    bs.Position = bs.Find("name", DataGridView1.Columns.Item(columnnumber - 1).Name)
                    drv = bs.Current
                    dr1.baohanbanci = dr1.baohanbanci & drv.Row!idid & "@@"
                End If
            Next
            zubs.MoveNext()
        Next

        '检查重名

        ReDim zuname(zubs.Count - 1)
        For rownumber = 1 To zubs.Count
            zuname(rownumber - 1) = DataGridView1.Rows.Item(rownumber - 1).Cells(1).Value
        Next

        ' Sorting puts equal names next to each other, so a single pass over neighbours finds
        ' duplicates: {"B","A","B"} becomes {"A","B","B"} and positions 1 and 2 match.
        Array.Sort(zuname)

        If zubs.Count >= 2 Then
            For rownumber = 0 To zubs.Count - 2
                If zuname(rownumber) = zuname(rownumber + 1) Then
                    Return
                End If
            Next

        End If

        ' The groups are written before ididsw rewrites the rule rows that refer to their idid
        ' values.
        Me.BancizuTableAdapter.Update(Me.PaibanDataSet.bancizu)
        ididsw()
    End Sub

    ''' <summary>
    ''' The tables are filled before the columns are built, because the column loop reads the banci
    ''' rows through bs.
    ''' </summary>
    Private Sub Formbancizu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.PaichutiaojianTableAdapter.Fill(Me.PaibanDataSet.paichutiaojian)
        Me.BanciTableAdapter.Fill(Me.PaibanDataSet.banci)
        Me.BancizuTableAdapter.Fill(Me.PaibanDataSet.bancizu)

        ' -1 marks an empty swap log; Button5 and Button6 increment it before each entry.
        ididmapindex = -1
        '生成标题列
        Dim i As Integer
        Dim drv As DataRowView
        Dim dr As paibanDataSet.banciRow
        ' Each checkbox column is named after its banci. Index 1+i places the first one at column
        ' 2, after the serial and name columns.
        For i = 1 To bs.Count
            DataGridView1.Columns.Add(New DataGridViewCheckBoxColumn)
            drv = bs.Current
            dr = drv.Row
            DataGridView1.Columns.Item(1 + i).Name = dr.name
            DataGridView1.Columns.Item(1 + i).Width = 100
            bs.MoveNext()
        Next

        ' fuzhihang is the copy-row buffer, holding one "0" or "1" per shift column.
        If DataGridView1.CurrentRow Is Nothing Then
            ' With no current row the buffer holds a single "0". Pasting then throws at the second
            ' column, and the Try leaves the first cell changed.
            ReDim fuzhihang(0)
            fuzhihang(0) = "0"
        Else
            ' For 5 cells there are 3 checkbox columns, so entries 0 to 2 are set to "0".
            ReDim fuzhihang(DataGridView1.CurrentRow.Cells.Count)
            For i = 1 To DataGridView1.CurrentRow.Cells.Count - 2

                fuzhihang(i - 1) = "0"

            Next
        End If

    End Sub

    ''' <summary>
    ''' Writes 1-based numbers into column 0 for every grid row, in display order.
    ''' </summary>
    Private Sub RedoSerialNo()
        Dim i As Integer
        For i = 0 To DataGridView1.RowCount - 1
            DataGridView1.Item(0, i).Value = i + 1
        Next i

    End Sub

    Private Sub DataGridView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyUp
        ' A single selected cell is left to the grid's own editing; only multi-cell selections are
        ' handled here.
        If DataGridView1.SelectedCells.Count = 1 Then Exit Sub
        Dim dgvcell As DataGridViewCell

        ' Space unchecks and Alt checks every selected checkbox cell; the serial and
        ' name columns are skipped.
        If e.KeyValue = Keys.Space Then
            For Each dgvcell In Me.DataGridView1.SelectedCells
                ' Matching the column type by name limits the change to checkbox columns and
                ' leaves the serial and name cells untouched.
                If DataGridView1.Columns.Item(dgvcell.ColumnIndex).GetType.ToString = "System.Windows.Forms.DataGridViewCheckBoxColumn" Then dgvcell.Value = False
            Next
            ' Setting CurrentCell to Nothing ends the current cell's edit so that it does not hold
            ' a stale value.
            DataGridView1.CurrentCell = Nothing
        End If
        ' Keys.Menu is the Alt key.
        If e.KeyValue = Keys.Menu Then
            For Each dgvcell In Me.DataGridView1.SelectedCells
                If DataGridView1.Columns.Item(dgvcell.ColumnIndex).GetType.ToString = "System.Windows.Forms.DataGridViewCheckBoxColumn" Then dgvcell.Value = True
            Next
            DataGridView1.CurrentCell = Nothing
        End If

    End Sub
    '自动按行重建序号
    Private Sub DataGridView1_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        RedoSerialNo()

    End Sub

    ''' <summary>
    ''' Keeps serial numbers gapless after deletions.
    ''' </summary>
    Private Sub DataGridView1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        RedoSerialNo()
    End Sub

    ''' <summary>
    ''' Saves with the same checks as FormClosing, but reports a blank or duplicate name by message
    ''' box instead of returning silently.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim drv, drv1 As DataRowView
        Dim dr1 As paibanDataSet.bancizuRow
        Dim zuname As String() '组名，查重名用
        Dim rownumber, columnnumber As Integer

        '检查空行
        For rownumber = 1 To DataGridView1.Rows.Count
            For columnnumber = 1 To DataGridView1.ColumnCount
                If Trim(DataGridView1.Rows.Item(rownumber - 1).Cells(1).Value.ToString) = "" Then
                    MsgBox("部分内容没有填全，请检查！")
                    Return
                End If
            Next
        Next

        '执行班次组保存

        zubs.MoveFirst()
        For rownumber = 1 To DataGridView1.Rows.Count
            drv1 = zubs.Current
            dr1 = drv1.Row
            dr1.baohanbanci = "@@"
            For columnnumber = 3 To DataGridView1.ColumnCount
                If DataGridView1.Rows.Item(rownumber - 1).Cells(columnnumber - 1).Value = True Then
                    bs.Position = bs.Find("name", DataGridView1.Columns.Item(columnnumber - 1).Name)
                    drv = bs.Current
                    dr1.baohanbanci = dr1.baohanbanci & drv.Row!idid & "@@"
                End If
            Next
            zubs.MoveNext()
        Next

        '检查重名

        ReDim zuname(zubs.Count - 1)
        For rownumber = 1 To zubs.Count
            zuname(rownumber - 1) = DataGridView1.Rows.Item(rownumber - 1).Cells(1).Value
        Next

        Array.Sort(zuname)

        If zubs.Count >= 2 Then
            For rownumber = 0 To zubs.Count - 2
                If zuname(rownumber) = zuname(rownumber + 1) Then
                    MsgBox("组名中有重复项，请检查！")
                    Return
                End If
            Next

        End If

        Me.BancizuTableAdapter.Update(Me.PaibanDataSet.bancizu)
        ' AcceptChanges covers the whole dataset, so pending changes in paichutiaojian are marked
        ' unchanged as well. Fill then reloads bancizu from the database.
        Me.PaibanDataSet.AcceptChanges()
        Me.BancizuTableAdapter.Fill(Me.PaibanDataSet.bancizu)


        ' Reloading rebinds the grid, so active runs after ididsw to restore the ticks from the
        ' saved strings.
        ididsw()

        active()
        ' Reordering is enabled again only after a save, undoing the disable that Button2 applies.
        Button5.Enabled = True
        Button6.Enabled = True


    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Under Mono a row from AddNew() reaches the grid twice, leaving an empty row; Rows.Add once.
        PaibanDataSet.bancizu.Rows.Add(PaibanDataSet.bancizu.NewRow())
        zubs.MoveLast()
        RedoSerialNo()
        ' Moving groups is blocked while an unsaved new row exists; only a successful save
        ' re-enables these buttons.
        Button5.Enabled = False
        Button6.Enabled = False
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            ' Needs whole rows selected through the row headers; a cell selection alone gives a
            ' count of 0.
            MsgBox("请先选择班次组，方法是通过班次组行的最左端选择，支持Ctrl,Shift和鼠标多选。再点击删除按钮或delete键。", , "删除人员组")
            Exit Sub
        End If
        If MsgBox("确定删除选定班次组吗？", MsgBoxStyle.YesNo, "删除班次组") = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim dgvr As DataGridViewRow

        For Each dgvr In Me.DataGridView1.SelectedRows
            ' Deleting the group row bound to the grid row removes both; the database changes
            ' only on save.
            CType(dgvr.DataBoundItem, DataRowView).Delete()
        Next
    End Sub


    Private Sub Button3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.MouseEnter
        ' Turning ToolTip1 off and on resets it each time the pointer enters Button3.
        ToolTip1.Active = False
        ToolTip1.Active = True
    End Sub
    ''' <summary>
    ''' Moves the current group up by swapping its name, bancizuID and baohanbanci with the row
    ''' above. Each row keeps its own idid, so the pair is logged: for the current row with idid 4
    ''' and the row above with idid 9, ididmap gets (4, 9) for ididsw.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim temp1 As Boolean()
        Dim temp2 As Boolean()
        Dim temp3(2), temp4(2) As Object
        Dim drv As DataRowView
        Dim dgvr0, dgvr1 As DataGridViewRow
        Dim bancisummeber, bancisummeber1 As Integer

        ReDim temp1(bs.Count - 1)
        ReDim temp2(bs.Count - 1)

        If zubs.Count = 0 Then
            Exit Sub
        End If

        ' The top row has no row above and cannot move up.
        If zubs.Position = 0 Then Return

        drv = zubs.Current
        temp3(0) = drv.Row!bancizumingcheng
        temp3(1) = drv.Row!bancizuID
        temp3(2) = drv.Row!baohanbanci
        ididmapindex = ididmapindex + 1
        ididmap(ididmapindex, 0) = drv.Row!idid

        ' dgvr1 is read after MovePrevious, so the code expects the grid's current row to follow
        ' zubs.
        dgvr0 = Me.DataGridView1.CurrentRow
        zubs.MovePrevious()
        drv = zubs.Current
        temp4(0) = drv.Row!bancizumingcheng
        temp4(1) = drv.Row!bancizuID
        temp4(2) = drv.Row!baohanbanci
        ididmap(ididmapindex, 1) = drv.Row!idid

        drv.Row!bancizumingcheng = temp3(0)
        drv.Row!bancizuID = temp3(1)
        drv.Row!baohanbanci = temp3(2)

        dgvr1 = Me.DataGridView1.CurrentRow
        zubs.MoveNext()
        drv = zubs.Current
        drv.Row!bancizumingcheng = temp4(0)
        drv.Row!bancizuID = temp4(1)
        drv.Row!baohanbanci = temp4(2)

        ' The tick columns are not bound to the data, so they do not move with the swapped fields.
        ' Both rows are copied before any write, and CBool turns an unset cell into False.
        For bancisummeber = 1 To bs.Count
            temp1(bancisummeber - 1) = CBool(dgvr0.Cells(bancisummeber + 1).Value)
            temp2(bancisummeber - 1) = CBool(dgvr1.Cells(bancisummeber + 1).Value)
        Next

        For bancisummeber1 = 1 To bs.Count
            dgvr0.Cells(bancisummeber1 + 1).Value = temp2(bancisummeber1 - 1)
            dgvr1.Cells(bancisummeber1 + 1).Value = temp1(bancisummeber1 - 1)
        Next
        zubs.EndEdit()
        ' Moving back up leaves the selection on the group that moved.
        zubs.MovePrevious()


    End Sub

    ''' <summary>
    ''' Mirrors Button5 downward. The logged pair is (current idid, idid of the row below), and the
    ''' selection ends on the lower row.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim temp1 As Boolean()
        Dim temp2 As Boolean()
        Dim temp3(2), temp4(2) As Object
        Dim drv As DataRowView
        Dim dgvr0, dgvr1 As DataGridViewRow
        Dim bancisummeber, bancisummeber1 As Integer

        ReDim temp1(bs.Count - 1)
        ReDim temp2(bs.Count - 1)

        If zubs.Count = 0 Then
            Exit Sub
        End If

        ' The last row has no row below and cannot move down.
        If zubs.Position = zubs.Count - 1 Then Return

        drv = zubs.Current
        temp3(0) = drv.Row!bancizumingcheng
        temp3(1) = drv.Row!bancizuID
        temp3(2) = drv.Row!baohanbanci
        ididmapindex = ididmapindex + 1
        ididmap(ididmapindex, 0) = drv.Row!idid


        dgvr0 = Me.DataGridView1.CurrentRow
        zubs.MoveNext()
        drv = zubs.Current
        temp4(0) = drv.Row!bancizumingcheng
        temp4(1) = drv.Row!bancizuID
        temp4(2) = drv.Row!baohanbanci
        ididmap(ididmapindex, 1) = drv.Row!idid

        drv.Row!bancizumingcheng = temp3(0)
        drv.Row!bancizuID = temp3(1)
        drv.Row!baohanbanci = temp3(2)

        dgvr1 = Me.DataGridView1.CurrentRow
        zubs.MovePrevious()
        drv = zubs.Current
        drv.Row!bancizumingcheng = temp4(0)
        drv.Row!bancizuID = temp4(1)
        drv.Row!baohanbanci = temp4(2)

        For bancisummeber = 1 To bs.Count
            temp1(bancisummeber - 1) = CBool(dgvr0.Cells(bancisummeber + 1).Value)
            temp2(bancisummeber - 1) = CBool(dgvr1.Cells(bancisummeber + 1).Value)
        Next

        For bancisummeber1 = 1 To bs.Count
            dgvr0.Cells(bancisummeber1 + 1).Value = temp2(bancisummeber1 - 1)
            dgvr1.Cells(bancisummeber1 + 1).Value = temp1(bancisummeber1 - 1)
        Next
        zubs.EndEdit()
        zubs.MoveNext()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Closing raises FormClosing, which attempts a silent save.
        Me.Close()

    End Sub


    ''' <summary>
    ''' Replays the logged swaps, oldest first, on the banciidid of rule rows whose xuandingbancizu
    ''' is True, so those rules follow the moved groups.
    ''' </summary>
    Private Sub ididsw()
        ' With nothing logged, the database is not touched.
        If ididmapindex = -1 Then Return

        ' The rules are refilled first, so the replacements start from the stored rows.
        Me.PaichutiaojianTableAdapter.Fill(Me.PaibanDataSet.paichutiaojian)
        bsrule.MoveFirst()

        For cishu = 1 To bsrule.Count
            Dim drv1 As DataRowView
            Dim i As Integer

            drv1 = bsrule.Current
            For i = 0 To ididmapindex
                If drv1.Row!xuandingbancizu = True Then
                    ' Swapping goes through "@temp@" so that the second Replace does not undo the
                    ' first. For the pair (4, 9), "@4@" becomes "@temp@", any "@9@" becomes "@4@",
                    ' and then "@temp@" becomes "@9@".
                    drv1.Row!banciidid = drv1.Row!banciidid.ToString.Replace("@" + ididmap(i, 0) + "@", "@temp@")
                    drv1.Row!banciidid = drv1.Row!banciidid.ToString.Replace("@" + ididmap(i, 1) + "@", "@" + ididmap(i, 0) + "@")
                    drv1.Row!banciidid = drv1.Row!banciidid.ToString.Replace("@temp@", "@" + ididmap(i, 1) + "@")

                End If
            Next

            bsrule.MoveNext()
        Next
        Me.PaichutiaojianTableAdapter.Update(Me.PaibanDataSet.paichutiaojian)
        Me.PaichutiaojianTableAdapter.Fill(Me.PaibanDataSet.paichutiaojian)
        ' The log is cleared only after the rules are saved and reloaded.
        ididmapindex = -1

    End Sub

    Private Sub 全选ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 全选ToolStripMenuItem.Click
        Try
            Dim i As Integer
            ' The pending edit is ended first so that an open checkbox edit does not overwrite the
            ' new values. The Try swallows failures such as having no current row.
            DataGridView1.EndEdit()

            ' Cells 2 to Count-1 are the checkbox columns; the serial and name cells are skipped.
            For i = 1 To DataGridView1.CurrentRow.Cells.Count - 2
                DataGridView1.CurrentRow.Cells(i + 1).Value = True
            Next
            DataGridView1.EndEdit()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub 全不选ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 全不选ToolStripMenuItem.Click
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

    Private Sub 反选ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 反选ToolStripMenuItem.Click
        Try
            Dim i As Integer
            DataGridView1.EndEdit()

            For i = 1 To DataGridView1.CurrentRow.Cells.Count - 2
                ' An unticked box becomes True and any other value becomes False.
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
    ''' Stores the current row's ticks in fuzhihang as "0" or "1", with entry i-1 holding cell i+1,
    ''' ready for 粘贴行.
    ''' </summary>
    Private Sub 复制行ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 复制行ToolStripMenuItem.Click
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

    Private Sub 粘贴行ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 粘贴行ToolStripMenuItem.Click
        Dim i As Integer
        DataGridView1.EndEdit()
        Try
            For i = 1 To DataGridView1.CurrentRow.Cells.Count - 2
                ' Any entry other than "0" ticks the box. A buffer shorter than the row throws
                ' partway through, leaving the earlier cells already set.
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
