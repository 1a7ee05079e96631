' Builds a complete duty roster in one long pass over the Jet database behind the form. It first
' expands every date, shift and person into candidate rows of zhibandibiao. It then applies each
' exclusion rule by rewriting generated SELECT text into multi-table UPDATE statements that change
' the shifouzhiban status code. Next it empties and rebuilds the report, lxbs, lxts and lxbsmap
' tables with one column per shift or shift map, compacting the file after the column drops.
' Finally, for each date and shift, it ranks eligible people with a generated ORDER BY, marks the
' top rows as assigned and advances per-person counters in jibenxinxi, which the next shift's
' query reads back. The binding sources bsrenyuan, bsbanci, bsriqi, bsmap and bstiaojian must
' already be loaded, because every loop walks them by position.
Partial Public Class Formpaiban

    ''' <summary>
    ''' Runs the whole roster job. The status codes used in zhibandibiao.shifouzhiban are '2' for a
    ''' candidate, '0' for excluded, '4' as a temporary mark inside a 限排在 rule, and '1' for
    ''' assigned. The connection con is opened and closed around each individual command and is left
    ''' closed in between. The database file is compacted and replaced twice while the method runs.
    ''' </summary>
    Private Sub sum()

        ' Nothing is generated without at least one person and one shift. An empty date list is
        ' not checked here: the helper tables are still rebuilt, but no one is assigned.
        If bsrenyuan.Count = 0 Or bsbanci.Count = 0 Then
            Exit Sub
        End If

        ProgressBar1.Visible = True

        Del1.DeleteQuery()

        Dim p12, margin, margin1, margin2 As String
        Dim abmaxzz As Integer
        Dim abminzz As Integer
        Dim dataadapter3 As System.Data.OleDb.OleDbDataAdapter
        Dim danshuangshibina As Integer
        Dim pd As Integer
        Dim bsnew As BindingSource
        Dim bs9 As BindingSource
        Dim nncom As System.Data.OleDb.OleDbCommand
        Dim cmdbuilder As System.Data.OleDb.OleDbCommandBuilder
        Dim colname As String
        Dim setlist As String
        Dim mypaichu As paibanDataSet.paichutiaojianRow
        Dim dapaiforxcelreport As System.Data.OleDb.OleDbDataAdapter
        Dim mydtnew As System.Data.DataSet
        Dim mydtnew1 As System.Data.DataSet
        Dim zhongzhizhi As Date
        Dim mydataview As System.Data.DataRowView
        Dim mymxb As paibanDataSet.riqileixingRow
        Dim myview1 As System.Data.DataRowView
        Dim myview2 As System.Data.DataRowView
        Dim myview3 As System.Data.DataRowView
        Dim myview4 As System.Data.DataRowView
        Dim mymybanci As paibanDataSet.banciRow
        Dim i2 As Integer
        Dim zuizaokaishi As Single
        Dim mybancirenshu As Integer
        Dim mapename As String
        Dim myje As JRO.JetEngine
        Dim shengyurenshu As Integer
        Dim lxxxzhi As Integer
        Dim lxzbzhi As Integer
        Dim lxzbminzhi As Integer
        Dim ii As Integer
        Dim izzone As Boolean

        ' Person ids are copied into an array once, so the nested date and shift loops below can
        ' read them without moving bsrenyuan's position. The array has exactly bsrenyuan.Count
        ' slots, indexed 0 to Count - 1.
        Dim renyuanids(bsrenyuan.Count - 1) As Long
        bsrenyuan.MoveFirst()

        Dim myText As String
        Dim selectfrom As String
        Dim mytext2 As String
        Dim condition1 As String
        Dim condition2 As String
        Dim condition3 As String
        Dim factor1 As String
        Dim factor2 As String
        Dim factor3 As String
        Dim zbcscstr As String
        Dim p11 As String
        Dim tmapname As String
        Dim zzlxbb As String
        Dim myText1 As String
        Dim ts As TimeSpan
        Dim ts1 As TimeSpan
        Dim dizhishijian As Single
        Dim bshour As Single
        Dim chaji As TimeSpan
        Dim end6 As TimeSpan
        Dim mainbsbanci As Integer
        Dim domaybackoneday As Boolean

        For vd1 = 1 To bsrenyuan.Count
            mydataview = bsrenyuan.Current

            renyuanids(vd1 - 1) = mydataview.Row.Item("idid")

            bsrenyuan.MoveNext()

        Next


        ' chaji is exactly one day (24 hours) and is added to a date to find the end date of a
        ' shift that finishes on the next day. end6 starts at one minute, but it is overwritten
        ' for every shift before it is read.
        chaji = CDate("1973-03-04") - CDate("1973-03-03")
        end6 = CDate("1973-03-04 00:01:00") - CDate("1973-03-04 00:00:00")


        ' Step 1 builds the cross product of dates, shifts and people. A shift whose fenbu is
        ' @所有日期@ gets rows on every date; any other shift gets rows only on dates listed in its
        ' date group. Example: 30 dates, 3 shifts that apply everywhere and 10 people give 900
        ' rows.
        bsriqi.MoveFirst()
        For rq = 1 To bsriqi.Count
            mydataview = bsriqi.Current
            mymxb = mydataview.Row

            bsbanci.MoveFirst()
            For bc = 1 To bsbanci.Count
                mydataview = bsbanci.Current
                mymybanci = mydataview.Row

                bsriqizu.MoveFirst()
                Try
                    ' The date group is looked up by the id stored in the shift's biaoti field.
                    ' Exceptions from the lookup are swallowed, so shifts that apply to all dates,
                    ' which never read the group, carry on unaffected.
                    bsriqizu.Position = bsriqizu.Find("idid", mymybanci.biaoti)
                    mydataview = bsriqizu.Current
                Catch ex As Exception

                End Try

                If mymybanci.fenbu = "@所有日期@" Then
                    For ry = 1 To bsrenyuan.Count
                        ' Both string arguments are '2'. The later candidate queries filter on
                        ' shifouzhiban = '2', so every generated row starts as a candidate.
                        PaibanDataSet.zhibandibiao.AddzhibandibiaoRow(mymxb.riqi, mymybanci.idid, CInt(renyuanids(ry - 1)), "2", "2")
                        Application.DoEvents()
                    Next
                Else
                    ' baohanriqi is searched as plain text for the ISO form of the date. A date
                    ' therefore matches whenever its yyyy-MM-dd text appears anywhere in the
                    ' group's list.
                    If mydataview.Row.Item("baohanriqi").Contains(Format(mymxb.riqi, "yyyy-MM-dd")) Then
                        bsrenyuan.MoveFirst()
                        For ry = 1 To bsrenyuan.Count
                            PaibanDataSet.zhibandibiao.AddzhibandibiaoRow(mymxb.riqi, mymybanci.idid, CInt(renyuanids(ry - 1)), "2", "2")
                            Application.DoEvents()
                        Next
                    End If
                End If

                bsbanci.MoveNext()
            Next

            bsriqi.MoveNext()
        Next

        ' The new rows are written to the database and then reloaded. Everything after this point
        ' works through SQL on the file rather than on the in-memory table.
        bs.EndEdit()
        ZhibandibiaoTableAdapter.Update(PaibanDataSet.zhibandibiao)
        ZhibandibiaoTableAdapter.Fill(PaibanDataSet.zhibandibiao)

        '开始排除

        bstiaojian.MoveFirst()


        ' Step 2 applies each exclusion rule in bstiaojian. A rule names a person or person group,
        ' a date or date group, and a shift or shift group; any of these may be the all-values
        ' marker. Its paizai value decides what happens to the matching rows.
        For sd = 1 To bstiaojian.Count


            mydataview = bstiaojian.Current

            mypaichu = mydataview.Row


            ' The eight If blocks test the same three conditions in every combination: is the
            ' person side a group, is the date side a group, is the shift side a group. Exactly
            ' one block therefore fills selectfrom, mytext2, condition1-3 and factor1-3 for each
            ' rule. A side counts as a group only when it is not the all-values marker and its
            ' xuanding flag is True. This block covers a single person or all people, a date group
            ' and a shift group.
            If (mypaichu.renyuan = "@所有人员@" Or mypaichu.xuandingrenyuanzu = False) And Not (mypaichu.riqi = "@所有日期@" Or mypaichu.xuandingriqizu = False) And Not (mypaichu.banci = "@所有班次@" Or mypaichu.xuandingbancizu = False) Then


                ' The group tables are joined without a join condition. condition2 and condition3
                ' then keep only rows whose shift or date appears in a group, and factor2/factor3
                ' keep only the chosen group row.
                selectfrom = "select * from zhibandibiao,jibenxinxi,riqileixing,riqizu,banci,bancizu"
                mytext2 = "   where zhibandibiao.xingmingidid = jibenxinxi.idid and zhibandibiao.banciidid = banci.idid and zhibandibiao.riqi = riqileixing.riqi "


                condition1 = "   1 = 1  "

                ' Group member lists are stored as text with each member wrapped in @ signs.
                ' Searching for '@' & id & '@' therefore avoids partial hits: id 1 is found in
                ' '@1@@12@' but not in '@12@' alone.
                condition2 = "   instr(bancizu.baohanbanci ,'@' &  banci.idid & '@')"
                condition3 = "   instr(riqizu.baohanriqi ,'@' &  format(riqileixing.riqi,'yyyy-MM-dd') & '@')"


                If mypaichu.renyuanidid = "@所有人员@" Then

                    factor1 = "   1 = 1  "

                Else


                    ' Stored ids keep their @ wrapping, and Replace strips it to leave the bare
                    ' number for the SQL comparison. For example, '@15@' becomes 15.
                    factor1 = "   jibenxinxi.idid = " + mypaichu.renyuanidid.Replace("@", "")
                End If

                factor2 = "   riqizu.idid = " + mypaichu.riqiidid.Replace("@", "")



                factor3 = "   bancizu.idid = " + mypaichu.banciidid.Replace("@", "")


            End If


            ' This block covers a person group, a date group and a shift group. renyuanzu is
            ' joined as well, and condition1 limits people to members of the chosen group.
            If Not (mypaichu.renyuan = "@所有人员@" Or mypaichu.xuandingrenyuanzu = False) And Not (mypaichu.riqi = "@所有日期@" Or mypaichu.xuandingriqizu = False) And Not (mypaichu.banci = "@所有班次@" Or mypaichu.xuandingbancizu = False) Then


                selectfrom = "select * from zhibandibiao,jibenxinxi,renyuanzu,riqileixing,riqizu,banci,bancizu"
                mytext2 = "   where zhibandibiao.xingmingidid = jibenxinxi.idid and zhibandibiao.banciidid = banci.idid and zhibandibiao.riqi = riqileixing.riqi "

                condition1 = "   instr(renyuanzu.baohanrenyuan , '@' & jibenxinxi.idid & '@')"


                condition2 = "   instr(bancizu.baohanbanci ,'@' &  banci.idid & '@')"


                condition3 = "   instr(riqizu.baohanriqi ,'@' &  format(riqileixing.riqi,'yyyy-MM-dd') & '@')"


                factor1 = "   renyuanzu.idid = " + mypaichu.renyuanidid.Replace("@", "")

                factor2 = "   riqizu.idid = " + mypaichu.riqiidid.Replace("@", "")


                factor3 = "   bancizu.idid = " + mypaichu.banciidid.Replace("@", "")


            End If


            ' This block covers a single person or all people, a single date or all dates, and a
            ' shift group. Without a date group, the date condition is carried by factor2 alone.
            If (mypaichu.renyuan = "@所有人员@" Or mypaichu.xuandingrenyuanzu = False) And (mypaichu.riqi = "@所有日期@" Or mypaichu.xuandingriqizu = False) And Not (mypaichu.banci = "@所有班次@" Or mypaichu.xuandingbancizu = False) Then

                selectfrom = "select * from zhibandibiao,jibenxinxi,riqileixing,banci,bancizu"

                mytext2 = "   where zhibandibiao.xingmingidid = jibenxinxi.idid and zhibandibiao.banciidid = banci.idid and zhibandibiao.riqi = riqileixing.riqi "

                condition1 = " 1 = 1 "

                condition2 = "   instr(bancizu.baohanbanci ,'@' &  banci.idid & '@')"


                condition3 = " 1 = 1 "


                If mypaichu.renyuanidid = "@所有人员@" Then

                    factor1 = "   1 = 1  "

                Else

                    factor1 = "   jibenxinxi.idid = " + mypaichu.renyuanidid.Replace("@", "")

                End If

                If mypaichu.riqi = "@所有日期@" Then
                    factor2 = " 1 = 1 "
                Else

                    ' The rule's date text is compared directly as a Jet #date# literal. For the
                    ' all-dates marker, factor2 is 1 = 1 instead.
                    factor2 = "   riqileixing.riqi = #" + mypaichu.riqi + "#  "
                End If

                factor3 = "   bancizu.idid = " + mypaichu.banciidid.Replace("@", "")


            End If


            ' This block covers a person group, a single date or all dates, and a shift group.
            If Not (mypaichu.renyuan = "@所有人员@" Or mypaichu.xuandingrenyuanzu = False) And (mypaichu.riqi = "@所有日期@" Or mypaichu.xuandingriqizu = False) And Not (mypaichu.banci = "@所有班次@" Or mypaichu.xuandingbancizu = False) Then

                selectfrom = "select * from zhibandibiao,jibenxinxi,renyuanzu,riqileixing,banci,bancizu"

                mytext2 = "   where zhibandibiao.xingmingidid = jibenxinxi.idid and zhibandibiao.banciidid = banci.idid and zhibandibiao.riqi = riqileixing.riqi "

                condition1 = "   instr(renyuanzu.baohanrenyuan , '@' & jibenxinxi.idid & '@')"


                condition2 = "   instr(bancizu.baohanbanci ,'@' &  banci.idid & '@')"

                condition3 = " 1 = 1 "

                factor1 = "   renyuanzu.idid = " + mypaichu.renyuanidid.Replace("@", "")

                If mypaichu.riqi = "@所有日期@" Then
                    factor2 = " 1 = 1 "
                Else
                    factor2 = "   riqileixing.riqi = #" + mypaichu.riqi + "#  "
                End If

                factor3 = "   bancizu.idid = " + mypaichu.banciidid.Replace("@", "")


            End If


            ' This block covers a single person or all people, a date group, and a single shift or
            ' all shifts. With no shift group, bancizu is left out of the join and factor3
            ' compares banci.idid directly.
            If (mypaichu.renyuan = "@所有人员@" Or mypaichu.xuandingrenyuanzu = False) And Not (mypaichu.riqi = "@所有日期@" Or mypaichu.xuandingriqizu = False) And (mypaichu.banci = "@所有班次@" Or mypaichu.xuandingbancizu = False) Then


                selectfrom = "select * from zhibandibiao,jibenxinxi,riqileixing,riqizu,banci"
                mytext2 = "   where zhibandibiao.xingmingidid = jibenxinxi.idid and zhibandibiao.banciidid = banci.idid and zhibandibiao.riqi = riqileixing.riqi "


                condition1 = " 1 = 1 "

                condition2 = " 1 = 1 "

                condition3 = "   instr(riqizu.baohanriqi ,'@' &  format(riqileixing.riqi,'yyyy-MM-dd') & '@')"


                If mypaichu.renyuanidid = "@所有人员@" Then

                    factor1 = "   1 = 1  "

                Else
                    factor1 = "   jibenxinxi.idid = " + mypaichu.renyuanidid.Replace("@", "")
                End If


                factor2 = "   riqizu.idid = " + mypaichu.riqiidid.Replace("@", "")

                If mypaichu.banci = "@所有班次@" Then
                    factor3 = " 1 = 1 "

                Else
                    factor3 = "   banci.idid = " + mypaichu.banciidid.Replace("@", "")
                End If


            End If


            ' This block covers a person group, a date group, and a single shift or all shifts.
            If Not (mypaichu.renyuan = "@所有人员@" Or mypaichu.xuandingrenyuanzu = False) And Not (mypaichu.riqi = "@所有日期@" Or mypaichu.xuandingriqizu = False) And (mypaichu.banci = "@所有班次@" Or mypaichu.xuandingbancizu = False) Then


                selectfrom = "select * from zhibandibiao,jibenxinxi,renyuanzu,riqileixing,riqizu,banci"
                mytext2 = "   where zhibandibiao.xingmingidid = jibenxinxi.idid and zhibandibiao.banciidid = banci.idid and zhibandibiao.riqi = riqileixing.riqi "


                condition1 = "   instr(renyuanzu.baohanrenyuan , '@' & jibenxinxi.idid & '@')"


                condition2 = " 1 = 1 "

                condition3 = "   instr(riqizu.baohanriqi ,'@' &  format(riqileixing.riqi,'yyyy-MM-dd') & '@')"


                factor1 = "   renyuanzu.idid= " + mypaichu.renyuanidid.Replace("@", "")


                factor2 = "   riqizu.idid = " + mypaichu.riqiidid.Replace("@", "")


                If mypaichu.banci = "@所有班次@" Then
                    factor3 = " 1 = 1 "

                Else
                    factor3 = "   banci.idid = " + mypaichu.banciidid.Replace("@", "")
                End If

            End If


            ' No side is a group, so only the base tables are joined. Each factor is either a
            ' direct comparison or 1 = 1.
            If (mypaichu.renyuan = "@所有人员@" Or mypaichu.xuandingrenyuanzu = False) And (mypaichu.riqi = "@所有日期@" Or mypaichu.xuandingriqizu = False) And (mypaichu.banci = "@所有班次@" Or mypaichu.xuandingbancizu = False) Then
                selectfrom = "select * from zhibandibiao,jibenxinxi,riqileixing,banci"
                mytext2 = "   where zhibandibiao.xingmingidid = jibenxinxi.idid and zhibandibiao.banciidid = banci.idid and zhibandibiao.riqi = riqileixing.riqi "

                condition1 = " 1 = 1 "
                condition2 = " 1 = 1 "
                condition3 = " 1 = 1 "


                If mypaichu.renyuanidid = "@所有人员@" Then

                    factor1 = "   1 = 1  "

                Else

                    factor1 = "   jibenxinxi.idid = " + mypaichu.renyuanidid.Replace("@", "")


                End If

                If mypaichu.riqi = "@所有日期@" Then
                    factor2 = " 1 = 1 "
                Else
                    factor2 = "   riqileixing.riqi = #" + mypaichu.riqi + "#  "
                End If


                If mypaichu.banci = "@所有班次@" Then
                    factor3 = " 1 = 1 "

                Else
                    factor3 = "   banci.idid = " + mypaichu.banciidid.Replace("@", "")
                End If

            End If

            ' This block covers a person group with a single date or all dates and a single shift
            ' or all shifts.
            If Not (mypaichu.renyuan = "@所有人员@" Or mypaichu.xuandingrenyuanzu = False) And (mypaichu.riqi = "@所有日期@" Or mypaichu.xuandingriqizu = False) And (mypaichu.banci = "@所有班次@" Or mypaichu.xuandingbancizu = False) Then
                selectfrom = "select * from zhibandibiao,jibenxinxi,renyuanzu,riqileixing,banci"
                mytext2 = "   where zhibandibiao.xingmingidid = jibenxinxi.idid and zhibandibiao.banciidid = banci.idid and zhibandibiao.riqi = riqileixing.riqi "

                condition1 = "   instr(renyuanzu.baohanrenyuan , '@' & jibenxinxi.idid & '@')"
                condition2 = " 1 = 1 "
                condition3 = " 1 = 1 "

                factor1 = "   renyuanzu.idid = " + mypaichu.renyuanidid.Replace("@", "")

                If mypaichu.riqi = "@所有日期@" Then
                    factor2 = " 1 = 1 "
                Else
                    factor2 = "   riqileixing.riqi = #" + mypaichu.riqi + "#  "
                End If

                If mypaichu.banci = "@所有班次@" Then
                    factor3 = " 1 = 1 "

                Else
                    factor3 = "   banci.idid = " + mypaichu.banciidid.Replace("@", "")
                End If

            End If


            '修改条件，让他更新到数据库吧。
            myText = selectfrom + mytext2 + "  and   " + condition1 + "  and   " + condition2 + "  and   " + condition3 + "  and   " + factor1 + "  and   " + factor2 + "  and   " + factor3
            ' The parts are joined with AND. Parts that do not apply are 1 = 1, so the clause
            ' stays well formed for every rule. The SELECT is never filled here; it only serves as
            ' the template for the UPDATE below.
            dataadapter1.SelectCommand.CommandText = myText
            dataadapter1.SelectCommand.Connection = con


            ' Jet accepts an UPDATE over a comma-separated table list. Turning 'select * from'
            ' into 'update ' and inserting a SET before 'where' therefore reuses the same joins
            ' and filters. Example: 'select * from a,b where x' becomes 'update  a,b  SET
            ' zhibandibiao.shifouzhiban = '0' where  x'.
            dataadapter1.UpdateCommand.CommandText = myText.Replace("select * from", "update ")
            dataadapter1.UpdateCommand.CommandText = dataadapter1.UpdateCommand.CommandText.Replace("where", " SET zhibandibiao.shifouzhiban = '0' where ")
            dataadapter1.UpdateCommand.Connection = con


            ' 不排在 excludes every matching row by setting its status to '0'.
            If mypaichu.paizai = "不排在" Then
                con.Open()
                dataadapter1.UpdateCommand.ExecuteNonQuery()
                con.Close()
            Else
                ' 限排在 runs three updates. First, matching rows that are not already excluded are
                ' marked '4'. Second, every other row of the same people is set to '0'. Third, the
                ' '4' rows go back to '2'. The net effect is that those people can only be placed
                ' in the matching date and shift slots.
                If mypaichu.paizai = "限排在" Then
                    dataadapter1.UpdateCommand.CommandText = dataadapter1.UpdateCommand.CommandText.Replace("SET zhibandibiao.shifouzhiban = '0'", "SET zhibandibiao.shifouzhiban = '4'")
                    ' Rows already at '0' from an earlier rule stay excluded. A limiting rule
                    ' therefore cannot bring back a slot that another rule removed.
                    dataadapter1.UpdateCommand.CommandText = dataadapter1.UpdateCommand.CommandText.Replace("where", "where zhibandibiao.shifouzhiban <> '0'and ")
                    con.Open()
                    dataadapter1.UpdateCommand.ExecuteNonQuery()
                    con.Close()

                    ' The second and third updates select the rule's people without the date and
                    ' shift filters. People are matched by a single person id, by all people, or
                    ' by membership in the person group.
                    If mypaichu.xuandingrenyuanzu = False Then

                        myText = "update zhibandibiao,jibenxinxi where zhibandibiao.xingmingidid = jibenxinxi.idid and jibenxinxi.idid = " + mypaichu.renyuanidid.Replace("@", "")

                    Else
                        If mypaichu.renyuan = "@所有人员@" Then
                            myText = "update zhibandibiao,jibenxinxi where zhibandibiao.xingmingidid = jibenxinxi.idid"
                        Else

                            myText = "update zhibandibiao,jibenxinxi,renyuanzu where zhibandibiao.xingmingidid = jibenxinxi.idid and instr(renyuanzu.baohanrenyuan , '@' & jibenxinxi.idid & '@') and renyuanzu.idid = " + mypaichu.renyuanidid.Replace("@", "")

                        End If
                    End If


                    myText1 = myText + " and  zhibandibiao.shifouzhiban <> '4'"

                    ' Every row of these people that was not marked '4' becomes '0'.
                    mytext2 = myText1.Replace("where", "set zhibandibiao.shifouzhiban = '0' where ")


                    dataadapter1.UpdateCommand.CommandText = mytext2

                    con.Open()
                    dataadapter1.UpdateCommand.ExecuteNonQuery()
                    con.Close()

                    myText1 = myText + " and  zhibandibiao.shifouzhiban = '4'"

                    ' The marked rows return to candidate status, and the same statement writes
                    ' 'ok' into jibenxinxi.zhicheng for these people.
                    mytext2 = myText1.Replace("where", "set zhibandibiao.shifouzhiban = '2', jibenxinxi.zhicheng = 'ok' where ")


                    dataadapter1.UpdateCommand.CommandText = mytext2


                    con.Open()
                    dataadapter1.UpdateCommand.ExecuteNonQuery()
                    con.Close()


                Else


                    ' Any other paizai value leaves the status alone and sets zhibanshijian to '1'
                    ' on matching rows. The candidate query sorts on zhibanshijian before every
                    ' other key, so this mark changes when those rows get picked.
                    dataadapter1.UpdateCommand.CommandText = dataadapter1.UpdateCommand.CommandText.Replace("SET zhibandibiao.shifouzhiban = '0'", "SET zhibandibiao.zhibanshijian = '1'")

                    con.Open()
                    dataadapter1.UpdateCommand.ExecuteNonQuery()
                    con.Close()

                End If


            End If

            bstiaojian.MoveNext()
            Application.DoEvents()

        Next


        '排除结束


        nncom = New System.Data.OleDb.OleDbCommand
        ' Step 3 rebuilds the output tables. report keeps only its first two columns: the rest are
        ' dropped one at a time and all rows are deleted, then new columns are added for the
        ' current maps.
        myje = New JRO.JetEngineClass
        izzone = False
        i2 = 0

        mydtnew = New System.Data.DataSet

        dataadapter2.SelectCommand.CommandText = "select * from report"

        ' Clearing the adapter's own commands lets the OleDbCommandBuilder attached next generate
        ' the INSERT, UPDATE and DELETE statements from the SELECT when Update is called. The same
        ' pattern repeats for each adapter below.
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing

        cmdbuilder = New System.Data.OleDb.OleDbCommandBuilder(dataadapter2)
        dataadapter2.Fill(mydtnew, "report")
        pd = mydtnew.Tables("report").Columns.Count
        ' Columns(pdd + 1) runs over indexes 2 to pd - 1, so the first two columns survive.
        ' Example: with 7 columns, the loop runs 5 times and drops columns 2 through 6. Names are
        ' read from the DataTable filled beforehand, so dropping a column does not shift the list
        ' being read.
        For pdd = 1 To pd - 2
            colname = mydtnew.Tables("report").Columns(pdd + 1).ColumnName

            nncom.Connection = con
            nncom.CommandType = System.Data.CommandType.Text
            nncom.CommandText = "Alter   Table   report   drop   " & colname
            con.Open()
            nncom.ExecuteNonQuery()
            con.Close()
            Application.DoEvents()

        Next

        nncom.Connection = con
        nncom.CommandType = System.Data.CommandType.Text
        nncom.CommandText = "delete * from report  "
        con.Open()
        nncom.ExecuteNonQuery()
        con.Close()


        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\temp.mdb") Then
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\temp.mdb")
        End If

        ' JRO compaction writes a compacted copy to temp.mdb, which then replaces paiban.mdb in
        ' the startup folder. A leftover temp.mdb is deleted first because the compaction target
        ' must not already exist. This runs after the column drops and before the new columns are
        ' added.
        myje.CompactDatabase(con.ConnectionString, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\temp.mdb")
        My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\paiban.mdb")
        My.Computer.FileSystem.MoveFile(Application.StartupPath & "\temp.mdb", Application.StartupPath & "\paiban.mdb")


        nncom.Connection = con
        nncom.CommandType = System.Data.CommandType.Text

        bsmap.MoveFirst()


        ' Each shift map gets one text column, coltemp<id>, to hold the names assigned to that map
        ' on each date. The extra 休息 column collects the names of people who worked no shift that
        ' day.
        For kc = 1 To bsmap.Count
            mydataview = bsmap.Current
            tmapname = "coltemp" & mydataview.Row("idid")

            nncom.CommandText = "Alter   Table   report   Add   " & tmapname & "  ntext"

            con.Open()
            nncom.ExecuteNonQuery()
            con.Close()

            bsmap.MoveNext()

            Application.DoEvents()
        Next



        nncom.CommandText = "Alter   Table   report   Add   休息  ntext"
        con.Open()
        nncom.ExecuteNonQuery()
        con.Close()


        ' report is reloaded so its DataTable has the new columns. Step 4 adds one row per date to
        ' this table through bsnew, and the rows are written back at the end.
        mydtnew = New System.Data.DataSet


        bsnew = New BindingSource


        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing

        cmdbuilder = New System.Data.OleDb.OleDbCommandBuilder(dataadapter2)
        dataadapter2.Fill(mydtnew, "report")
        bsnew.DataSource = mydtnew
        bsnew.DataMember = "report"
        ' lxbs, lxts and lxbsmap are cleared the same way as report: all but the first two columns
        ' are dropped and all rows are deleted. Each is filled into mydtnew only to read its
        ' column names.
        dapaiforxcelreport = New System.Data.OleDb.OleDbDataAdapter
        dapaiforxcelreport.SelectCommand = New System.Data.OleDb.OleDbCommand
        dapaiforxcelreport.SelectCommand.CommandType = System.Data.CommandType.Text
        dapaiforxcelreport.SelectCommand.Connection = con
        dapaiforxcelreport.SelectCommand.CommandText = "select * from lxbs"


        dapaiforxcelreport.InsertCommand = Nothing
        dapaiforxcelreport.UpdateCommand = Nothing
        dapaiforxcelreport.DeleteCommand = Nothing

        cmdbuilder = New System.Data.OleDb.OleDbCommandBuilder(dapaiforxcelreport)
        dapaiforxcelreport.Fill(mydtnew, "lxbs")


        pd = mydtnew.Tables("lxbs").Columns.Count
        For pdd = 1 To pd - 2
            colname = mydtnew.Tables("lxbs").Columns(pdd + 1).ColumnName

            nncom.Connection = con
            nncom.CommandType = System.Data.CommandType.Text
            nncom.CommandText = "Alter   Table   lxbs   drop   " & colname
            con.Open()
            nncom.ExecuteNonQuery()
            con.Close()
            Application.DoEvents()

        Next

        nncom.Connection = con
        nncom.CommandType = System.Data.CommandType.Text
        nncom.CommandText = "delete * from lxbs  "
        con.Open()
        nncom.ExecuteNonQuery()
        con.Close()

        dapaiforxcelreport.SelectCommand = New System.Data.OleDb.OleDbCommand
        dapaiforxcelreport.SelectCommand.CommandType = System.Data.CommandType.Text
        dapaiforxcelreport.SelectCommand.Connection = con
        dapaiforxcelreport.SelectCommand.CommandText = "select * from lxts"


        dapaiforxcelreport.InsertCommand = Nothing
        dapaiforxcelreport.UpdateCommand = Nothing
        dapaiforxcelreport.DeleteCommand = Nothing

        cmdbuilder = New System.Data.OleDb.OleDbCommandBuilder(dapaiforxcelreport)
        dapaiforxcelreport.Fill(mydtnew, "lxts")


        pd = mydtnew.Tables("lxts").Columns.Count
        For pdd = 1 To pd - 2
            colname = mydtnew.Tables("lxts").Columns(pdd + 1).ColumnName

            nncom.Connection = con
            nncom.CommandType = System.Data.CommandType.Text
            nncom.CommandText = "Alter   Table   lxts   drop   " & colname
            con.Open()
            nncom.ExecuteNonQuery()
            con.Close()
            Application.DoEvents()

        Next

        nncom.Connection = con
        nncom.CommandType = System.Data.CommandType.Text
        nncom.CommandText = "delete * from lxts  "
        con.Open()
        nncom.ExecuteNonQuery()
        con.Close()

        dapaiforxcelreport.SelectCommand = New System.Data.OleDb.OleDbCommand
        dapaiforxcelreport.SelectCommand.CommandType = System.Data.CommandType.Text
        dapaiforxcelreport.SelectCommand.CommandText = "select * from lxbsmap"
        dapaiforxcelreport.SelectCommand.Connection = con

        dapaiforxcelreport.InsertCommand = Nothing
        dapaiforxcelreport.UpdateCommand = Nothing
        dapaiforxcelreport.DeleteCommand = Nothing

        cmdbuilder = New System.Data.OleDb.OleDbCommandBuilder(dapaiforxcelreport)
        dapaiforxcelreport.Fill(mydtnew, "lxbsmap")


        pd = mydtnew.Tables("lxbsmap").Columns.Count
        setlist = ""

        For pdd = 1 To pd - 2
            colname = mydtnew.Tables("lxbsmap").Columns(pdd + 1).ColumnName

            nncom.Connection = con
            nncom.CommandType = System.Data.CommandType.Text
            nncom.CommandText = "Alter   Table   lxbsmap   drop   " & colname
            con.Open()
            nncom.ExecuteNonQuery()
            con.Close()
            Application.DoEvents()

        Next

        nncom.Connection = con
        nncom.CommandType = System.Data.CommandType.Text
        nncom.CommandText = "delete * from lxbsmap  "
        con.Open()
        nncom.ExecuteNonQuery()
        con.Close()

        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\temp.mdb") Then
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\temp.mdb")
        End If

        ' This second compaction follows the drops on the three helper tables and comes before
        ' their new columns are added.
        myje.CompactDatabase(con.ConnectionString, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\temp.mdb")
        My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\paiban.mdb")
        My.Computer.FileSystem.MoveFile(Application.StartupPath & "\temp.mdb", Application.StartupPath & "\paiban.mdb")


        ' lxbs and lxts get an integer column col<shift id> per shift, and lxts also gets a qbid
        ' text column. lxbsmap gets a colmap<map id> column per map. During assignment, lxbs and
        ' lxbsmap count each person's shifts per shift and per map, while lxts holds the slot
        ' number of the person's latest shift of each kind.
        bsbanci.MoveFirst()
        For hc = 1 To bsbanci.Count
            mydataview = bsbanci.Current

            nncom.CommandText = "Alter   Table   lxbs   Add   col" & mydataview.Row("idid") & " integer default 0"

            con.Open()
            nncom.ExecuteNonQuery()
            con.Close()

            bsbanci.MoveNext()
            Application.DoEvents()

        Next


        bsbanci.MoveFirst()
        For hc = 1 To bsbanci.Count
            mydataview = bsbanci.Current

            nncom.CommandText = "Alter   Table   lxts   Add   col" & mydataview.Row("idid") & " integer default 0"


            con.Open()
            nncom.ExecuteNonQuery()
            con.Close()

            bsbanci.MoveNext()
            Application.DoEvents()

        Next

        nncom.CommandText = "Alter   Table   lxts   Add   qbid VARCHAR(30)"
        con.Open()
        nncom.ExecuteNonQuery()
        con.Close()


        bsmap.MoveFirst()

        For hc = 1 To bsmap.Count
            mydataview = bsmap.Current

            nncom.CommandText = "Alter   Table   lxbsmap   Add   colmap" & mydataview.Row("idid") & " integer default 0"

            con.Open()
            nncom.ExecuteNonQuery()
            con.Close()

            bsmap.MoveNext()
            Application.DoEvents()

        Next


        ' Each helper table gets one row per person, keyed by renmingidid, through the command
        ' builder's generated INSERT.
        myText = "select * from lxbs"

        con.Open()
        dataadapter1.SelectCommand.CommandText = myText
        dataadapter1.SelectCommand.Connection = con

        dataadapter1.InsertCommand = Nothing
        dataadapter1.UpdateCommand = Nothing
        dataadapter1.DeleteCommand = Nothing

        cmdbuilder = New System.Data.OleDb.OleDbCommandBuilder(dataadapter1)

        ' DataSettemp is cleared before each fill, so the '123' table holds only the current
        ' helper table's columns.
        DataSettemp.Tables.Clear()

        dataadapter1.Fill(DataSettemp, "123")
        bstemp = New BindingSource
        bstemp.DataSource = DataSettemp
        bstemp.DataMember = "123"
        con.Close()



        bsrenyuan.MoveFirst()
        For mmm = 1 To bsrenyuan.Count


            bstemp.AddNew()
            bstemp.MoveLast()
            mydataview = bsrenyuan.Current
            myview2 = bstemp.Current
            myview2.Row.Item("renmingidid") = mydataview.Row.Item("idid")


            Application.DoEvents()

            bsrenyuan.MoveNext()

        Next

        bstemp.EndEdit()
        dataadapter1.Update(DataSettemp, "123")

        '---------------------------------------------------------------------------------------
        setlist = ""

        ' setlist becomes a comma-separated assignment list with no trailing comma. For example,
        ' shifts 3 and 7 give 'col3 = 0, col7 = 0 '. The rows inserted above set only renmingidid,
        ' so this update puts an explicit 0 in every count column.
        bsbanci.MoveFirst()
        For mmb = 1 To bsbanci.Count
            myview2 = bsbanci.Current
            If mmb = bsbanci.Count Then
                setlist = setlist & "col" & myview2.Row.Item("idid") & " = 0 "

            Else
                setlist = setlist & "col" & myview2.Row.Item("idid") & " = 0, "
            End If

            bsbanci.MoveNext()
        Next
        '-----------------------------------------------------------------------------------------

        dataadapter1.UpdateCommand = New System.Data.OleDb.OleDbCommand
        dataadapter1.UpdateCommand.CommandType = System.Data.CommandType.Text
        dataadapter1.UpdateCommand.Connection = con
        dataadapter1.UpdateCommand.CommandText = "update lxbs set " & setlist
        '正在设置lxbs各列的量。为0.
        con.Open()
        dataadapter1.UpdateCommand.ExecuteNonQuery()
        con.Close()

        '------------------------------------------------------------------------------
        myText = "select * from lxts"

        con.Open()
        dataadapter1.SelectCommand.CommandText = myText
        dataadapter1.SelectCommand.Connection = con

        dataadapter1.InsertCommand = Nothing
        dataadapter1.UpdateCommand = Nothing
        dataadapter1.DeleteCommand = Nothing

        cmdbuilder = New System.Data.OleDb.OleDbCommandBuilder(dataadapter1)

        DataSettemp.Tables.Clear()

        dataadapter1.Fill(DataSettemp, "123")
        bstemp = New BindingSource
        bstemp.DataSource = DataSettemp
        bstemp.DataMember = "123"
        con.Close()



        bsrenyuan.MoveFirst()
        For mmm = 1 To bsrenyuan.Count


            bstemp.AddNew()
            bstemp.MoveLast()
            mydataview = bsrenyuan.Current
            myview2 = bstemp.Current
            myview2.Row.Item("renmingidid") = mydataview.Row.Item("idid")


            Application.DoEvents()

            bsrenyuan.MoveNext()

        Next

        bstemp.EndEdit()
        dataadapter1.Update(DataSettemp, "123")


        '-----------------------------------------------------------------------------------------
        setlist = ""

        bsbanci.MoveFirst()
        For mmb = 1 To bsbanci.Count
            myview2 = bsbanci.Current
            If mmb = bsbanci.Count Then
                setlist = setlist & "col" & myview2.Row.Item("idid") & " = 0 "

            Else
                setlist = setlist & "col" & myview2.Row.Item("idid") & " = 0, "
            End If

            bsbanci.MoveNext()
        Next
        '-----------------------------------------------------------------------------------------

        dataadapter1.UpdateCommand = New System.Data.OleDb.OleDbCommand
        dataadapter1.UpdateCommand.CommandType = System.Data.CommandType.Text
        dataadapter1.UpdateCommand.Connection = con
        dataadapter1.UpdateCommand.CommandText = "update lxts set " & setlist
        con.Open()
        dataadapter1.UpdateCommand.ExecuteNonQuery()
        con.Close()

        ' qbid starts empty. It is later set to the previous run's map name whenever a person
        ' switches to a different shift or map.
        dataadapter1.UpdateCommand.CommandText = "update lxts set qbid=''"
        con.Open()
        dataadapter1.UpdateCommand.ExecuteNonQuery()
        con.Close()

        '------------------------------------------

        myText = "select * from lxbsmap"

        con.Open()
        dataadapter1.SelectCommand.CommandText = myText
        dataadapter1.SelectCommand.Connection = con

        dataadapter1.InsertCommand = Nothing
        dataadapter1.UpdateCommand = Nothing
        dataadapter1.DeleteCommand = Nothing

        cmdbuilder = New System.Data.OleDb.OleDbCommandBuilder(dataadapter1)

        DataSettemp.Tables.Clear()

        dataadapter1.Fill(DataSettemp, "123")
        bstemp = New BindingSource
        bstemp.DataSource = DataSettemp
        bstemp.DataMember = "123"
        con.Close()



        bsrenyuan.MoveFirst()
        For mmm = 1 To bsrenyuan.Count


            bstemp.AddNew()
            bstemp.MoveLast()
            mydataview = bsrenyuan.Current
            myview2 = bstemp.Current
            myview2.Row.Item("renmingidid") = mydataview.Row.Item("idid")


            Application.DoEvents()

            bsrenyuan.MoveNext()

        Next

        bstemp.EndEdit()

        dataadapter1.Update(DataSettemp, "123")

        '-----------------------------------------------------------------------------------------
        setlist = ""

        bsmap.MoveFirst()
        For mmb = 1 To bsmap.Count
            myview2 = bsmap.Current
            If mmb = bsmap.Count Then
                setlist = setlist & "colmap" & myview2.Row.Item("idid") & " = 0 "

            Else
                setlist = setlist & "colmap" & myview2.Row.Item("idid") & " = 0, "

            End If

            bsmap.MoveNext()
        Next
        '-----------------------------------------------------------------------------------------

        dataadapter1.UpdateCommand = New System.Data.OleDb.OleDbCommand
        dataadapter1.UpdateCommand.CommandType = System.Data.CommandType.Text
        dataadapter1.UpdateCommand.Connection = con
        dataadapter1.UpdateCommand.CommandText = "update lxbsmap set " & setlist
        con.Open()

        ' If this update fails, the method reports a shift-map definition error and stops with the
        ' progress bar hidden. For example, with no rows in bsmap, setlist is empty and the
        ' statement is not valid SQL.
        Try
            dataadapter1.UpdateCommand.ExecuteNonQuery()

        Catch ex As Exception
            con.Close()
            ProgressBar1.Visible = False

            MsgBox("班次映射定义错误，请检查。")

            Exit Sub

        End Try

        con.Close()


        '所有名单都已经填入新的数据表lxbsmap,lxbs,lxts中，下边叠加（增加）次数吧。

        JibenxinxiTableAdapter.Fill(PaibanDataSet.jibenxinxi)


        ' mainbsbanci numbers every date-and-shift slot in order across the whole run and is never
        ' reset per day. Example: with 3 shifts, the first shift of day 2 is slot 4. The number is
        ' stored in qianyibanxuhao and in lxts.col<id> for each person placed.
        mainbsbanci = 0

        ' Per-person running state lives in jibenxinxi and is reset here before assignment. Below,
        ' zhibancishu counts shifts, worktime sums hours and zuijinzhibanshijian holds the last
        ' worked date. lxzb1 counts consecutive working days and lxxx1 consecutive days off.
        ' zbid/zbcs hold the current shift or map and its run length. jiatingzhuzhi holds the
        ' earliest allowed start hour. sex and julixiangliang accumulate values that serve as sort
        ' keys.
        bsrenyuan.MoveFirst()
        For s1 = 1 To bsrenyuan.Count
            mydataview = bsrenyuan.Current

            ' -100 sorts below every real slot number. Under orderings that lead with
            ' qianyibanxuhao, people who have not worked yet therefore come first.
            mydataview.Row.Item("qianyibanxuhao") = -100
            mydataview.Row.Item("zhibancishu") = 0
            mydataview.Row.Item("worktime") = 0
            mydataview.Row.Item("zuijinzhibanshijian") = CDate("1973-3-4 00:00:00")
            mydataview.Row.Item("banshukongjian") = 0
            mydataview.Row.Item("lianxutianshu") = 0
            mydataview.Row.Item("julixiangliang") = 0
            mydataview.Row.Item("sex") = 0
            mydataview.Row.Item("age") = 0
            mydataview.Row.Item("zhicheng") = ""
            mydataview.Row.Item("suoshutaizhan") = ""
            mydataview.Row.Item("zuijinbanciid") = -100
            mydataview.Row.Item("jiatingzhuzhi") = 0
            mydataview.Row.Item("lxzb1") = 0
            mydataview.Row.Item("lxxx1") = 0

            mydataview.Row.Item("zbid") = ""
            mydataview.Row.Item("zbcs") = 0

            '在所有人员表上归零属性。
            bsrenyuan.MoveNext()
            Application.DoEvents()
        Next

        bsrenyuan.EndEdit()
        ' The reset is written back before assignment because the ranking and update queries read
        ' jibenxinxi from the file, not from memory.
        JibenxinxiTableAdapter.Update(PaibanDataSet.jibenxinxi)


        bsriqi.MoveFirst()
        ' ms.zongshi starts False, so the first shortfall in this run always shows the dialog.
        ' While it is True, shortfalls are accepted without asking.
        ms.zongshi = False
        For s2 = 1 To bsriqi.Count

            mydataview = bsriqi.Current
            mymxb = mydataview.Row


            ' Each date gets one report row. The date is stored as text in the format chosen by
            ' the riqigeshi setting.
            bsnew.AddNew()
            bsnew.MoveLast()
            myview1 = bsnew.Current
            If My.Settings.riqigeshi = "日期和星期" Then
                myview1.Row.Item("riqi") = Format(mymxb.riqi, "yyyy-MM-dd dddd")
            Else

                If My.Settings.riqigeshi = "仅日期" Then
                    myview1.Row.Item("riqi") = Format(mymxb.riqi, "yyyy-MM-dd")
                Else
                    myview1.Row.Item("riqi") = Format(mymxb.riqi, "dddd")

                End If


            End If

            Label1.Text = "正在计算第" & CStr(s2) & "天班次，共" & CStr(bsriqi.Count) & "天。"
            Application.DoEvents()

            bsbanci.MoveFirst()


            For s = 1 To bsbanci.Count


                mydataview = bsbanci.Current
                danshuangshibina = mydataview.Row.Item("bancijibie")
                mymybanci = mydataview.Row

                mainbsbanci = mainbsbanci + 1


                ' The shift's map row is looked up by name. When the yingshe setting is 是 and the
                ' map sets a lower or upper run limit, run counters are kept per map under
                ' mapename 'map<id>', so consecutive shifts of different kinds in that map
                ' continue one run. Otherwise each shift counts on its own as 'banci<id>'.
                bsmap.Position = bsmap.Find("name", mydataview.Row.Item("bancimapname"))

                myview4 = bsmap.Current

                If My.Settings.yingshe <> "是" Then

                    izzone = False
                    mapename = "banci" & CStr(mymybanci.idid)

                Else

                    If myview4.Row("tbzx") = "没有限定" And myview4.Row("tbzd") = "没有限定" Then

                        izzone = False

                        mapename = "banci" & CStr(mymybanci.idid)

                    Else

                        izzone = True
                        mapename = "map" & myview4.Row("idid")

                    End If


                End If
                If My.Settings.yingshe = "是" Then

                    ' yiju2 decides whether the final ranking uses the person's count for the
                    ' whole map instead of for this shift alone.
                    domaybackoneday = myview4.Row("yiju2")
                Else

                    domaybackoneday = False


                End If


                ' Limits given as 没有限定 get values that never bind: -1 for minimums and 10000 for
                ' maximums. lxzb caps consecutive working days, and lxxx is the least number of
                ' days off needed before someone may work again.
                If mymybanci.lxzbmin = "没有限定" Then
                    lxzbminzhi = -1
                Else

                    lxzbminzhi = Val(mymybanci.lxzbmin)
                End If


                If mymybanci.lxzb = "没有限定" Then
                    lxzbzhi = 10000
                Else

                    lxzbzhi = Val(mymybanci.lxzb)
                End If

                If mymybanci.lxxx = "没有限定" Then
                    lxxxzhi = -1
                Else

                    lxxxzhi = Val(mymybanci.lxxx)
                End If


                ' abminzz/abmaxzz are the fewest and most times in a row a person stays on the
                ' same shift or map. The map's own tbzx/tbzd take precedence; where the map leaves
                ' a bound open, the shift's abmin/abmax apply.
                If izzone = True Then
                    If myview4.Row("tbzx") = "没有限定" Then
                        If mymybanci.abmin = "没有限定" Then

                            abminzz = -1

                        Else
                            abminzz = Val(mymybanci.abmin)
                        End If
                    Else

                        abminzz = Val(myview4.Row("tbzx"))
                    End If

                    If myview4.Row("tbzd") = "没有限定" Then

                        If mymybanci.abmax = "没有限定" Then
                            abmaxzz = 10000
                        Else
                            abmaxzz = Val(mymybanci.abmax)
                        End If
                    Else

                        abmaxzz = Val(myview4.Row("tbzd"))
                    End If
                Else

                    If mymybanci.abmin = "没有限定" Then

                        abminzz = -1

                    Else
                        abminzz = Val(mymybanci.abmin)

                    End If

                    If mymybanci.abmax = "没有限定" Then

                        abmaxzz = 10000
                    Else
                        abmaxzz = Val(mymybanci.abmax)

                    End If

                End If

                ' bshour is the number of hours credited to worktime: end minus start, plus 24
                ' when the shift ends the next day, minus qianju. Example: 22:00 to 06:00 with
                ' ciri set gives -16 + 24 = 8 hours, and with qianju 0.5 the person is credited
                ' 7.5.
                If mymybanci.ciri <> True Then

                    ts = CDate(mymybanci.zhongzhishijian) - CDate(mymybanci.qishishijian)
                    bshour = ts.TotalHours
                    bshour = bshour - mymybanci.qianju

                Else

                    ts = CDate(mymybanci.zhongzhishijian) - CDate(mymybanci.qishishijian)
                    bshour = ts.TotalHours + 24
                    bshour = bshour - mymybanci.qianju

                End If

                ' Times are converted to hours since 2006-09-12 00:00 so SQL can compare them as
                ' plain numbers. dizhishijian is this shift's start time on this date.
                ts1 = CDate(Format(mymxb.riqi, "yyyy-MM-dd") + " " + mymybanci.qishishijian) - CDate("2006-09-12 00:00:00")
                dizhishijian = ts1.TotalHours

                If mymybanci.ciri <> True Then

                    zhongzhizhi = CDate(Format(mymxb.riqi, "yyyy-MM-dd") + " " + mymybanci.zhongzhishijian)
                End If


                ' For a shift that ends the next day, adding chaji moves the end onto the
                ' following date.
                If mymybanci.ciri = True Then

                    zhongzhizhi = CDate(Format(mymxb.riqi + chaji, "yyyy-MM-dd") + " " + mymybanci.zhongzhishijian)

                End If

                ' zuizaokaishi is the end of this shift plus houju hours. It is saved in
                ' jiatingzhuzhi for each person placed, and the candidate query requires
                ' jiatingzhuzhi <= the next shift's start. Example: a shift ending at hour 1000
                ' with houju 12 blocks that person from any shift starting before hour 1012.
                end6 = zhongzhizhi - CDate("2006-09-12 00:00:00")
                zuizaokaishi = end6.TotalHours + mymybanci.houju


                ' This query only checks whether the date and shift has any rows. The table
                ' mapping sends the result filled as 'table' into the DataTable '123'.
                myText = "select * from zhibandibiao where zhibandibiao.riqi = #" & Format(mymxb.riqi, "yyyy-MM-dd") & "# and zhibandibiao.banciidid = " & mymybanci.idid


                con.Open()

                dataadapter1.SelectCommand.CommandText = myText
                dataadapter1.SelectCommand.Connection = con

                dataadapter1.TableMappings.Clear()

                dataadapter1.TableMappings.Add("table", "123")
                DataSettemp.Tables.Clear()


                dataadapter1.Fill(DataSettemp, "table")

                bstemp = New BindingSource


                bstemp.DataSource = DataSettemp
                bstemp.DataMember = "123"


                con.Close()


                mydataview = bstemp.Current

                Application.DoEvents()


                ' When no rows exist for this date and shift, ranking and update are skipped. The
                ' read-back further down still runs and simply finds nobody.
                If bstemp.Count > 0 Then

                    ' Each paiban_point preset picks the order of the main ranking keys. Every
                    ' variant filters on status '2' and on jiatingzhuzhi, so only candidates who
                    ' have rested long enough are listed.
                    If My.Settings.paiban_point = "间隔" Then
                        myText = "select * from zhibandibiao,jibenxinxi where zhibandibiao.xingmingidid = jibenxinxi.idid and jibenxinxi.jiatingzhuzhi<= " & dizhishijian & " and zhibandibiao.riqi = #" & Format(mymxb.riqi, "yyyy-MM-dd") & "# and zhibandibiao.banciidid =  " & mymybanci.idid & " and zhibandibiao.shifouzhiban = '2' order by jibenxinxi.qianyibanxuhao, jibenxinxi.zhibancishu,jibenxinxi.julixiangliang,jibenxinxi.worktime,jibenxinxi.sex desc"

                    Else

                        If My.Settings.paiban_point = "工时" Then
                            myText = "select * from zhibandibiao,jibenxinxi where zhibandibiao.xingmingidid = jibenxinxi.idid and jibenxinxi.jiatingzhuzhi<= " & dizhishijian & " and zhibandibiao.riqi = #" & Format(mymxb.riqi, "yyyy-MM-dd") & "# and zhibandibiao.banciidid =  " & mymybanci.idid & " and zhibandibiao.shifouzhiban = '2' order by jibenxinxi.worktime,jibenxinxi.zhibancishu,jibenxinxi.julixiangliang,jibenxinxi.qianyibanxuhao, jibenxinxi.sex desc"

                        Else

                            If My.Settings.paiban_point = "次数" Then
                                myText = "select * from zhibandibiao,jibenxinxi where zhibandibiao.xingmingidid = jibenxinxi.idid and jibenxinxi.jiatingzhuzhi<= " & dizhishijian & " and zhibandibiao.riqi = #" & Format(mymxb.riqi, "yyyy-MM-dd") & "# and zhibandibiao.banciidid =  " & mymybanci.idid & " and zhibandibiao.shifouzhiban = '2' order by jibenxinxi.zhibancishu,jibenxinxi.julixiangliang,jibenxinxi.qianyibanxuhao, jibenxinxi.worktime,jibenxinxi.sex desc"

                            Else

                                If My.Settings.paiban_point = "每班" Then

                                    myText = "select * from zhibandibiao,jibenxinxi where zhibandibiao.xingmingidid = jibenxinxi.idid  and jibenxinxi.jiatingzhuzhi<= " & dizhishijian & " and zhibandibiao.riqi = #" & Format(mymxb.riqi, "yyyy-MM-dd") & "# and  zhibandibiao.banciidid =  " & mymybanci.idid & " and zhibandibiao.shifouzhiban = '2' order by jibenxinxi.julixiangliang,jibenxinxi.zhibancishu, jibenxinxi.qianyibanxuhao,jibenxinxi.worktime,jibenxinxi.sex desc"

                                Else

                                    ' For a custom order, dingzhi holds digits, and the position
                                    ' of each digit selects a key: 1 qianyibanxuhao, 2 worktime, 3
                                    ' zhibancishu, 4 julixiangliang, 5 lxts.col<shift id>. Digit
                                    ' ii at a position makes that key the ii-th in the order.
                                    ' Example: '20134' gives worktime, zhibancishu,
                                    ' qianyibanxuhao, julixiangliang, then lxts.col. A digit that
                                    ' is absent is skipped.
                                    myText = "select * from zhibandibiao,jibenxinxi where zhibandibiao.xingmingidid = jibenxinxi.idid  and jibenxinxi.jiatingzhuzhi<= " & dizhishijian & " and zhibandibiao.riqi = #" & Format(mymxb.riqi, "yyyy-MM-dd") & "# and  zhibandibiao.banciidid =  " & mymybanci.idid & " and zhibandibiao.shifouzhiban = '2' order by "
                                    For ii = 0 To 4
                                        Select Case InStr(My.Settings.dingzhi, CStr(ii))
                                            Case 1
                                                If ii = 0 Then
                                                    myText = myText & "jibenxinxi.qianyibanxuhao"
                                                Else

                                                    myText = myText & "," & "jibenxinxi.qianyibanxuhao"

                                                End If

                                            Case 2
                                                If ii = 0 Then
                                                    myText = myText & "jibenxinxi.worktime"
                                                Else

                                                    myText = myText & "," & "jibenxinxi.worktime"

                                                End If

                                            Case 3
                                                If ii = 0 Then
                                                    myText = myText & "jibenxinxi.zhibancishu"
                                                Else

                                                    myText = myText & "," & "jibenxinxi.zhibancishu"

                                                End If
                                            Case 4
                                                If ii = 0 Then
                                                    myText = myText & "jibenxinxi.julixiangliang"
                                                Else

                                                    myText = myText & "," & "jibenxinxi.julixiangliang"

                                                End If

                                            Case 5
                                                If mymybanci.jiange = True Then

                                                    If ii = 0 Then
                                                        myText = myText & "lxts.col" & mymybanci.idid
                                                    Else
                                                        myText = myText & "," & "lxts.col" & mymybanci.idid

                                                    End If
                                                Else

                                                    ' If the fifth key would come first but the shift's
                                                    ' jiange flag is off, a constant 1 fills that place
                                                    ' so the ORDER BY list is not empty.
                                                    If ii = 0 Then
                                                        myText = myText & " 1 "

                                                    End If

                                                End If

                                        End Select

                                    Next

                                End If

                            End If

                        End If

                    End If

                    ' The last tie-breakers are sex descending, then either the row id or a
                    ' per-row value from Jet's Rnd. Rnd is called with a negative seed, which
                    ' repeats for the same seed; the seed is the row id plus one VB Rnd value
                    ' drawn for this query.
                    If My.Settings.suiji <> "0" Then

                        myText = myText & ",jibenxinxi.sex desc,rnd(-(zhibandibiao.idid+" & Rnd() & "))"

                    Else


                        myText = myText & ",jibenxinxi.sex desc,zhibandibiao.idid"
                    End If


                    ' The helper tables are joined in by person id. This lets the ORDER BY read
                    ' lxts.col, and the update read and change the lxbs and lxbsmap counts.
                    myText = myText.Replace("where", ",lxts,lxbs,lxbsmap where lxbs.renmingidid = jibenxinxi.idid and lxts.renmingidid = jibenxinxi.idid and  lxbsmap.renmingidid = jibenxinxi.idid and ")

                    ' These tests go into the ORDER BY rather than the WHERE, so they rank
                    ' candidates instead of filtering them. Jet evaluates a true comparison as -1
                    ' and a false one as 0, so ascending order puts rows that pass first. zzlxbb
                    ' passes when the person is currently working (lxxx1 = 0) or has been off at
                    ' least lxxx days.
                    zzlxbb = "(jibenxinxi.lxxx1 = 0 or jibenxinxi.lxxx1 >= " & lxxxzhi & " )"

                    ' zbcscstr allows staying on the same shift or map while the run is below its
                    ' maximum, and allows switching once the previous run has reached the minimum
                    ' stored in zbmin. Example: with abmaxzz 3, a person with zbcs 3 on this map
                    ' fails the test.
                    zbcscstr = "((jibenxinxi.zbcs < " & abmaxzz & "   and jibenxinxi.zbid = '" & mapename & "') or (jibenxinxi.zbcs >= jibenxinxi.zbmin and jibenxinxi.zbid <> '" & mapename & "'))"

                    ' p11 passes while consecutive working days are below the cap. p12 passes for
                    ' someone already on this shift or map whose run is still below the minimum
                    ' and who meets the other two limits, so that person ranks first to continue.
                    p11 = "(jibenxinxi.lxzb1 < " & lxzbzhi & ")"
                    p12 = "(jibenxinxi.zbid = '" & mapename & "'  and  jibenxinxi.zbcs < " & abminzz & "  and jibenxinxi.lxzb1 < " & lxzbzhi & " and (jibenxinxi.lxxx1 = 0 or jibenxinxi.lxxx1 >= " & lxxxzhi & " ))"

                    ' margin passes when all three limits hold or the person has no shift yet,
                    ' margin1 when at least two hold, and margin2 when at least one holds. The
                    ' final ORDER BY is zhibanshijian, p12, margin, margin1, margin2, then the
                    ' chosen keys.
                    margin = " ( (" & zbcscstr & " and " & p11 & " and " & zzlxbb & " ) or (jibenxinxi.zhibancishu = 0 )) "
                    margin1 = " ((" & zzlxbb & " and  " & zbcscstr & " ) or (" & zzlxbb & " and " & p11 & ") or (" & p11 & " and " & zbcscstr & "))  "
                    margin2 = "(" & zbcscstr & " Or " & p11 & " Or " & zzlxbb & ")"

                    shengyurenshu = mymybanci.renshu

                    If shengyurenshu <> 0 Then

                        ' There are two Replace calls on 'order by': the second puts zhibanshijian
                        ' in front of what the first inserted.
                        myText1 = myText.Replace("order by", "order by " & p12 & " ," & margin & "," & margin1 & "," & margin2 & ",")

                        myText1 = myText1.Replace("order by", "order by zhibandibiao.zhibanshijian ,")

                        con.Open()
                        dataadapter1.SelectCommand.CommandText = myText1
                        dataadapter1.SelectCommand.Connection = con

                        DataSettemp.Tables.Clear()
                        dataadapter1.Fill(DataSettemp, "123")
                        bstemp = New BindingSource

                        bstemp.DataSource = DataSettemp
                        bstemp.DataMember = "123"

                        con.Close()


                        ' When fewer candidates remain than the shift requires, the user may
                        ' accept a short shift. The missing count stays in shengyurenshu and is
                        ' later used to skip that many grid cells.
                        If bstemp.Count < shengyurenshu Then

                            If ms.zongshi = False Then
                                ms.msgstr = "由于设定条件矛盾，" + mymxb.riqi.ToShortDateString + "的" + mymybanci.name + "班次无法凑齐人数，是否继续？"
                                Form_jinggao.ShowDialog()
                                If ms.jixu Then
                                    mybancirenshu = bstemp.Count

                                Else
                                    ProgressBar1.Visible = False

                                    Exit Sub

                                End If


                            Else

                                mybancirenshu = bstemp.Count

                            End If


                        Else

                            mybancirenshu = shengyurenshu


                        End If

                        shengyurenshu = shengyurenshu - mybancirenshu


                        If mybancirenshu > 0 Then

                            ' The ranked SELECT is wrapped as 'update (select top N ...) set ...',
                            ' so Jet updates the first N rows of the ranking. N is the number of
                            ' people actually placed.
                            dataadapter1.UpdateCommand.CommandText = "update (" + myText1 + ")  "
                            dataadapter1.UpdateCommand.CommandText = dataadapter1.UpdateCommand.CommandText.Replace("select", "select top " & mybancirenshu & " ")


                            ' Only this update swaps the julixiangliang key for the person's count
                            ' on this map (lxbsmap) or on this shift (lxbs). The WHERE clause is
                            ' unchanged, so the candidate count taken above still applies.
                            If domaybackoneday = True Then
                                dataadapter1.UpdateCommand.CommandText = dataadapter1.UpdateCommand.CommandText.Replace("jibenxinxi.julixiangliang", "lxbsmap.colmap" & myview4.Row("idid"))

                            Else
                                dataadapter1.UpdateCommand.CommandText = dataadapter1.UpdateCommand.CommandText.Replace("jibenxinxi.julixiangliang", "lxbs.col" & mymybanci.idid)

                            End If

                            ' Jet's True is -1, so 0-(test) yields 1 or 0. zbcs becomes zbcs+1 on
                            ' the same shift or map and 1 after a switch (2 on the same map gives
                            ' 3), and qbid keeps the map that was left. If lxxx1 is 0, lxzb1 grows
                            ' by 1 unless zuijinzhibanshijian already equals this date; otherwise
                            ' lxzb1 becomes 1. The shift count, worktime, slot number, earliest
                            ' next start, and per-shift and per-map counters also advance. sex
                            ' adds the squared shift id and julixiangliang adds xinshui.
                            dataadapter1.UpdateCommand.CommandText = dataadapter1.UpdateCommand.CommandText & "  set lxts.qbid= iif(jibenxinxi.zbid = '" & mapename & "',lxts.qbid,jibenxinxi.zbid),zhibandibiao.shifouzhiban = '1', jibenxinxi.zbcs = ( 0 -(jibenxinxi.zbid = '" & mapename & "'  )) *(jibenxinxi.zbcs + 1) + (0-(jibenxinxi.zbid <> '" & mapename & "' )) ,jibenxinxi.zbid = '" & mapename & "' ,jibenxinxi.zbmin = " & abminzz & " , jibenxinxi.zuijinzhibanshijian = #" & Format(mymxb.riqi, "yyyy-MM-dd") & "#, jibenxinxi.lxzb1 = ((0-(jibenxinxi.lxxx1 = 0))*((jibenxinxi.lxzb1 + 1) * (0-Not(jibenxinxi.zuijinzhibanshijian = #" & Format(mymxb.riqi, "yyyy-MM-dd") & "# )) + jibenxinxi.lxzb1 * (0-(jibenxinxi.zuijinzhibanshijian = #" & Format(mymxb.riqi, "yyyy-MM-dd") & "# ))))+(0-(jibenxinxi.lxxx1 <> 0)),jibenxinxi.qianyibanxuhao = " & mainbsbanci & ",jibenxinxi.zhibancishu = jibenxinxi.zhibancishu + 1,jibenxinxi.worktime = jibenxinxi.worktime + " & bshour & ",jibenxinxi.jiatingzhuzhi = " & zuizaokaishi & ",jibenxinxi.id = jibenxinxi.id + 1,lxbs.col" & mymybanci.idid & " = lxbs.col" & mymybanci.idid & " + 1,lxts.col" & mymybanci.idid & " = " & mainbsbanci & ",lxbsmap.colmap" & myview4.Row("idid") & " = lxbsmap.colmap" & myview4.Row("idid") & " + 1,jibenxinxi.sex = jibenxinxi.sex + (zhibandibiao.banciidid * zhibandibiao.banciidid),jibenxinxi.lxxx1 = 0,jibenxinxi.julixiangliang = jibenxinxi.julixiangliang + " & mymybanci.xinshui & " "


                            con.Open()
                            dataadapter1.UpdateCommand.ExecuteNonQuery()
                            con.Close()


                        End If

                    End If


                End If

                dataadapter3 = New System.Data.OleDb.OleDbDataAdapter

                nncom.CommandType = System.Data.CommandType.Text
                nncom.Connection = con

                ' The people just marked '1' for this date and shift are read back together with
                ' their map, so their names can be written into the report row and the grid. In a
                ' multi-table SELECT *, Jet names shared columns table.column, which is why the
                ' code reads 'bancimap.idid' and 'jibenxinxi.name'.
                nncom.CommandText = "select * from zhibandibiao,jibenxinxi,banci,bancimap where zhibandibiao.banciidid = banci.idid and banci.bancimapname = bancimap.name and zhibandibiao.xingmingidid = jibenxinxi.idid and  shifouzhiban = '1' and zhibandibiao.riqi = #" & Format(mymxb.riqi, "yyyy-MM-dd") & "# and banciidid = " & mymybanci.idid

                dataadapter3.SelectCommand = nncom

                mydtnew1 = New System.Data.DataSet

                bs9 = New BindingSource
                dataadapter3.Fill(mydtnew1, "zhibandibiao")
                bs9.DataSource = mydtnew1
                bs9.DataMember = "zhibandibiao"

                bs9.MoveFirst()

                For s11 = 1 To bs9.Count
                    myview3 = bs9.Current


                    ' Names from shifts that share one map accumulate in the same coltemp column,
                    ' separated by two spaces.
                    tmapname = "coltemp" & myview3.Row("bancimap.idid")

                    myview1.Row.Item(tmapname) = myview1.Row.Item(tmapname) & "  " & myview3.Row("jibenxinxi.name")

                    Try
                        ' i2 walks across this date's grid row and skips cells painted DimGray.
                        ' Any error, such as running past the last cell, is ignored so the report
                        ' still fills.
                        Do While DataGridView3.Rows(bsriqi.Position).Cells(i2 + 1).Style.BackColor = Color.DimGray
                            i2 = i2 + 1

                        Loop


                        DataGridView3.Rows(bsriqi.Position).Cells(i2 + 1).Value = myview3.Row("jibenxinxi.name")

                    Catch ex As Exception

                    End Try


                    bs9.MoveNext()
                    i2 = i2 + 1
                Next
                ' The unfilled places of a short shift stay blank, because i2 jumps past them and
                ' the next shift's names start in their own cells.
                i2 = i2 + shengyurenshu

                bsbanci.MoveNext()

            Next


            dataadapter3 = New System.Data.OleDb.OleDbDataAdapter

            nncom.CommandType = System.Data.CommandType.Text
            nncom.Connection = con

            ' Anyone whose last worked date is not this date had the day off. Each such name is
            ' appended to the 休息 column.
            nncom.CommandText = "select * from jibenxinxi where   jibenxinxi.zuijinzhibanshijian <> #" & Format(mymxb.riqi, "yyyy-MM-dd") & "#"

            mydtnew1 = New System.Data.DataSet

            bs9 = New BindingSource

            dataadapter3.SelectCommand = nncom
            dataadapter3.Fill(mydtnew1, "zhibandibiao")

            bs9.DataSource = mydtnew1
            bs9.DataMember = "zhibandibiao"

            bs9.MoveFirst()

            For s11 = 1 To bs9.Count

                myview3 = bs9.Current
                myview1.Row.Item("休息") = myview1.Row.Item("休息") & "  " & myview3.Row("name")
                '休息人的名字


                bs9.MoveNext()
            Next

            ' For everyone who had the day off, the off-day count and banshukongjian grow by 1 and
            ' the working-day run resets to 0. This update feeds the next date's zzlxbb and p11
            ' tests.
            dataadapter1.UpdateCommand.CommandText = "update jibenxinxi set  jibenxinxi.lxxx1 = jibenxinxi.lxxx1 + 1,jibenxinxi.lxzb1 = 0,jibenxinxi.banshukongjian = jibenxinxi.banshukongjian + 1  where   jibenxinxi.zuijinzhibanshijian <> #" & Format(mymxb.riqi, "yyyy-MM-dd") & "#"

            con.Open()
            dataadapter1.UpdateCommand.ExecuteNonQuery()
            con.Close()
            ' i2 restarts at 0 so each date fills its grid row from the first cell.
            i2 = 0
            bsriqi.MoveNext()

        Next


        ' Step 5 saves the report rows built in memory through command-builder statements.
        ' DataGridView1 then gets hand-built columns: the date, one column per map headed by the
        ' map name and bound to coltemp<id>, and the rest column.
        dataadapter2.InsertCommand = Nothing
        dataadapter2.UpdateCommand = Nothing
        dataadapter2.DeleteCommand = Nothing

        cmdbuilder = New System.Data.OleDb.OleDbCommandBuilder(dataadapter2)

        bsnew.EndEdit()

        dataadapter2.Update(mydtnew, "report")

        DataGridView1.DataSource = mydtnew

        DataGridView1.DataMember = "report"
        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add("riqi", "日期")
        DataGridView1.Columns("riqi").DataPropertyName = "riqi"

        bsmap.MoveFirst()
        For ui = 1 To bsmap.Count
            mydataview = bsmap.Current

            DataGridView1.Columns.Add("banci" + CStr(ui), mydataview.Row("name"))

            tmapname = "coltemp" & mydataview.Row("idid")


            DataGridView1.Columns("banci" + CStr(ui)).DataPropertyName = tmapname

            bsmap.MoveNext()


            Application.DoEvents()

        Next

        DataGridView1.Columns.Add("休息", "休息")


        DataGridView1.Columns("休息").DataPropertyName = "休息"
        DataGridView1.BindingContext = New BindingContext ' Mono maps columns to fields only when it binds.


        If My.Settings.riqigeshi = "日期和星期" Then
            DataGridView1.Columns("riqi").DefaultCellStyle.Format = "yyyy-MM-dd dddd"
        Else

            If My.Settings.riqigeshi = "仅日期" Then
                DataGridView1.Columns("riqi").DefaultCellStyle.Format = "yyyy-MM-dd"

            Else

                DataGridView1.Columns("riqi").DefaultCellStyle.Format = "dddd"


            End If


        End If
        DataGridView2.Refresh()


        Label1.Text = "正在整理排班结果报表，请稍候。"
        Application.DoEvents()

        ' The follow-up report is built by lxb2 or lxb3, depending on the zongzuobiao setting.
        If My.Settings.zongzuobiao = "日期" Then
            lxb2()
        Else
            lxb3()
        End If


        GroupBox1.Visible = True
        ProgressBar1.Visible = False
        DataGridView1.Visible = True
        DataGridView1.AutoResizeColumns()

        DataGridView2.Visible = False
        Button6.Visible = True
        Button7.Visible = True

        '更新数据。
        JibenxinxiTableAdapter.Fill(PaibanDataSet.jibenxinxi)

    End Sub

End Class
