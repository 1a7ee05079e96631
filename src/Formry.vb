Public Class Formry
    Private Sub Formry_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Repeats Button1's checks, with no messages, before writing on close: a blank name, a name
    ''' starting with a digit, or a duplicate name ends the handler without any database write.
    ''' e.Cancel is never set, so the form closes in every case.
    ''' </summary>
    Private Sub Formry_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i, j, k As Integer
        Dim name1() As String
        Dim pd As String
        For i = 1 To DataGridView1.RowCount
            For j = 1 To DataGridView1.ColumnCount
                If Trim(DataGridView1.Rows(i - 1).Cells(1).Value.ToString) = "" Then Exit Sub
                pd = DataGridView1.Rows(i - 1).Cells(1).Value
                ' pd(0) is the first character of the name, so "3Li" stops the save. A name made
                ' only of spaces was already caught by the blank check.
                If IsNumeric(pd(0)) Then Exit Sub
            Next
        Next
        ' Names are read from grid rows by the same index as bs, so grid order and binding order
        ' must match. With zero rows the array is empty and every loop below is skipped.
        ReDim name1(bs.Count - 1)
        For i = 1 To bs.Count
            name1(i - 1) = DataGridView1.Rows(i - 1).Cells(1).Value
        Next
        bs.EndEdit()
        ' Sorting puts equal names next to each other, so one pass over neighbours finds any
        ' duplicate. For example {"Li","Wang","Li"} sorts to {"Li","Li","Wang"}, and entries 0 and
        ' 1 match.
        Array.Sort(name1)
        If bs.Count >= 2 Then
            For i = 0 To bs.Count - 2
                If name1(i) = name1(i + 1) Then Exit Sub
            Next
        End If
        ' The adapter writes added, changed and deleted rows. Only after that does ididsw rewrite
        ' the references for any pending swaps.
        JibenxinxiTableAdapter.Update(PaibanDataSet.jibenxinxi)
        ididsw()

    End Sub


    Private Sub Formry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bl As Single
        Dim xu1, xu2, xu3 As Integer
        Dim ki As String, kid As String, kim As String
        Dim zc As String
        Dim kib() As Byte, kici As String, kicie As String
        Dim kicib() As Byte, kicie1 As String
        Dim sha As Security.Cryptography.SHA1CryptoServiceProvider
        ' Every load starts from the database copy of the table, and the serial column is numbered
        ' straight after the fill.
        Me.JibenxinxiTableAdapter.Fill(Me.PaibanDataSet.jibenxinxi)
        ' Under Mono the grid raises no RowsAdded for bound rows, so the numbers are set after each fill and add.
        RedoSerialNo()
        ' -1 means no swaps are recorded. Button5 and Button6 add one before writing, so the first
        ' pair goes into slot 0.
        ididmapindex = -1
        op.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        sd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        jiqima()

        ' Takes the key branch when the key file exists in the system directory or when the stored
        ' setting differs from "13". Both reads below fall back to that same value when they fail.
        If My.Computer.FileSystem.FileExists(Environment.SystemDirectory & "\paibanpai.dll") Or _
                My.Settings.paibanpai <> "13" Then
            Try
                ki = My.Computer.FileSystem.ReadAllText(Environment.SystemDirectory & "\paibanpai.dll")
            Catch ex As Exception
                ki = "13"
            End Try
            Try
                kid = My.Settings.paibanpai
            Catch ex As Exception
                kid = "13"
            End Try
            ' The file value replaces the setting whenever the two differ, unless the file read
            ' fell back to "13".
            If ki <> kid And ki <> "13" Then kid = ki
            sha = New Security.Cryptography.SHA1CryptoServiceProvider
            kib = System.Text.Encoding.UTF8.GetBytes(macode)
            kicib = sha.ComputeHash(kib)
            ' The first half of the expected key is the first 8 characters of the Base64 SHA-1 of
            ' macode's UTF-8 bytes.
            kim = Mid(Convert.ToBase64String(kicib), 1, 8)
            kicie1 = My.Computer.FileSystem.GetFileInfo(Application.StartupPath & "\排班软件.exe").Length
            ' The second half is built from the program file itself: its bytes go to Base64 text,
            ' that text is hashed as UTF-8, and the first 8 Base64 characters are kept. Any change
            ' to the executable changes the expected key.
            kicib = My.Computer.FileSystem.ReadAllBytes(Application.StartupPath & "\排班软件.exe")
            kicie1 = Convert.ToBase64String(kicib)
            kib = System.Text.Encoding.UTF8.GetBytes(kicie1)
            kicib = sha.ComputeHash(kib)
            kicie = Mid(Convert.ToBase64String(kicib), 1, 8)
            kici = kim & "riu9jxcvoib87e94" & kicie
            ' Two forms of key are accepted: the full joined string, or, while the saved person
            ' count renshu is 50 or less, the two 8-character halves joined without the middle
            ' text. A match clears shiyong and leaves the load early.
            If String.Compare(kid, kici) = 0 Or (My.Settings.renshu <= 50 And String.Compare(kid, kici.Replace("riu9jxcvoib87e94", "")) = 0) Then
                shiyong = False
            Else
                kid = ""
                kici = ""
                ' A key that does not match falls through to the same trial path used when no key
                ' exists.
                GoTo 1
            End If
            Exit Sub
        End If
1:
        ' shiyong stays True on every path below.
        shiyong = True
        ' A "sorry" marker in either the system-directory file or the setting opens the
        ' registration dialog modally, with the main form's menu and toolbar disabled.
        If My.Computer.FileSystem.FileExists(Environment.SystemDirectory & "\paibansor.dll") Or _
           My.Settings.paibansor = "sorry" Then
            Dim f As New Formzhuce
            Form1.MenuStrip1.Enabled = False
            Form1.ToolStrip1.Enabled = False
            f.ShowDialog()
        Else
            xu1 = 13
            Dim b As Boolean = False
            ' Reads and checks the counter when the counter file exists or the setting is not
            ' 29595. Otherwise the Else branch writes 29595 to both places.
            If My.Computer.FileSystem.FileExists(Environment.SystemDirectory & "\paibancis.dll") Or _
       My.Settings.paibanci <> "29595" Then
                Dim usern As String = My.User.Name
                Try
                    xu2 = Val(My.Computer.FileSystem.ReadAllText(Environment.SystemDirectory & "\paibancis.dll"))
                Catch ex As Exception
                    xu2 = 13
                End Try
                Try
                    xu1 = Val(My.Settings.paibanci)
                Catch ex As Exception
                    xu1 = 13
                End Try
                ' Same rule as the key: the file value wins unless its read fell back to 13.
                If xu2 <> xu1 And xu2 <> 13 Then xu1 = xu2
                ' xu3 is the quotient rounded to an Integer and bl is the exact quotient, so bl
                ' minus xu3 is zero only for an exact multiple. For example, 3946 gives 2 and 2,
                ' which is zero, while 4000 gives about 2.027 against 2, which is not.
                xu3 = xu1 / 1973
                bl = xu1 / 1973
                bl = bl - xu3
                ' A non-multiple, or a value outside 0 to 29595, writes the marker to both places,
                ' so later loads go straight to the dialog.
                If bl <> 0 Or xu1 > 29595 Or xu1 < 0 Then
                    ' An error writing the file is ignored, and the setting below is still written
                    ' and saved.
                    Try
                        My.Computer.FileSystem.WriteAllText(Environment.SystemDirectory & "\paibansor.dll", "sorry", False)
                    Catch ex As Exception

                    End Try
                    My.Settings.paibansor = "sorry"
                    My.Settings.Save()
                    Dim f As New Formzhuce
                    Form1.MenuStrip1.Enabled = False
                    Form1.ToolStrip1.Enabled = False
                    f.ShowDialog()
                End If
            Else
                ' If writing the file throws, the setting lines are skipped because they share
                ' this Try.
                Try
                    My.Computer.FileSystem.WriteAllText(Environment.SystemDirectory & "\paibancis.dll", "29595", False)
                    My.Settings.paibanci = "29595"
                    My.Settings.Save()
                Catch ex As Exception

                End Try
            End If

        End If
    End Sub

    ''' <summary>
    ''' Saves with a message for each failed check, then reloads the table and records the person
    ''' count. It also applies the pending swaps and re-enables the move buttons that Button2
    ''' disabled.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i, j, k As Integer
        Dim name1() As String
        Dim pd As String
        For i = 1 To DataGridView1.RowCount
            For j = 1 To DataGridView1.ColumnCount
                If Trim(DataGridView1.Rows(i - 1).Cells(1).Value.ToString) = "" Then
                    MsgBox("人员姓名没有填全，请检查！")
                    Exit Sub
                End If
                pd = DataGridView1.Rows(i - 1).Cells(1).Value
                ' Any name containing one of these characters is refused with a message, and
                ' nothing is written.
                If InStr(pd, "/") > 0 Or InStr(pd, "'") > 0 Or InStr(pd, "-") > 0 Or InStr(pd, "*") > 0 _
                   Or InStr(pd, "+") > 0 Or InStr(pd, "/") > 0 Or InStr(pd, "&") > 0 Or InStr(pd, "#") > 0 Then
                    MsgBox("人员姓名不能包含内部字符，请修改！")
                    Exit Sub
                End If
            Next
        Next
        ReDim name1(bs.Count - 1)
        For i = 1 To bs.Count
            name1(i - 1) = DataGridView1.Rows(i - 1).Cells(1).Value
        Next
        bs.EndEdit()
        Array.Sort(name1)
        If bs.Count >= 2 Then
            For i = 0 To bs.Count - 2
                If name1(i) = name1(i + 1) Then
                    MsgBox("姓名中有重复项，请检查！")
                    Exit Sub
                End If
            Next
        End If
        JibenxinxiTableAdapter.Update(PaibanDataSet.jibenxinxi)

        ' The table is refilled after AcceptChanges so the rows shown carry the database's stored
        ' values. The serial column is then renumbered, because the fill does not do it.
        PaibanDataSet.AcceptChanges()
        JibenxinxiTableAdapter.Fill(PaibanDataSet.jibenxinxi)
        RedoSerialNo()
        ' renshu feeds the 50-person condition of the key check on later loads.
        My.Settings.renshu = bs.Count
        My.Settings.Save()
        ididsw()
        Button5.Enabled = True
        Button6.Enabled = True
    End Sub

    Private Sub CBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Writes 1-based numbers into column 0 of every grid row, so the numbers always follow the
    ''' current display order after a fill, add, delete or swap.
    ''' </summary>
    Private Sub RedoSerialNo()
        With DataGridView1
            For i As Integer = 0 To .RowCount - 1
                .Item(0, i).Value = i + 1 ' <== this is the serial no.
            Next
        End With
    End Sub
    Private Sub DataGridView1_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        RedoSerialNo()
    End Sub


    Private Sub DataGridView1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        RedoSerialNo()
    End Sub


    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim rowv As DataRowView
        ' Under Mono a row from bs.AddNew() is announced to the grid again when it is committed, which
        ' leaves an empty grid row with no data behind it; a row added to the table is announced once.
        PaibanDataSet.jibenxinxi.Rows.Add(PaibanDataSet.jibenxinxi.NewRow())
        ' The new row is assumed to be the last item in bs, so Current below is the new row.
        bs.MoveLast()
        RedoSerialNo()
        Dim drow As paibanDataSet.jibenxinxiRow
        rowv = bs.Current
        drow = rowv.Row
        ' New rows get ID 0, the same value the import gives.
        drow.ID = 0
        ' Moving is blocked until Button1 saves and reloads the table.
        Button5.Enabled = False
        Button6.Enabled = False
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Deletion works only on whole rows picked by their row headers. Without a selection the
        ' user gets the instructions, and without confirmation nothing changes.
        If DataGridView1.SelectedRows.Count = 0 Then MsgBox("请先选择人员，方法是通过人员行的最左端选择，支持Ctrl,Shift和鼠标多选。再点击删除按钮或delete键。", , "删除人员") : Exit Sub
        If MsgBox("确定删除选定人员吗？", MsgBoxStyle.YesNo, "删除人员") = MsgBoxResult.No Then Exit Sub
        Dim roow As DataGridViewRow
        ' Deleting the bound rows marks them Deleted in the dataset. The database changes on
        ' Button1_Click or on closing.
        For Each roow In DataGridView1.SelectedRows
            CType(roow.DataBoundItem, DataRowView).Delete()
        Next
    End Sub

    Private Sub Button3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.MouseEnter
        ' Turning the tooltip off and back on each time the mouse enters the button restarts it,
        ' so the tip can appear again.
        ToolTip1.Active = False
        ToolTip1.Active = True
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Closing runs the FormClosing handler, which saves if its checks pass.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves the current person up by swapping the 23 named columns with the row above. Only slots
    ''' 0 to 22 of the 26-slot arrays are used. IDID is not swapped, so the pair of IDIDs is
    ''' recorded for ididsw. For example, at position 3 the pair is the IDIDs of rows 3 and 2, and
    ''' the person ends up current at position 2.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim ro As DataRowView
        Dim benhang(25), linhang(25) As Object
        If bs.Count = 0 Then Exit Sub
        ' The first row has nothing above it.
        If bs.Position = 0 Then Exit Sub
        ro = bs.Current
        benhang(0) = ro.Row("ID")
        benhang(1) = ro.Row("name")
        benhang(2) = ro.Row("age")
        benhang(3) = ro.Row("sex")
        benhang(4) = ro.Row("jiguan")
        benhang(5) = ro.Row("zhengzhi")
        benhang(6) = ro.Row("zhicheng")
        benhang(7) = ro.Row("banshukongjian")
        benhang(8) = ro.Row("qianyibanxuhao")
        benhang(9) = ro.Row("jiatingzhuzhi")
        benhang(10) = ro.Row("suoshuzuID")
        benhang(11) = ro.Row("zuijinzhibanshijian")
        benhang(12) = ro.Row("zuijinbanciID")
        benhang(13) = ro.Row("lianxutianshu")
        benhang(14) = ro.Row("julixiangliang")
        benhang(15) = ro.Row("zhibancishu")
        benhang(16) = ro.Row("suoshutaizhan")
        benhang(17) = ro.Row("worktime")
        benhang(18) = ro.Row("lxzb1")
        benhang(19) = ro.Row("lxxx1")
        benhang(20) = ro.Row("zbcs")
        benhang(21) = ro.Row("zbid")
        benhang(22) = ro.Row("zbmin")
        ididmapindex = ididmapindex + 1
        ' Slot 0 of the pair holds the IDID of the row that was current, and slot 1 holds the IDID
        ' of its neighbour.
        ididmap(ididmapindex, 0) = ro.Row("IDID")
        bs.MovePrevious()
        ro = bs.Current
        linhang(0) = ro.Row("ID")
        linhang(1) = ro.Row("name")
        linhang(2) = ro.Row("age")
        linhang(3) = ro.Row("sex")
        linhang(4) = ro.Row("jiguan")
        linhang(5) = ro.Row("zhengzhi")
        linhang(6) = ro.Row("zhicheng")
        linhang(7) = ro.Row("banshukongjian")
        linhang(8) = ro.Row("qianyibanxuhao")
        linhang(9) = ro.Row("jiatingzhuzhi")
        linhang(10) = ro.Row("suoshuzuID")
        linhang(11) = ro.Row("zuijinzhibanshijian")
        linhang(12) = ro.Row("zuijinbanciID")
        linhang(13) = ro.Row("lianxutianshu")
        linhang(14) = ro.Row("julixiangliang")
        linhang(15) = ro.Row("zhibancishu")
        linhang(16) = ro.Row("suoshutaizhan")
        linhang(17) = ro.Row("worktime")
        linhang(18) = ro.Row("lxzb1")
        linhang(19) = ro.Row("lxxx1")
        linhang(20) = ro.Row("zbcs")
        linhang(21) = ro.Row("zbid")
        linhang(22) = ro.Row("zbmin")
        ididmap(ididmapindex, 1) = ro.Row("IDID")
        ' The neighbour receives the current row's values first. MoveNext then returns to the
        ' first row so it can take the neighbour's old values held in linhang.
        ro.Row("ID") = benhang(0)
        ro.Row("name") = benhang(1)
        ro.Row("age") = benhang(2)
        ro.Row("sex") = benhang(3)
        ro.Row("jiguan") = benhang(4)
        ro.Row("zhengzhi") = benhang(5)
        ro.Row("zhicheng") = benhang(6)
        ro.Row("banshukongjian") = benhang(7)
        ro.Row("qianyibanxuhao") = benhang(8)
        ro.Row("jiatingzhuzhi") = benhang(9)
        ro.Row("suoshuzuID") = benhang(10)
        ro.Row("zuijinzhibanshijian") = benhang(11)
        ro.Row("zuijinbanciID") = benhang(12)
        ro.Row("lianxutianshu") = benhang(13)
        ro.Row("julixiangliang") = benhang(14)
        ro.Row("zhibancishu") = benhang(15)
        ro.Row("suoshutaizhan") = benhang(16)
        ro.Row("worktime") = benhang(17)
        ro.Row("lxzb1") = benhang(18)
        ro.Row("lxxx1") = benhang(19)
        ro.Row("zbcs") = benhang(20)
        ro.Row("zbid") = benhang(21)
        ro.Row("zbmin") = benhang(22)
        bs.MoveNext()
        ro = bs.Current
        ro.Row("ID") = linhang(0)
        ro.Row("name") = linhang(1)
        ro.Row("age") = linhang(2)
        ro.Row("sex") = linhang(3)
        ro.Row("jiguan") = linhang(4)
        ro.Row("zhengzhi") = linhang(5)
        ro.Row("zhicheng") = linhang(6)
        ro.Row("banshukongjian") = linhang(7)
        ro.Row("qianyibanxuhao") = linhang(8)
        ro.Row("jiatingzhuzhi") = linhang(9)
        ro.Row("suoshuzuID") = linhang(10)
        ro.Row("zuijinzhibanshijian") = linhang(11)
        ro.Row("zuijinbanciID") = linhang(12)
        ro.Row("lianxutianshu") = linhang(13)
        ro.Row("julixiangliang") = linhang(14)
        ro.Row("zhibancishu") = linhang(15)
        ro.Row("suoshutaizhan") = linhang(16)
        ro.Row("worktime") = linhang(17)
        ro.Row("lxzb1") = linhang(18)
        ro.Row("lxxx1") = linhang(19)
        ro.Row("zbcs") = linhang(20)
        ro.Row("zbid") = linhang(21)
        ro.Row("zbmin") = linhang(22)
        ' Stepping back keeps the moved person selected, so repeated clicks keep moving the same
        ' person.
        bs.MovePrevious()
        bs.EndEdit()
    End Sub

    ''' <summary>
    ''' Mirror of Button5 that moves the current person down one row. It records the same kind of
    ''' pair and ends with the person one position lower.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim ro As DataRowView
        Dim benhang(25), linhang(25) As Object
        If bs.Count = 0 Then Exit Sub
        ' The last row has nothing below it.
        If bs.Position = bs.Count - 1 Then Exit Sub
        ro = bs.Current
        benhang(0) = ro.Row("ID")
        benhang(1) = ro.Row("name")
        benhang(2) = ro.Row("age")
        benhang(3) = ro.Row("sex")
        benhang(4) = ro.Row("jiguan")
        benhang(5) = ro.Row("zhengzhi")
        benhang(6) = ro.Row("zhicheng")
        benhang(7) = ro.Row("banshukongjian")
        benhang(8) = ro.Row("qianyibanxuhao")
        benhang(9) = ro.Row("jiatingzhuzhi")
        benhang(10) = ro.Row("suoshuzuID")
        benhang(11) = ro.Row("zuijinzhibanshijian")
        benhang(12) = ro.Row("zuijinbanciID")
        benhang(13) = ro.Row("lianxutianshu")
        benhang(14) = ro.Row("julixiangliang")
        benhang(15) = ro.Row("zhibancishu")
        benhang(16) = ro.Row("suoshutaizhan")
        benhang(17) = ro.Row("worktime")
        benhang(18) = ro.Row("lxzb1")
        benhang(19) = ro.Row("lxxx1")
        benhang(20) = ro.Row("zbcs")
        benhang(21) = ro.Row("zbid")
        benhang(22) = ro.Row("zbmin")
        ididmapindex = ididmapindex + 1
        ididmap(ididmapindex, 0) = ro.Row("IDID")
        bs.MoveNext()
        ro = bs.Current
        linhang(0) = ro.Row("ID")
        linhang(1) = ro.Row("name")
        linhang(2) = ro.Row("age")
        linhang(3) = ro.Row("sex")
        linhang(4) = ro.Row("jiguan")
        linhang(5) = ro.Row("zhengzhi")
        linhang(6) = ro.Row("zhicheng")
        linhang(7) = ro.Row("banshukongjian")
        linhang(8) = ro.Row("qianyibanxuhao")
        linhang(9) = ro.Row("jiatingzhuzhi")
        linhang(10) = ro.Row("suoshuzuID")
        linhang(11) = ro.Row("zuijinzhibanshijian")
        linhang(12) = ro.Row("zuijinbanciID")
        linhang(13) = ro.Row("lianxutianshu")
        linhang(14) = ro.Row("julixiangliang")
        linhang(15) = ro.Row("zhibancishu")
        linhang(16) = ro.Row("suoshutaizhan")
        linhang(17) = ro.Row("worktime")
        linhang(18) = ro.Row("lxzb1")
        linhang(19) = ro.Row("lxxx1")
        linhang(20) = ro.Row("zbcs")
        linhang(21) = ro.Row("zbid")
        linhang(22) = ro.Row("zbmin")
        ididmap(ididmapindex, 1) = ro.Row("IDID")
        ro.Row("ID") = benhang(0)
        ro.Row("name") = benhang(1)
        ro.Row("age") = benhang(2)
        ro.Row("sex") = benhang(3)
        ro.Row("jiguan") = benhang(4)
        ro.Row("zhengzhi") = benhang(5)
        ro.Row("zhicheng") = benhang(6)
        ro.Row("banshukongjian") = benhang(7)
        ro.Row("qianyibanxuhao") = benhang(8)
        ro.Row("jiatingzhuzhi") = benhang(9)
        ro.Row("suoshuzuID") = benhang(10)
        ro.Row("zuijinzhibanshijian") = benhang(11)
        ro.Row("zuijinbanciID") = benhang(12)
        ro.Row("lianxutianshu") = benhang(13)
        ro.Row("julixiangliang") = benhang(14)
        ro.Row("zhibancishu") = benhang(15)
        ro.Row("suoshutaizhan") = benhang(16)
        ro.Row("worktime") = benhang(17)
        ro.Row("lxzb1") = benhang(18)
        ro.Row("lxxx1") = benhang(19)
        ro.Row("zbcs") = benhang(20)
        ro.Row("zbid") = benhang(21)
        ro.Row("zbmin") = benhang(22)
        bs.MovePrevious()
        ro = bs.Current
        ro.Row("ID") = linhang(0)
        ro.Row("name") = linhang(1)
        ro.Row("age") = linhang(2)
        ro.Row("sex") = linhang(3)
        ro.Row("jiguan") = linhang(4)
        ro.Row("zhengzhi") = linhang(5)
        ro.Row("zhicheng") = linhang(6)
        ro.Row("banshukongjian") = linhang(7)
        ro.Row("qianyibanxuhao") = linhang(8)
        ro.Row("jiatingzhuzhi") = linhang(9)
        ro.Row("suoshuzuID") = linhang(10)
        ro.Row("zuijinzhibanshijian") = linhang(11)
        ro.Row("zuijinbanciID") = linhang(12)
        ro.Row("lianxutianshu") = linhang(13)
        ro.Row("julixiangliang") = linhang(14)
        ro.Row("zhibancishu") = linhang(15)
        ro.Row("suoshutaizhan") = linhang(16)
        ro.Row("worktime") = linhang(17)
        ro.Row("lxzb1") = linhang(18)
        ro.Row("lxxx1") = linhang(19)
        ro.Row("zbcs") = linhang(20)
        ro.Row("zbid") = linhang(21)
        ro.Row("zbmin") = linhang(22)
        bs.MoveNext()
        bs.EndEdit()
    End Sub
    Private Sub ididsw()
        Dim rowv As DataRowView
        Dim i, j As Integer
        ' With no recorded swaps, nothing is loaded or written.
        If ididmapindex = -1 Then Exit Sub
        ' Each table is filled before the rewrite, and written and refilled after it, so only
        ' database state is changed.
        RenyuanzuTableAdapter.Fill(PaibanDataSet.renyuanzu)
        bsrenyuanzu.MoveFirst()
        For i = 1 To bsrenyuanzu.Count
            rowv = bsrenyuanzu.Current
            For j = 0 To ididmapindex
                ' Tokens are matched with their @ delimiters, so the pair (5,7) leaves "@15@"
                ' alone.
                rowv.Row("baohanrenyuan") = rowv.Row("baohanrenyuan").ToString.Replace("@" & ididmap(j, 0) & "@", "@temp@")
                rowv.Row("baohanrenyuan") = rowv.Row("baohanrenyuan").ToString.Replace("@" & ididmap(j, 1) & "@", "@" & ididmap(j, 0) & "@")
                rowv.Row("baohanrenyuan") = rowv.Row("baohanrenyuan").ToString.Replace("@temp@", "@" & ididmap(j, 1) & "@")
            Next
            bsrenyuanzu.MoveNext()
        Next
        RenyuanzuTableAdapter.Update(PaibanDataSet.renyuanzu)
        RenyuanzuTableAdapter.Fill(PaibanDataSet.renyuanzu)
        PaichutiaojianTableAdapter.Fill(PaibanDataSet.paichutiaojian)
        bsrule.MoveFirst()
        For i = 1 To bsrule.Count
            rowv = bsrule.Current
            For j = 0 To ididmapindex
                ' Rules with xuandingrenyuanzu set are skipped. Only the others have their
                ' renyuanidid list rewritten.
                If rowv.Row("xuandingrenyuanzu") = False Then
                    rowv.Row("renyuanidid") = rowv.Row("renyuanidid").ToString.Replace("@" & ididmap(j, 0) & "@", "@temp@")
                    rowv.Row("renyuanidid") = rowv.Row("renyuanidid").ToString.Replace("@" & ididmap(j, 1) & "@", "@" & ididmap(j, 0) & "@")
                    rowv.Row("renyuanidid") = rowv.Row("renyuanidid").ToString.Replace("@temp@", "@" & ididmap(j, 1) & "@")
                End If
            Next
            bsrule.MoveNext()
        Next
        PaichutiaojianTableAdapter.Update(PaibanDataSet.paichutiaojian)
        PaichutiaojianTableAdapter.Fill(PaibanDataSet.paichutiaojian)
        ' The reset keeps the same swaps from being applied again on a later save.
        ididmapindex = -1

    End Sub

    ''' <summary>
    ''' Imports names, one per line, from a chosen text file. The rows are written to the database
    ''' straight away, without Button1's character and duplicate checks.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim rowv As DataRowView
        Dim str As String
        Dim s As String()
        Dim s1 As String
        Dim i As Integer
        If op.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        str = My.Computer.FileSystem.ReadAllText(op.FileName)
        ' Lines may end in CRLF or in LF alone.
        s = str.Split({vbCrLf, vbLf}, StringSplitOptions.None)
        For Each s1 In s
            ' The whole file is rejected before any row is added.
            If s1.Length > 20 Then
                MsgBox("姓名格式不符要求。")
                Exit Sub
            End If
        Next

        For Each s1 In s
            ' Blank and whitespace-only lines are skipped. A lone CR that the split left behind is
            ' stripped below before the name is stored.
            If s1.Trim.Length > 0 Then
                bs.AddNew()
                bs.MoveLast()
                rowv = bs.Current
                rowv.Row("id") = 0
                s1 = s1.Replace(vbCr, "")
                s1 = s1.Replace(vbLf, "")
                rowv.Row("name") = s1
            End If
        Next
        bs.EndEdit()
        ' Writing and then refilling makes the imported rows carry their database values. The
        ' serial column is renumbered afterwards because the fill does not do it.
        JibenxinxiTableAdapter.Update(PaibanDataSet.jibenxinxi)
        JibenxinxiTableAdapter.Fill(PaibanDataSet.jibenxinxi)
        RedoSerialNo()
    End Sub

    ''' <summary>
    ''' Exports the names in bs order, each followed by CRLF, so the file ends with a line break.
    ''' Any existing file is overwritten.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim s As String = ""
        Dim rowv As DataRowView
        Dim i As Integer
        If sd.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        bs.MoveFirst()
        For i = 1 To bs.Count
            rowv = bs.Current
            s = s & rowv.Row("name") & vbCrLf
            bs.MoveNext()
        Next
        My.Computer.FileSystem.WriteAllText(sd.FileName, s, False)
    End Sub
End Class
