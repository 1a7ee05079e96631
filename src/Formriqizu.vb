''' <summary>
''' Date-group screen. Column 0 is an unbound serial number, column 1 the group name, and every
''' later column an unbound tick box for one roster date (riqileixing), named "yyyy-MM-dd". A
''' group keeps its ticked dates in baohanriqi as "@@2009-09-08@@2009-09-10@@".
''' </summary>
Public Class Formriqizu

    Private Sub Formriqizu_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub Formriqizu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.RiqileixingTableAdapter.Fill(Me.PaibanDataSet.riqileixing)
        Me.RiqizuTableAdapter.Fill(Me.PaibanDataSet.riqizu)
        '生成日期列
        For Each dr As paibanDataSet.riqileixingRow In Me.PaibanDataSet.riqileixing.Rows
            Dim col As New DataGridViewCheckBoxColumn
            col.Name = Format(dr.riqi, "yyyy-MM-dd")
            col.HeaderText = Format(dr.riqi, "yyyy-MM-dd")
            col.Width = 80
            DataGridView1.Columns.Add(col)
        Next
    End Sub

    Private Sub Formriqizu_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        active()
    End Sub

    ''' <summary>Ticks each group's dates; runs after Load and after every save and refill.</summary>
    Private Sub active()
        Dim columnnumber As Integer
        For Each dgvr As DataGridViewRow In DataGridView1.Rows
            Dim baohanriqi As String = CType(dgvr.DataBoundItem, DataRowView).Row("baohanriqi").ToString
            For columnnumber = 2 To DataGridView1.ColumnCount - 1
                dgvr.Cells(columnnumber).Value = baohanriqi.Contains("@@" & DataGridView1.Columns(columnnumber).Name & "@@")
            Next
        Next
        RedoSerialNo()
    End Sub

    ' Column 0 is unbound; the numbers are rewritten after every fill, add and delete (under Mono the
    ' numbers set from the grid's RowsAdded do not show).
    Private Sub RedoSerialNo()
        Dim i As Integer
        For i = 0 To DataGridView1.RowCount - 1
            DataGridView1.Item(0, i).Value = i + 1
        Next i
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim zuname() As String
        Dim rownumber, columnnumber As Integer
        DataGridView1.EndEdit()
        zubs.EndEdit()

        '检查空行
        For rownumber = 1 To DataGridView1.Rows.Count
            If Trim(DataGridView1.Rows(rownumber - 1).Cells(1).Value.ToString) = "" Then
                MsgBox("日期组名称没有填全，请检查！")
                Return
            End If
        Next

        '检查重名
        ReDim zuname(DataGridView1.Rows.Count - 1)
        For rownumber = 1 To DataGridView1.Rows.Count
            zuname(rownumber - 1) = DataGridView1.Rows(rownumber - 1).Cells(1).Value
        Next
        Array.Sort(zuname)
        For rownumber = 0 To zuname.Length - 2
            If zuname(rownumber) = zuname(rownumber + 1) Then
                MsgBox("组名中有重复项，请检查！", vbOKOnly)
                Return
            End If
        Next

        '执行日期组保存
        For Each dgvr As DataGridViewRow In DataGridView1.Rows
            Dim baohanriqi As String = "@@"
            For columnnumber = 2 To DataGridView1.ColumnCount - 1
                If dgvr.Cells(columnnumber).Value = True Then
                    baohanriqi = baohanriqi & DataGridView1.Columns(columnnumber).Name & "@@"
                End If
            Next
            CType(dgvr.DataBoundItem, DataRowView).Row("baohanriqi") = baohanriqi
        Next

        Me.RiqizuTableAdapter.Update(Me.PaibanDataSet.riqizu)
        ' Refilling recreates the grid rows without their tick values; active() sets them again.
        Me.RiqizuTableAdapter.Fill(Me.PaibanDataSet.riqizu)
        active()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Added to the table rather than by zubs.AddNew(): under Mono the grid shows a pending new
        ' row a second time once it is committed.
        Me.PaibanDataSet.riqizu.Rows.Add(Me.PaibanDataSet.riqizu.NewRow())
        zubs.MoveLast()
        RedoSerialNo()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("请先选择日期组，方法是通过日期组行的最左端选择，支持Ctrl,Shift和鼠标多选。再点击删除按钮。", vbOKOnly, "删除日期组")
            Exit Sub
        End If
        If MsgBox("确定删除选定日期组吗？", MsgBoxStyle.YesNo, "删除日期组") = MsgBoxResult.No Then
            Exit Sub
        End If

        ' The group rows go from zubs; the database changes only on save.
        For Each dgvr As DataGridViewRow In DataGridView1.SelectedRows
            CType(dgvr.DataBoundItem, DataRowView).Delete()
        Next
        RedoSerialNo()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub
End Class
