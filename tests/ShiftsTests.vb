' 班次设置, 班次映射 and 班次组, opened as Form1 opens them.
Public Class ShiftsTests

    ' Types into a grid cell as a user would, through the cell's editor.
    Private Sub Type(ByVal g As DataGridView, ByVal row As Integer, ByVal col As Integer, ByVal text As String)
        ' BeginEdit, the editing control and EndEdit send the text through the grid's own parsing
        ' and validation, as typing would; that is how '2x' is refused in the last test rather
        ' than set straight into the value.
        g.CurrentCell = g(col, row)
        g.BeginEdit(True)
        g.EditingControl.Text = text
        g.EndEdit()
    End Sub

    ' Adds a shift with 班次名称 and 人数 typed and the times set through the time picker.
    Private Sub AddShift(ByVal b As Formbanci, ByVal name As String, ByVal start As String, ByVal finish As String)
        ' Button2 adds the row, taken to be the last one; the start and end times are set through
        ' DateTimePicker1 while column 1, then column 3, is current, and column 5 (人数) gets 2.
        b.Button2.PerformClick()
        Dim g = b.DataGridView1, r = g.Rows.Count - 1
        Type(g, r, 0, name)
        g.CurrentCell = g(1, r)
        b.DateTimePicker1.Value = CDate("2009-1-1 " & start)
        g.CurrentCell = g(3, r)
        b.DateTimePicker1.Value = CDate("2009-1-1 " & finish)
        Type(g, r, 5, "2")
    End Sub

    <Fact>
    Public Sub AddedShiftsAreSavedWithTheirTimesAndDateGroup()
        Ui.Fresh()
        Ui.Sql("insert into riqizu (riqizumingcheng, baohanriqi) values ('Weekend', '@@2020-01-04@@2020-01-05@@')")
        Ui.Open("Formbanci", Sub(f)
                              Dim b As Formbanci = f, g = b.DataGridView1
                              AddShift(b, "Day", "08:00", "16:30")
                              AddShift(b, "Night", "22:00", "06:00")
                              ' Night's column 4 takes 'Weekend' from ComboBox1.
                              g.CurrentCell = g(4, 1)
                              b.ComboBox1.SelectedItem = "Weekend"
                              g.CurrentCell = g(0, 1)
                              b.Button1.PerformClick()
                          End Sub)
        ' Night ends before it starts, which sets ciri; fenbu keeps the group's name and biaoti
        ' its id, 1 for the only riqizu row, while Day keeps the all-dates marker in both.
        Assert.Equal({"Day|08:00|16:30|False|2|@所有日期@|@所有日期@", "Night|22:00|06:00|True|2|Weekend|1"}, Ui.Rows("select name, qishishijian, zhongzhishijian, ciri, renshu, fenbu, biaoti from banci"))
        ' The cross-midnight notice is shown once, for Night only.
        Assert.Equal({"您的目前班次起始时间大于结束时间，系统认定结束时间为第二天，因此自动勾选跨日。"}, Ui.Messages.ToArray())
        ' Closing with mapping off gives each shift a map row of its own, saved with its id.
        Assert.Equal({"Day|Day", "Night|Night"}, Ui.Rows("select b.name, m.name from banci b, bancimap m where b.bancimapid = m.idid order by b.idid"))
    End Sub

    <Fact>
    Public Sub PickedTimeAndDateGroupAreKeptByTheButtonPressedNext()
        Dim saved As String() = Nothing
        Ui.Fresh()
        Ui.Sql("insert into riqizu (riqizumingcheng, baohanriqi) values ('Weekend', '@@2020-01-04@@2020-01-05@@')")
        Ui.Sql("insert into banci (name, qishishijian, zhongzhishijian, renshu, fenbu, biaoti) values ('Day', '08:00', '16:30', 2, '@所有日期@', '@所有日期@')")
        Ui.Open("Formbanci", Sub(f)
                              Dim b As Formbanci = f, g = b.DataGridView1
                              g.CurrentCell = g(1, 0)
                              b.DateTimePicker1.Value = CDate("2009-1-1 09:00")
                              ' Button1 saves the 09:00 picked for Day without the cell being
                              ' left.
                              b.Button1.PerformClick()
                              saved = Ui.Rows("select name, qishishijian, biaoti from banci")
                              g.CurrentCell = g(4, 0)
                              b.ComboBox1.SelectedItem = "Weekend"
                              b.Button5.PerformClick()
                          End Sub)
        Assert.Equal({"Day|09:00|@所有日期@"}, saved)
        ' Button5 also stores the 'Weekend' pick on its own, so the second read shows biaoti 1.
        Assert.Equal({"Day|09:00|1"}, Ui.Rows("select name, qishishijian, biaoti from banci"))
    End Sub

    <Fact>
    Public Sub PickedTimeMovesWithItsShiftAndCountsInTheEstimate()
        Dim saved As String() = Nothing, estimate As String = Nothing
        Ui.Fresh()
        Ui.Sql("insert into riqileixing (riqi) values ('2020-01-06')")
        Ui.Sql("insert into jibenxinxi (name) values ('A')")
        Ui.Sql("insert into banci (name, qishishijian, zhongzhishijian, renshu, qianju, fenbu, biaoti) values ('Day', '08:00', '16:00', 1, 0, '@所有日期@', '@所有日期@'), ('Late', '12:00', '20:00', 1, 0, '@所有日期@', '@所有日期@')")
        Ui.Open("Formbanci", Sub(f)
                              Dim b As Formbanci = f, g = b.DataGridView1
                              g.CurrentCell = g(1, 1)
                              b.DateTimePicker1.Value = CDate("2009-1-1 11:00")
                              ' Late (row 1) gets 11:00, and Button7 then moves it above Day; the
                              ' saved rows show Late first with 11:00 kept.
                              b.Button7.PerformClick()
                              b.Button1.PerformClick()
                              saved = Ui.Rows("select name, qishishijian, zhongzhishijian from banci order by idid")
                              g.CurrentCell = g(3, 0)
                              b.DateTimePicker1.Value = CDate("2009-1-1 22:00")
                              ' Row 0 is now Late, and its end moves to 22:00 without a save; the
                              ' estimate already counts it: Late 11:00-22:00 is 11 hours, plus
                              ' Day's 8, one person each on the single date, makes 19.
                              b.Button8.PerformClick()
                              estimate = b.Label3.Text
                          End Sub)
        Assert.Equal({"Late|11:00|20:00", "Day|08:00|16:00"}, saved)
        Assert.Contains("预计总工时：19小时", estimate)
    End Sub

    <Fact>
    Public Sub MovedShiftKeepsItsOwnValuesAndItsMark()
        Ui.Fresh()
        Ui.Sql("insert into banci (name, qishishijian, zhongzhishijian, renshu, houju, jiange) values ('A', '08:00', '16:00', 1, 0, 0), ('B', '22:00', '06:00', 3, 12, 1)")
        Ui.Sql("insert into bancizu (bancizumingcheng, baohanbanci) values ('G', '@@2@@')")
        Ui.Open("Formbanci", Sub(f)
                              Dim b As Formbanci = f
                              b.DataGridView1.CurrentCell = b.DataGridView1(0, 1)
                              ' Button7 on row 1 moves B above A.
                              b.Button7.PerformClick()
                          End Sub)
        ' The two shifts swap ids: B becomes id 1 with its own times, count, houju and jiange, and
        ' A becomes id 2.
        Assert.Equal({"1|B|22:00|06:00|3|12|True", "2|A|08:00|16:00|1|0|False"}, Ui.Rows("select idid, name, qishishijian, zhongzhishijian, renshu, houju, jiange from banci"))
        ' Group G listed B as '@@2@@' and lists '@@1@@' after the move, so it still points at B.
        Assert.Equal({"@@1@@"}, Ui.Rows("select baohanbanci from bancizu"))
    End Sub

    <Fact>
    Public Sub SelectedShiftsAreDeleted()
        Ui.Fresh()
        Ui.Sql("insert into banci (name, qishishijian, zhongzhishijian, renshu) values ('A', '08:00', '16:00', 1), ('B', '16:00', '23:00', 1), ('C', '23:00', '08:00', 1)")
        Ui.Open("Formbanci", Sub(f)
                              Dim b As Formbanci = f
                              b.DataGridView1.Rows(0).Selected = True
                              b.DataGridView1.Rows(2).Selected = True
                              ' Rows 0 and 2 (A and C) go in one press, with one confirmation
                              ' question.
                              b.Button3.PerformClick()
                          End Sub)
        Assert.Equal({"B"}, Ui.Rows("select name from banci"))
        ' bancimap holds B only afterwards, so no map row remains for A or C.
        Assert.Equal({"B"}, Ui.Rows("select name from bancimap"))
        Assert.Equal({"确定删除选定班次吗？"}, Ui.Messages.ToArray())
    End Sub

    <Fact>
    Public Sub MappingOnAssignsAReportShiftToEachShift()
        Ui.Fresh()
        Ui.Sql("insert into banci (name, qishishijian, zhongzhishijian, renshu) values ('A', '08:00', '16:00', 1), ('B', '16:00', '23:00', 1)")
        Ui.Open("Formbanci", Sub(f)
                              Dim b As Formbanci = f
                              b.TabControl1.SelectedTab = b.TabPage3
                              b.CheckBox1.Checked = True
                              ' Mapping is switched on from TabPage3; after Button4, the block
                              ' below works on Formmap.
                              b.Button4.PerformClick()
                          End Sub)
        Ui.Run(Sub()
                   Dim m = Ui.Forms.Formmap
                   m.Button1.PerformClick()
                   ' Button1 adds a report shift in DataGridView2, named Day, and each of the two
                   ' shifts in DataGridView1 is then given it through ComboBox1.
                   Type(m.DataGridView2, 0, 1, "Day")
                   For r = 0 To 1
                       m.DataGridView1.CurrentCell = m.DataGridView1(1, r)
                       m.ComboBox1.SelectedItem = "Day"
                   Next
                   m.DataGridView1.CurrentCell = m.DataGridView1(0, 0)
                   m.Button3.PerformClick()
                   ' Button3 closes the mapping window.
                   Assert.True(m.IsDisposed)
               End Sub)
        ' Mapping on is kept as '是' both in My.Settings and in setting1. The single map row, Day,
        ' has yiju2 True, and both shifts point at it by name, unlike the one map row per shift
        ' made with mapping off.
        Assert.Equal("是", WindowsApplication1.My.MySettings.Default.yingshe)
        Assert.Equal({"是"}, Ui.Rows("select yingshe from setting1"))
        Assert.Equal({"Day|True"}, Ui.Rows("select name, yiju2 from bancimap"))
        Assert.Equal({"A|Day", "B|Day"}, Ui.Rows("select name, bancimapname from banci"))
    End Sub

    <Fact>
    Public Sub TickedShiftsAreSavedAsGroupMembers()
        Ui.Fresh()
        Ui.Sql("insert into banci (name) values ('A'), ('B'), ('C')")
        Ui.Sql("insert into bancizu (bancizumingcheng, baohanbanci) values ('X', '@@'), ('Y', '@@')")
        Ui.Open("Formbancizu", Sub(f)
                                Dim z As Formbancizu = f, g = z.DataGridView1
                                g.Rows(0).Selected = True
                                g.Rows(1).Selected = True
                                ' Groups X and Y are deleted together, then Button2 adds a new
                                ' group, named G in column 1.
                                z.Button3.PerformClick()
                                z.Button2.PerformClick()
                                Type(g, 0, 1, "G")
                                Ui.Press(g, Keys.Menu, 0, 2, 4)
                                z.Button1.PerformClick()
                            End Sub)
        ' Only G is left, its members written as '@@1@@3@@', the ids of A and C.
        Assert.Equal({"G|@@1@@3@@"}, Ui.Rows("select bancizumingcheng, baohanbanci from bancizu"))
    End Sub

    <Fact>
    Public Sub SaveRefusesBlankCellsAndRepeatedNamesAndRenshuTakesOnlyWholeNumbers()
        Ui.Fresh()
        Ui.Open("Formbanci", Sub(f)
                              Dim b As Formbanci = f, g = b.DataGridView1
                              AddShift(b, "A", "08:00", "16:00")
                              AddShift(b, "A", "16:00", "23:00")
                              ' Two shifts named A are refused as a repeat.
                              b.Button1.PerformClick()
                              ' A name of one space counts as blank.
                              Type(g, 1, 0, " ")
                              b.Button1.PerformClick()
                              Type(g, 0, 5, "2x")
                              g.EndEdit()
                              ' After the refused '2x', the cell holds 1, not the 2 that AddShift
                              ' typed.
                              Assert.Equal(1, g(5, 0).Value)
                          End Sub)
        ' None of the three attempts stores a shift.
        Assert.Empty(Ui.Rows("select name from banci"))
        Assert.Equal({"班次名中有重复项，请检查！", "部分内容没有填全，请检查！", "此处必须为整数数字！"}, Ui.Messages.ToArray())
    End Sub
End Class
