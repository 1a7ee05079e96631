Imports NPOI.HSSF.UserModel

Public Class RosterTests

    Private Shared Sub People(ByVal ParamArray names() As String)
        For Each n In names
            Ui.Sql("insert into jibenxinxi (name) values (?)", n)
        Next
    End Sub

    ' A shift with a report column (bancimap) of its own name in lower case.
    Private Shared Sub Shift(ByVal name As String, ByVal renshu As Integer, ByVal start As String, ByVal finish As String, Optional ByVal ciri As Boolean = False)
        ' The map row goes in before the shift that names it, and bancimapname repeats the
        ' lower-cased name, so a shift named Early reports under 'early', the text the per-person
        ' grid shows for it.
        Ui.Sql("insert into bancimap (name) values (?)", name.ToLower())
        Ui.Sql("insert into banci (name, bancimapname, renshu, qishishijian, zhongzhishijian, ciri) values (?, ?, ?, ?, ?, ?)", name, name.ToLower(), renshu, start, finish, ciri)
    End Sub

    ' Dates from 2024-01-01 (a Monday) on.
    Private Shared Sub Days(ByVal count As Integer)
        ' Each date is written at midnight in the 'yyyy-MM-dd HH:mm:ss' form, so Days(3) adds
        ' 2024-01-01 00:00:00 up to 2024-01-03 00:00:00; a count of 0 adds none.
        For i = 0 To count - 1
            Ui.Sql("insert into riqileixing (riqi) values (?)", New Date(2024, 1, 1).AddDays(i).ToString("yyyy-MM-dd HH:mm:ss"))
        Next
    End Sub

    ' A rule over all dates for one person (or, with group, a people group) and one shift.
    Private Shared Sub Rule(ByVal who As String, ByVal id As Integer, ByVal paizai As String, ByVal shift As String, ByVal shiftid As Integer, Optional ByVal group As Boolean = False)
        ' Ids are wrapped as '@id@', so shift 2 is stored as '@2@', and both date fields hold the
        ' all-dates marker; with group True the id given is that of a renyuanzu row, as with 'CD'
        ' (id 1) below.
        Ui.Sql("insert into paichutiaojian (renyuan, paizai, riqi, banci, renyuanidid, riqiidid, banciidid, xuandingrenyuanzu) values (?, ?, '@所有日期@', ?, ?, '@所有日期@', ?, ?)", who, paizai, shift, "@" & id & "@", "@" & shiftid & "@", group)
    End Sub

    ' A, B and C; Early (two people) and Late (one); two days.
    Private Shared Sub SmallTeam()
        Ui.Fresh()
        People("A", "B", "C")
        Shift("Early", 2, "08:00", "12:00")
        Shift("Late", 1, "14:00", "18:00")
        Days(2)
    End Sub

    ' A and B; Day (08:00-12:00) and Night (20:00 to 08:00 the next day, an hour off); two days.
    Private Shared Sub DayAndNight()
        Ui.Fresh()
        People("A", "B")
        Shift("Day", 1, "08:00", "12:00")
        Shift("Night", 1, "20:00", "08:00", True)
        Ui.Sql("update banci set qianju = 1 where name = 'Night'")
        Days(2)
    End Sub

    Private Shared Sub Paiban(ByVal job As Action(Of Formpaiban))
        Ui.Open("Formpaiban", Sub(f) job(CType(f, Formpaiban)))
    End Sub

    ' Who works which shift on which day, as "01-01 Early A" (read before closing 生成排班, which
    ' empties zhibandibiao).
    Private Shared Function Assigned() As String()
        ' substr(riqi, 6, 5) cuts '01-01' out of '2024-01-01 00:00:00' (SQL substr counts from 1);
        ' only rows with shifouzhiban '1' count, and ordering by date, then shift id, then name
        ' keeps each shift's people together and alphabetical.
        Return Ui.Query("select substr(z.riqi, 6, 5) || ' ' || b.name || ' ' || j.name as s from zhibandibiao z, banci b, jibenxinxi j where z.banciidid = b.idid and z.xingmingidid = j.idid and z.shifouzhiban = '1' order by z.riqi, b.idid, j.name").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("s"))).ToArray()
    End Function

    ' Who works each shift, in date and shift order, as "X YZ" (one shift X, the next Y and Z).
    Private Shared Function Picks() As String
        ' Groups on the text before the last space, e.g. '01-01 Early', and joins the names with
        ' nothing between, so '01-01 Early A', '01-01 Early E', '01-01 Late B' give 'AE B';
        ' GroupBy keeps first-seen order, so the query's order carries over, and no assignments
        ' give an empty string.
        Return String.Join(" ", Assigned().GroupBy(Function(a) a.Substring(0, a.LastIndexOf(" "))).Select(Function(g) String.Join("", g.Select(Function(a) a.Substring(a.LastIndexOf(" ") + 1)))))
    End Function

    ' The shown cells of a grid, row by row, as "A,2,0".
    Private Shared Function Shown(ByVal g As DataGridView) As String()
        ' The new-row placeholder and hidden cells are left out; Convert.ToString turns Nothing
        ' into empty text, which is how unpicked cells show as ',,' at the end of a row.
        Return g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell)().Where(Function(c) c.Visible).Select(Function(c) Convert.ToString(c.Value).Trim()))).ToArray()
    End Function

    ' A click on a cell of the hand-made roster, a choice from the list over it (Nothing: 清除 from
    ' the context menu), then on to the date column, which writes the choice into the cell (unless
    ' a button is pressed straight after it).
    Private Shared Sub Pick(ByVal f As Formpaiban, ByVal row As Integer, ByVal col As Integer, ByVal name As String, Optional ByVal moveOn As Boolean = True)
        Dim g = f.DataGridView3
        g.CurrentCell = g.Rows(row).Cells(col)
        ' OnCellMouseClick is protected, so it is reached by reflection to raise what a left click
        ' on (col, row) would; the list must then be visible over the cell.
        GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New DataGridViewCellMouseEventArgs(col, row, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))})
        Assert.True(f.ComboBox1.Visible)
        If name Is Nothing Then f.ToolStripMenuItem1.PerformClick() Else f.ComboBox1.SelectedItem = name
        If moveOn Then g.CurrentCell = g.Rows(row).Cells(0)
    End Sub

    <Fact>
    Public Sub AutomaticRosterFillsEveryShiftUnderTheRules()
        Ui.Fresh()
        People("A", "B", "C", "D", "E")
        Shift("Early", 2, "08:00", "12:00")
        Shift("Late", 1, "14:00", "18:00")
        Days(3)
        ' The group 'CD' lists people 3 and 4, that is C and D from the People call above.
        Ui.Sql("insert into renyuanzu (name, baohanrenyuan) values ('CD', '@@3@@4@@')")
        Rule("A", 1, "不排在", "Late", 2)
        Rule("B", 2, "限排在", "Late", 2)
        ' Together the rules leave only A and E for Early: B is held to Late and C and D are kept
        ' off Early, so Early is A and E on each day and Late falls to B, C or D.
        Rule("CD", 1, "不排在", "Early", 1, True)
        Dim got() As String = Nothing
        Paiban(Sub(f)
                   f.Button8.PerformClick()
                   got = Assigned()
                   Assert.True(f.DataGridView1.Visible)
                   ' Each row of the by-date grid holds the date with its weekday name, the Early
                   ' people joined by two spaces, the Late person, and then the people with no
                   ' shift that day.
                   Assert.Equal({"2024-01-01 Monday,A  E,B,C  D", "2024-01-02 Tuesday,A  E,C,B  D", "2024-01-03 Wednesday,A  E,D,B  C"}, Shown(f.DataGridView1))
                   f.RadioButton2.Checked = True
                   Assert.True(f.DataGridView2.Visible)
                   ' Row 1 (2024-01-02) of the by-person grid lists A to E in People order, each
                   ' with the report name of their shift, or 休息 when off.
                   Assert.Equal("2024-01-02 Tuesday,early,休息,late,休息,early", Shown(f.DataGridView2)(1))
                   f.Button7.PerformClick()
               End Sub)
        Assert.Equal({"01-01 Early A", "01-01 Early E", "01-01 Late B", "01-02 Early A", "01-02 Early E", "01-02 Late C", "01-03 Early A", "01-03 Early E", "01-03 Late D"}, got)
        ' This is the only message recorded over the whole run.
        Assert.Equal({"抱歉，试用版不能使用该功能，请注册。"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub WarningWhenAShiftCannotBeFilled()
        Ui.Fresh()
        People("A", "B")
        Shift("Big", 3, "08:00", "12:00")
        Days(3)
        Dim asked As New List(Of String)
        ' Records the warning's Label1 text and answers it by clicking the named button; each
        ' answer is registered before the Button8 run it is meant for.
        Dim answer = Sub(button As String) Ui.WhenShown("Form_jinggao", Sub(w)
                                                                          asked.Add(w.Controls("Label1").Text)
                                                                          CType(w.Controls(button), Button).PerformClick()
                                                                      End Sub)
        Paiban(Sub(f)
                   answer("Button3")
                   f.Button8.PerformClick()
                   ' With Button3 given at the first shortfall, the run leaves no one assigned and
                   ' GroupBox1 stays hidden.
                   Assert.Equal("", Picks())
                   Assert.False(f.GroupBox1.Visible)
                   answer("Button1")
                   answer("Button2")
                   f.Button8.PerformClick()
                   ' With Button1 given for 01-01 and Button2 for 01-02, both people are put on
                   ' every day, and no warning for 01-03 is recorded after Button2.
                   Assert.Equal("AB AB AB", Picks())
                   Assert.True(f.GroupBox1.Visible)
               End Sub)
        ' The expected text uses ToShortDateString, so it depends on the current culture's short
        ' date form.
        Dim day = Function(d As Integer) "由于设定条件矛盾，" & New Date(2024, 1, d).ToShortDateString() & "的Big班次无法凑齐人数，是否继续？"
        ' There are three warnings in all: 01-01 from the first run, then 01-01 and 01-02 from the
        ' second.
        Assert.Equal({day(1), day(1), day(2)}, asked)
    End Sub

    <Fact>
    Public Sub HandRosterIsKeptAsADraftAndMadeIntoTheReport()
        SmallTeam()
        Ui.Sql("insert into riqizu (riqizumingcheng, baohanriqi) values ('Mon', '@@2024-01-01@@')")
        ' Late is limited to date group 'Mon', which holds only 2024-01-01 and is the only riqizu
        ' row (id 1, matching biaoti '1'); Late's 01-02 cell is then drawn DimGray.
        Ui.Sql("update banci set fenbu = 'Mon', biaoti = '1' where name = 'Late'")
        Paiban(Sub(f)
                   f.TabControl1.SelectedIndex = 1
                   f.Button14.PerformClick()
                   Dim g = f.DataGridView3
                   ' There is one column per place to fill: Early needs two people, so it gets two
                   ' columns, and Late gets one.
                   Assert.Equal({"日期", "Early", "Early", "Late"}, g.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText))
                   Assert.Equal(Drawing.Color.DimGray, g.Rows(1).Cells(3).Style.BackColor)
                   Pick(f, 0, 1, "A")
                   Pick(f, 0, 2, "B")
                   Pick(f, 0, 3, "C")
                   Pick(f, 1, 1, "B")
                   Pick(f, 1, 2, "C")
                   ' Clearing row 1, column 2 undoes the C just picked, so 01-02 ends with B
                   ' alone.
                   Pick(f, 1, 2, Nothing)
                   Assert.Equal({"2024-01-01,A,B,C", "2024-01-02,B,,"}, Shown(g))
               End Sub)
        Paiban(Sub(f)
                   f.TabControl1.SelectedIndex = 1
                   ' On a second opening, Button16 loads the kept draft with the same cells as
                   ' were left.
                   f.Button16.PerformClick()
                   Assert.Equal({"2024-01-01,A,B,C", "2024-01-02,B,,"}, Shown(f.DataGridView3))
                   ' Without the move back to the date column, Button12 still takes the C, so
                   ' 01-02's Early reads 'B C' in the report.
                   Pick(f, 1, 2, "C", False)
                   f.Button12.PerformClick()
                   Assert.Equal(0, f.TabControl1.SelectedIndex)
                   ' The 01-02 row has an empty Late, since that day is outside 'Mon', and lists
                   ' A, who was not picked that day, in the last column.
                   Assert.Equal({"2024-01-01 Monday,A B,C,", "2024-01-02 Tuesday,B C,,A"}, Shown(f.DataGridView1))
                   f.RadioButton2.Checked = True
                   Assert.Equal({"2024-01-01 Monday,early,early,late", "2024-01-02 Tuesday,休息,early,early"}, Shown(f.DataGridView2))
               End Sub)
    End Sub

    <Fact>
    Public Sub WorkHoursOfTheLastRoster()
        DayAndNight()
        Dim hours() As String = Nothing
        Paiban(Sub(f)
                   f.Button8.PerformClick()
                   Ui.WhenShown("Formworktime", Sub(w)
                                                    hours = Shown(CType(w, Formworktime).DataGridView1)
                                                    w.Close()
                                                End Sub)
                   f.Button6.PerformClick()
               End Sub)
        ' Day is 4 hours (08:00-12:00), and Night, 20:00 to 08:00, is 12 hours less the hour set
        ' by qianju, so 11; A has two Days (2 × 4 = 8) and B two Nights (2 × 11 = 22).
        Assert.Equal({"A,8", "B,22"}, hours)
    End Sub

    <Fact>
    Public Sub CountsPerShiftAfterEitherRosterAndTheirExport()
        SmallTeam()
        Ui.Sql("update banci set kaishimiaoxu = 1 where name = 'Late'")
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "roster-counts.xls")
        ' File.Delete does nothing when the file is missing; removing any earlier copy means the
        ' sheet read below is the one this export writes.
        IO.File.Delete(file)
        Paiban(Sub(f) f.Button8.PerformClick())
        Ui.Open("Formbanshu", Sub(f)
                               Dim b = CType(f, Formbanshu)
                               ' There is one row per person, giving their number of Early shifts
                               ' and then Late shifts; here A took both Late shifts.
                               Assert.Equal({"A,0,2", "B,2,0", "C,2,0"}, Shown(b.DataGridView1))
                               Assert.Equal({"A,0,2", "B,2,0", "C,2,0"}, Shown(b.DataGridView2))
                               Ui.ChooseFile(file)
                               b.Button2.PerformClick()
                           End Sub)
        Dim sheet = New HSSFWorkbook(IO.File.OpenRead(file)).GetSheetAt(0)
        ' The sheet is read back through NPOI: the header row first, then the same counts as the
        ' grid, cell by cell.
        Assert.Equal({"人员,Early,Late", "A,0,2", "B,2,0", "C,2,0"}, Enumerable.Range(0, sheet.LastRowNum + 1).Select(Function(i) String.Join(",", sheet.GetRow(i).Cells.Select(Function(c) c.ToString()))))
        WindowsApplication1.My.MySettings.Default.zongzuobiao = "人员"
        Paiban(Sub(f)
                   f.TabControl1.SelectedIndex = 1
                   f.Button14.PerformClick()
                   ' Each entry is 'row,column,name'.
                   For Each c In {"0,1,A", "0,2,B", "0,3,C", "1,1,B", "1,2,A", "1,3,C"}
                       Dim v = c.Split(","c)
                       Pick(f, CInt(v(0)), CInt(v(1)), v(2))
                   Next
                   f.Button12.PerformClick()
               End Sub)
        ' C is picked in column 3 on both days and ends at 2,0, so column 3 is an Early column
        ' here, unlike the draft layout where Late came last; A and B each land once in the Late
        ' column and once in an Early one, giving 1,1.
        Ui.Open("Formbanshu", Sub(f) Assert.Equal({"A,1,1", "B,1,1", "C,2,0"}, Shown(CType(f, Formbanshu).DataGridView1)))
    End Sub

    <Fact>
    Public Sub CountsOfTheLastAutomaticRosterBeforeARosterInThisRun()
        SmallTeam()
        ' No roster has been made yet, so the first grid is empty.
        Ui.Open("Formbanshu", Sub(f) Assert.Empty(Shown(CType(f, Formbanshu).DataGridView1)))
        Paiban(Sub(f) f.Button8.PerformClick())
        Ui.Restart()
        ' After the restart, the second grid still gives the counts of the automatic roster made
        ' before it; here C took both Late shifts.
        Ui.Open("Formbanshu", Sub(f) Assert.Equal({"A,2,0", "B,2,0", "C,0,2"}, Shown(CType(f, Formbanshu).DataGridView2)))
    End Sub

    <Fact>
    Public Sub EachOrderPicksItsOwnPeople()
        Ui.Fresh()
        People("X", "Y", "Z")
        Shift("S1", 1, "08:00", "09:00")
        Shift("S2", 2, "09:00", "10:00")
        ' The shifts run 08-09, 09-10 and 10-12 and need five places a day from three people, so
        ' at least one person takes more than one shift a day.
        Shift("S3", 2, "10:00", "12:00")
        Days(3)
        Dim got As New List(Of String)
        Paiban(Sub(f)
                   For Each point In {"间隔", "工时", "次数", "每班", "定制"}
                       WindowsApplication1.My.MySettings.Default.paiban_point = point
                       WindowsApplication1.My.MySettings.Default.dingzhi = "3210"
                       f.Button8.PerformClick()
                       got.Add(Picks())
                   Next
               End Sub)
        ' Each string is nine groups: S1, S2 and S3 for 01-01, then for 01-02, then for 01-03; the
        ' five orders differ only in 01-02's S2 and on the third day.
        Assert.Equal({"X YZ XY Z XY YZ X YZ XZ", "X YZ XY Z XZ YZ X XY YZ", "X YZ XY Z XY YZ X XZ YZ", "X YZ XY Z XY YZ Y XZ XZ", "X YZ XY Z XZ YZ Y XY XZ"}, got)
    End Sub

    <Fact>
    Public Sub RestHoursKeepAPersonOff()
        DayAndNight()
        ' 次数 stays set for both runs below.
        WindowsApplication1.My.MySettings.Default.paiban_point = "次数"
        Dim got As New List(Of String)
        Paiban(Sub(f)
                   f.Button8.PerformClick()
                   got.Add(Picks())
               End Sub)
        ' Without houju, the result is 'A B B A': B takes 01-01's Night, which ends at 08:00 on
        ' 01-02, just as that day's Day starts. With houju 8, B is kept off that Day, so A takes
        ' it and B works Night again ('A B A B').
        Ui.Sql("update banci set houju = 8 where name = 'Night'")
        Paiban(Sub(f)
                   f.Button8.PerformClick()
                   got.Add(Picks())
               End Sub)
        Assert.Equal({"A B B A", "A B A B"}, got)
    End Sub
End Class
