Public Class Formrule



    ''' <summary>
    ''' FormClosing has already run by now, so the rule table was sent to the database before the
    ''' form releases its resources here.
    ''' </summary>
    Private Sub Formrule_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Update sends every pending change in paichutiaojian, so rules added by Button1, rows deleted
    ''' by Button3, names refreshed during Load and swaps from Button5/Button6 are all written here
    ''' without asking. A failing Update is not caught, so its exception leaves this handler.
    ''' </summary>
    Private Sub Formrule_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.PaichutiaojianTableAdapter.Update(Me.PaibanDataSet.paichutiaojian)

    End Sub

    ''' <summary>
    ''' The order is: fill the tables, resolve the rule references, fill the three combo boxes from
    ''' the item lists, and then run the stored-code checks. An Exit Sub in the checks skips only
    ''' what comes after it.
    ''' </summary>
    Private Sub Formrule_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer
        Dim co As DataRowView
        Dim row As paibanDataSet.jibenxinxiRow 'people
        Dim co1 As DataRowView
        Dim row1 As paibanDataSet.riqileixingRow 'date
        Dim row2 As paibanDataSet.banciRow 'shift
        Dim temp As Single
        Dim num As Int32
        Dim num2 As Int32
        Dim nstr As String = ""
        Dim nstr2 As String = ""
        Dim j As Integer

        ' All seven tables are filled before the loop, because each rule's ids are looked up with
        ' Find in the group and item lists bound to these tables.
        Me.BancizuTableAdapter.Fill(Me.PaibanDataSet.bancizu)
        Me.RiqizuTableAdapter.Fill(Me.PaibanDataSet.riqizu)
        Me.RenyuanzuTableAdapter.Fill(Me.PaibanDataSet.renyuanzu)
        Me.BanciTableAdapter.Fill(Me.PaibanDataSet.banci)
        Me.RiqileixingTableAdapter.Fill(Me.PaibanDataSet.riqileixing)
        Me.JibenxinxiTableAdapter.Fill(Me.PaibanDataSet.jibenxinxi)
        Me.PaichutiaojianTableAdapter.Fill(Me.PaibanDataSet.paichutiaojian)


        ' Each pass works on bs.Current. bs.Count is read once when the For starts. RemoveCurrent
        ' makes the following rule current, so every removal path uses Continue For and skips
        ' MoveNext, or that rule would be stepped over. The grid hears no list change meanwhile:
        ' under Mono it moves the position on by one after each removal.
        bs.RaiseListChangedEvents = False
        If bs.Count > 0 Then
            bs.MoveFirst()
            For i1 As Integer = 1 To bs.Count
                co = bs.Current

                ' A rule stored with the wildcard marker needs no lookup. The marker itself
                ' becomes its display text.
                If co.Row.Item("renyuanidid") = "@所有人员@" Then
                    co.Row.Item("renyuan") = "@所有人员@"
                ElseIf co.Row.Item("xuandingrenyuanzu") = True Then
                    ' Button1 stores ids wrapped as "@id@", and Replace strips every '@' before
                    ' the search, so "@17@" becomes the key "17". The row that Current then holds
                    ' need not be the one sought, which is why it is compared next.
                    bsrenyuanzu.Position = bsrenyuanzu.Find("idid", co.Row.Item("renyuanidid").ToString.Replace("@", ""))
                    co1 = bsrenyuanzu.Current
                    Try
                        ' If the row reached differs from the stored id, the group no longer
                        ' exists and the rule is dropped. The Catch drops it as well when the
                        ' lookup cannot be read at all, for example when the group list is empty.
                        If co1.Row.Item("idid") <> co.Row.Item("renyuanidid").ToString.Replace("@", "") Then
                            bs.RemoveCurrent()
                            Continue For
                        End If
                    Catch ex As Exception
                        bs.RemoveCurrent()
                        Continue For
                    End Try

                    co1 = bsrenyuanzu.Current
                    ' The display column takes the group's present name, so a renamed group shows
                    ' its new name on every load.
                    co.Row.Item("renyuan") = co1.Row.Item("name")

                Else

                    ' This is the individual-person case. The stored id is matched against the
                    ' people list instead of the group list.
                    bsrenyuan.Position = bsrenyuan.Find("idid", co.Row.Item("renyuanidid").ToString.Replace("@", ""))
                    co1 = bsrenyuan.Current
                    Try
                        If co1.Row.Item("idid") <> co.Row.Item("renyuanidid").ToString.Replace("@", "") Then
                            bs.RemoveCurrent()
                            Continue For
                        End If
                    Catch ex As Exception
                        bs.RemoveCurrent()
                        Continue For
                    End Try

                    co1 = bsrenyuan.Current
                    co.Row.Item("renyuan") = co1.Row.Item("name")
                End If

                ' The date part has no Else branch. Button1 stores a single date as "@yyyy-MM-dd@"
                ' text rather than an id, so individual dates are never looked up or dropped here.
                If co.Row.Item("riqiidid") = "@所有日期@" Then
                    co.Row.Item("riqi") = "@所有日期@"
                ElseIf co.Row.Item("xuandingriqizu") = True Then

                    bsriqizu.Position = bsriqizu.Find("idid", co.Row.Item("riqiidid").ToString.Replace("@", ""))
                    co1 = bsriqizu.Current
                    Try
                        If co1.Row.Item("idid") <> co.Row.Item("riqiidid").ToString.Replace("@", "") Then
                            bs.RemoveCurrent()
                            Continue For
                        End If
                    Catch ex As Exception
                        bs.RemoveCurrent()
                        Continue For
                    End Try
                    co1 = bsriqizu.Current
                    co.Row.Item("riqi") = co1.Row.Item("riqizumingcheng")
                End If

                ' The shift part follows the same pattern as the person part: the wildcard marker,
                ' then the group list when xuandingbancizu is set, otherwise the single-shift
                ' list.
                If co.Row.Item("banciidid") = "@所有班次@" Then
                    co.Row.Item("banci") = "@所有班次@"
                ElseIf co.Row.Item("xuandingbancizu") = True Then

                    bsbancizu.Position = bsbancizu.Find("idid", co.Row.Item("banciidid").ToString.Replace("@", ""))
                    co1 = bsbancizu.Current
                    Try
                        If co1.Row.Item("idid") <> co.Row.Item("banciidid").ToString.Replace("@", "") Then
                            bs.RemoveCurrent()
                            Continue For
                        End If
                    Catch ex As Exception
                        bs.RemoveCurrent()
                        Continue For
                    End Try
                    co1 = bsbancizu.Current
                    co.Row.Item("banci") = co1.Row.Item("bancizumingcheng")
                Else

                    bsbanci.Position = bsbanci.Find("idid", co.Row.Item("banciidid").ToString.Replace("@", ""))
                    co1 = bsbanci.Current
                    Try
                        If co1.Row.Item("idid") <> co.Row.Item("banciidid").ToString.Replace("@", "") Then
                            bs.RemoveCurrent()
                            Continue For
                        End If
                    Catch ex As Exception
                        bs.RemoveCurrent()
                        Continue For
                    End Try
                    co1 = bsbanci.Current
                    co.Row.Item("banci") = co1.Row.Item("name")
                End If

                ' Only a rule that survives all three lookups reaches this step.
                bs.MoveNext()
            Next
        End If
        bs.RaiseListChangedEvents = True
        ' No change notices went out during the loop, so bound controls reread the whole list once
        ' here. False means the list's schema did not change.
        bs.ResetBindings(False)

        ' The people list is filled with individual names only, with no wildcard entry. The loop
        ' leaves bsrenyuan on its last row, which is harmless because Button1 repositions it with
        ' Find.
        ComboBox1.Items.Clear()
        bsrenyuan.MoveFirst()
        For i = 1 To bsrenyuan.Count
            co = bsrenyuan.Current
            row = co.Row
            ComboBox1.Items.Add(row.name)
            bsrenyuan.MoveNext()
        Next

        ComboBox3.Items.Clear()
        bsdate.MoveFirst()
        For i = 1 To bsdate.Count
            co = bsdate.Current
            row1 = co.Row
            ' Dates are shown as yyyy-MM-dd, the same text Button1 wraps in '@' for a single date.
            ' Changing this format would change what new rules store.
            ComboBox3.Items.Add(Format(row1.riqi, "yyyy-MM-dd"))
            bsdate.MoveNext()
        Next

        ComboBox4.Items.Clear()
        bsbanci.MoveFirst()
        For i = 1 To bsbanci.Count
            co = bsbanci.Current
            row2 = co.Row
            ComboBox4.Items.Add(row2.name)
            bsbanci.MoveNext()
        Next
        ' jiqima is called before macode is read below.
        Call jiqima()
        ' The stored code is read from both a system-directory file and My.Settings. A failed read
        ' on either side falls back to "13".
        If My.Computer.FileSystem.FileExists(Environment.SystemDirectory & "\paibanpai.dll") = True Or My.Settings.paibanpai <> "13" Then

            Try
                nstr = My.Computer.FileSystem.ReadAllText(Environment.SystemDirectory & "\paibanpai.dll")
            Catch ex As Exception
                nstr = "13"
            End Try
            Try
                nstr2 = My.Settings.paibanpai
            Catch ex As Exception
                nstr2 = "13"
            End Try
            ' When the two sources differ, the file's value wins, unless the file gave "13". For
            ' example, file "A" and setting "B" give nstr2 = "A".
            If nstr <> nstr2 And nstr <> "13" Then
                nstr2 = nstr
            End If
            ' The expected code is built from three parts: the first 8 Base64 characters of the
            ' SHA-1 of macode, the fixed 16-character middle text, and the first 8 Base64
            ' characters of the SHA-1 of the program file's Base64 text. That makes 32 characters
            ' in all.
            Dim c1 As New System.Security.Cryptography.SHA1CryptoServiceProvider

            Dim bt As Byte() = System.Text.Encoding.UTF8.GetBytes(macode)
            Dim hash As Byte() = c1.ComputeHash(bt)
            Dim str21 As String = Mid(Convert.ToBase64String(hash), 1, 8)


            Dim str11 As String = CStr(My.Computer.FileSystem.GetFileInfo(Application.StartupPath & "\排班软件.exe").Length)

            ' The whole program file is read and hashed, so any change to its bytes changes str22.
            ' If the file is missing, the exception is not caught here.
            Dim bt1 As Byte() = My.Computer.FileSystem.ReadAllBytes(Application.StartupPath & "\排班软件.exe")
            str11 = Convert.ToBase64String(bt1)
            bt = System.Text.Encoding.UTF8.GetBytes(str11)
            hash = c1.ComputeHash(bt)
            Dim str22 As String = Mid(Convert.ToBase64String(hash), 1, 8)

            nstr = str21 & "riu9jxcvoib87e94" & str22

            ' Either the full 32-character code matches, or, when renshu is at most 50, the
            ' 16-character code without the middle text matches. A match sets shiyong to False and
            ' ends Load, which skips all the checks below.
            If String.Compare(nstr2, nstr) = 0 Or (My.Settings.renshu <= 50 And String.Compare(nstr2, nstr.Replace("riu9jxcvoib87e94", "")) = 0) Then
                shiyong = False
                Exit Sub
            Else
                nstr2 = ""
                nstr = ""
            End If
        End If
        shiyong = True
        ' A "sorry" marker in either the file or the settings opens Formzhuce modally after
        ' disabling Form1's menu and toolbar. Nothing in this method enables them again.
        If My.Computer.FileSystem.FileExists(Environment.SystemDirectory & "\paibansor.dll") = True Or My.Settings.paibansor = "sorry" Then
            Dim fora As New Formzhuce
            Form1.MenuStrip1.Enabled = False
            Form1.ToolStrip1.Enabled = False
            fora.ShowDialog()
            Exit Sub
        End If
        num = 13
        Dim sor As Boolean = False
        ' A second stored value is read the same way: file first, then settings, with 13 as the
        ' fallback and the file's value preferred when they differ.
        If My.Computer.FileSystem.FileExists(Environment.SystemDirectory & "\paibancis.dll") = True Or My.Settings.paibanci <> "29595" Then
            Dim ha As String = My.User.Name

            Try
                num2 = Val(My.Computer.FileSystem.ReadAllText(Environment.SystemDirectory & "\paibancis.dll"))
            Catch ex As Exception
                num2 = 13
            End Try
            Try
                num = Val(My.Settings.paibanci)
            Catch ex As Exception
                num = 13
            End Try
            If num2 <> num And num2 <> 13 Then
                num = num2
            End If
            ' VB's "/" divides as floating point, and the Integer assignment rounds to the nearest
            ' whole number. temp keeps the difference. For 29595, 29595/1973 = 15, so temp is 0.
            ' For 2000, the result is about 1.0137, j = 1 and temp is about 0.0137, which fails.
            j = num / 1973

            temp = num / 1973
            temp = temp - j
            ' Failure means a value that is not a whole multiple of 1973, above 29595, or
            ' negative. The fallback 13 also fails, because 13/1973 rounds to 0 and leaves a
            ' nonzero remainder.
            If temp <> 0 Or num > 29595 Or num < 0 Then
                Try
                    ' The marker is written to both places, so the next Load takes the earlier
                    ' "sorry" branch even if one of the writes fails.
                    My.Computer.FileSystem.WriteAllText(Environment.SystemDirectory & "\paibansor.dll", "sorry", False)
                Catch ex As Exception

                End Try
                My.Settings.paibansor = "sorry"
                My.Settings.Save()
                Dim fora As New Formzhuce
                Form1.MenuStrip1.Enabled = False
                Form1.ToolStrip1.Enabled = False
                fora.ShowDialog()
            End If
        Else
            ' This branch runs when there is no file and the setting still equals "29595": both
            ' places are written with that starting value. All three steps share one Try, so if
            ' the file write fails, the settings are not saved either.
            Try
                My.Computer.FileSystem.WriteAllText(Environment.SystemDirectory & "\paibancis.dll", "29595", False)
                My.Settings.paibanci = "29595"
                My.Settings.Save()
            Catch ex As Exception

            End Try

        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GroupBox4.Visible = True
    End Sub

    ''' <summary>
    ''' Builds a new rule from the four combo boxes. Person, date and shift are stored both as
    ''' display text and as an "@...@" reference that Load can resolve later. An empty combo stops
    ''' the method before anything changes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim co As DataRowView
        Dim row11 As paibanDataSet.paichutiaojianRow
        Dim banci1 As String
        Dim renyuan1 As String
        Dim riqi1 As String


        If ComboBox1.Text = "" Or ComboBox2.Text = "" Or ComboBox3.Text = "" Or ComboBox4.Text = "" Then
            MsgBox("条件组件不完整，请检查！")
            Exit Sub
        End If

        If ComboBox1.Text = "@所有人员@" Then
            renyuan1 = "@所有人员@"

        ElseIf RadioButton2.Checked = True Then
            ' The group is found by its display name, so when two groups share a name, the id of
            ' the row Find lands on is stored.
            bsrenyuanzu.Position = bsrenyuanzu.Find("name", ComboBox1.Text)
            co = bsrenyuanzu.Current
            renyuan1 = "@" & co.Row.Item("idid") & "@"
        Else
            bsrenyuan.Position = bsrenyuan.Find("name", ComboBox1.Text)
            co = bsrenyuan.Current
            renyuan1 = "@" & co.Row.Item("idid") & "@"
        End If

        If ComboBox3.Text = "@所有日期@" Then
            riqi1 = "@所有日期@"

        ElseIf RadioButton4.Checked = True Then
            bsriqizu.Position = bsriqizu.Find("riqizumingcheng", ComboBox3.Text)
            co = bsriqizu.Current
            riqi1 = "@" & co.Row.Item("idid") & "@"

        Else
            ' A single date is stored as its own text between '@' signs. Load never looks it up.
            riqi1 = "@" & ComboBox3.Text & "@"
        End If

        If ComboBox4.Text = "@所有班次@" Then
            banci1 = "@所有班次@"
        ElseIf RadioButton6.Checked Then
            bsbancizu.Position = bsbancizu.Find("bancizumingcheng", ComboBox4.Text)
            co = bsbancizu.Current
            banci1 = "@" & co.Row.Item("idid") & "@"
        Else
            bsbanci.Position = bsbanci.Find("name", ComboBox4.Text)
            co = bsbanci.Current
            banci1 = "@" & co.Row.Item("idid") & "@"
        End If


        ' The new row is added to the table as Added. It reaches the database only through Save or
        ' on closing. Under Mono a row from bs.AddNew() leaves an empty grid row; Rows.Add once.
        PaibanDataSet.paichutiaojian.Rows.Add(PaibanDataSet.paichutiaojian.NewRow())
        ' The fields are filled through the row at the end of bs, which is where the newly added
        ' row is expected to appear.
        bs.MoveLast()
        co = bs.Current

        row11 = co.Row
        row11.renyuan = ComboBox1.Text
        row11.paizai = ComboBox2.Text
        row11.riqi = ComboBox3.Text
        row11.banci = ComboBox4.Text
        row11.renyuanidid = renyuan1
        row11.riqiidid = riqi1
        row11.banciidid = banci1
        ' These flags record whether each reference names a group, and Load reads them to choose
        ' which list to search. Without them, a group id would be looked up among single items and
        ' the rule dropped.
        row11.xuandingrenyuanzu = RadioButton2.Checked
        row11.xuandingriqizu = RadioButton4.Checked
        row11.xuandingbancizu = RadioButton6.Checked
        ' EndEdit commits the field values to the row. The row stays Added until Update runs.
        bs.EndEdit()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GroupBox4.Visible = False

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.PaichutiaojianTableAdapter.Update(Me.PaibanDataSet.paichutiaojian)
        PaibanDataSet.AcceptChanges()
        Me.PaichutiaojianTableAdapter.Fill(Me.PaibanDataSet.paichutiaojian)
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim row11 As paibanDataSet.renyuanzuRow
        Dim row22 As paibanDataSet.jibenxinxiRow
        Dim co As DataRowView

        ComboBox1.Items.Clear()

        If RadioButton2.Checked Then
            bsrenyuanzu.MoveFirst()
            For i = 1 To bsrenyuanzu.Count
                co = bsrenyuanzu.Current
                row11 = co.Row
                ComboBox1.Items.Add(row11.name)
                bsrenyuanzu.MoveNext()
            Next

        Else
            bsrenyuan.MoveFirst()
            For i = 1 To bsrenyuan.Count
                co = bsrenyuan.Current
                row22 = co.Row
                ComboBox1.Items.Add(row22.name)
                bsrenyuan.MoveNext()
            Next

        End If

    End Sub
    ''' <summary>
    ''' Update writes the pending rule changes. AcceptChanges then clears pending state in every
    ''' table of the dataset, not only this one. Fill reloads the rules as the database now holds
    ''' them, without running Load's name refresh.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.PaichutiaojianTableAdapter.Update(Me.PaibanDataSet.paichutiaojian)
        PaibanDataSet.AcceptChanges()
        Me.PaichutiaojianTableAdapter.Fill(Me.PaibanDataSet.paichutiaojian)
    End Sub

    ''' <summary>
    ''' Switches the date list between date-group names, with the wildcard first, and formatted
    ''' single dates. It also fires when RadioButton4 becomes unchecked, so the list is rebuilt on
    ''' every toggle.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        Dim i As Integer
        Dim row11 As paibanDataSet.riqizuRow
        Dim row22 As paibanDataSet.riqileixingRow
        Dim co As DataRowView

        ComboBox3.Items.Clear()
        If RadioButton4.Checked Then
            ComboBox3.Items.Add("@所有日期@")
            bsriqizu.MoveFirst()
            For i = 1 To bsriqizu.Count
                co = bsriqizu.Current
                row11 = co.Row
                ComboBox3.Items.Add(row11.riqizumingcheng)
                bsriqizu.MoveNext()
            Next

        Else
            bsdate.MoveFirst()
            For i = 1 To bsdate.Count
                co = bsdate.Current
                row22 = co.Row
                ComboBox3.Items.Add(Format(row22.riqi, "yyyy-MM-dd"))
                bsdate.MoveNext()
            Next

        End If

    End Sub

    ''' <summary>
    ''' Does the same for shifts: shift-group names with the wildcard first, or single shift names.
    ''' </summary>
    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        Dim i As Integer
        Dim row11 As paibanDataSet.bancizuRow
        Dim row22 As paibanDataSet.banciRow
        Dim co As DataRowView

        ComboBox4.Items.Clear()

        If RadioButton6.Checked Then
            ComboBox4.Items.Add("@所有班次@")
            bsbancizu.MoveFirst()
            For i = 1 To bsbancizu.Count
                co = bsbancizu.Current
                row11 = co.Row
                ComboBox4.Items.Add(row11.bancizumingcheng)
                bsbancizu.MoveNext()
            Next

        Else
            bsbanci.MoveFirst()
            For i = 1 To bsbanci.Count
                co = bsbanci.Current
                row22 = co.Row
                ComboBox4.Items.Add(row22.name)
                bsbanci.MoveNext()
            Next

        End If
    End Sub

    ''' <summary>
    ''' This is the handler wired to RadioButton2. It rebuilds the person list on both check and
    ''' uncheck, and puts the wildcard first only in the group list.
    ''' </summary>
    Private Sub taizhanchange() Handles RadioButton2.CheckedChanged
        Dim i As Integer
        Dim row11 As paibanDataSet.renyuanzuRow
        Dim row22 As paibanDataSet.jibenxinxiRow
        Dim co As DataRowView

        ComboBox1.Items.Clear()

        If RadioButton2.Checked Then

            ComboBox1.Items.Add("@所有人员@")

            bsrenyuanzu.MoveFirst()
            For i = 1 To bsrenyuanzu.Count
                co = bsrenyuanzu.Current
                row11 = co.Row
                ComboBox1.Items.Add(row11.name)
                bsrenyuanzu.MoveNext()
            Next

        Else
            bsrenyuan.MoveFirst()
            For i = 1 To bsrenyuan.Count
                co = bsrenyuan.Current
                row22 = co.Row
                ComboBox1.Items.Add(row22.name)
                bsrenyuan.MoveNext()
            Next

        End If

    End Sub

    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Delete removes an Added row outright and marks an existing row Deleted. A Deleted row leaves
    ''' the database only when Update runs.
    ''' </summary>
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim selectedRow As DataGridViewRow
        For Each selectedRow In Me.DataGridView1.SelectedRows
            CType(selectedRow.DataBoundItem, DataRowView).Delete()
        Next


    End Sub

    ''' <summary>
    ''' Moves the current rule up one place by exchanging the eleven listed column values with the
    ''' previous row. The rows themselves keep their places, and any column not listed stays with
    ''' its row.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim drv As DataRowView
        Dim benhang(13) As Object
        Dim linhang(13) As Object

        If bs.Count = 0 Then Exit Sub
        ' The first row has no row above it, so there is nothing to swap.
        If bs.Position = 0 Then Exit Sub
        drv = bs.Current
        benhang(0) = drv.Row.Item("renyuan")
        benhang(1) = drv.Row.Item("paizai")
        benhang(2) = drv.Row.Item("riqi")
        benhang(3) = drv.Row.Item("banci")

        benhang(4) = drv.Row.Item("xuandingriqizu")
        benhang(5) = drv.Row.Item("xuandingbancizu")
        benhang(6) = drv.Row.Item("xuandingrenyuanzu")
        benhang(7) = drv.Row.Item("suoshutaizhan")
        benhang(8) = drv.Row.Item("renyuanidid")
        benhang(9) = drv.Row.Item("riqiidid")
        benhang(10) = drv.Row.Item("banciidid")


        bs.MovePrevious()


        drv = bs.Current
        linhang(0) = drv.Row.Item("renyuan")
        linhang(1) = drv.Row.Item("paizai")
        linhang(2) = drv.Row.Item("riqi")
        linhang(3) = drv.Row.Item("banci")

        linhang(4) = drv.Row.Item("xuandingriqizu")
        linhang(5) = drv.Row.Item("xuandingbancizu")
        linhang(6) = drv.Row.Item("xuandingrenyuanzu")
        linhang(7) = drv.Row.Item("suoshutaizhan")
        linhang(8) = drv.Row.Item("renyuanidid")
        linhang(9) = drv.Row.Item("riqiidid")
        linhang(10) = drv.Row.Item("banciidid")

        drv.Row.Item("renyuan") = benhang(0)
        drv.Row.Item("paizai") = benhang(1)
        drv.Row.Item("riqi") = benhang(2)
        drv.Row.Item("banci") = benhang(3)

        drv.Row.Item("xuandingriqizu") = benhang(4)
        drv.Row.Item("xuandingbancizu") = benhang(5)
        drv.Row.Item("xuandingrenyuanzu") = benhang(6)
        drv.Row.Item("suoshutaizhan") = benhang(7)
        drv.Row.Item("renyuanidid") = benhang(8)
        drv.Row.Item("riqiidid") = benhang(9)
        drv.Row.Item("banciidid") = benhang(10)


        ' The method steps back to the original row to give it the previous row's values,
        ' completing the exchange.
        bs.MoveNext()

        drv = bs.Current
        drv.Row.Item("renyuan") = linhang(0)
        drv.Row.Item("paizai") = linhang(1)
        drv.Row.Item("riqi") = linhang(2)
        drv.Row.Item("banci") = linhang(3)

        drv.Row.Item("xuandingriqizu") = linhang(4)
        drv.Row.Item("xuandingbancizu") = linhang(5)
        drv.Row.Item("xuandingrenyuanzu") = linhang(6)
        drv.Row.Item("suoshutaizhan") = linhang(7)
        drv.Row.Item("renyuanidid") = linhang(8)
        drv.Row.Item("riqiidid") = linhang(9)
        drv.Row.Item("banciidid") = linhang(10)

        bs.EndEdit()
        ' Moving back up leaves the selection on the rule that was moved.
        bs.MovePrevious()

    End Sub

    ''' <summary>
    ''' This is the mirror of Button5: it exchanges the current rule's values with the next row's,
    ''' moving the rule down one place.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim drv As DataRowView
        Dim benhang(13) As Object
        Dim linhang(13) As Object

        If bs.Count = 0 Then Exit Sub
        ' The last row has no row below it, so there is nothing to swap.
        If bs.Position = bs.Count - 1 Then Exit Sub
        drv = bs.Current
        benhang(0) = drv.Row.Item("renyuan")
        benhang(1) = drv.Row.Item("paizai")
        benhang(2) = drv.Row.Item("riqi")
        benhang(3) = drv.Row.Item("banci")

        benhang(4) = drv.Row.Item("xuandingriqizu")
        benhang(5) = drv.Row.Item("xuandingbancizu")
        benhang(6) = drv.Row.Item("xuandingrenyuanzu")
        benhang(7) = drv.Row.Item("suoshutaizhan")
        benhang(8) = drv.Row.Item("renyuanidid")
        benhang(9) = drv.Row.Item("riqiidid")
        benhang(10) = drv.Row.Item("banciidid")


        bs.MoveNext()


        drv = bs.Current
        linhang(0) = drv.Row.Item("renyuan")
        linhang(1) = drv.Row.Item("paizai")
        linhang(2) = drv.Row.Item("riqi")
        linhang(3) = drv.Row.Item("banci")

        linhang(4) = drv.Row.Item("xuandingriqizu")
        linhang(5) = drv.Row.Item("xuandingbancizu")
        linhang(6) = drv.Row.Item("xuandingrenyuanzu")
        linhang(7) = drv.Row.Item("suoshutaizhan")
        linhang(8) = drv.Row.Item("renyuanidid")
        linhang(9) = drv.Row.Item("riqiidid")
        linhang(10) = drv.Row.Item("banciidid")

        drv.Row.Item("renyuan") = benhang(0)
        drv.Row.Item("paizai") = benhang(1)
        drv.Row.Item("riqi") = benhang(2)
        drv.Row.Item("banci") = benhang(3)

        drv.Row.Item("xuandingriqizu") = benhang(4)
        drv.Row.Item("xuandingbancizu") = benhang(5)
        drv.Row.Item("xuandingrenyuanzu") = benhang(6)
        drv.Row.Item("suoshutaizhan") = benhang(7)
        drv.Row.Item("renyuanidid") = benhang(8)
        drv.Row.Item("riqiidid") = benhang(9)
        drv.Row.Item("banciidid") = benhang(10)


        bs.MovePrevious()

        drv = bs.Current
        drv.Row.Item("renyuan") = linhang(0)
        drv.Row.Item("paizai") = linhang(1)
        drv.Row.Item("riqi") = linhang(2)
        drv.Row.Item("banci") = linhang(3)

        drv.Row.Item("xuandingriqizu") = linhang(4)
        drv.Row.Item("xuandingbancizu") = linhang(5)
        drv.Row.Item("xuandingrenyuanzu") = linhang(6)
        drv.Row.Item("suoshutaizhan") = linhang(7)
        drv.Row.Item("renyuanidid") = linhang(8)
        drv.Row.Item("riqiidid") = linhang(9)
        drv.Row.Item("banciidid") = linhang(10)

        bs.EndEdit()
        ' Stepping forward leaves the selection on the rule that moved down.
        bs.MoveNext()
    End Sub

    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Closing raises FormClosing, which saves the rules, and then FormClosed, which disposes
        ' the form.
        Me.Close()

    End Sub

    Private Sub ComboBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.TextChanged

    End Sub
End Class
