''' <summary>
''' Edits the jibenxinxi table of names through the binding source bs and DataGridView1, whose
''' column 0 shows a running serial number and whose column 1 holds each name. Rows are added and
''' deleted in memory only. Button1 checks every name, writes all pending changes with the table
''' adapter, reloads the table and stores the row count in My.Settings.renshu. RedoSerialNo is
''' called after each fill, add and removal so the numbers always match the displayed order.
''' </summary>
Public Class Formry_zhuce

    ''' <summary>
    ''' Disposing here releases the form and its bound data components as soon as it closes.
    ''' </summary>
    Private Sub Formry_zhuce_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub



    Private Sub Formry_zhuce_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.JibenxinxiTableAdapter.Fill(Me.PaibanDataSet.jibenxinxi)
        ' Under Mono the grid raises no RowsAdded for bound rows, so the numbers are set after each fill and add.
        RedoSerialNo()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Under Mono a row from bs.AddNew() is announced to the grid again when it is committed, which
        ' leaves an empty grid row with no data behind it; a row added to the table is announced once.
        PaibanDataSet.jibenxinxi.Rows.Add(PaibanDataSet.jibenxinxi.NewRow())
        ' The new row is appended at the end of the table, so moving to the last position makes it
        ' current for the bs.Current read below.
        bs.MoveLast()
        RedoSerialNo()
        Dim drv As DataRowView = CType(bs.Current, DataRowView)

        ' bs.Current 是当前行的 DataRowView，drv.Row 是对应的数据行
        Dim row As WindowsApplication1.paibanDataSet.jibenxinxiRow = CType(drv.Row, WindowsApplication1.paibanDataSet.jibenxinxiRow)
        row.ID = 0

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim dgvRow As DataGridViewRow

        ' Only whole rows chosen from the row header count here; selecting single cells leaves
        ' SelectedRows empty and shows the hint.
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("请先选择人员，方法是通过人员行的最左端选择，支持Ctrl,Shift和鼠标多选。再点击删除按钮或delete键。", MsgBoxStyle.OkOnly, "删除人员组")
            Exit Sub
        End If

        If MsgBox("确定删除选定人员吗？", MsgBoxStyle.YesNo, "删除人员") = MsgBoxResult.No Then Exit Sub

        ' Deleting the bound row only marks the data row deleted; the database changes when
        ' Update runs on save.
        For Each dgvRow In DataGridView1.SelectedRows
            CType(dgvRow.DataBoundItem, DataRowView).Delete()
        Next

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim i As Integer
        Dim ii As Integer
        Dim iii As Integer
        Dim personName As String = ""


        ' Each row's name is in column 1; an empty name, one whose first character is a digit (for
        ' example "3Li"), or one with any listed character stops the save before anything is
        ' written.
        For i = 1 To DataGridView1.Rows.Count
            For ii = 1 To DataGridView1.ColumnCount
                If Trim(DataGridView1.Rows(i - 1).Cells(1).Value.ToString) = "" Then
                    MsgBox("人员姓名没有填全，请检查！")
                    Exit Sub
                Else
                    personName = CStr(DataGridView1.Rows(i - 1).Cells(1).Value)
                    If IsNumeric(personName(0)) Then
                        MsgBox("人员姓名不能以数字开头，请修改！")
                        Exit Sub
                    ElseIf InStr(personName, "/") > 0 Or InStr(personName, "'") > 0 Or _
                            InStr(personName, "-") > 0 Or InStr(personName, "*") > 0 Or _
                            InStr(personName, "+") > 0 Or InStr(personName, "/") > 0 Or _
                            InStr(personName, "&") > 0 Or InStr(personName, "#") > 0 Then
                        MsgBox("人员姓名不能包含内部字符，请修改！")
                        Exit Sub
                    End If
                End If
            Next
        Next

        '---------下面是检查是否有相同名字的
        Dim arr(bs.Count - 1) As String

        ' The names are taken from the grid rows, so this relies on the grid showing exactly the
        ' bs.Count rows in the source.
        For iii = 1 To bs.Count
            arr(iii - 1) = CStr(DataGridView1.Rows(iii - 1).Cells(1).Value)
        Next
        bs.EndEdit() '这条不能在前运行，要在全部数据已加入数组后再运行。

        ' Sorting places equal names side by side, so one pass over neighbours finds any
        ' duplicate: {"Wang","Li","Wang"} becomes {"Li","Wang","Wang"} and the match is found at
        ' iii = 1.
        Array.Sort(arr)


        ' With fewer than two names no pair can repeat.
        If bs.Count >= 2 Then
            For iii = 0 To bs.Count - 2
                If arr(iii) = arr(iii + 1) Then
                    MsgBox("姓名中有重复项，请检查！")
                    Exit Sub
                End If
            Next
        End If

        ' Update sends the added, edited and deleted rows to the database; AcceptChanges then
        ' clears their pending states.
        JibenxinxiTableAdapter.Update(PaibanDataSet.jibenxinxi)
        PaibanDataSet.AcceptChanges()

        '保存完再刷新显示，可保持顺序。
        Me.JibenxinxiTableAdapter.Fill(Me.PaibanDataSet.jibenxinxi)
        RedoSerialNo()


        ' The stored count comes from the reloaded table, so it includes only the rows that were
        ' saved.
        My.Settings.renshu = bs.Count
        My.Settings.Save()

        '下面是根据人员数判定是否是供裁减用输出的功能
        If (bs.Count <= 50) Then
            MsgBox("裁减成功，请重启软件正常使用。")
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()


    End Sub

    '改变序号的自写函数
    Private Sub RedoSerialNo()

        ' Numbers follow the grid's display order starting at 1, so after the second of three rows
        ' is deleted the remaining two read 1 and 2.
        For iii As Integer = 0 To DataGridView1.RowCount - 1
            DataGridView1(0, iii).Value = iii + 1
        Next
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Where the grid does raise these events, added and removed rows are renumbered at once.
    ''' </summary>
    Private Sub DataGridView1_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        RedoSerialNo()
    End Sub

    Private Sub DataGridView1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        RedoSerialNo()
    End Sub

End Class
