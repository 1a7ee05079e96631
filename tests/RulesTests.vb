''' <summary>
''' Exercises the 排班条件 window (Formrule). Setup builds one of each thing a rule can point at, each
''' with id 1, and can preload rules. OpenRules hands the opened window to a test body, and Rules
''' reads paichutiaojian back in idid order. Tests choose values in the four combo boxes, press
''' Formrule's buttons and compare the stored rows. The tests cover ids stored in place of names,
''' the group flags, removal, reordering, dropping rules whose shift id no longer exists, and
''' refusing a rule with a part missing. Expected rows are written as the seven columns joined by
''' '|'.
''' </summary>
Public Class RulesTests

    ' Person A (1), group 甲组 (1), the date 2024-05-01 with date group 节日 (1), shift 早班 (1) and
    ' shift group 白班组 (1), then the given rules as (renyuan, paizai, banci, banciidid).
    Private Sub Setup(ByVal ParamArray rules As String()())
        Ui.Fresh()
        Ui.Sql("insert into jibenxinxi (name) values (?)", "A")
        Ui.Sql("insert into renyuanzu (name, baohanrenyuan) values (?, ?)", "甲组", "@@1@@")
        Ui.Sql("insert into riqileixing (riqi) values (?)", "2024-05-01 00:00:00")
        Ui.Sql("insert into riqizu (riqizumingcheng, baohanriqi) values (?, ?)", "节日", "@@2024-05-01@@")
        Ui.Sql("insert into banci (name, qishishijian) values (?, ?)", "早班", "08:00")
        Ui.Sql("insert into bancizu (bancizumingcheng, baohanbanci) values (?, ?)", "白班组", "@@1@@")
        For Each r In rules
            ' Every preloaded rule gets person id '@1@' and date id '@2024-05-01@'; only the
            ' names, paizai and shift id vary, so a rule can name a shift id that matches no banci
            ' row.
            Ui.Sql("insert into paichutiaojian (renyuan, paizai, riqi, banci, renyuanidid, riqiidid, banciidid) values (?, ?, ?, ?, ?, ?, ?)",
                r(0), r(1), "2024-05-01", r(2), "@1@", "@2024-05-01@", r(3))
        Next
    End Sub

    ' Opens 排班条件 from the main window and hands the screen to the action.
    Private Sub OpenRules(ByVal action As Action(Of WindowsApplication1.Formrule))
        Ui.Open("Formrule", Sub(f) action(CType(f, WindowsApplication1.Formrule)))
    End Sub

    Private Function Rules() As String()
        Return Ui.Rows("select renyuanidid, paizai, riqiidid, banciidid, xuandingrenyuanzu, xuandingriqizu, xuandingbancizu from paichutiaojian order by idid")
    End Function

    <Fact>
    Public Sub AddedRulesKeepTheIdsTheRosterReads()
        Dim saved As String() = Nothing
        Dim gridRows = 0
        Setup()
        OpenRules(Sub(f)
                      f.ComboBox1.SelectedItem = "A" : f.ComboBox2.SelectedItem = "不排在"
                      f.ComboBox3.SelectedItem = "2024-05-01" : f.ComboBox4.SelectedItem = "早班"
                      f.Button1.PerformClick()
                      ' The three radio buttons switch the choices to groups; they stay checked
                      ' for the third rule too, so both of the last two rules carry True for all
                      ' three flags.
                      f.RadioButton2.Checked = True : f.RadioButton4.Checked = True : f.RadioButton6.Checked = True
                      f.ComboBox1.SelectedItem = "@所有人员@" : f.ComboBox2.SelectedItem = "限排在"
                      f.ComboBox3.SelectedItem = "节日" : f.ComboBox4.SelectedItem = "白班组"
                      f.Button1.PerformClick()
                      f.ComboBox1.SelectedItem = "甲组" : f.ComboBox2.SelectedItem = "优先排在"
                      f.ComboBox3.SelectedItem = "@所有日期@" : f.ComboBox4.SelectedItem = "@所有班次@"
                      f.Button1.PerformClick()
                      ' Three rules give three rows, so the grid has no extra row for new entries.
                      gridRows = f.DataGridView1.Rows.Count
                      f.Button2.PerformClick()
                      saved = Rules()
                      f.Close()
                  End Sub)
        ' Names are stored as ids: A, 节日, 甲组, 早班 and 白班组 each become '@1@', the single date
        ' becomes '@2024-05-01@', and the all-people, all-dates and all-shifts markers are kept as
        ' written.
        Assert.Equal({"@1@|不排在|@2024-05-01@|@1@|False|False|False",
                      "@所有人员@|限排在|@1@|@1@|True|True|True",
                      "@1@|优先排在|@所有日期@|@所有班次@|True|True|True"}, saved)
        ' Read again after the window closes, the table still matches what Button2 saved.
        Assert.Equal(saved, Rules())
        Assert.Equal(3, gridRows)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub DeletedRulesAreGoneAfterClosing()
        Setup({"A", "不排在", "早班", "@1@"}, {"A", "限排在", "早班", "@1@"}, {"A", "优先排在", "早班", "@1@"})
        OpenRules(Sub(f)
                      f.DataGridView1.ClearSelection()
                      f.DataGridView1.Rows(0).Selected = True
                      f.DataGridView1.Rows(2).Selected = True
                      f.Button3.PerformClick()
                      f.Button4.PerformClick()
                  End Sub)
        ' Rows 0 and 2 are removed without Button2, so Button3 and Button4 alone carry the
        ' deletion to the table.
        Assert.Equal({"@1@|限排在|@2024-05-01@|@1@|False|False|False"}, Rules())
    End Sub

    <Fact>
    Public Sub MovedRulesKeepTheirNewOrder()
        Setup({"A", "不排在", "早班", "@1@"}, {"A", "限排在", "早班", "@1@"}, {"A", "优先排在", "早班", "@1@"})
        OpenRules(Sub(f)
                      f.bs.Position = 0
                      f.Button6.PerformClick()
                      f.Button6.PerformClick()
                      f.Button5.PerformClick()
                      f.Button2.PerformClick()
                      f.Close()
                  End Sub)
        ' Starting at the first rule, two presses of Button6 and one of Button5 leave 不排在 one
        ' place lower, behind 限排在.
        Assert.Equal({"限排在", "不排在", "优先排在"}, Rules().Select(Function(r) r.Split("|"c)(1)).ToArray())
    End Sub

    <Fact>
    Public Sub RulesOfDeletedShiftsAreDroppedOnOpening()
        Setup({"A", "限排在", "早班", "@2@"}, {"A", "优先排在", "早班", "@3@"}, {"旧名", "不排在", "旧班", "@1@"}, {"A", "限排在", "早班", "@4@"})
        Dim shown As String() = Nothing
        OpenRules(Sub(f)
                      ' The person and shift columns come from the current tables: the surviving
                      ' rule, stored with 旧名 and 旧班, is shown as 'A 早班'.
                      shown = f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value & " " & r.Cells(3).Value)).ToArray()
                      f.Close()
                  End Sub)
        Assert.Equal({"A 早班"}, shown)
        ' Only the rule with shift id '@1@' is left; '@2@', '@3@' and '@4@' match no banci row,
        ' and opening the window is enough to remove them from the table.
        Assert.Equal({"@1@|不排在|@2024-05-01@|@1@|False|False|False"}, Rules())
    End Sub

    <Fact>
    Public Sub IncompleteRuleIsRefused()
        ' Starts at -1 so that a final 0 shows bs.Count was really read.
        Dim count = -1
        Setup()
        OpenRules(Sub(f)
                      f.ComboBox1.SelectedItem = "A" : f.ComboBox2.SelectedItem = "不排在"
                      f.ComboBox4.SelectedItem = "早班"
                      ' No date is chosen, so Button1 refuses the rule with the message below and
                      ' adds nothing.
                      f.Button1.PerformClick()
                      count = f.bs.Count
                      f.Close()
                  End Sub)
        Assert.Equal(0, count)
        Assert.Equal({"条件组件不完整，请检查！"}, Ui.Messages.ToArray())
        Assert.Empty(Rules())
    End Sub
End Class
