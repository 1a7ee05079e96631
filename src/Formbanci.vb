' Edits the shift table (banci) in a bound grid, with a time picker and a date-group combo box
' laid over its cells, and saves it together with the shift map (bancimap) and a mapping switch
' that is kept both in My.Settings.yingshe and in setting1. Moving a row up or down swaps its
' field values with its neighbour while each row keeps its idid, and records the two idid values
' in ididmap. ididsw later swaps those ids inside bancizu.baohanbanci and
' paichutiaojian.banciidid, so references follow the moved contents. Edits stay in the dataset
' until Button1 or FormClosing validates and writes them, and with mapping off both rebuild the
' map as one map row per shift. Load fills the tables, resolves each shift's date-group name,
' shows a workload summary and sets the shiyong flag from stored registration values, while the
' flags yidonging and bunengdong block cell handling during a swap and block moves after an
' unsaved add.
Imports VB = Microsoft.VisualBasic
Public Class Formbanci


    ''' <summary>
    ''' Releases the form as soon as it has closed, after FormClosing has done its saving.
    ''' </summary>
    Private Sub Formbanci_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Saves on close, but only if the grid passes the same checks as Button1 plus one more: a name
    ''' must not start with a digit. A failed check returns at once with nothing written and without
    ''' setting e.Cancel, so the form still closes and the edits are never sent to the database.
    ''' </summary>
    Private Sub Formbanci_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Under Mono the grid raises no CellLeave when the focus leaves it, and keeps the row in edit
        ' until another row is current: a pending pick is written and the row's edit ended first.
        DataGridView1_CellLeave("", e_temp)
        BanciBindingSource.EndEdit()

        ' The j <> 3 test exempts column index 2, the one CellLeave ticks when the start time is
        ' later than the end time, so only it may be blank. DBNull.ToString gives an empty string,
        ' so a null cell counts as blank.
        For i As Integer = 1 To DataGridView1.Rows.Count
            For j As Integer = 1 To DataGridView1.ColumnCount
                If j <> 3 And Trim(DataGridView1.Rows(i - 1).Cells(j - 1).Value.ToString) = "" Then
                    Exit Sub
                End If
            Next
            Dim zhengfu As String
            zhengfu = DataGridView1.Rows(i - 1).Cells(0).Value
            ' A name whose first character is numeric, such as "1A", stops the save here; Button1
            ' has no matching check.
            If IsNumeric(zhengfu.Substring(0, 1)) Then
                Exit Sub
            End If
        Next
        ' Names are sorted so that duplicates end up next to each other. For example,
        ' ["B","A","B"] sorts to ["A","B","B"], and the pairwise compare finds b(1) = b(2). An
        ' empty table gives a zero-length array, and the Count >= 2 guard skips the compare.
        Dim b(BanciBindingSource.Count - 1) As String
        For i As Integer = 1 To BanciBindingSource.Count
            b(i - 1) = DataGridView1.Rows(i - 1).Cells(0).Value
        Next
        System.Array.Sort(b)
        If BanciBindingSource.Count >= 2 Then
            For i As Integer = 0 To BanciBindingSource.Count - 2
                If b(i) = b(i + 1) Then

                    Exit Sub
                End If
            Next
        End If


        Dim dr, p As DataRowView
        ' The switch is written to the last setting1 row, whereas Load reads it from the first row
        ' and CheckBox1 writes it to the first row; with a single row these are the same row.
        bs.MoveLast()
        p = bs.Current
        p.Row.Item("yingshe") = My.Settings.yingshe
        Me.bs.EndEdit()
        Me.Setting1TableAdapter.Update(Me.PaibanDataSet1.setting1)
        Me.Setting1TableAdapter.Fill(Me.PaibanDataSet1.setting1)
        ' With mapping off, the map is rebuilt on every successful close, not only when it no
        ' longer matches the shifts, which is the test Button1 applies.
        If My.Settings.yingshe = "否" Then

            bsmap.MoveFirst()
            For i As Integer = 1 To bsmap.Count
                bsmap.RemoveCurrent()
                bsmap.MoveNext()
            Next


            ' When mapping is off, every shift gets its own map row with the same name and
            ' unlimited bounds. The pass after the map is saved and refilled links each shift to
            ' its map row's idid, as in Button1_Click.
            BanciBindingSource.MoveFirst()
            For i As Integer = 1 To BanciBindingSource.Count
                dr = BanciBindingSource.Current
                ' AddNew followed by MoveLast makes the new map row current. The shift's
                ' bancimapname then receives the map row's name, so both sides carry the same text
                ' before any idid exists.
                bsmap.AddNew()
                bsmap.MoveLast()
                p = bsmap.Current
                p.Row.Item("name") = dr.Row.Item("name")
                dr.Row.Item("bancimapname") = p.Row.Item("name")
                p.Row.Item("tbzx") = "没有限定"
                p.Row.Item("tbzd") = "没有限定"

                BanciBindingSource.MoveNext()
            Next
            bsmap.EndEdit()
            BanciBindingSource.EndEdit()
            ' The linking pass below pairs rows by position, so the i-th shift gets the i-th
            ' refilled map row. This holds only while the refilled map lists exactly the rows
            ' added above, in the order they were added.
            Me.BancimapTableAdapter.Update(Me.PaibanDataSet.bancimap)
            Me.BancimapTableAdapter.Fill(Me.PaibanDataSet.bancimap)
            BanciBindingSource.MoveFirst()
            bsmap.MoveFirst()
            For i As Integer = 1 To BanciBindingSource.Count
                dr = BanciBindingSource.Current
                p = bsmap.Current
                dr.Row.Item("bancimapid") = p.Row.Item("idid")
                BanciBindingSource.MoveNext()
                bsmap.MoveNext()
            Next
            Me.BanciTableAdapter.Update(Me.PaibanDataSet.banci)
            Me.BanciTableAdapter.Fill(Me.PaibanDataSet.banci)

        End If
        ' These writes run in both modes. With mapping on, they are what stores the bound resets
        ' that Button1 made to bsmap, along with any shift edits made since the last save.
        Me.BancimapTableAdapter.Update(Me.PaibanDataSet.bancimap)
        Me.BancimapTableAdapter.Fill(Me.PaibanDataSet.bancimap)
        Me.BanciTableAdapter.Update(Me.PaibanDataSet.banci)
        Me.BanciTableAdapter.Fill(Me.PaibanDataSet.banci)
        ' ididsw runs last, after banci is stored, so the recorded idid swaps reach the reference
        ' tables only once the swapped rows themselves are saved.
        ididsw()


    End Sub
    Private Sub ididsw()
        If ididmapindex <> -1 Then
            ' bancizu is refilled before the rewrite, so the swaps start from the stored rows and
            ' the result is written straight back.
            BancizuTableAdapter.Fill(PaibanDataSet.bancizu)
            bsbancizu.MoveFirst()
            Dim dr As DataRowView
            For i As Integer = 1 To bsbancizu.Count
                dr = bsbancizu.Current
                For j As Integer = 0 To ididmapindex
                    dr.Row.Item("baohanbanci") = dr.Row.Item("baohanbanci").ToString.Replace("@" & ididmap(j, 0) & "@", "@temp@")
                    dr.Row.Item("baohanbanci") = dr.Row.Item("baohanbanci").ToString.Replace("@" & ididmap(j, 1) & "@", "@" & ididmap(j, 0) & "@")
                    dr.Row.Item("baohanbanci") = dr.Row.Item("baohanbanci").ToString.Replace("@temp@", "@" & ididmap(j, 1) & "@")
                Next
                bsbancizu.MoveNext()
            Next
            BancizuTableAdapter.Update(PaibanDataSet.bancizu)
            BancizuTableAdapter.Fill(PaibanDataSet.bancizu)

            PaichutiaojianTableAdapter.Fill(PaibanDataSet.paichutiaojian)
            bsrule.MoveFirst()
            For i As Integer = 1 To bsrule.Count
                dr = bsrule.Current
                For j As Integer = 0 To ididmapindex
                    ' Only rules whose xuandingbancizu is False have their banciidid rewritten;
                    ' the other rules are left as they are.
                    If dr.Row.Item("xuandingbancizu") = False Then
                        dr.Row.Item("banciidid") = dr.Row.Item("banciidid").ToString.Replace("@" & ididmap(j, 0) & "@", "@temp@")
                        dr.Row.Item("banciidid") = dr.Row.Item("banciidid").ToString.Replace("@" & ididmap(j, 1) & "@", "@" & ididmap(j, 0) & "@")
                        dr.Row.Item("banciidid") = dr.Row.Item("banciidid").ToString.Replace("@temp@", "@" & ididmap(j, 1) & "@")
                    End If
                Next
                bsrule.MoveNext()
            Next
            PaichutiaojianTableAdapter.Update(PaibanDataSet.paichutiaojian)
            PaichutiaojianTableAdapter.Fill(PaibanDataSet.paichutiaojian)

            ' The index is reset after both tables are written. Applying the same swap twice
            ' restores the original text, and Button1 and FormClosing both call ididsw, so a
            ' second call must find nothing to do.
            ididmapindex = -1
        End If
    End Sub

    ''' <summary>
    ''' Fills the lookup tables and copies the mapping switch from the first setting1 row into
    ''' My.Settings. It then builds the date-group choices, resolves each shift's group name, puts
    ''' both overlays inside the grid, shows the workload summary and checks the registration state.
    ''' </summary>
    Private Sub Formbanci_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.RiqileixingTableAdapter.Fill(Me.PaibanDataSet.riqileixing)
        Me.JibenxinxiTableAdapter.Fill(Me.PaibanDataSet.jibenxinxi)
        Me.BancimapTableAdapter.Fill(Me.PaibanDataSet.bancimap)
        Me.Setting1TableAdapter.Fill(Me.PaibanDataSet1.setting1)
        ' No moves are recorded yet, so ididsw skips its work until Button7 or Button6 adds a
        ' pair.
        ididmapindex = -1
        Me.RiqizuTableAdapter.Fill(Me.PaibanDataSet.riqizu)
        With bs
            If bs.Count > 0 Then
                .MoveFirst()
                Dim dr As DataRowView = bs.Current
                Try

                    ' A DBNull or missing yingshe value throws here and is swallowed, so
                    ' My.Settings keeps its previous value.
                    My.Settings.yingshe = dr.Row.Item("yingshe")
                    My.Settings.Save()
                Catch ex As Exception
                End Try

            End If

        End With
        ' Any value other than "否" counts as mapping on. Assigning Checked raises CheckedChanged
        ' when it changes the box, and that handler writes the setting back and saves setting1.
        If My.Settings.yingshe = "否" Then
            CheckBox1.Checked = False
            Button4.Enabled = False
        Else
            CheckBox1.Checked = True
            Button4.Enabled = True
        End If
        ComboBox1.Items.Clear()
        riqizubs.MoveFirst()
        ' The choice list is "@所有日期@" first, then each date-group name in riqizu order, then
        ' "...新建日期组". ComboBox1_SelectedIndexChanged treats the last entry as a request to create
        ' a group and rebuilds the list the same way.
        ComboBox1.Items.Add("@所有日期@")
        For i As Integer = 1 To riqizubs.Count
            Dim dr As DataRowView = riqizubs.Current
            Dim riqizurow As paibanDataSet.riqizuRow = dr.Row
            ComboBox1.Items.Add(riqizurow.riqizumingcheng)
            riqizubs.MoveNext()
        Next
        ComboBox1.Items.Add("...新建日期组")

        DateTimePicker1.Value = "2009-1-1 8:00:00"
        BanciTableAdapter.Fill(PaibanDataSet.banci)

        ' Both overlays become children of the grid. GetCellDisplayRectangle returns grid
        ' coordinates, so its rectangle places an overlay directly over a cell.
        DataGridView1.Controls.Add(DateTimePicker1)

        renshu = False
        DataGridView1.Controls.Add(ComboBox1)
        Dim dr3, dr2 As DataRowView
        ' biaoti holds either a date-group idid or the marker "@所有日期@", and fenbu gets the
        ' matching group name for display. After Find, the idid is compared again because an
        ' unmatched search leaves some other group current. A mismatch sets fenbu to all dates,
        ' and any exception sets both fenbu and biaoti to all dates.
        BanciBindingSource.MoveFirst()
        For i As Integer = 1 To BanciBindingSource.Count
            dr2 = BanciBindingSource.Current

            Try
                If dr2.Row.Item("biaoti") <> "@所有日期@" Then
                    riqizubs.Position = riqizubs.Find("idid", dr2.Row.Item("biaoti"))
                    dr3 = riqizubs.Current
                    If dr3.Row.Item("idid") = dr2.Row.Item("biaoti") Then
                        dr2.Row.Item("fenbu") = dr3.Row.Item("riqizumingcheng")
                    Else
                        dr2.Row.Item("fenbu") = "@所有日期@"
                    End If

                End If
            Catch ex As Exception
                dr2.Row.Item("fenbu") = "@所有日期@"
                dr2.Row.Item("biaoti") = "@所有日期@"
            End Try

            BanciBindingSource.MoveNext()
        Next
        worktime()
        jiqima()

        ' Checks a stored registration key, read from paibanpai.dll in the system directory or
        ' else from My.Settings.paibanpai. The file wins when the two differ and the file does not
        ' hold "13", which is the fallback for either read failing. The expected key joins three
        ' parts: the first 8 Base64 characters of the SHA1 of macode, a fixed middle string, and
        ' the first 8 Base64 characters of the SHA1 of the program file's Base64 text. A full
        ' match, or a match without the middle string while My.Settings.renshu is at most 50,
        ' clears shiyong and ends Load.
        If My.Computer.FileSystem.FileExists(System.Environment.SystemDirectory & "\paibanpai.dll") Or My.Settings.paibanpai <> "13" Then
            Dim pai0, pai As String
            Dim pai1 As Byte()
            Dim pai2 As Byte()
            Dim pai3 As String
            Dim pai4 As String
            Dim sd As System.Security.Cryptography.SHA1CryptoServiceProvider = New System.Security.Cryptography.SHA1CryptoServiceProvider()
            Try
                pai0 = My.Computer.FileSystem.ReadAllText(System.Environment.SystemDirectory & "\paibanpai.dll")
            Catch ex As Exception
                pai0 = "13"
            End Try
            Try
                pai = My.Settings.paibanpai
            Catch ex As Exception
                pai = "13"
            End Try

            If (pai0 <> pai And pai0 <> "13") Then
                pai = pai0
            End If
            pai1 = System.Text.Encoding.UTF8.GetBytes(macode)
            pai2 = sd.ComputeHash(pai1)
            pai0 = Mid(Convert.ToBase64String(pai2), 1, 8)
            pai3 = My.Computer.FileSystem.GetFileInfo(System.Windows.Forms.Application.StartupPath & "\排班软件.exe").Length
            pai1 = My.Computer.FileSystem.ReadAllBytes(System.Windows.Forms.Application.StartupPath & "\排班软件.exe")
            pai3 = Convert.ToBase64String(pai1)
            pai1 = System.Text.Encoding.UTF8.GetBytes(pai3)
            pai2 = sd.ComputeHash(pai1)
            pai3 = Mid(Convert.ToBase64String(pai2), 1, 8)
            pai4 = pai0 & "riu9jxcvoib87e94" & pai3  '0-7mac判断,8-2xpandaram
            If String.Compare(pai, pai4) = 0 Or (My.Settings.renshu <= 50 And String.Compare(pai, pai4.Replace("riu9jxcvoib87e94", "")) = 0) Then
                shiyong = False
                Exit Sub
            Else
                pai = ""
                pai4 = ""
            End If
        End If
        ' Without a matching key, shiyong is set to True and the counter below is checked. A
        ' "sorry" marker in paibansor.dll or in My.Settings.paibansor disables the main form's
        ' menu and toolbar and shows Formzhuce modally.
        shiyong = True
        If My.Computer.FileSystem.FileExists(System.Environment.SystemDirectory & "\paibansor.dll") Or My.Settings.paibansor = "sorry" Then
            Dim f1 As New Formzhuce
            Form1.MenuStrip1.Enabled = False
            Form1.ToolStrip1.Enabled = False
            f1.ShowDialog()
        Else
            Dim pai As Integer = 13
            Dim pai1 As Integer = 13
            Dim pai2 As Boolean = False
            ' The counter comes from paibancis.dll or else from My.Settings.paibanci, with the
            ' file winning as above and 13 used when a read fails. It passes only if it divides by
            ' 1973 with nothing left over and lies in 0..29595: 3946 gives exactly 2 and passes,
            ' while 3947 leaves a fraction and fails. A failing counter writes the "sorry" marker
            ' to both places and shows Formzhuce.
            If My.Computer.FileSystem.FileExists(System.Environment.SystemDirectory & "\paibancis.dll") Or My.Settings.paibanci <> "29595" Then
                Dim name1 As String = My.User.Name
                Try
                    pai = Val(My.Computer.FileSystem.ReadAllText(System.Environment.SystemDirectory & "\paibancis.dll"))
                Catch ex As Exception
                    pai = 13
                End Try
                Try
                    pai1 = Val(My.Settings.paibanci)
                Catch ex As Exception
                    pai1 = 13
                End Try
                If (pai <> pai1 And pai <> 13) Then
                    pai1 = pai
                End If
                pai = pai1 / 1973
                Dim pinf2 As Single = pai1 / 1973
                pinf2 = pinf2 - pai
                If (pinf2 <> 0 Or pai1 > 29595 Or pai1 < 0) Then
                    Try
                        My.Computer.FileSystem.WriteAllText(System.Environment.SystemDirectory & "\paibansor.dll", "sorry", False)
                    Catch ex As Exception

                    End Try

                    My.Settings.paibansor = "sorry"
                    My.Settings.Save()
                    Dim f1 As New Formzhuce
                    Form1.MenuStrip1.Enabled = False
                    Form1.ToolStrip1.Enabled = False
                    f1.ShowDialog()
                End If
            Else
                ' When there is neither a counter file nor a changed setting, the counter starts
                ' at 29595 in both places. Both writes sit in one Try, so a failed file write also
                ' skips saving the setting.
                Try
                    My.Computer.FileSystem.WriteAllText(System.Environment.SystemDirectory & "\paibancis.dll", "29595", False)
                    My.Settings.paibanci = "29595"
                    My.Settings.Save()
                Catch ex As Exception

                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the entered cell in e_temp, which later direct calls to DataGridView1_CellLeave use
    ''' to commit a pending pick. It then lays the matching overlay over the cell: the time picker
    ''' for columns 1 and 3, the combo box for column 4. The handler does nothing during a row swap,
    ''' whose MovePrevious and MoveNext change the current cell.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        If yidonging = True Then
            Exit Sub
        End If
        e_temp = e
        If e.ColumnIndex = 1 Or e.ColumnIndex = 3 Then
            DataGridView1.Controls.Item("DateTimePicker1").Visible = True
            Dim cellDisplayRectangle As System.Drawing.Rectangle = DataGridView1.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
            DataGridView1.Controls.Item("DateTimePicker1").Size = New System.Drawing.Size(cellDisplayRectangle.Width, cellDisplayRectangle.Height)
            DataGridView1.Controls.Item("DateTimePicker1").Location = New System.Drawing.Point(cellDisplayRectangle.X, cellDisplayRectangle.Y)
            If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString <> "" Then


                ' A stored "HH:mm" value such as "08:30" becomes "1900-1-1 08:30", giving the
                ' picker a full date-time; only the time part is written back on leave.
                DateTimePicker1.Value = "1900-1-1 " & DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            End If
        End If
        If e.ColumnIndex = 4 Then

            DataGridView1.Controls.Item("combobox1").Visible = True
            Dim cellDisplayRectangle As System.Drawing.Rectangle = DataGridView1.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
            DataGridView1.Controls.Item("combobox1").Size = New System.Drawing.Size(cellDisplayRectangle.Width, cellDisplayRectangle.Height)
            DataGridView1.Controls.Item("combobox1").Location = New System.Drawing.Point(cellDisplayRectangle.X, cellDisplayRectangle.Y)
            If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString <> "" Then

                ComboBox1.Text = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the visible overlay's value into the cell it covered and hides the overlay. When that
    ''' overlay is already hidden nothing is pending and the handler returns, so repeated direct
    ''' calls with e_temp write at most once. Any exception is swallowed.
    ''' </summary>
    Private Sub DataGridView1_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellLeave
        If yidonging = True Then
            Exit Sub
        End If
        Try
            If e.ColumnIndex = 1 Or e.ColumnIndex = 3 Then
                If DataGridView1.Controls.Item("DateTimePicker1").Visible = False Then
                    Exit Sub
                End If
                DataGridView1.Controls.Item("DateTimePicker1").Visible = False

                ' "HH:mm" is zero-padded 24-hour text, which lets the cross-day check below
                ' compare times as strings: "22:00" > "06:00".
                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = VB.Format(DateTimePicker1.Value, "HH:mm")
            End If
            If e.ColumnIndex = 4 Then
                If DataGridView1.Controls.Item("combobox1").Visible = False Then
                    Exit Sub
                End If
                DataGridView1.Controls.Item("combobox1").Visible = False

                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ComboBox1.Text
                ' The cell keeps the group name, while the current shift's biaoti gets that
                ' group's idid. Choosing "@所有日期@", or having no groups at all, stores the
                ' all-dates marker instead.
                If riqizubs.Count > 0 And ComboBox1.Text.Contains("@所有日期@") = False Then
                    Dim dr3 As DataRowView
                    riqizubs.Position = riqizubs.Find("riqizumingcheng", ComboBox1.Text)
                    dr3 = riqizubs.Current
                    Dim dr2 As DataRowView
                    dr2 = BanciBindingSource.Current
                    dr2.Row.Item("biaoti") = dr3.Row.Item("idid")

                Else
                    Dim dr2 As DataRowView
                    dr2 = BanciBindingSource.Current
                    dr2.Row.Item("biaoti") = "@所有日期@"
                End If


            End If
            If e.ColumnIndex = 1 Or e.ColumnIndex = 3 Then
                Dim i As Integer
                i = e.RowIndex + 1
                If DataGridView1.Rows(i - 1).Cells(1).Value.ToString = "" Then
                    Exit Sub
                End If
                If DataGridView1.Rows(i - 1).Cells(3).Value.ToString = "" Then
                    Exit Sub
                End If
                ' If the start is later than the end (for example 22:00 to 06:00), column 2 is
                ' ticked when it is blank or unticked, and the user is told. If the start is at or
                ' before the end while column 2 is ticked, the user is asked to confirm, and "No"
                ' unticks it.
                If DataGridView1.Rows(i - 1).Cells(1).Value.ToString > DataGridView1.Rows(i - 1).Cells(3).Value.ToString Then
                    If DataGridView1.Rows(i - 1).Cells(2).Value Is DBNull.Value Then
                        DataGridView1.Rows(i - 1).Cells(2).Value = True
                        MsgBox("您的目前班次起始时间大于结束时间，系统认定结束时间为第二天，因此自动勾选跨日。")
                    ElseIf DataGridView1.Rows(i - 1).Cells(2).Value = False Then
                        DataGridView1.Rows(i - 1).Cells(2).Value = True
                        MsgBox("您的目前班次起始时间大于结束时间，系统认定结束时间为第二天，因此自动勾选跨日。")
                    End If

                End If
                If DataGridView1.Rows(i - 1).Cells(1).Value.ToString <= DataGridView1.Rows(i - 1).Cells(3).Value.ToString Then
                    If DataGridView1.Rows(i - 1).Cells(2).Value Is DBNull.Value Then

                    ElseIf DataGridView1.Rows(i - 1).Cells(2).Value = True Then
                        If MsgBox("您的目前班次选择了跨日，也就是结束时间为第二天，是否确认，点击是确认，点击否取消跨日选择。", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            DataGridView1.Rows(i - 1).Cells(2).Value = False
                        End If

                    End If

                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Commits any pending overlay pick and the current row edit, then rejects blank cells (column
    ''' 2 excepted) and duplicate names with a message. It saves and reloads banci, then handles the
    ''' map according to the mapping switch. Recorded moves are applied through ididsw at the end.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim gou As Boolean = False
        DataGridView1_CellLeave("", e_temp)
        BanciBindingSource.EndEdit()

        For i As Integer = 1 To DataGridView1.Rows.Count
            For j As Integer = 1 To DataGridView1.ColumnCount
                If Trim(DataGridView1.Rows(i - 1).Cells(j - 1).Value.ToString) = "" AndAlso j <> 3 Then
                    MsgBox("部分内容没有填全，请检查！")
                    Exit Sub
                End If
            Next
        Next
        Dim b(BanciBindingSource.Count - 1) As String
        For i As Integer = 1 To BanciBindingSource.Count
            b(i - 1) = DataGridView1.Rows(i - 1).Cells(0).Value
        Next
        System.Array.Sort(b)

        If BanciBindingSource.Count >= 2 Then

            For i As Integer = 0 To BanciBindingSource.Count - 2
                If b(i) = b(i + 1) Then
                    MsgBox("班次名中有重复项，请检查！")
                    Exit Sub
                End If
            Next
        End If
        Me.BanciTableAdapter.Update(Me.PaibanDataSet.banci)
        ' AcceptChanges marks every table in the dataset unchanged. Pending edits in other tables
        ' that no adapter has written yet are therefore no longer sent by a later Update.
        Me.PaibanDataSet.AcceptChanges()

        Me.BanciTableAdapter.Fill(Me.PaibanDataSet.banci)
        If My.Settings.yingshe = "否" Then
            ' The map is kept only if it has one row per shift and the i-th map row has the i-th
            ' shift's bancimapid as its idid and the same name. Adding or renaming a shift, for
            ' example, sets gou and triggers a rebuild.
            If BanciBindingSource.Count <> bsmap.Count Then
                gou = True
            Else
                bsmap.MoveFirst()
                BanciBindingSource.MoveFirst()
                Dim dr1, dr2 As DataRowView
                For i As Integer = 1 To bsmap.Count
                    dr1 = BanciBindingSource.Current
                    dr2 = bsmap.Current
                    If Not (dr1.Row.Item("bancimapid") = dr2.Row.Item("idid") And dr1.Row.Item("name") = dr2.Row.Item("name")) Then
                        gou = True
                    End If
                    bsmap.MoveNext()
                    BanciBindingSource.MoveNext()
                Next
            End If

            If gou = True Then
                ' This is the same rebuild as in FormClosing: the new map rows are saved and
                ' refilled to get their idid, then paired with the shifts by position.
                bsmap.MoveFirst()
                For i As Integer = 1 To bsmap.Count
                    bsmap.RemoveCurrent()
                    bsmap.MoveNext()
                Next


                BanciBindingSource.MoveFirst()
                For i As Integer = 1 To BanciBindingSource.Count

                    Dim dr1, dr2 As DataRowView
                    dr1 = BanciBindingSource.Current
                    bsmap.AddNew()
                    bsmap.MoveLast()
                    dr2 = bsmap.Current
                    dr2.Row.Item("name") = dr1.Row.Item("name")
                    dr1.Row.Item("bancimapname") = dr2.Row.Item("name")
                    dr2.Row.Item("tbzx") = "没有限定"
                    dr2.Row.Item("tbzd") = "没有限定"
                    BanciBindingSource.MoveNext()
                Next
                bsmap.EndEdit()
                BanciBindingSource.EndEdit()
                Me.BancimapTableAdapter.Update(Me.PaibanDataSet.bancimap)
                Me.BancimapTableAdapter.Fill(Me.PaibanDataSet.bancimap)
                BanciBindingSource.MoveFirst()
                bsmap.MoveFirst()
                For i As Integer = 1 To BanciBindingSource.Count
                    Dim dr1, dr2 As DataRowView
                    dr1 = BanciBindingSource.Current
                    dr2 = bsmap.Current
                    dr1.Row.Item("bancimapid") = dr2.Row.Item("idid")
                    BanciBindingSource.MoveNext()
                    bsmap.MoveNext()
                Next
                Me.BanciTableAdapter.Update(Me.PaibanDataSet.banci)
                Me.BanciTableAdapter.Fill(Me.PaibanDataSet.banci)
            End If


        Else

            ' With mapping on, every map row's bounds are reset to "没有限定". These edits are written
            ' only by a later bancimap Update, such as the one in FormClosing.
            bsmap.MoveFirst()
            For i As Integer = 1 To bsmap.Count

                Dim dr2 As DataRowView
                dr2 = bsmap.Current
                dr2.Row.Item("tbzx") = "没有限定"
                dr2.Row.Item("tbzd") = "没有限定"
                bsmap.MoveNext()
            Next
            ' Close runs FormClosing, which saves and calls ididsw, before the mapping screen
            ' opens (modeless, as in Button4_Click).
            If MsgBox("班次设置中启用了班次映射，您是否检查班次映射定义？", MsgBoxStyle.YesNo, "排班软件") = MsgBoxResult.Yes Then
                Me.Close()
                Formmap.Show()
            End If

        End If
        ' bunengdong is cleared only here, after a save that got past validation; an early Exit
        ' Sub above keeps moves blocked.
        ididsw()
        bunengdong = False
    End Sub

    ''' <summary>
    ''' Places the overlays the same way as CellEnter, for a click on a cell that is already current
    ''' and so raises no CellEnter. Clicks on the header row (index -1) are ignored, and errors are
    ''' swallowed.
    ''' </summary>
    Private Sub DataGridView1_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseClick
        If yidonging = True Then
            Exit Sub
        End If
        If e.RowIndex = -1 Then
            Exit Sub
        End If
        Try
            If e.ColumnIndex = 1 Or e.ColumnIndex = 3 Then
                DataGridView1.Controls.Item("DateTimePicker1").Visible = True
                Dim cellDisplayRectangle As System.Drawing.Rectangle = DataGridView1.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                DataGridView1.Controls.Item("DateTimePicker1").Size = New System.Drawing.Size(cellDisplayRectangle.Width, cellDisplayRectangle.Height)
                DataGridView1.Controls.Item("DateTimePicker1").Location = New System.Drawing.Point(cellDisplayRectangle.X, cellDisplayRectangle.Y)
                If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString <> "" Then

                    DateTimePicker1.Value = "1900-1-1 " & DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                End If
            End If
            If e.ColumnIndex = 4 Then

                DataGridView1.Controls.Item("combobox1").Visible = True
                Dim cellDisplayRectangle As System.Drawing.Rectangle = DataGridView1.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                DataGridView1.Controls.Item("combobox1").Size = New System.Drawing.Size(cellDisplayRectangle.Width, cellDisplayRectangle.Height)
                DataGridView1.Controls.Item("combobox1").Location = New System.Drawing.Point(cellDisplayRectangle.X, cellDisplayRectangle.Y)
                If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString <> "" Then

                    ComboBox1.Text = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Column 5 must hold a whole number. Any character that is not a Unicode decimal digit shows a
    ''' message and stores 1. Full-width digits, which Char.IsDigit accepts, are converted, so "１２"
    ''' becomes 12. Plain ASCII input and empty text leave ParsingApplied False, so the grid parses
    ''' the value itself.
    ''' </summary>
    Private Sub DataGridView1_CellParsing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellParsingEventArgs) Handles DataGridView1.CellParsing
        Dim shuzi As String
        Dim haishuzi As Boolean = False
        If e.ColumnIndex = 5 Then

            shuzi = e.Value

            For i As Integer = 1 To shuzi.Length
                If Not Char.IsDigit(shuzi.Chars(i - 1)) Then
                    MsgBox("此处必须为整数数字！")
                    e.Value = 1
                    e.ParsingApplied = True
                    Exit Sub
                End If
                If shuzi(i - 1) = "１" Or shuzi(i - 1) = "２" Or shuzi(i - 1) = "３" Or shuzi(i - 1) = "４" Or shuzi(i - 1) = "５" Or shuzi(i - 1) = "６" Or shuzi(i - 1) = "７" Or shuzi(i - 1) = "８" Or shuzi(i - 1) = "９" Or shuzi(i - 1) = "０" Then
                    haishuzi = True
                End If

            Next
            If haishuzi = True Then

                shuzi = shuzi.Replace("１", "1")
                shuzi = shuzi.Replace("２", "2")
                shuzi = shuzi.Replace("３", "3")
                shuzi = shuzi.Replace("４", "4")
                shuzi = shuzi.Replace("５", "5")
                shuzi = shuzi.Replace("６", "6")
                shuzi = shuzi.Replace("７", "7")
                shuzi = shuzi.Replace("８", "8")
                shuzi = shuzi.Replace("９", "9")
                shuzi = shuzi.Replace("０", "0")
                e.Value = CInt(shuzi)
                e.ParsingApplied = True
            End If
        End If


    End Sub

    ''' <summary>
    ''' A pending pick is written and the overlays are hidden first, so they do not stay over the
    ''' row that was being edited.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        DataGridView1_CellLeave("", e_temp)
        DataGridView1.Controls.Item("DateTimePicker1").Visible = False
        DataGridView1.Controls.Item("combobox1").Visible = False
        Dim dr As DataRowView
        ' Under Mono a row from AddNew() reaches the grid twice, leaving an empty row; Rows.Add once.
        PaibanDataSet.banci.Rows.Add(PaibanDataSet.banci.NewRow())
        BanciBindingSource.MoveLast()
        dr = BanciBindingSource.Current
        ' These are the defaults for a new shift: level 100, zero offsets and pay, and "没有限定" for
        ' the open bounds. biaoti and fenbu are set to all dates, so Load and worktime treat the
        ' shift as covering every date.
        dr.Row.Item("bancijibie") = 100
        dr.Row.Item("qianju") = 0
        dr.Row.Item("kaishimiaoxu") = 0
        dr.Row.Item("houju") = 0
        dr.Row.Item("lxzbmin") = "没有限定"
        dr.Row.Item("lxzb") = "没有限定"
        dr.Row.Item("lxxx") = "没有限定"
        dr.Row.Item("abmin") = "没有限定"
        dr.Row.Item("abmax") = "没有限定"
        dr.Row.Item("xinshui") = 0
        dr.Row.Item("biaoti") = "@所有日期@"
        dr.Row.Item("fenbu") = "@所有日期@"
        dr.EndEdit()
        ' Moves stay blocked until Button1 saves successfully, because moves record idid values
        ' into ididmap.
        bunengdong = True

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("请先选择班次，方法是通过班次行的最左端选择，支持Ctrl,Shift和鼠标多选。再点击删除按钮或delete键。", MsgBoxStyle.OkOnly, "删除班次")
            Exit Sub
        End If
        If MsgBox("确定删除选定班次吗？", MsgBoxStyle.YesNo, "删除班次") = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim rw As DataGridViewRow

        ' Deleting the bound banci rows removes them from the grid. They reach the database only on
        ' save or close.
        For Each rw In DataGridView1.SelectedRows
            CType(rw.DataBoundItem, DataRowView).Delete()
        Next
    End Sub

    Private Sub Button3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.MouseEnter
        ToolTip1.Active = False
        ToolTip1.Active = True
    End Sub

    ''' <summary>
    ''' Close runs the FormClosing save before the mapping screen opens. It opens modeless: under
    ''' Mono, disposing this modal form in FormClosed ends the next dialog's loop at once.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
        Formmap.Show()
    End Sub

    ''' <summary>
    ''' Switches mapping on or off at once: My.Settings.yingshe and the first setting1 row get "是"
    ''' or "否", and both are saved here rather than at form save. Button4, which opens the mapping
    ''' screen, is enabled only while mapping is on. A failed write to the row is swallowed, and the
    ''' setting is still saved.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Dim dr As DataRowView
        If CheckBox1.Checked = True Then
            My.Settings.yingshe = "是"
            If bs.Count > 0 Then
                bs.MoveFirst()

                dr = bs.Current
                Try

                    dr.Row.Item("yingshe") = "是"
                Catch ex As Exception
                End Try



            End If
            Button4.Enabled = True
        Else
            My.Settings.yingshe = "否"
            If bs.Count > 0 Then
                bs.MoveFirst()
                dr = bs.Current

                Try

                    dr.Row.Item("yingshe") = "否"
                Catch ex As Exception
                End Try


            End If
            Button4.Enabled = False
        End If
        My.Settings.Save()
        Me.Setting1TableAdapter.Update(Me.PaibanDataSet1.setting1)
        Me.Setting1TableAdapter.Fill(Me.PaibanDataSet1.setting1)

    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If bunengdong = True Then
            MsgBox("请点击保存后才能进行移动操作。")
            Exit Sub
        End If
        DataGridView1_CellLeave("", e_temp)
        ' yidonging stays True through the swap, so the cell events raised by MovePrevious and
        ' MoveNext do nothing. Each early return clears it again.
        yidonging = True
        If BanciBindingSource.Count = 0 Then
            yidonging = False
            Exit Sub
        End If
        If BanciBindingSource.Position = 0 Then
            yidonging = False
            Exit Sub
        End If

        ' The rows trade contents field by field, and idid is deliberately not copied. Index 25 is
        ' jiange. A column added to banci must also be added to all four copy blocks here and
        ' in Button6_Click, or it will stay put while the rest of the row moves.
        Dim a(25) As Object
        Dim b(25) As Object


        Dim dr As DataRowView
        dr = BanciBindingSource.Current
        a(0) = dr.Row.Item("name")
        a(1) = dr.Row.Item("ciri")
        a(2) = dr.Row.Item("beizhu")
        a(3) = dr.Row.Item("lianxucishu")
        a(4) = dr.Row.Item("zuixiaolianxutianshu")
        a(5) = dr.Row.Item("bancijibie")
        a(6) = dr.Row.Item("fenbu")
        a(7) = dr.Row.Item("suoshuzuID")
        a(8) = dr.Row.Item("kaishimiaoxu")
        a(9) = dr.Row.Item("jieshumiaoxu")
        a(10) = dr.Row.Item("renshu")
        a(11) = dr.Row.Item("qishishijian")
        a(12) = dr.Row.Item("zhongzhishijian")
        a(13) = dr.Row.Item("biaoti")
        a(14) = dr.Row.Item("bancimapid")
        a(15) = dr.Row.Item("bancimapname")
        a(16) = dr.Row.Item("qianju")
        a(17) = dr.Row.Item("houju")
        a(18) = dr.Row.Item("jizhong")
        a(19) = dr.Row.Item("lxzbmin")
        a(20) = dr.Row.Item("lxzb")
        a(21) = dr.Row.Item("lxxx")
        a(22) = dr.Row.Item("xinshui")
        a(23) = dr.Row.Item("abmin")
        a(24) = dr.Row.Item("abmax")
        a(25) = dr.Row.Item("jiange")

        ididmapindex = ididmapindex + 1
        ididmap(ididmapindex, 0) = dr.Row.Item("idid")

        BanciBindingSource.MovePrevious()
        dr = BanciBindingSource.Current


        b(0) = dr.Row.Item("name")
        b(1) = dr.Row.Item("ciri")
        b(2) = dr.Row.Item("beizhu")
        b(3) = dr.Row.Item("lianxucishu")
        b(4) = dr.Row.Item("zuixiaolianxutianshu")
        b(5) = dr.Row.Item("bancijibie")
        b(6) = dr.Row.Item("fenbu")
        b(7) = dr.Row.Item("suoshuzuID")
        b(8) = dr.Row.Item("kaishimiaoxu")
        b(9) = dr.Row.Item("jieshumiaoxu")
        b(10) = dr.Row.Item("renshu")
        b(11) = dr.Row.Item("qishishijian")
        b(12) = dr.Row.Item("zhongzhishijian")
        b(13) = dr.Row.Item("biaoti")
        b(14) = dr.Row.Item("bancimapid")
        b(15) = dr.Row.Item("bancimapname")
        b(16) = dr.Row.Item("qianju")
        b(17) = dr.Row.Item("houju")
        b(18) = dr.Row.Item("jizhong")
        b(19) = dr.Row.Item("lxzbmin")
        b(20) = dr.Row.Item("lxzb")
        b(21) = dr.Row.Item("lxxx")
        b(22) = dr.Row.Item("xinshui")
        b(23) = dr.Row.Item("abmin")
        b(24) = dr.Row.Item("abmax")
        b(25) = dr.Row.Item("jiange")
        ididmap(ididmapindex, 1) = dr.Row.Item("idid")


        dr.Row.Item("name") = a(0)
        dr.Row.Item("ciri") = a(1)
        dr.Row.Item("beizhu") = a(2)
        dr.Row.Item("lianxucishu") = a(3)
        dr.Row.Item("zuixiaolianxutianshu") = a(4)
        dr.Row.Item("bancijibie") = a(5)
        dr.Row.Item("fenbu") = a(6)
        dr.Row.Item("suoshuzuID") = a(7)
        dr.Row.Item("kaishimiaoxu") = a(8)
        dr.Row.Item("jieshumiaoxu") = a(9)
        dr.Row.Item("renshu") = a(10)
        dr.Row.Item("qishishijian") = a(11)
        dr.Row.Item("zhongzhishijian") = a(12)
        dr.Row.Item("biaoti") = a(13)
        dr.Row.Item("bancimapid") = a(14)
        dr.Row.Item("bancimapname") = a(15)
        dr.Row.Item("qianju") = a(16)
        dr.Row.Item("houju") = a(17)
        dr.Row.Item("jizhong") = a(18)
        dr.Row.Item("lxzbmin") = a(19)
        dr.Row.Item("lxzb") = a(20)
        dr.Row.Item("lxxx") = a(21)
        dr.Row.Item("xinshui") = a(22)
        dr.Row.Item("abmin") = a(23)
        dr.Row.Item("abmax") = a(24)
        dr.Row.Item("jiange") = a(25)
        BanciBindingSource.MoveNext()
        dr = BanciBindingSource.Current

        dr.Row.Item("name") = b(0)
        dr.Row.Item("ciri") = b(1)
        dr.Row.Item("beizhu") = b(2)
        dr.Row.Item("lianxucishu") = b(3)
        dr.Row.Item("zuixiaolianxutianshu") = b(4)
        dr.Row.Item("bancijibie") = b(5)
        dr.Row.Item("fenbu") = b(6)
        dr.Row.Item("suoshuzuID") = b(7)
        dr.Row.Item("kaishimiaoxu") = b(8)
        dr.Row.Item("jieshumiaoxu") = b(9)
        dr.Row.Item("renshu") = b(10)
        dr.Row.Item("qishishijian") = b(11)
        dr.Row.Item("zhongzhishijian") = b(12)
        dr.Row.Item("biaoti") = b(13)
        dr.Row.Item("bancimapid") = b(14)
        dr.Row.Item("bancimapname") = b(15)
        dr.Row.Item("qianju") = b(16)
        dr.Row.Item("houju") = b(17)
        dr.Row.Item("jizhong") = b(18)
        dr.Row.Item("lxzbmin") = b(19)
        dr.Row.Item("lxzb") = b(20)
        dr.Row.Item("lxxx") = b(21)
        dr.Row.Item("xinshui") = b(22)
        dr.Row.Item("abmin") = b(23)
        dr.Row.Item("abmax") = b(24)
        dr.Row.Item("jiange") = b(25)
        ' The handler ends on the upper row, so the selection follows the moved shift.
        BanciBindingSource.MovePrevious()
        BanciBindingSource.EndEdit()
        yidonging = False
    End Sub

    ''' <summary>
    ''' Mirrors Button7 for the row below: it records (current idid, lower idid), does nothing on
    ''' the last row, and ends on the lower row so the selection follows the moved shift.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If bunengdong = True Then
            MsgBox("请点击保存后才能进行移动操作。")
            Exit Sub
        End If
        DataGridView1_CellLeave("", e_temp)
        yidonging = True
        If BanciBindingSource.Count = 0 Then
            yidonging = False
            Exit Sub
        End If
        If BanciBindingSource.Position = BanciBindingSource.Count - 1 Then
            yidonging = False
            Exit Sub
        End If

        Dim a(25) As Object
        Dim b(25) As Object


        Dim dr As DataRowView
        dr = BanciBindingSource.Current
        a(0) = dr.Row.Item("name")
        a(1) = dr.Row.Item("ciri")
        a(2) = dr.Row.Item("beizhu")
        a(3) = dr.Row.Item("lianxucishu")
        a(4) = dr.Row.Item("zuixiaolianxutianshu")
        a(5) = dr.Row.Item("bancijibie")
        a(6) = dr.Row.Item("fenbu")
        a(7) = dr.Row.Item("suoshuzuID")
        a(8) = dr.Row.Item("kaishimiaoxu")
        a(9) = dr.Row.Item("jieshumiaoxu")
        a(10) = dr.Row.Item("renshu")
        a(11) = dr.Row.Item("qishishijian")
        a(12) = dr.Row.Item("zhongzhishijian")
        a(13) = dr.Row.Item("biaoti")
        a(14) = dr.Row.Item("bancimapid")
        a(15) = dr.Row.Item("bancimapname")
        a(16) = dr.Row.Item("qianju")
        a(17) = dr.Row.Item("houju")
        a(18) = dr.Row.Item("jizhong")
        a(19) = dr.Row.Item("lxzbmin")
        a(20) = dr.Row.Item("lxzb")
        a(21) = dr.Row.Item("lxxx")
        a(22) = dr.Row.Item("xinshui")
        a(23) = dr.Row.Item("abmin")
        a(24) = dr.Row.Item("abmax")
        a(25) = dr.Row.Item("jiange")

        ididmapindex = ididmapindex + 1
        ididmap(ididmapindex, 0) = dr.Row.Item("idid")

        BanciBindingSource.MoveNext()
        dr = BanciBindingSource.Current


        b(0) = dr.Row.Item("name")
        b(1) = dr.Row.Item("ciri")
        b(2) = dr.Row.Item("beizhu")
        b(3) = dr.Row.Item("lianxucishu")
        b(4) = dr.Row.Item("zuixiaolianxutianshu")
        b(5) = dr.Row.Item("bancijibie")
        b(6) = dr.Row.Item("fenbu")
        b(7) = dr.Row.Item("suoshuzuID")
        b(8) = dr.Row.Item("kaishimiaoxu")
        b(9) = dr.Row.Item("jieshumiaoxu")
        b(10) = dr.Row.Item("renshu")
        b(11) = dr.Row.Item("qishishijian")
        b(12) = dr.Row.Item("zhongzhishijian")
        b(13) = dr.Row.Item("biaoti")
        b(14) = dr.Row.Item("bancimapid")
        b(15) = dr.Row.Item("bancimapname")
        b(16) = dr.Row.Item("qianju")
        b(17) = dr.Row.Item("houju")
        b(18) = dr.Row.Item("jizhong")
        b(19) = dr.Row.Item("lxzbmin")
        b(20) = dr.Row.Item("lxzb")
        b(21) = dr.Row.Item("lxxx")
        b(22) = dr.Row.Item("xinshui")
        b(23) = dr.Row.Item("abmin")
        b(24) = dr.Row.Item("abmax")
        b(25) = dr.Row.Item("jiange")
        ididmap(ididmapindex, 1) = dr.Row.Item("idid")
        dr.Row.Item("name") = a(0)
        dr.Row.Item("ciri") = a(1)
        dr.Row.Item("beizhu") = a(2)
        dr.Row.Item("lianxucishu") = a(3)
        dr.Row.Item("zuixiaolianxutianshu") = a(4)
        dr.Row.Item("bancijibie") = a(5)
        dr.Row.Item("fenbu") = a(6)
        dr.Row.Item("suoshuzuID") = a(7)
        dr.Row.Item("kaishimiaoxu") = a(8)
        dr.Row.Item("jieshumiaoxu") = a(9)
        dr.Row.Item("renshu") = a(10)
        dr.Row.Item("qishishijian") = a(11)
        dr.Row.Item("zhongzhishijian") = a(12)
        dr.Row.Item("biaoti") = a(13)
        dr.Row.Item("bancimapid") = a(14)
        dr.Row.Item("bancimapname") = a(15)
        dr.Row.Item("qianju") = a(16)
        dr.Row.Item("houju") = a(17)
        dr.Row.Item("jizhong") = a(18)
        dr.Row.Item("lxzbmin") = a(19)
        dr.Row.Item("lxzb") = a(20)
        dr.Row.Item("lxxx") = a(21)
        dr.Row.Item("xinshui") = a(22)
        dr.Row.Item("abmin") = a(23)
        dr.Row.Item("abmax") = a(24)
        dr.Row.Item("jiange") = a(25)
        BanciBindingSource.MovePrevious()
        dr = BanciBindingSource.Current

        dr.Row.Item("name") = b(0)
        dr.Row.Item("ciri") = b(1)
        dr.Row.Item("beizhu") = b(2)
        dr.Row.Item("lianxucishu") = b(3)
        dr.Row.Item("zuixiaolianxutianshu") = b(4)
        dr.Row.Item("bancijibie") = b(5)
        dr.Row.Item("fenbu") = b(6)
        dr.Row.Item("suoshuzuID") = b(7)
        dr.Row.Item("kaishimiaoxu") = b(8)
        dr.Row.Item("jieshumiaoxu") = b(9)
        dr.Row.Item("renshu") = b(10)
        dr.Row.Item("qishishijian") = b(11)
        dr.Row.Item("zhongzhishijian") = b(12)
        dr.Row.Item("biaoti") = b(13)
        dr.Row.Item("bancimapid") = b(14)
        dr.Row.Item("bancimapname") = b(15)
        dr.Row.Item("qianju") = b(16)
        dr.Row.Item("houju") = b(17)
        dr.Row.Item("jizhong") = b(18)
        dr.Row.Item("lxzbmin") = b(19)
        dr.Row.Item("lxzb") = b(20)
        dr.Row.Item("lxxx") = b(21)
        dr.Row.Item("xinshui") = b(22)
        dr.Row.Item("abmin") = b(23)
        dr.Row.Item("abmax") = b(24)
        dr.Row.Item("jiange") = b(25)

        BanciBindingSource.MoveNext()
        BanciBindingSource.EndEdit()
        yidonging = False
    End Sub

    ''' <summary>
    ''' Deleted rows can leave an overlay over a cell that no longer exists, so both overlays are
    ''' hidden.
    ''' </summary>
    Private Sub DataGridView1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        DateTimePicker1.Visible = False
        ComboBox1.Visible = False
    End Sub

    ''' <summary>
    ''' The overlays sit at fixed grid coordinates and do not scroll with the cells, so a pending
    ''' pick is committed and both overlays are hidden.
    ''' </summary>
    Private Sub DataGridView1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGridView1.Scroll
        DataGridView1_CellLeave("", e_temp)
        DateTimePicker1.Visible = False
        ComboBox1.Visible = False

    End Sub

    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Picking "...新建日期组" opens Formriqizu modally. riqizu is then refilled and the choice list
    ''' rebuilt as in Load, so a newly made group can be picked.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text = "...新建日期组" Then
            Formriqizu.ShowDialog()
            Me.RiqizuTableAdapter.Fill(Me.PaibanDataSet.riqizu)
            ComboBox1.Items.Clear()
            riqizubs.MoveFirst()
            ComboBox1.Items.Add("@所有日期@")
            For i As Integer = 1 To riqizubs.Count
                Dim dr As DataRowView = riqizubs.Current
                ComboBox1.Items.Add(dr.Row.Item("riqizumingcheng"))

                riqizubs.MoveNext()
            Next
            ComboBox1.Items.Add("...新建日期组")
        End If

    End Sub

    Private Sub DataGridView2_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellEnter

    End Sub


    ''' <summary>
    ''' The row header reports column -1, so a header click also shows this message.
    ''' </summary>
    Private Sub DataGridView2_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView2.CellMouseClick

        If e.ColumnIndex <= 5 Then
            MsgBox("要修改该列数据请点击""基本设置""选项卡。")
        End If

    End Sub

    Private Sub DataGridView2_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellMouseLeave

    End Sub

    ''' <summary>
    ''' Column 9 follows the same whole-number rule as column 5 of DataGridView1. For columns 6 and
    ''' 7 (Single) and 8 (Double), only full-width digits are converted, so "２５" becomes 25. Any
    ''' other text is left to the grid and to DataGridView2_CellValidating.
    ''' </summary>
    Private Sub DataGridView2_CellParsing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellParsingEventArgs) Handles DataGridView2.CellParsing
        Dim shuzi As String
        Dim haishuzi As Boolean = False
        If e.ColumnIndex = 9 Then

            shuzi = e.Value

            For i As Integer = 1 To shuzi.Length
                If Not Char.IsDigit(shuzi.Chars(i - 1)) Then
                    MsgBox("此处必须为整数数字！")
                    e.Value = 1
                    e.ParsingApplied = True
                    Exit Sub
                End If
                If shuzi(i - 1) = "１" Or shuzi(i - 1) = "２" Or shuzi(i - 1) = "３" Or shuzi(i - 1) = "４" Or shuzi(i - 1) = "５" Or shuzi(i - 1) = "６" Or shuzi(i - 1) = "７" Or shuzi(i - 1) = "８" Or shuzi(i - 1) = "９" Or shuzi(i - 1) = "０" Then
                    haishuzi = True
                End If

            Next
            If haishuzi = True Then

                shuzi = shuzi.Replace("１", "1")
                shuzi = shuzi.Replace("２", "2")
                shuzi = shuzi.Replace("３", "3")
                shuzi = shuzi.Replace("４", "4")
                shuzi = shuzi.Replace("５", "5")
                shuzi = shuzi.Replace("６", "6")
                shuzi = shuzi.Replace("７", "7")
                shuzi = shuzi.Replace("８", "8")
                shuzi = shuzi.Replace("９", "9")
                shuzi = shuzi.Replace("０", "0")
                e.Value = CInt(shuzi)
                e.ParsingApplied = True
            End If
        End If
        If e.ColumnIndex = 6 Or e.ColumnIndex = 7 Or e.ColumnIndex = 8 Then

            shuzi = e.Value

            For i As Integer = 1 To shuzi.Length

                If shuzi(i - 1) = "１" Or shuzi(i - 1) = "２" Or shuzi(i - 1) = "３" Or shuzi(i - 1) = "４" Or shuzi(i - 1) = "５" Or shuzi(i - 1) = "６" Or shuzi(i - 1) = "７" Or shuzi(i - 1) = "８" Or shuzi(i - 1) = "９" Or shuzi(i - 1) = "０" Then
                    haishuzi = True
                End If

            Next
            If haishuzi = True Then

                shuzi = shuzi.Replace("１", "1")
                shuzi = shuzi.Replace("２", "2")
                shuzi = shuzi.Replace("３", "3")
                shuzi = shuzi.Replace("４", "4")
                shuzi = shuzi.Replace("５", "5")
                shuzi = shuzi.Replace("６", "6")
                shuzi = shuzi.Replace("７", "7")
                shuzi = shuzi.Replace("８", "8")
                shuzi = shuzi.Replace("９", "9")
                shuzi = shuzi.Replace("０", "0")
                If e.ColumnIndex = 8 Then
                    e.Value = CDbl(shuzi)
                Else
                    e.Value = CSng(shuzi)
                End If

                e.ParsingApplied = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mono's grids raise no CellParsing, and for text the column cannot take they raise DataError
    ''' before CellValidating, leaving the cell in edit: the text goes to those checks here, and the
    ''' value they give is put into the cell's editor.
    ''' </summary>
    Private Sub DataGridView_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError, DataGridView2.DataError
        Dim g As DataGridView = sender
        Dim p As New DataGridViewCellParsingEventArgs(e.RowIndex, e.ColumnIndex, g.CurrentCell.EditedFormattedValue, g.CurrentCell.ValueType, g.CurrentCell.InheritedStyle)
        If g Is DataGridView1 Then DataGridView1_CellParsing(g, p) Else DataGridView2_CellParsing(g, p)
        ' A failed parse in DataGridView1 passes silently here; only DataGridView2 shows a message
        ' when no parsing was applied.
        If p.ParsingApplied Then g.EditingControl.Text = p.Value.ToString() Else If g Is DataGridView2 Then MsgBox("该处必须为数字！")
    End Sub

    ''' <summary>
    ''' Columns 6 to 8 must be numeric, and e.Cancel keeps the cell in edit until they are.
    ''' IsNumeric is False for empty text, so clearing the cell is refused too.
    ''' </summary>
    Private Sub DataGridView2_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView2.CellValidating
        If e.ColumnIndex = 6 Or e.ColumnIndex = 7 Or e.ColumnIndex = 8 Then

            Dim strInput As String = e.FormattedValue

            If Not IsNumeric(strInput) Then
                MsgBox("该处必须为数字！")
                e.Cancel = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Recomputes the summary that any cell change clears, after committing a pending overlay pick.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        DataGridView1_CellLeave("", e_temp)
        worktime()

    End Sub
    ''' <summary>
    ''' Across all shifts, sums days × hours × renshu into total hours and days × renshu into a
    ''' shift count. It then divides by the number of people (bsrenyuan) and of dates (bsriqi) to
    ''' get the averages shown in Label3. BanciBindingSource is walked through every row, so
    ''' afterwards a different shift may be current.
    ''' </summary>
    Private Sub worktime()
        Dim pingjun As Single
        Dim renyuangzs, hourssingle As Single
        Dim days As Integer
        Dim ciri As Boolean
        Dim dr As DataRowView
        Dim dr1 As DataRowView
        Dim bancirow As paibanDataSet.banciRow
        Dim biaoti As String
        Dim banciall As Integer = 0

        ciri = False
        Dim worktimes As Single = 0
        renyuangzs = 0
        BanciBindingSource.MoveFirst()
        Try
            For i As Integer = 1 To BanciBindingSource.Count
                dr = BanciBindingSource.Current
                bancirow = dr.Row
                Try
                    ciri = bancirow.ciri
                Catch ex As Exception
                End Try
                Try
                    ' Hours are end minus start minus qianju, plus 24 when ciri is set. A shift
                    ' from 22:00 to 06:00 with qianju 1 gives −16 + 24 − 1 = 7. Any failure, such
                    ' as a blank time, counts the shift as 0 hours.
                    If ciri = False Then
                        Dim ts1 As TimeSpan
                        ts1 = CDate(bancirow.zhongzhishijian) - CDate(bancirow.qishishijian)

                        hourssingle = ts1.TotalHours
                        hourssingle = hourssingle - bancirow.qianju
                    Else
                        Dim ts1 As TimeSpan

                        ts1 = CDate(bancirow.zhongzhishijian) - CDate(bancirow.qishishijian)
                        hourssingle = ts1.TotalHours + 24
                        hourssingle = hourssingle - bancirow.qianju
                    End If
                Catch ex As Exception
                    hourssingle = 0
                End Try

                biaoti = bancirow.biaoti
                ' An all-dates shift counts every date in bsriqi. For a group, each Replace of
                ' "@@" by "@" shortens baohanriqi by one, so the length difference is the number
                ' of "@@". That number minus one is the day count, so four "@@" give 3 days. An
                ' unmatched group falls back to all dates.
                If biaoti.Contains("所有日期") Then
                    days = bsriqi.Count
                Else
                    riqizubs.Position = riqizubs.Find("idid", biaoti)
                    dr1 = riqizubs.Current
                    If dr1.Row.Item("idid") = biaoti Then
                        days = Len(dr1.Row.Item("baohanriqi")) - Len(Replace(dr1.Row.Item("baohanriqi"), "@@", "@")) - 1
                    Else
                        days = bsriqi.Count
                    End If
                End If
                ' renshu weights the shift by headcount: a 7-hour shift on 3 days needing 2 people
                ' adds 42 hours and 6 shifts.
                worktimes = worktimes + (days * hourssingle * bancirow.renshu)
                banciall = banciall + days * bancirow.renshu

                BanciBindingSource.MoveNext()
            Next
            ' An exception in the loop or in these divisions leaves the totals as far as they got,
            ' and the test below decides whether anything is shown.
            renyuangzs = worktimes / bsrenyuan.Count


            pingjun = renyuangzs / bsriqi.Count
        Catch ex As Exception
        End Try

        ' A zero total or a zero per-person figure leaves the label empty rather than showing a
        ' summary of zeros.
        If worktimes = 0 Or renyuangzs = 0 Then
            Label3.Text = ""
        Else
            Try
                ' Averages are shown to one decimal place ("f1"), while total hours appear
                ' unformatted.
                Label3.Text = "排班日期：" & bsriqi.Count & "日；排班人员：" & bsrenyuan.Count & "人" & Chr(13) & Chr(10) & "预计总工时：" & worktimes & "小时" & Chr(13) & Chr(10) & "预计人均工时：" & renyuangzs.ToString("f1") & "小时" & Chr(13) & Chr(10) & "预计人均每天工时：" & pingjun.ToString("f1") & "小时" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "预计总班量：" & banciall & "班" & Chr(13) & Chr(10) & "预计人均班量：" & (banciall / bsrenyuan.Count).ToString("f1") & "班" & Chr(13) & Chr(10) & "预计人均每日班次：" & (banciall / bsrenyuan.Count / bsriqi.Count).ToString("f1") & "班"
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Any edit makes the shown summary stale, so the label is cleared until Button8 recomputes it.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        Label3.Text = ""
    End Sub

    Private Sub DataGridView2_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellValueChanged
        Label3.Text = ""
    End Sub
End Class
