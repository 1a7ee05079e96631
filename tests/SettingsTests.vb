''' <summary>
''' Drives the settings window (Formsettings) and the date-group window (Formriqizu) through their
''' controls, then checks what reached riqileixing, riqizu, banci and My.Settings. Saving settings
''' writes one riqileixing row per day of the chosen period and keeps each field in My.Settings,
''' which a second opening shows again. A period ending before its start is refused and leaves both
''' the dates and the settings untouched. The settings grid already shows a tick made in
''' Formjiangebanci once that window saves. A date group is stored as one '@@'-joined text of its
''' ticked dates, and blank or repeated group names block the save.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub KeptPeriodAndSettingsAreWrittenAndShownAgain()
        Ui.Fresh()
        Ui.Open("Formsettings", Sub(f)
                 Dim s = CType(f, Formsettings)
                 s.DateTimePicker1.Value = #3/30/2010#
                 s.DateTimePicker2.Value = #4/2/2010#
                 s.ComboBox1.Text = "仅日期"
                 s.ComboBox2.Text = "人员"
                 s.ComboBox3.Text = "定制"
                 s.TextBox1.Text = "21034"
                 s.ComboBox4.Text = "是"
                 s.TextBox2.Text = "abc"
                 s.Button1.PerformClick()
                 ' After a successful save, the window is closed.
                 Assert.True(s.IsDisposed)
             End Sub)
        Dim riqi = Ui.Query("select riqi from riqileixing order by idid").Rows.Cast(Of DataRow).Select(Function(r) CDate(r(0)).ToString("yyyy-MM-dd"))
        ' Both ends are included: 30 March to 2 April gives four days.
        Assert.Equal({"2010-03-30", "2010-03-31", "2010-04-01", "2010-04-02"}, riqi.ToArray())
        Dim kept = WindowsApplication1.My.MySettings.Default
        ' Reload rereads the stored values in place of the in-memory ones, so these checks see
        ' what was saved.
        kept.Reload()
        ' ComboBox4's '是' is kept as suiji '1' and shown as '是' again below; the other fields are
        ' kept as entered.
        Assert.Equal({"2010-03-30", "2010-04-02", "仅日期", "人员", "定制", "21034", "1", "abc"},
                     {kept.startdate.ToString("yyyy-MM-dd"), kept.enddate.ToString("yyyy-MM-dd"), kept.riqigeshi, kept.zongzuobiao, kept.paiban_point, kept.dingzhi, kept.suiji, kept.password})
        Ui.Open("Formsettings", Sub(f)
                 Dim s = CType(f, Formsettings)
                 Assert.Equal({"2010-03-30", "2010-04-02", "仅日期", "人员", "定制", "21034", "是", "abc"},
                              {s.DateTimePicker1.Value.ToString("yyyy-MM-dd"), s.DateTimePicker2.Value.ToString("yyyy-MM-dd"), s.ComboBox1.Text, s.ComboBox2.Text, s.ComboBox3.Text, s.TextBox1.Text, s.ComboBox4.Text, s.TextBox2.Text})
             End Sub)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub PeriodEndingBeforeItsStartIsRefused()
        Ui.Fresh()
        Ui.Open("Formsettings", Sub(f)
                 Dim s = CType(f, Formsettings)
                 s.DateTimePicker1.Value = #4/2/2010#
                 s.DateTimePicker2.Value = #3/30/2010#
                 s.Button1.PerformClick()
                 ' After the refusal, the window stays open.
                 Assert.False(s.IsDisposed)
             End Sub)
        Assert.Equal({"结束日期不能早于开始日期，请检查！"}, Ui.Messages.ToArray())
        Assert.Equal(0, Ui.Query("select * from riqileixing").Rows.Count)
        WindowsApplication1.My.MySettings.Default.Reload()
        ' The kept start date is still 2009-09-08, so the refused one was not stored.
        Assert.Equal(#9/8/2009#, WindowsApplication1.My.MySettings.Default.startdate)
    End Sub

    <Fact>
    Public Sub ShiftTickedIn指定班次IsShownInSettings()
        Ui.Fresh()
        Ui.Sql("insert into banci (name) values ('A'), ('B')")
        Ui.Open("Formsettings", Sub(f)
                 Dim s = CType(f, Formsettings)
                 Dim shown As Boolean() = Nothing
                 Ui.WhenShown("Formjiangebanci",
                              Sub(g)
                                  Dim j = CType(g, Formjiangebanci)
                                  ' Position 1 is shift B, the second row inserted.
                                  j.BanciBindingSource.Position = 1
                                  CType(j.BanciBindingSource.Current, DataRowView)("jiange") = True
                                  j.BanciBindingSource.EndEdit()
                                  j.Button1.PerformClick()
                                  ' This is read after Button1 and before Button2, so the settings
                                  ' grid already carries B's tick while Formjiangebanci is still
                                  ' open.
                                  shown = s.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CBool(r.Cells(1).Value)).ToArray()
                                  j.Button2.PerformClick()
                              End Sub)
                 ' The handler above is registered before Button3 is pressed.
                 s.Button3.PerformClick()
                 Assert.Equal({False, True}, shown)
             End Sub)
        ' The count comes back as a Long, hence 1L; jiange 1 on B is the tick saved.
        Assert.Equal(1L, Ui.Query("select count(*) from banci where name = 'B' and jiange = 1").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub DateGroupKeepsItsTickedDates()
        Ui.Fresh()
        Ui.Sql("insert into riqileixing (riqi) values ('2010-03-30 00:00:00'), ('2010-03-31 00:00:00'), ('2010-04-01 00:00:00')")
        Ui.Open("Formriqizu", Sub(f)
                 Dim r = CType(f, Formriqizu)
                 r.Button2.PerformClick()
                 ' The new group is named through the binding source's current row, not through
                 ' the grid.
                 CType(r.zubs.Current, DataRowView)("riqizumingcheng") = "周末"
                 r.DataGridView1.Rows(0).Cells("2010-03-30").Value = True
                 r.DataGridView1.Rows(0).Cells("2010-04-01").Value = True
                 r.Button1.PerformClick()
                 ' The date columns start at index 2 and hold the three dates in order, with
                 ' 2010-03-31 unticked.
                 Assert.Equal({True, False, True}, {2, 3, 4}.Select(Function(c) CBool(r.DataGridView1.Rows(0).Cells(c).Value)).ToArray())
             End Sub)
        Dim zu = Ui.Query("select riqizumingcheng, baohanriqi from riqizu").Rows
        Assert.Equal(1, zu.Count)
        ' The ticked dates are joined in column order between '@@' marks, and the unticked
        ' 2010-03-31 is left out.
        Assert.Equal({"周末", "@@2010-03-30@@2010-04-01@@"}, {zu(0)(0), zu(0)(1)})
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub DateGroupsWithBlankOrRepeatedNamesAreNotSaved()
        Ui.Fresh()
        Ui.Open("Formriqizu", Sub(f)
                 Dim r = CType(f, Formriqizu)
                 r.Button2.PerformClick()
                 r.Button1.PerformClick()
                 CType(r.zubs.Current, DataRowView)("riqizumingcheng") = "A"
                 r.Button2.PerformClick()
                 CType(r.zubs.Current, DataRowView)("riqizumingcheng") = "A"
                 r.Button1.PerformClick()
             End Sub)
        Assert.Equal({"日期组名称没有填全，请检查！", "组名中有重复项，请检查！"}, Ui.Messages.ToArray())
        ' Neither refused save stores a row, not even the first group named 'A'.
        Assert.Equal(0, Ui.Query("select * from riqizu").Rows.Count)
    End Sub
End Class
