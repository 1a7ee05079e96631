Imports WindowsApplication1.Module1

' Module1's helpers on the program's own database file, through the Jet stand-in.
Public Class Module1Tests

    <Fact>
    Public Sub TableRebuildGivesAnEmptyTableWithAnAutonumberKey()
        Ui.Fresh()
        table_rebulid("report6", "人员")
        sql_query("insert into report6 ([人员]) values ('甲')")
        ' Rebuilding after 甲 was inserted must drop that row, so only the two names inserted
        ' afterwards remain.
        table_rebulid("report6", "人员")
        sql_query("insert into report6 ([人员]) values ('乙')")
        sql_query("insert into report6 ([人员]) values ('丙')")
        Dim t = Ui.Query("select idid, 人员 from report6 order by idid")
        Assert.Equal({"乙", "丙"}, t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(1))).ToArray())
        ' idid is numbered automatically: whatever value 乙 receives, 丙 must get the next one, e.g.
        ' 5 then 6.
        Assert.Equal(t.Rows(0)(0) + 1, t.Rows(1)(0))
    End Sub

    <Fact>
    Public Sub GetrowcountCountsTheRowsAndAnswersZeroForNoTable()
        Ui.Fresh()
        sql_query("insert into jibenxinxi (name) values ('甲')")
        sql_query("insert into jibenxinxi (name) values ('乙')")
        Assert.Equal(2, getrowcount("jibenxinxi"))
        ' A table that does not exist must yield 0 rather than raise an error.
        Assert.Equal(0, getrowcount("nosuchtable"))
    End Sub
End Class
