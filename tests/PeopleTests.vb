Imports System.IO

' 人员设置, 人员组 and the registration dialog with 裁减人员, opened as Form1 and the licence check open them.
Public Class PeopleTests

    Private Sub Click(ByVal f As Form, ByVal button As String)
        ' Controls.Find searches nested containers too, and taking element 0 makes a wrong button
        ' name fail with an index error instead of clicking nothing.
        CType(f.Controls.Find(button, True)(0), Button).PerformClick()
    End Sub

    ' Adds a row with the add button and types the name into it.
    Private Sub Add(ByVal f As Form, ByVal name As String)
        Dim grid = CType(f.Controls.Find("DataGridView1", True)(0), DataGridView)
        Click(f, "Button2")
        ' The new row is taken to be the last one. Column 1 holds the name, and column 0 holds the
        ' row number that saving rewrites to 1, 2 and so on, as the first test asserts.
        grid.CurrentCell = grid.Rows(grid.RowCount - 1).Cells(1)
        grid.CurrentCell.Value = name
    End Sub

    ' Selects whole rows and deletes them with the delete button.
    Private Sub Delete(ByVal f As Form, ByVal ParamArray rows() As Integer)
        ' Rows are picked by index in the grid as it stands, so all selections are made before
        ' Button3 deletes them together.
        For Each r In rows
            CType(f.Controls.Find("DataGridView1", True)(0), DataGridView).Rows(r).Selected = True
        Next
        Click(f, "Button3")
    End Sub

    <Fact>
    Public Sub AddedPeopleAreSavedOnTheFirstTrialRun()
        Ui.Fresh()
        Ui.Open("Formry", Sub(f)
                           Add(f, "Zhang")
                           Add(f, "Li")
                           CType(f, Formry).Button1.PerformClick()
                           Assert.Equal({"1", "2"}, CType(f, Formry).DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(0).Value)).ToArray())
                       End Sub)
        ' Saving writes the names in grid order, stores the count 2 in renshu, sets shiyong and
        ' creates paibancis.dll in the system directory, all without a message.
        Assert.Equal({"Zhang", "Li"}, Ui.Rows("select name from jibenxinxi order by idid"))
        Assert.Equal(2, WindowsApplication1.My.MySettings.Default.renshu)
        Assert.True(shiyong)
        Assert.True(File.Exists(Environment.SystemDirectory & "\paibancis.dll"))
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub SelectedPeopleAreDeletedAndSavedOnClose()
        Ui.Fresh()
        Ui.Sql("insert into jibenxinxi (name) values ('A'), ('B'), ('C')")
        ' No save button is pressed, so removing A and C must reach the table when the screen
        ' closes. The confirmation prompt is the only message.
        Ui.Open("Formry", Sub(f) Delete(f, 0, 2))
        Assert.Equal({"B"}, Ui.Rows("select name from jibenxinxi"))
        Assert.Equal({"确定删除选定人员吗？"}, Ui.Messages.ToArray())
    End Sub

    <Fact>
    Public Sub MovedPersonTakesGroupsAndRulesAlong()
        Ui.Fresh()
        Ui.Sql("insert into jibenxinxi (name) values ('A'), ('B')")
        ' Membership lists ids each followed by @@, and a rule names one id between single @
        ' signs. The assertions show that xuandingrenyuanzu 0 means a person and 1 means a group.
        Ui.Sql("insert into renyuanzu (name, baohanrenyuan) values ('G', '@@1@@')")
        Ui.Sql("insert into paichutiaojian (renyuanidid, xuandingrenyuanzu) values ('@1@', 0), ('@1@', 1)")
        Ui.Open("Formry", Sub(f)
                           ' Button6 swaps A and B, and Button1 saves. A now holds idid 2, so the
                           ' group becomes @@2@@ and the person rule follows to @2@. The group
                           ' rule keeps @1@.
                           Click(f, "Button6")
                           Click(f, "Button1")
                       End Sub)
        Assert.Equal({"B", "A"}, Ui.Rows("select name from jibenxinxi order by idid"))
        Assert.Equal({"@@2@@"}, Ui.Rows("select baohanrenyuan from renyuanzu"))
        Assert.Equal({"@2@", "@1@"}, Ui.Rows("select renyuanidid from paichutiaojian order by idid"))
    End Sub

    <Fact>
    Public Sub ImportTakesOneNameALineAndExportWritesThemBack()
        Ui.Fresh()
        Dim names = Path.Combine(Path.GetTempPath(), "people-in.txt"), back = Path.Combine(Path.GetTempPath(), "people-out.txt")
        ' Mixed CRLF and LF endings plus a trailing newline must still give exactly three names,
        ' with no blank one.
        File.WriteAllText(names, "Wang" & vbCrLf & "Zhao" & vbLf & "Qian" & vbLf)
        ' Clearing an old export means the final read sees only what Button8 wrote. File.Delete
        ' does nothing when the file is absent.
        File.Delete(back)
        Ui.Open("Formry", Sub(f)
                           ' Each Ui.ChooseFile is set just before the button that needs a file:
                           ' Button7 imports from names, and Button8 exports to back, ending every
                           ' line with CRLF.
                           Ui.ChooseFile(names)
                           CType(f, Formry).Button7.PerformClick()
                           Ui.ChooseFile(back)
                           CType(f, Formry).Button8.PerformClick()
                       End Sub)
        Assert.Equal({"Wang", "Zhao", "Qian"}, Ui.Rows("select name from jibenxinxi order by idid"))
        Assert.Equal("Wang" & vbCrLf & "Zhao" & vbCrLf & "Qian" & vbCrLf, File.ReadAllText(back))
    End Sub

    <Fact>
    Public Sub TicksAreSavedAsGroupMembers()
        Ui.Fresh()
        Ui.Sql("insert into jibenxinxi (name) values ('A'), ('B'), ('C')")
        Ui.Open("Formrenyuanzu", Sub(f)
                                  Dim zu = CType(f, Formrenyuanzu), grid = zu.DataGridView1
                                  Add(f, "G1")
                                  Add(f, "G2")
                                  ' The key presses in row 0 leave G1 with only the first person
                                  ' ticked, which is saved as @@1@@.
                                  Ui.Press(grid, Windows.Forms.Keys.Menu, 0, 2, 3, 4)
                                  Ui.Press(grid, Windows.Forms.Keys.Space, 0, 3, 4)
                                  ' Row 0 is copied, and row 1 is pasted over after select-all and
                                  ' select-none, so row 1 gets the same ticks. Inverting then
                                  ' ticks people 2 and 3, giving @@2@@3@@.
                                  grid.CurrentCell = grid.Rows(0).Cells(1)
                                  zu.复制行ToolStripMenuItem.PerformClick()
                                  grid.CurrentCell = grid.Rows(1).Cells(1)
                                  zu.全选ToolStripMenuItem.PerformClick()
                                  zu.全不选ToolStripMenuItem.PerformClick()
                                  zu.粘贴行ToolStripMenuItem.PerformClick()
                                  zu.反选ToolStripMenuItem.PerformClick()
                                  zu.Button1.PerformClick()
                              End Sub)
        Assert.Equal({"G1 @@1@@", "G2 @@2@@3@@"}, Ui.Rows("select name || ' ' || baohanrenyuan from renyuanzu order by idid"))
    End Sub

    <Fact>
    Public Sub DeletedGroupsGoAndMovedGroupsTakeTheirRulesAlong()
        Ui.Fresh()
        Ui.Sql("insert into jibenxinxi (name) values ('A')")
        Ui.Sql("insert into renyuanzu (name, baohanrenyuan) values ('G1', '@@'), ('G2', '@@1@@'), ('G3', '@@'), ('G4', '@@')")
        Ui.Sql("insert into paichutiaojian (renyuanidid, xuandingrenyuanzu) values ('@4@', 1), ('@2@', 0)")
        Ui.Open("Formrenyuanzu", Sub(f)
                                  Dim zu = CType(f, Formrenyuanzu)
                                  ' Rows 0 and 2 are G1 and G3. G2 and G4 remain, and Button5 on
                                  ' the second row puts G4 above G2.
                                  Delete(f, 0, 2)
                                  zu.DataGridView1.CurrentCell = zu.DataGridView1.Rows(1).Cells(1)
                                  zu.Button5.PerformClick()
                                  zu.Button1.PerformClick()
                              End Sub)
        ' The kept groups are not renumbered, and the move swaps their idids: G4 takes 2 and G2
        ' takes 4. The group rule @4@ follows G4 to @2@, while the person rule @2@ is untouched.
        Assert.Equal({"2 G4 @@", "4 G2 @@1@@"}, Ui.Rows("select idid || ' ' || name || ' ' || baohanrenyuan from renyuanzu order by idid"))
        Assert.Equal({"@2@", "@2@"}, Ui.Rows("select renyuanidid from paichutiaojian order by idid"))
    End Sub

    <Fact>
    Public Sub RegistrationKeepsTheKeyAndTheNextStartStillRefusesAWrongOne()
        Ui.Fresh()
        ' With this paibansor, opening Formry brings up Formzhuce. Its TextBox1 must show the
        ' non-empty macode, and Button1 saves the key typed into TextBox2.
        WindowsApplication1.My.MySettings.Default.paibansor = "sorry"
        Ui.WhenShown("Formzhuce", Sub(f)
                                            Dim zc = CType(f, Formzhuce)
                                            Assert.Equal(macode, zc.TextBox1.Text)
                                            Assert.NotEmpty(macode)
                                            zc.TextBox2.Text = "ABCD1234"
                                            zc.Button1.PerformClick()
                                        End Sub)
        ' The key does not take effect in this run: the menu strip stays disabled, and the only
        ' message asks for a restart.
        Ui.Open("Formry", Sub(f) Assert.False(Ui.Forms.Form1.MenuStrip1.Enabled))
        Assert.Equal({"注册码已保存，重启软件后生效。"}, Ui.Messages.ToArray())

        Ui.Run(Sub() Ui.Forms.Form1.Close())
        ' Reload rereads the stored settings, which shows the key was persisted and not only kept
        ' in memory.
        WindowsApplication1.My.MySettings.Default.Reload()
        Assert.Equal("ABCD1234", WindowsApplication1.My.MySettings.Default.paibanpai)
        Dim shown = False
        ' On the next start the stored key is still refused, so Formzhuce appears again. After it
        ' closes, shiyong is true.
        Ui.WhenShown("Formzhuce", Sub(f)
                                     shown = True
                                     f.Close()
                                 End Sub)
        Ui.Open("Formry", Sub(f) Assert.True(shiyong))
        Assert.True(shown)
    End Sub

    <Fact>
    Public Sub TrimmingFromTheRegistrationDialogSavesTheShorterList()
        Ui.Fresh()
        Ui.Sql("insert into jibenxinxi (name) values ('A'), ('B'), ('C')")
        WindowsApplication1.My.MySettings.Default.paibansor = "sorry"
        Ui.WhenShown("Formzhuce", Sub(f)
                                     ' Button2 leads to Formry_zhuce, where A and C are deleted, D
                                     ' is added, and Button1 then Button4 finish the trim.
                                     CType(f, Formzhuce).Button2.PerformClick()
                                     f.Close()
                                 End Sub)
        Ui.WhenShown("Formry_zhuce", Sub(f)
                                               Delete(f, 0, 2)
                                               Add(f, "D")
                                               Click(f, "Button1")
                                               Click(f, "Button4")
                                           End Sub)
        ' Formry is opened only so that its start-up check shows the registration dialog. The
        ' handlers above do the work.
        Ui.Open("Formry", Sub(f) Return)
        Assert.Equal({"B", "D"}, Ui.Rows("select name from jibenxinxi order by idid"))
        Assert.Equal(2, WindowsApplication1.My.MySettings.Default.renshu)
        Assert.Equal({"确定删除选定人员吗？", "裁减成功，请重启软件正常使用。"}, Ui.Messages.ToArray())
    End Sub

    <Theory>
    <InlineData("Formry", "", "人员姓名没有填全，请检查！")>
    <InlineData("Formry", "A-B", "人员姓名不能包含内部字符，请修改！")>
    <InlineData("Formry", "Zhang", "姓名中有重复项，请检查！")>
    <InlineData("Formry_zhuce", "", "人员姓名没有填全，请检查！")>
    <InlineData("Formry_zhuce", "1A", "人员姓名不能以数字开头，请修改！")>
    <InlineData("Formry_zhuce", "A#B", "人员姓名不能包含内部字符，请修改！")>
    <InlineData("Formry_zhuce", "Zhang", "姓名中有重复项，请检查！")>
    Public Sub SavingPeopleRefusesBadNames(ByVal screen As String, ByVal name As String, ByVal message As String)
        Ui.Fresh()
        Ui.Sql("insert into jibenxinxi (name) values ('Zhang')")
        Ui.Open(screen, Sub(f)
                         ' Each case adds one row next to the stored Zhang. A refused save must
                         ' leave Zhang alone in the table while the screen is still open.
                         Add(f, name)
                         Click(f, "Button1")
                         Assert.Equal({"Zhang"}, Ui.Rows("select name from jibenxinxi"))
                     End Sub)
        ' Exactly one message comes per case. The leading-digit rule is exercised only on
        ' Formry_zhuce, and the inner-character cases use - and #.
        Assert.Equal({message}, Ui.Messages.ToArray())
    End Sub

    <Theory>
    <InlineData("", "人员组名称没有填全，请检查！")>
    <InlineData("G1", "组名中有重复项，请检查！")>
    Public Sub SavingGroupsRefusesBadNamesAndKeepsTheRules(ByVal name As String, ByVal message As String)
        Ui.Fresh()
        Ui.Sql("insert into renyuanzu (name, baohanrenyuan) values ('G1', '@@'), ('G2', '@@')")
        Ui.Sql("insert into paichutiaojian (renyuanidid, xuandingrenyuanzu) values ('@1@', 1)")
        Ui.Open("Formrenyuanzu", Sub(f)
                                  Dim zu = CType(f, Formrenyuanzu)
                                  zu.DataGridView1.CurrentCell = zu.DataGridView1.Rows(0).Cells(1)
                                  ' Button6 acts on the first row before that row is renamed to
                                  ' the bad value, so the refused save also carries unsaved
                                  ' reordering.
                                  zu.Button6.PerformClick()
                                  zu.DataGridView1.CurrentCell = zu.DataGridView1.Rows(0).Cells(1)
                                  zu.DataGridView1.CurrentCell.Value = name
                                  zu.Button1.PerformClick()
                                  ' A new group not yet saved keeps moving off.
                                  zu.Button2.PerformClick()
                                  zu.Button1.PerformClick()
                                  Assert.False(zu.Button5.Enabled)
                              End Sub)
        Assert.Equal({message, "人员组名称没有填全，请检查！"}, Ui.Messages.ToArray())
        ' Both refused saves leave the group names and order as stored, and the group rule @1@ is
        ' unchanged.
        Assert.Equal({"G1", "G2"}, Ui.Rows("select name from renyuanzu order by idid"))
        Assert.Equal({"@1@"}, Ui.Rows("select renyuanidid from paichutiaojian"))
    End Sub
End Class
