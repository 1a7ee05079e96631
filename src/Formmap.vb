''' <summary>
''' Maintains a list of mapping rows (bancimap) and links each row of banci to one of them by name.
''' On load both tables are filled into PaibanDataSet, ComboBox1 is placed inside DataGridView1 as
''' an editing overlay, and column 0 of DataGridView2 is numbered. Mapping rows are added, deleted
''' and moved through bsmap, while CellEnter fills the overlay with mapping names and CellLeave
''' writes the chosen text back into the cell. Button3 checks the names, copies each banci row's
''' matching idid into bancimapid, then saves, reloads and closes, while Button5 rebuilds the
''' mapping rows from banci. Module1.e_temp carries the last entered cell's arguments from CellEnter
''' to the Scroll handler.
''' </summary>
Public Class Formmap

    Private Sub Formmap_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Once disposed, this form cannot be shown again, so showing it again needs a new
        ' instance.
        Me.Dispose()

    End Sub

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Edits stay in PaibanDataSet until Button3 or Button5 calls Update on the adapters.
        Me.BancimapTableAdapter.Fill(Me.PaibanDataSet.bancimap)
        Me.BanciTableAdapter.Fill(Me.PaibanDataSet.banci)

        ' As a child of the grid, the combo box can be placed using cell display rectangles, which
        ' are in grid coordinates.
        Me.DataGridView1.Controls.Add(ComboBox1)
        ' Under Mono the grid raises no RowsAdded for bound rows, so the numbers are set here too.
        RedoSerialNo()
    End Sub
    ''' <summary>
    ''' The numbers follow grid position, e.g. three rows get 1, 2, 3, so any change in row count or
    ''' order makes them stale.
    ''' </summary>
    Private Sub RedoSerialNo()
        'Do this after adding, removing, sorting, etc.
        Dim i As Integer

        For i = 0 To Me.DataGridView2.RowCount - 1
            Me.DataGridView2.Item(0, i).Value = i + 1

        Next i
    End Sub

    Private Sub DataGridView2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.LostFocus


    End Sub

    Private Sub DataGridView2_RowsRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView2.RowsRemoved
        ' Removing the second of four rows turns 1, 3, 4 back into 1, 2, 3.
        RedoSerialNo()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Under Mono a row from AddNew() reaches the grid twice, leaving an empty row; Rows.Add once.
        PaibanDataSet.bancimap.Rows.Add(PaibanDataSet.bancimap.NewRow())
        ' MoveLast makes the new row current so the defaults below go onto it.
        bsmap.MoveLast()
        RedoSerialNo()
        Dim dv As DataRowView = bsmap.Current
        dv.Row("yiju2") = True
        dv.Row("tbzx") = "没有限定"
        dv.Row("tbzd") = "没有限定"

        ' Swapping neighbours is switched off once a row has been added.
        Button6.Enabled = False
        Button7.Enabled = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Position is -1 when bsmap is empty, so nothing is removed then.
        If bsmap.Position <> -1 Then
            bsmap.RemoveCurrent()

        End If
    End Sub

    Private Sub DataGridView2_RowsAdded1(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView2.RowsAdded

        RedoSerialNo()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim mapary() As String
        Dim dvbanci As DataRowView
        Dim dvmap As DataRowView

        Dim bcmapindex As Integer

        ' EndEdit commits pending cell edits so the checks below see them.
        bsbanci.EndEdit()
        bsmap.EndEdit()
        '-----------------------------
        Dim i As Integer

        For i = 1 To Me.DataGridView2.Rows.Count
            ' Saving stops if any name in column 1 is blank after trimming.
            If Trim(Me.DataGridView2.Rows(i - 1).Cells(1).Value.ToString) = "" Then
                MsgBox("报表班次没有填全，请检查！")
                Exit Sub
            End If
        Next

        ' Sorting puts equal names next to each other, e.g. B, A, B becomes A, B, B, and the pair
        ' at indexes 1 and 2 triggers the duplicate message.
        ReDim mapary(bsmap.Count - 1)
        For i = 1 To bsmap.Count
            mapary(i - 1) = Me.DataGridView2.Rows(i - 1).Cells(1).Value

        Next
        Array.Sort(mapary)
        ' With fewer than two names there is no pair to compare.
        If bsmap.Count >= 2 Then
            For i = 0 To bsmap.Count - 2
                If mapary(i) = mapary(i + 1) Then
                    MsgBox("报表班次中有重复项，请检查！")
                    Exit Sub
                End If
            Next
        End If

        '-----
        bsbanci.MoveFirst()
        For i = 1 To bsbanci.Count
            dvbanci = bsbanci.Current
            ' Find returns -1 when no mapping has this banci row's bancimapname, e.g. after the
            ' mapping was renamed or deleted, and the save stops before any Update.
            bcmapindex = bsmap.Find("name", dvbanci.Row("bancimapname"))
            If bcmapindex = -1 Then
                MsgBox("班次：" & dvbanci.Row("name") & "所选定映射需要重新选定！")
                Exit Sub
            End If
            ' Moving bsmap to the found row lets Current supply its idid; this also changes
            ' bsmap's current row.
            bsmap.Position = bcmapindex
            dvmap = bsmap.Current
            dvbanci.Row("bancimapid") = dvmap.Row("idid")
            bsbanci.MoveNext()
        Next

        bsbanci.EndEdit()
        bsmap.EndEdit()
        ' Each table is written and then reloaded from the database, bancimap before banci.
        Me.BancimapTableAdapter.Update(Me.PaibanDataSet.bancimap)
        Me.BancimapTableAdapter.Fill(Me.PaibanDataSet.bancimap)
        Me.BanciTableAdapter.Update(Me.PaibanDataSet.banci)
        Me.BanciTableAdapter.Fill(Me.PaibanDataSet.banci)
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        ' Stored so the Scroll handler can replay CellLeave for the cell last entered.
        Module1.e_temp = e

        Dim dv As DataRowView

        bsmap.EndEdit()
        ComboBox1.Items.Clear()
        bsmap.MoveFirst()
        Dim i As Integer

        ' Walking bsmap to fill the list leaves its current row on the last mapping.
        For i = 1 To bsmap.Count
            dv = bsmap.Current
            ComboBox1.Items.Add(dv.Row("name"))
            bsmap.MoveNext()
        Next
        ' Only column 1 gets the overlay.
        If e.ColumnIndex = 1 Then

            'Make DataGridView1 display its 
            'initial as a ComboBox.
            DataGridView1.Controls("combobox1").Visible = True

            'Retrieve the location of the cell.
            Dim r As Rectangle
            ' With cutOverflow True only the visible part of the cell is returned, so a partly
            ' scrolled cell gets a smaller combo box.
            r = Me.DataGridView1.GetCellDisplayRectangle _
                  (e.ColumnIndex, e.RowIndex, True)

            ' Set the ComboBox to the size and position 
            'of the currently selected cell.
            DataGridView1.Controls("combobox1").Size = New Size(r.Width, r.Height)
            DataGridView1.Controls("combobox1").Location = New Point(r.X, r.Y)
            ' An empty cell keeps the empty text that clearing the list above left.
            If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString <> "" Then
                ComboBox1.Text = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            End If

        End If
    End Sub

    Private Sub DataGridView1_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellLeave
        If e.ColumnIndex = 1 Then
            DataGridView1.Controls("combobox1").Visible = False
            ' The combo box text is copied as typed, so a name that is not in the list is also
            ' stored.
            DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ComboBox1.Text
        End If
        ' Hidden for every other column too.
        DataGridView1.Controls("combobox1").Visible = False


    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Rebuilds mapping rows from banci: one RemoveCurrent call per row counted at the start,
        ' then one new mapping per banci row with the same name and the default tbzx and tbzd
        ' text.
        Dim dv1 As DataRowView
        Dim dv As DataRowView
        Dim i As Integer

        bsmap.MoveFirst()
        For i = 1 To bsmap.Count
            bsmap.RemoveCurrent()
            bsmap.MoveNext()
        Next

        bsbanci.MoveFirst()
        For i = 1 To bsbanci.Count
            dv1 = bsbanci.Current
            ' The new row's idid is read straight after AddNew and before Update, so banci
            ' receives whatever value the row holds at that point.
            bsmap.AddNew()
            bsmap.MoveLast()
            dv = bsmap.Current
            dv.Row("name") = dv1.Row("name")
            dv1.Row("bancimapid") = dv.Row("idid")
            dv1.Row("bancimapname") = dv.Row("name")
            dv.Row("tbzx") = "没有限定"
            dv.Row("tbzd") = "没有限定"
            bsbanci.MoveNext()

        Next
        ' Same save and reload order as Button3, then renumbering for the reloaded rows.
        bsmap.EndEdit()
        bsbanci.EndEdit()
        Me.BancimapTableAdapter.Update(Me.PaibanDataSet.bancimap)
        Me.BancimapTableAdapter.Fill(Me.PaibanDataSet.bancimap)
        Me.BanciTableAdapter.Update(Me.PaibanDataSet.banci)
        Me.BanciTableAdapter.Fill(Me.PaibanDataSet.banci)
        RedoSerialNo()


    End Sub

    Private Sub DataGridView1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGridView1.Scroll
        ' The overlay does not move with scrolled cells, so it is hidden and its value committed.
        ' Mono also raises Scroll while InitializeComponent sizes the grid, before there is an overlay.
        If Not Visible Then Exit Sub
        ' Replaying CellLeave with the stored arguments hides the overlay and writes its text into
        ' the cell last entered.
        DataGridView1_CellLeave("", Module1.e_temp)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Swaps six fields (name, yiju2, zdyb, lxxx, tbzx, tbzd) of the current mapping with the
        ' row above, leaving idid in place, and ends on the upper row so the selection follows the
        ' moved entry.
        Dim dv, dv1, dv2 As DataRowView
        Dim benhang(), linhang() As Object

        If bsmap.Count = 0 Then Exit Sub
        ' Position 0 has no row above it.
        If bsmap.Position = 0 Then Exit Sub

        ReDim benhang(25), linhang(25)

            dv1 = bsmap.Current
            benhang(0) = dv1.Row("name")
            benhang(1) = dv1.Row("yiju2")
            benhang(2) = dv1.Row("zdyb")
            benhang(3) = dv1.Row("lxxx")
            benhang(4) = dv1.Row("tbzx")
            benhang(5) = dv1.Row("tbzd")
            ' After this step bsmap is one row up; MoveNext below returns to the original row to
            ' write the upper row's values.
            bsmap.MovePrevious()

            dv2 = bsmap.Current
            linhang(0) = dv2.Row("name")
            linhang(1) = dv2.Row("yiju2")
            linhang(2) = dv2.Row("zdyb")
            linhang(3) = dv2.Row("lxxx")
            linhang(4) = dv2.Row("tbzx")
            linhang(5) = dv2.Row("tbzd")

            dv2.Row("name") = benhang(0)
            dv2.Row("yiju2") = benhang(1)
            dv2.Row("zdyb") = benhang(2)
            dv2.Row("lxxx") = benhang(3)
            dv2.Row("tbzx") = benhang(4)
            dv2.Row("tbzd") = benhang(5)

            bsmap.MoveNext()
            dv = bsmap.Current
            dv.Row("name") = linhang(0)
            dv.Row("yiju2") = linhang(1)
            dv.Row("zdyb") = linhang(2)
            dv.Row("lxxx") = linhang(3)
            dv.Row("tbzx") = linhang(4)
            dv.Row("tbzd") = linhang(5)
            bsmap.MovePrevious()
            bsmap.EndEdit()

    End Sub

    ''' <summary>
    ''' Mirror of Button6 using the row below; ends on the lower row, which now holds the moved
    ''' entry.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim dv, dv1, dv2 As DataRowView
        Dim benhang(), linhang() As Object

        If bsmap.Count = 0 Then Exit Sub
        ' The last row has no row below it.
        If bsmap.Position = bsmap.Count - 1 Then Exit Sub

        ReDim benhang(25), linhang(25)

        dv1 = bsmap.Current
        benhang(0) = dv1.Row("name")
        benhang(1) = dv1.Row("yiju2")
        benhang(2) = dv1.Row("zdyb")
        benhang(3) = dv1.Row("lxxx")
        benhang(4) = dv1.Row("tbzx")
        benhang(5) = dv1.Row("tbzd")

        bsmap.MoveNext()

        dv2 = bsmap.Current
        linhang(0) = dv2.Row("name")
        linhang(1) = dv2.Row("yiju2")
        linhang(2) = dv2.Row("zdyb")
        linhang(3) = dv2.Row("lxxx")
        linhang(4) = dv2.Row("tbzx")
        linhang(5) = dv2.Row("tbzd")

        dv2.Row("name") = benhang(0)
        dv2.Row("yiju2") = benhang(1)
        dv2.Row("zdyb") = benhang(2)
        dv2.Row("lxxx") = benhang(3)
        dv2.Row("tbzx") = benhang(4)
        dv2.Row("tbzd") = benhang(5)

        ' Moving back writes the lower row's old values into the original position; MoveNext then
        ' leaves the selection on the moved entry.
        bsmap.MovePrevious()
        dv = bsmap.Current
        dv.Row("name") = linhang(0)
        dv.Row("yiju2") = linhang(1)
        dv.Row("zdyb") = linhang(2)
        dv.Row("lxxx") = linhang(3)
        dv.Row("tbzx") = linhang(4)
        dv.Row("tbzd") = linhang(5)
        bsmap.MoveNext()
        bsmap.EndEdit()


    End Sub

    Private Sub ididsw()
        Dim i As Integer
        Dim dv As DataRowView
        Dim o As Object

        bsbanci.MoveFirst()
        For i = 1 To bsbanci.Count
            dv = bsbanci.Current
            o = dv.Row("bancimapid")

            Select Case o
                Case Module1.ididmap(Module1.ididmapindex, 0)
                Case Module1.ididmap(Module1.ididmapindex, 1)
            End Select
            bsbanci.MoveNext()
        Next
    End Sub

End Class
