' Part of the stand-in for the Jet OLE DB provider (see OleDb.vb): translates Jet SQL to SQLite
' and runs it through Mono.Data.Sqlite; multi-table UPDATEs are emulated, SELECT ... INTO
' [Excel 8.0;DATABASE=file].[Sheet] writes an .xls workbook through NPOI.
Option Strict On
Imports System.Data.Common
Imports System.Globalization
Imports System.Linq
Imports System.Text
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Enum NK
        Word
        Str
        Num
        Param
        Op
        Quoted
        Group
    End Enum

    Friend NotInheritable Class SqlNode
        Public Kind As NK
        Public Text As String
        Public Kids As List(Of SqlNode)
        Public Sub New(kind As NK, text As String, Optional kids As List(Of SqlNode) = Nothing)
            Me.Kind = kind : Me.Text = text : Me.Kids = kids
        End Sub
        Public Function IsWord(ParamArray words As String()) As Boolean
            If Kind <> NK.Word Then Return False
            For Each w As String In words
                If String.Equals(Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function
        Public Function IsOp(ParamArray ops As String()) As Boolean
            Return Kind = NK.Op AndAlso Array.IndexOf(ops, Text) >= 0
        End Function
        Public Shared Function Grp(ParamArray nodes As SqlNode()) As SqlNode
            Return New SqlNode(NK.Group, "", New List(Of SqlNode)(nodes))
        End Function
        Public Shared Function W(text As String) As SqlNode
            Return New SqlNode(NK.Word, text)
        End Function
        Public Shared Function O(text As String) As SqlNode
            Return New SqlNode(NK.Op, text)
        End Function
    End Class

    Friend NotInheritable Class JetPlan
        Public Kind As Integer          ' 0 plain SQL, 1 emulated UPDATE, 2 Excel export
        Public Sql As String            ' kind 0 and 2: the SQLite text (2: the SELECT)
        Public Nodes As List(Of SqlNode) ' kind 1: the parsed statement
        Public ParamCount As Integer
        Public IsQuery As Boolean
        Public StarTables As String()    ' select * from t1, t2, ...: the tables, for Jet's column names
        Public XlsPath As String
        Public XlsSheet As String
    End Class

    Friend NotInheritable Class JetSql
        Private Shared ReadOnly _cache As New Dictionary(Of String, JetPlan)
        Private Shared _registered As Boolean
        Friend Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"
        Private Shared ReadOnly Cmp As String() = {"=", "<>", "!=", "<", ">", "<=", ">="}
        Private Shared ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "select", "from", "where", "and", "or", "not", "on", "having", "by", "when", "then", "else", "set", "as",
            "in", "values", "exists", "like", "is", "between", "case", "distinct", "join", "union", "all", "into", "end"}

        '---------------------------------------------------------------- running
        Friend Shared Sub Exec(c As SqliteConnection, sql As String)
            Using cmd As New SqliteCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Friend Shared Sub RegisterFunctions()
            If _registered Then Return
            SyncLock _cache
                If _registered Then Return
                SqliteFunction.RegisterFunction(GetType(JetRndFunction))
                SqliteFunction.RegisterFunction(GetType(JetFormatFunction))
                _registered = True
            End SyncLock
        End Sub

        Friend Shared Function ToStorage(v As Object) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            If TypeOf v Is DateTime Then Return CDate(v).ToString(DateFormat, CultureInfo.InvariantCulture)
            If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
            If TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return Convert.ToDouble(v, CultureInfo.InvariantCulture)
            If TypeOf v Is Char OrElse TypeOf v Is Guid Then Return v.ToString()
            If TypeOf v Is [Enum] Then Return Convert.ToInt64(v, CultureInfo.InvariantCulture)
            Return v
        End Function

        Private Shared Function MakeCmd(inner As SqliteConnection, sql As String, params As OleDbParameterCollection, n As Integer) As SqliteCommand
            If params.Count < n Then Throw New OleDbException("No value given for one or more required parameters.")
            Dim cmd As New SqliteCommand(sql, inner)
            For i As Integer = 0 To n - 1
                cmd.Parameters.Add(New SqliteParameter("@p" & i, params(i).StorageValue()))
            Next
            Return cmd
        End Function

        Friend Shared Function ExecuteNonQuery(inner As SqliteConnection, conn As OleDbConnection, text As String, params As OleDbParameterCollection) As Integer
            Dim plan As JetPlan = GetPlan(text)
            Select Case plan.Kind
                Case 1 : Return RunUpdate(inner, conn, plan, params)
                Case 2 : Return ExportExcel(inner, plan, params)
            End Select
            Try
                Using cmd As SqliteCommand = MakeCmd(inner, plan.Sql, params, plan.ParamCount)
                    Return cmd.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        ''' <summary>Runs a query and reads it in full, with Jet's column names (a name that two
        ''' tables of the select share comes back as "table.column") and types (Int32 for integers,
        ''' Double, DateTime for DATETIME, Boolean for BIT). Other statements run and give no rows.</summary>
        Friend Shared Function Query(inner As SqliteConnection, conn As OleDbConnection, text As String, params As OleDbParameterCollection) As DataTable
            Dim plan As JetPlan = GetPlan(text)
            If plan.Kind <> 0 OrElse Not plan.IsQuery Then
                ExecuteNonQuery(inner, conn, text, params)
                Return New DataTable()
            End If
            Try
                Using cmd As SqliteCommand = MakeCmd(inner, plan.Sql, params, plan.ParamCount), r As SqliteDataReader = cmd.ExecuteReader()
                    Return ReadAll(inner, r, plan.StarTables)
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        Private Shared Function ReadAll(inner As SqliteConnection, r As SqliteDataReader, starTables As String()) As DataTable
            Dim n As Integer = r.FieldCount
            Dim names(n - 1) As String
            Dim types(n - 1) As Type
            Dim count As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To n - 1
                names(i) = r.GetName(i)
                count(names(i)) = If(count.ContainsKey(names(i)), count(names(i)), 0) + 1
                Dim t As Type = GetType(Object)
                Try
                    t = r.GetFieldType(i)
                Catch
                End Try
                ' Jet returns Byte, Int16, Single and Decimal (Currency) columns with those .NET
                ' types; this stub widens byte and short to Int32 and Single and Decimal to
                ' Double, so a Currency value reads back as a Double.
                If t Is GetType(Long) OrElse t Is GetType(Short) OrElse t Is GetType(Byte) Then t = GetType(Integer)
                If t Is GetType(Single) OrElse t Is GetType(Decimal) Then t = GetType(Double)
                types(i) = t
            Next
            If count.Values.Any(Function(c) c > 1) Then
                ' the source table of each column: from the FROM list of "select *", else SQLite's metadata
                Dim tables As New List(Of String)
                If starTables IsNot Nothing Then
                    For Each t As String In starTables
                        tables.AddRange(TableInfo(inner, t).Select(Function(c) t))
                    Next
                End If
                If tables.Count <> n Then
                    tables.Clear()
                    Try
                        For Each row As DataRow In r.GetSchemaTable().Rows
                            tables.Add(Convert.ToString(row("BaseTableName")))
                        Next
                    Catch
                    End Try
                End If
                For i As Integer = 0 To Math.Min(n, tables.Count) - 1
                    If count(names(i)) > 1 AndAlso tables(i) <> "" Then names(i) = tables(i) & "." & names(i)
                Next
            End If
            Dim res As New DataTable()
            For i As Integer = 0 To n - 1
                Dim nm As String = names(i)
                Dim k As Integer = 0
                While res.Columns.Contains(nm)
                    k += 1 : nm = names(i) & k
                End While
                res.Columns.Add(nm, types(i))
            Next
            res.BeginLoadData()
            Dim vals(n - 1) As Object
            While r.Read()
                For i As Integer = 0 To n - 1
                    vals(i) = DBNull.Value
                    If r.IsDBNull(i) Then Continue For
                    Try
                        If types(i) Is GetType(DateTime) Then
                            vals(i) = r.GetDateTime(i)
                        Else
                            Dim v As Object = r.GetValue(i)
                            If types(i) Is GetType(Boolean) Then v = Convert.ToDouble(v, CultureInfo.InvariantCulture) <> 0
                            vals(i) = If(types(i) Is GetType(Object) OrElse v.GetType() Is types(i), v, Convert.ChangeType(v, types(i), CultureInfo.InvariantCulture))
                        End If
                    Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                    End Try ' a stored value that does not fit its column reads as Null
                Next
                res.LoadDataRow(vals, True)
            End While
            res.EndLoadData()
            Return res
        End Function

        '---------------------------------------------------------------- tokens
        Private Shared ReadOnly TokenRx As New RegularExpressions.Regex(
            "\s+|'(?:[^']|'')*'|""(?:[^""]|"""")*""|\[[^\]]*\]|`[^`]*`|#[^#]*#|\d+\.?\d*(?:[eE][+-]?\d+)?|\.\d+(?:[eE][+-]?\d+)?|" &
            "[\p{L}_@$\u0080-\uFFFF][\p{L}\p{N}_$\u0080-\uFFFF]*|<>|<=|>=|!=|\|\||[\s\S]", RegularExpressions.RegexOptions.Compiled)

        ''' <summary>Jet SQL -> nodes, parentheses as groups; "..." strings become '...', [..] and
        ''' `..` names [..], #date# literals the stored date text, each ? a parameter @p0, @p1, ...</summary>
        Friend Shared Function Tokenize(sql As String, ByRef paramCount As Integer) As List(Of SqlNode)
            Dim stack As New Stack(Of List(Of SqlNode))
            Dim cur As New List(Of SqlNode)
            For Each m As RegularExpressions.Match In TokenRx.Matches(sql)
                Dim t As String = m.Value
                Dim c As Char = t(0)
                If Char.IsWhiteSpace(c) OrElse t = ";" Then Continue For
                If (c = "'"c OrElse c = """"c OrElse c = "["c OrElse c = "#"c OrElse c = "`"c) AndAlso t.Length = 1 Then Throw New OleDbException("Syntax error (missing closing " & c & ") in query expression '" & sql & "'.")
                If c = """"c Then
                    cur.Add(New SqlNode(NK.Str, "'" & t.Substring(1, t.Length - 2).Replace("""""", """").Replace("'", "''") & "'"))
                ElseIf c = "'"c Then
                    cur.Add(New SqlNode(NK.Str, t))
                ElseIf c = "["c OrElse c = "`"c Then
                    cur.Add(New SqlNode(NK.Quoted, "[" & t.Substring(1, t.Length - 2) & "]"))
                ElseIf c = "#"c Then
                    Dim d As DateTime
                    If Not DateTime.TryParse(t.Trim("#"c).Trim(), CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Throw New OleDbException("Syntax error in date in query expression '" & t & "'.")
                    cur.Add(New SqlNode(NK.Str, "'" & d.ToString(DateFormat, CultureInfo.InvariantCulture) & "'"))
                ElseIf c = "?"c Then
                    cur.Add(New SqlNode(NK.Param, "@p" & paramCount)) : paramCount += 1
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso t.Length > 1) Then
                    cur.Add(New SqlNode(NK.Num, t))
                ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "$"c OrElse AscW(c) > 127 Then
                    cur.Add(New SqlNode(NK.Word, t))
                ElseIf c = "("c Then
                    stack.Push(cur) : cur = New List(Of SqlNode)
                ElseIf c = ")"c Then
                    If stack.Count = 0 Then Throw New OleDbException("Syntax error (extra ')') in query expression '" & sql & "'.")
                    Dim g As New SqlNode(NK.Group, "", cur)
                    cur = stack.Pop() : cur.Add(g)
                Else
                    cur.Add(SqlNode.O(t))
                End If
            Next
            If stack.Count > 0 Then Throw New OleDbException("Syntax error (missing ')') in query expression '" & sql & "'.")
            Return cur
        End Function

        Friend Shared Function Emit(nodes As List(Of SqlNode)) As String
            Dim sb As New StringBuilder()
            EmitTo(sb, nodes)
            Return sb.ToString()
        End Function
        Private Shared Sub EmitTo(sb As StringBuilder, nodes As List(Of SqlNode))
            For k As Integer = 0 To nodes.Count - 1
                Dim x As SqlNode = nodes(k)
                If k > 0 AndAlso Not x.IsOp(".") AndAlso Not nodes(k - 1).IsOp(".") Then sb.Append(" "c)
                If x.Kind = NK.Group Then
                    sb.Append("("c) : EmitTo(sb, x.Kids) : sb.Append(")"c)
                Else
                    sb.Append(x.Text)
                End If
            Next
        End Sub

        Private Shared Function SplitTop(nodes As List(Of SqlNode), from As Integer, upto As Integer) As List(Of List(Of SqlNode))
            Dim parts As New List(Of List(Of SqlNode))
            Dim cur As New List(Of SqlNode)
            For k As Integer = from To upto - 1
                If nodes(k).IsOp(",") Then parts.Add(cur) : cur = New List(Of SqlNode) Else cur.Add(nodes(k))
            Next
            parts.Add(cur)
            Return parts
        End Function
        Private Shared Function FindWord(nodes As List(Of SqlNode), from As Integer, ParamArray words As String()) As Integer
            For k As Integer = from To nodes.Count - 1
                If nodes(k).IsWord(words) Then Return k
            Next
            Return -1
        End Function
        Private Shared Function Unquote(s As String) As String
            If s.StartsWith("[") AndAlso s.EndsWith("]") Then Return s.Substring(1, s.Length - 2)
            Return s
        End Function

        '---------------------------------------------------------------- translation
        Private Shared Function GetPlan(text As String) As JetPlan
            Dim plan As JetPlan = Nothing
            SyncLock _cache
                If _cache.TryGetValue(text, plan) Then Return plan
            End SyncLock
            plan = Translate(text)
            SyncLock _cache
                If _cache.Count > 2000 Then _cache.Clear()
                _cache(text) = plan
            End SyncLock
            Return plan
        End Function

        Friend Shared Function Translate(text As String) As JetPlan
            Dim plan As New JetPlan()
            Dim nodes As List(Of SqlNode) = Tokenize(text, plan.ParamCount)
            If nodes.Count = 0 Then Throw New OleDbException("Invalid SQL statement; expected 'DELETE', 'INSERT', 'PROCEDURE', 'SELECT', or 'UPDATE'.")
            Dim first As SqlNode = nodes(0)
            plan.IsQuery = first.IsWord("select")
            If first.IsWord("select") Then
                Dim k As Integer = FindWord(nodes, 1, "into")
                If k > 0 AndAlso k + 1 < nodes.Count AndAlso nodes(k + 1).Kind = NK.Quoted AndAlso
                   nodes(k + 1).Text.IndexOf("database=", StringComparison.OrdinalIgnoreCase) >= 0 Then
                    Dim spec As String = Unquote(nodes(k + 1).Text)
                    ' Only the DATABASE= part of the bracketed spec is read. The ISAM name in
                    ' front of it, such as Excel 8.0, is ignored, so any spec with DATABASE=
                    ' writes an .xls workbook here, whereas Jet chooses the output format (Excel,
                    ' Text, dBase and so on) by that name.
                    For Each part As String In spec.Split(";"c)
                        If part.Trim().StartsWith("database=", StringComparison.OrdinalIgnoreCase) Then plan.XlsPath = part.Substring(part.IndexOf("="c) + 1).Trim().Replace("\"c, "/"c)
                    Next
                    Dim cnt As Integer = 2
                    plan.XlsSheet = "Sheet1"
                    If k + 3 < nodes.Count AndAlso nodes(k + 2).IsOp(".") Then plan.XlsSheet = Unquote(nodes(k + 3).Text).TrimEnd("$"c) : cnt = 4
                    nodes.RemoveRange(k, cnt)
                    plan.Kind = 2
                End If
            ElseIf first.IsWord("delete") Then
                Dim f As Integer = FindWord(nodes, 1, "from")
                If f > 1 Then nodes.RemoveRange(1, f - 1)          ' delete * from t / delete t.* from t
            ElseIf first.IsWord("update") Then
                Dim s As Integer = FindWord(nodes, 1, "set")
                If s < 0 Then Throw New OleDbException("Syntax error in UPDATE statement.")
                If nodes(1).Kind = NK.Group OrElse s > 2 Then
                    plan.Kind = 1 : plan.Nodes = nodes
                    Return plan
                End If
                Dim w As Integer = FindWord(nodes, s, "where")
                For Each item As List(Of SqlNode) In SplitTop(nodes, s + 1, If(w < 0, nodes.Count, w))
                    If item.Count > 3 AndAlso item(1).IsOp(".") Then
                        Dim at As Integer = nodes.IndexOf(item(0))
                        nodes.RemoveRange(at, 2)                    ' set t.col = ... -> set col = ...
                    End If
                Next
            ElseIf first.IsWord("create") AndAlso nodes.Count > 3 AndAlso nodes(1).IsWord("table") AndAlso nodes(3).Kind = NK.Group Then
                Dim defs As New List(Of SqlNode)
                For Each d As List(Of SqlNode) In SplitTop(nodes(3).Kids, 0, nodes(3).Kids.Count)
                    If defs.Count > 0 Then defs.Add(SqlNode.O(","))
                    defs.AddRange(If(d.Count > 1 AndAlso Not d(0).IsWord("constraint", "primary", "unique", "foreign", "check"), ColumnDef(d), d))
                Next
                nodes(3).Kids = defs
                plan.Sql = Emit(nodes)
                Return plan
            ElseIf first.IsWord("alter") AndAlso nodes.Count > 4 AndAlso nodes(1).IsWord("table") Then
                Dim op As SqlNode = nodes(3)
                Dim at As Integer = If(nodes(4).IsWord("column"), 5, 4)
                If op.IsWord("add") Then
                    Dim parts As New List(Of String)
                    For Each d As List(Of SqlNode) In SplitTop(nodes, at, nodes.Count)
                        parts.Add("ALTER TABLE " & nodes(2).Text & " ADD COLUMN " & Emit(ColumnDef(d)))
                    Next
                    plan.Sql = String.Join("; ", parts)
                ElseIf op.IsWord("drop") Then
                    plan.Sql = "ALTER TABLE " & nodes(2).Text & " DROP COLUMN " & Emit(nodes.GetRange(at, nodes.Count - at))
                Else
                    ' Only ADD and DROP are handled in this stub. ALTER TABLE ... ALTER COLUMN,
                    ' which Jet accepts, throws here.
                    Throw New OleDbException("ALTER TABLE " & op.Text & " is not supported.")
                End If
                Return plan
            ElseIf first.IsWord("drop", "create") Then
                plan.Sql = Emit(nodes)
                Return plan
            End If
            If first.IsWord("select") AndAlso nodes.Count > 3 AndAlso nodes(1).IsOp("*") AndAlso nodes(2).IsWord("from") Then
                Dim items As List(Of List(Of SqlNode)) = SplitTop(nodes, 3, FindWordAfter(nodes, 3, "where", "group", "order", "having"))
                If items.TrueForAll(Function(it) it.Count = 1 AndAlso (it(0).Kind = NK.Word OrElse it(0).Kind = NK.Quoted)) Then
                    plan.StarTables = items.Select(Function(it) Unquote(it(0).Text)).ToArray()
                End If
            End If
            plan.Sql = Emit(Xf(nodes))
            Return plan
        End Function

        ''' <summary>Jet column definition -> SQLite: autonumber, text without case.</summary>
        Private Shared Function ColumnDef(d As List(Of SqlNode)) As List(Of SqlNode)
            Dim name As SqlNode = d(0)
            Dim rest As List(Of SqlNode) = d.GetRange(1, d.Count - 1)
            Dim t As String = If(rest.Count > 0, rest(0).Text.ToLowerInvariant(), "")
            Dim res As New List(Of SqlNode) From {name}
            If FindWord(rest, 0, "identity") >= 0 Then
                res.Add(SqlNode.W("INTEGER PRIMARY KEY AUTOINCREMENT"))
                Return res
            End If
            If t = "ntext" OrElse t = "nvarchar" OrElse t = "varchar" Then rest.Add(SqlNode.W("COLLATE NOCASE"))
            res.AddRange(rest)
            Return res
        End Function

        Private Shared Function IsBoolGroup(g As SqlNode) As Boolean
            If g.Kids.Count = 0 OrElse g.Kids(0).IsWord("select") Then Return False
            Dim found As Boolean = False
            For Each x As SqlNode In g.Kids
                If x.IsOp(",") Then Return False
                If x.IsOp(Cmp) OrElse x.IsWord("and", "or", "not", "like", "is", "between") Then found = True
            Next
            Return found
        End Function

        ''' <summary>The expression rewrites, innermost groups first.</summary>
        Friend Shared Function Xf(src As List(Of SqlNode)) As List(Of SqlNode)
            For Each x As SqlNode In src
                If x.Kind = NK.Group Then x.Kids = Xf(x.Kids)
            Next
            For j As Integer = 0 To src.Count - 2
                If src(j).Kind = NK.Word AndAlso src(j + 1).Kind = NK.Group Then
                    Select Case src(j).Text.ToLowerInvariant()
                        Case "format" : src(j) = SqlNode.W("jetformat")
                        Case "rnd" : src(j) = SqlNode.W("jetrnd")
                    End Select
                End If
            Next
            Dim nodes As List(Of SqlNode) = Concat(src)
            Dim res As New List(Of SqlNode)
            Dim limit As String = Nothing
            Dim k As Integer = 0
            While k < nodes.Count
                Dim x As SqlNode = nodes(k)
                Dim prev As SqlNode = If(res.Count > 0, res(res.Count - 1), Nothing)
                Dim nxt As SqlNode = If(k + 1 < nodes.Count, nodes(k + 1), Nothing)
                ' Jet's TOP n also returns the rows that tie with the n-th row under the ORDER BY;
                ' the LIMIT n used here stops after exactly n rows.
                If x.IsWord("top") AndAlso prev IsNot Nothing AndAlso prev.IsWord("select", "distinct") AndAlso nxt IsNot Nothing AndAlso nxt.Kind = NK.Num Then
                    limit = nxt.Text : k += 2 : Continue While
                End If
                If x.IsWord("not") AndAlso nxt IsNot Nothing AndAlso nxt.Kind = NK.Group Then
                    ' Jet: Not(-1) = 0, Not(0) = -1
                    res.Add(SqlNode.Grp(SqlNode.O("-"), SqlNode.Grp(SqlNode.W("NOT"), nxt)))
                    k += 2 : Continue While
                End If
                If x.Kind = NK.Word AndAlso nxt IsNot Nothing AndAlso nxt.Kind = NK.Group AndAlso Not Keywords.Contains(x.Text) Then
                    res.Add(x) : res.Add(nxt) : k += 2 : Continue While   ' a function call
                End If
                If x.Kind = NK.Group AndAlso IsBoolGroup(x) AndAlso Not (prev IsNot Nothing AndAlso prev.IsWord("in")) Then
                    x = SqlNode.Grp(SqlNode.O("-"), x)            ' Jet True = -1
                ElseIf (x.Kind = NK.Str OrElse x.Kind = NK.Param) AndAlso
                       ((prev IsNot Nothing AndAlso prev.IsOp(Cmp)) OrElse (nxt IsNot Nothing AndAlso nxt.IsOp(Cmp))) Then
                    res.Add(x) : res.Add(SqlNode.W("COLLATE NOCASE")) : k += 1 : Continue While
                End If
                res.Add(x)
                k += 1
            End While
            ' ORDER BY: a constant integer term is a constant in Jet, not a column number.
            Dim ob As Integer = -1
            For j As Integer = 0 To res.Count - 2
                If res(j).IsWord("order") AndAlso res(j + 1).IsWord("by") Then ob = j + 2
            Next
            If ob > 0 Then
                Dim startItem As Integer = ob
                For j As Integer = ob To res.Count
                    If j = res.Count OrElse res(j).IsOp(",") OrElse res(j).IsWord("limit") Then
                        If startItem < j AndAlso res(startItem).Kind = NK.Num AndAlso (j - startItem = 1 OrElse (j - startItem = 2 AndAlso res(startItem + 1).IsWord("asc", "desc"))) Then
                            res(startItem) = SqlNode.Grp(res(startItem), SqlNode.O("+"), New SqlNode(NK.Num, "0"))
                        End If
                        startItem = j + 1
                        If j < res.Count AndAlso res(j).IsWord("limit") Then Exit For
                    End If
                Next
            End If
            If limit IsNot Nothing Then res.Add(SqlNode.W("LIMIT " & limit))
            Return res
        End Function

        ''' <summary>Jet '&amp;' (concatenation, below arithmetic, NULL as '') -> SQLite '||'.</summary>
        Private Shared Function Concat(nodes As List(Of SqlNode)) As List(Of SqlNode)
            If Not nodes.Exists(Function(x) x.IsOp("&")) Then Return nodes
            Dim res As New List(Of SqlNode)
            Dim k As Integer = 0
            While k < nodes.Count
                ' a run of operands joined by arithmetic and '&', up to a lower-precedence token
                Dim e As Integer = k
                While e < nodes.Count AndAlso Not nodes(e).IsOp(",", "=", "<>", "!=", "<", ">", "<=", ">=") AndAlso
                      Not (nodes(e).Kind = NK.Word AndAlso Keywords.Contains(nodes(e).Text))
                    e += 1
                End While
                If e = k Then res.Add(nodes(k)) : k += 1 : Continue While
                Dim run As List(Of SqlNode) = nodes.GetRange(k, e - k)
                If run.Exists(Function(x) x.IsOp("&")) Then
                    Dim parts As List(Of List(Of SqlNode)) = SplitOn(run, "&")
                    For p As Integer = 0 To parts.Count - 1
                        If p > 0 Then res.Add(SqlNode.O("||"))
                        Dim part As List(Of SqlNode) = parts(p)
                        If part.Count = 1 AndAlso part(0).Kind = NK.Str Then
                            res.Add(part(0))
                        Else
                            res.Add(SqlNode.W("ifnull"))
                            Dim g As New SqlNode(NK.Group, "", New List(Of SqlNode)(part))
                            g.Kids.Add(SqlNode.O(",")) : g.Kids.Add(New SqlNode(NK.Str, "''"))
                            res.Add(g)
                        End If
                    Next
                Else
                    res.AddRange(run)
                End If
                k = e
            End While
            Return res
        End Function
        Private Shared Function SplitOn(nodes As List(Of SqlNode), op As String) As List(Of List(Of SqlNode))
            Dim parts As New List(Of List(Of SqlNode))
            Dim cur As New List(Of SqlNode)
            For Each x As SqlNode In nodes
                If x.IsOp(op) Then parts.Add(cur) : cur = New List(Of SqlNode) Else cur.Add(x)
            Next
            parts.Add(cur)
            Return parts
        End Function

        '---------------------------------------------------------------- multi-table UPDATE
        ''' <summary>update a,b set a.x=..., b.y=... where ... and update (select top n * from ...
        ''' order by ...) set ...: reads the rowids and every SET value for the chosen rows first
        ''' (so each expression sees the values from before the update), then writes them.</summary>
        Private Shared Function RunUpdate(inner As SqliteConnection, conn As OleDbConnection, plan As JetPlan, params As OleDbParameterCollection) As Integer
            Dim nodes As List(Of SqlNode) = CloneNodes(plan.Nodes)
            Dim s As Integer = FindWord(nodes, 1, "set")
            Dim sel As List(Of SqlNode)
            Dim fromAt As Integer
            Dim setEnd As Integer
            If nodes(1).Kind = NK.Group Then
                sel = nodes(1).Kids
                If sel.Count = 0 OrElse Not sel(0).IsWord("select") Then Throw New OleDbException("Syntax error in UPDATE statement.")
                fromAt = FindWord(sel, 1, "from")
                setEnd = nodes.Count
                Dim w As Integer = FindWord(nodes, s, "where")
                If w > 0 Then Throw New OleDbException("UPDATE of a subquery with its own WHERE is not supported.")
                Dim lead As Integer = 1
                While lead < fromAt AndAlso (sel(lead).IsWord("distinct", "top") OrElse (lead > 1 AndAlso sel(lead - 1).IsWord("top")))
                    lead += 1
                End While
                sel.RemoveRange(lead, fromAt - lead)           ' drop the "*"
                fromAt = lead
            Else
                Dim w As Integer = FindWord(nodes, s, "where")
                setEnd = If(w < 0, nodes.Count, w)
                sel = New List(Of SqlNode) From {SqlNode.W("SELECT"), SqlNode.W("FROM")}
                sel.AddRange(nodes.GetRange(1, s - 1))
                If w > 0 Then sel.AddRange(nodes.GetRange(w, nodes.Count - w))
                fromAt = 1
            End If
            ' tables and aliases of the FROM list
            Dim tables As New List(Of String())                   ' {table, qualifier}
            Dim fe As Integer = FindWordAfter(sel, fromAt + 1, "where", "order", "group", "having")
            For Each item As List(Of SqlNode) In SplitTop(sel, fromAt + 1, fe)
                ' Jet accepts UPDATE over joined tables, such as UPDATE a INNER JOIN b ON a.k =
                ' b.k SET ... In this stub each FROM item must be a table, optionally followed by
                ' an alias or AS alias, so a JOIN item with more than three tokens throws.
                If item.Count = 0 OrElse item.Count > 3 OrElse item(0).Kind = NK.Group Then Throw New OleDbException("UPDATE over this FROM list is not supported.")
                tables.Add({Unquote(item(0).Text), item(item.Count - 1).Text})   ' t, t alias, t AS alias
            Next
            ' SET items -> (table index, column, value expression)
            Dim targets As New List(Of Integer)
            Dim cols As New List(Of String)
            Dim exprs As New List(Of List(Of SqlNode))
            For Each item As List(Of SqlNode) In SplitTop(nodes, s + 1, setEnd)
                Dim eq As Integer = item.FindIndex(Function(x) x.IsOp("="))
                If eq < 1 Then Throw New OleDbException("Syntax error in UPDATE statement.")
                Dim col As String
                Dim ti As Integer = -1
                If eq = 3 AndAlso item(1).IsOp(".") Then
                    Dim q As String = Unquote(item(0).Text)
                    col = Unquote(item(2).Text)
                    ti = tables.FindIndex(Function(t) String.Equals(Unquote(t(1)), q, StringComparison.OrdinalIgnoreCase))
                    If ti < 0 Then ti = tables.FindIndex(Function(t) String.Equals(t(0), q, StringComparison.OrdinalIgnoreCase))
                Else
                    col = Unquote(item(0).Text)
                    For t As Integer = 0 To tables.Count - 1
                        If TableColumns(inner, tables(t)(0)).Contains(col) Then ti = t : Exit For
                    Next
                End If
                If ti < 0 Then Throw New OleDbException("Unknown field name in UPDATE: '" & Emit(item.GetRange(0, eq)) & "'.")
                targets.Add(ti) : cols.Add(col) : exprs.Add(item.GetRange(eq + 1, item.Count - eq - 1))
            Next
            Dim tableOrder As New List(Of Integer)
            For Each t As Integer In targets
                If Not tableOrder.Contains(t) Then tableOrder.Add(t)
            Next
            Dim list As New List(Of SqlNode)
            For Each t As Integer In tableOrder
                If list.Count > 0 Then list.Add(SqlNode.O(","))
                list.Add(New SqlNode(NK.Word, tables(t)(1))) : list.Add(SqlNode.O(".")) : list.Add(SqlNode.W("rowid"))
            Next
            For Each e As List(Of SqlNode) In exprs
                list.Add(SqlNode.O(",")) : list.Add(SqlNode.O("+")) : list.Add(New SqlNode(NK.Group, "", e))
            Next
            sel.InsertRange(fromAt, list)
            Dim sql As String = Emit(Xf(sel))
            ' read everything first
            Dim rows As New List(Of Object())
            Try
                Using cmd As SqliteCommand = MakeCmd(inner, sql, params, plan.ParamCount)
                    Using r As SqliteDataReader = cmd.ExecuteReader()
                        While r.Read()
                            Dim v(r.FieldCount - 1) As Object
                            For c As Integer = 0 To r.FieldCount - 1
                                v(c) = ToStorage(r.GetValue(c))
                            Next
                            rows.Add(v)
                        End While
                    End Using
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
            If rows.Count = 0 Then Return 0
            ' then write, one statement per table
            Dim began As Boolean = conn.BeginIfNone()
            Dim ok As Boolean = False
            Try
                For p As Integer = 0 To tableOrder.Count - 1
                    Dim t As Integer = tableOrder(p)
                    Dim sb As New StringBuilder("UPDATE [" & tables(t)(0) & "] SET ")
                    Dim idx As New List(Of Integer)
                    For e As Integer = 0 To targets.Count - 1
                        If targets(e) <> t Then Continue For
                        If idx.Count > 0 Then sb.Append(", ")
                        sb.Append("[" & cols(e) & "] = @v" & idx.Count)
                        idx.Add(tableOrder.Count + e)
                    Next
                    sb.Append(" WHERE rowid = @rid")
                    Dim done As New HashSet(Of Long)
                    Using cmd As New SqliteCommand(sb.ToString(), inner)
                        Dim pr As New SqliteParameter("@rid", DbType.Int64)
                        cmd.Parameters.Add(pr)
                        Dim pv As New List(Of SqliteParameter)
                        For e As Integer = 0 To idx.Count - 1
                            pv.Add(New SqliteParameter("@v" & e)) : cmd.Parameters.Add(pv(e))
                        Next
                        For Each v As Object() In rows
                            If TypeOf v(p) Is DBNull Then Continue For
                            Dim rid As Long = Convert.ToInt64(v(p), CultureInfo.InvariantCulture)
                            If Not done.Add(rid) Then Continue For
                            pr.Value = rid
                            For e As Integer = 0 To idx.Count - 1
                                pv(e).Value = v(idx(e))
                            Next
                            cmd.ExecuteNonQuery()
                        Next
                    End Using
                Next
                ok = True
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            Finally
                If began Then conn.EndTx(ok)
            End Try
            Return rows.Count
        End Function

        Private Shared Function FindWordAfter(nodes As List(Of SqlNode), from As Integer, ParamArray words As String()) As Integer
            Dim k As Integer = FindWord(nodes, from, words)
            Return If(k < 0, nodes.Count, k)
        End Function
        Private Shared Function CloneNodes(nodes As List(Of SqlNode)) As List(Of SqlNode)
            Dim res As New List(Of SqlNode)
            For Each x As SqlNode In nodes
                res.Add(New SqlNode(x.Kind, x.Text, If(x.Kids Is Nothing, Nothing, CloneNodes(x.Kids))))
            Next
            Return res
        End Function

        Friend Shared Function TableColumns(inner As SqliteConnection, table As String) As HashSet(Of String)
            Dim res As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each c As String() In TableInfo(inner, table)
                res.Add(c(0))
            Next
            Return res
        End Function
        ''' <summary>{name, declared type, notnull, default, pk} per column.</summary>
        Friend Shared Function TableInfo(inner As SqliteConnection, table As String) As List(Of String())
            Dim res As New List(Of String())
            Using cmd As New SqliteCommand("PRAGMA table_info([" & table.Replace("]", "]]") & "])", inner)
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        res.Add({Convert.ToString(r.GetValue(1)), Convert.ToString(r.GetValue(2)), Convert.ToString(r.GetValue(3)),
                                 If(r.IsDBNull(4), Nothing, Convert.ToString(r.GetValue(4))), Convert.ToString(r.GetValue(5))})
                    End While
                End Using
            End Using
            If res.Count = 0 Then Throw New OleDbException("The Microsoft Jet database engine cannot find the input table or query '" & table & "'.")
            Return res
        End Function

        '---------------------------------------------------------------- command builder
        Friend Shared Function BuildCommand(kind As StatementType, sel As OleDbCommand, table As DataTable, mapping As DataTableMapping) As OleDbCommand
            Dim pc As Integer = 0
            Dim nodes As List(Of SqlNode) = Tokenize(sel.CommandText, pc)
            Dim f As Integer = FindWord(nodes, 0, "from")
            If f < 0 OrElse f + 1 >= nodes.Count Then Throw New InvalidOperationException("Dynamic SQL generation is not supported against a SelectCommand that does not return any base table information.")
            If f + 2 < nodes.Count AndAlso (nodes(f + 2).IsOp(",") OrElse FindWord(nodes, f + 2, "join") > 0) Then
                Throw New InvalidOperationException("Dynamic SQL generation is not supported against multiple base tables.")
            End If
            Dim tname As String = Unquote(nodes(f + 1).Text)
            Dim conn As OleDbConnection = sel.Connection
            If conn Is Nothing Then Throw New InvalidOperationException("The SelectCommand has no Connection.")
            Dim opened As Boolean = conn.State = ConnectionState.Closed
            If opened Then conn.Open()
            Dim info As List(Of String())
            Try
                info = TableInfo(conn.Inner, tname)
            Finally
                If opened Then conn.Close()
            End Try
            Dim pkCount As Integer = info.FindAll(Function(c) c(4) <> "0").Count
            Dim cmd As New OleDbCommand() With {.UpdatedRowSource = UpdateRowSource.None}
            Dim setCols As New List(Of String())
            For Each c As String() In info
                Dim auto As Boolean = pkCount = 1 AndAlso c(4) <> "0" AndAlso c(1).Equals("INTEGER", StringComparison.OrdinalIgnoreCase)
                If auto Then Continue For
                If table IsNot Nothing Then
                    Dim dsName As String = c(0)
                    If mapping IsNot Nothing AndAlso mapping.ColumnMappings.Contains(c(0)) Then dsName = mapping.ColumnMappings(c(0)).DataSetColumn
                    If Not table.Columns.Contains(dsName) Then Continue For
                End If
                setCols.Add(c)
            Next
            Dim sb As New StringBuilder()
            Dim q As String = "[" & tname & "]"
            ' a Null for a NOT NULL column with a default gets the default, as .NET's builder leaves it out
            Dim value As Func(Of String(), String) = Function(c) If(c(2) <> "0" AndAlso c(3) IsNot Nothing, "ifnull(?, " & c(3) & ")", "?")
            Dim param As Action(Of String, DataRowVersion) = Sub(col, ver) cmd.Parameters.Add(New OleDbParameter With {.ParameterName = "@" & col, .SourceColumn = col, .SourceVersion = ver})
            If kind = StatementType.Insert Then
                sb.Append("INSERT INTO " & q & " (")
                Dim vals As New StringBuilder()
                For Each c As String() In setCols
                    If vals.Length > 0 Then sb.Append(", ") : vals.Append(", ")
                    sb.Append("[" & c(0) & "]")
                    vals.Append(value(c))
                    param(c(0), DataRowVersion.Current)
                Next
                If setCols.Count = 0 Then sb.Length -= 2 : sb.Append(" DEFAULT VALUES") Else sb.Append(") VALUES (" & vals.ToString() & ")")
            Else
                If kind = StatementType.Update Then
                    sb.Append("UPDATE " & q & " SET ")
                    For k As Integer = 0 To setCols.Count - 1
                        sb.Append(If(k > 0, ", [", "[") & setCols(k)(0) & "] = " & value(setCols(k)))
                        param(setCols(k)(0), DataRowVersion.Current)
                    Next
                Else
                    sb.Append("DELETE FROM " & q)
                End If
                sb.Append(" WHERE ")
                ' The .NET command builder's default, ConflictOption.CompareAllSearchableValues,
                ' matches every original column value in WHERE. It also throws for UPDATE and
                ' DELETE when the select has no key columns. This stub matches only the
                ' primary-key columns when the table has any, and otherwise falls back to every
                ' SET column.
                Dim keys As List(Of String()) = If(pkCount > 0, info.FindAll(Function(c) c(4) <> "0"), setCols)
                For k As Integer = 0 To keys.Count - 1
                    sb.Append(If(k > 0, " AND [", "[") & keys(k)(0) & "] IS ?")
                    param(keys(k)(0), DataRowVersion.Original)
                Next
            End If
            cmd.CommandText = sb.ToString()
            Return cmd
        End Function

        '---------------------------------------------------------------- Excel export
        Private Shared Function ExportExcel(inner As SqliteConnection, plan As JetPlan, params As OleDbParameterCollection) As Integer
            If String.IsNullOrEmpty(plan.XlsPath) Then Throw New OleDbException("Could not find installable ISAM.")
            Dim wb As NPOI.HSSF.UserModel.HSSFWorkbook
            If IO.File.Exists(plan.XlsPath) Then
                Using fs As New IO.FileStream(plan.XlsPath, IO.FileMode.Open, IO.FileAccess.Read)
                    wb = New NPOI.HSSF.UserModel.HSSFWorkbook(fs)
                End Using
                If wb.GetSheet(plan.XlsSheet) IsNot Nothing Then Throw New OleDbException("Table '" & plan.XlsSheet & "' already exists.")
            Else
                wb = New NPOI.HSSF.UserModel.HSSFWorkbook()
            End If
            Dim sheet As NPOI.SS.UserModel.ISheet = wb.CreateSheet(plan.XlsSheet)
            Dim dateStyle As NPOI.SS.UserModel.ICellStyle = wb.CreateCellStyle()
            dateStyle.DataFormat = wb.CreateDataFormat().GetFormat("yyyy-mm-dd hh:mm:ss")
            Dim t As DataTable
            Try
                Using cmd As SqliteCommand = MakeCmd(inner, plan.Sql, params, plan.ParamCount), r As SqliteDataReader = cmd.ExecuteReader()
                    t = ReadAll(inner, r, Nothing)
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
            Dim head As NPOI.SS.UserModel.IRow = sheet.CreateRow(0)
            For c As Integer = 0 To t.Columns.Count - 1
                head.CreateCell(c).SetCellValue(t.Columns(c).ColumnName)
            Next
            For i As Integer = 0 To t.Rows.Count - 1
                Dim row As NPOI.SS.UserModel.IRow = sheet.CreateRow(i + 1)
                For c As Integer = 0 To t.Columns.Count - 1
                    Dim v As Object = t.Rows(i)(c)
                    If TypeOf v Is DBNull Then Continue For
                    Dim cell As NPOI.SS.UserModel.ICell = row.CreateCell(c)
                    If TypeOf v Is DateTime Then
                        cell.SetCellValue(CDate(v)) : cell.CellStyle = dateStyle
                    ElseIf TypeOf v Is Boolean Then
                        cell.SetCellValue(CBool(v))
                    ElseIf TypeOf v Is String Then
                        cell.SetCellValue(Microsoft.VisualBasic.Strings.Left(CStr(v), 32767))
                    ElseIf Not TypeOf v Is Byte() Then
                        cell.SetCellValue(Convert.ToDouble(v, CultureInfo.InvariantCulture))
                    End If
                Next
            Next
            Using fs As New IO.FileStream(plan.XlsPath, IO.FileMode.Create, IO.FileAccess.Write)
                wb.Write(fs)
            End Using
            Return t.Rows.Count
        End Function
    End Class

    ''' <summary>Jet's Rnd: Rnd(negative x) gives the same value for the same x (VB's generator).</summary>
    <SqliteFunction(Name:="jetrnd", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend NotInheritable Class JetRndFunction
        Inherits SqliteFunction
        Private _seed As Integer = &H50000
        Public Overrides Function Invoke(args As Object()) As Object
            Dim x As Single = 1
            If args.Length > 0 AndAlso args(0) IsNot Nothing AndAlso Not TypeOf args(0) Is DBNull Then x = Convert.ToSingle(args(0), CultureInfo.InvariantCulture)
            If x <> 0 Then
                If x < 0 Then
                    Dim bits As Long = BitConverter.ToUInt32(BitConverter.GetBytes(x), 0)
                    _seed = CInt((bits + (bits >> 24)) And &HFFFFFFL)
                End If
                _seed = CInt((CLng(_seed) * &H43FD43FDL + &HC39EC3L) And &HFFFFFFL)
            End If
            Return CDbl(CSng(_seed / 16777216.0))
        End Function
    End Class

    ''' <summary>Jet's Format(value, fmt) on the stored text of a date or a number.</summary>
    <SqliteFunction(Name:="jetformat", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend NotInheritable Class JetFormatFunction
        Inherits SqliteFunction
        Private Shared ReadOnly Formats As String() = {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-dd HH:mm", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF"}
        Public Overrides Function Invoke(args As Object()) As Object
            If args.Length = 0 OrElse args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return Nothing
            Dim v As Object = args(0)
            Dim fmt As String = If(args.Length > 1 AndAlso args(1) IsNot Nothing AndAlso Not TypeOf args(1) Is DBNull, Convert.ToString(args(1), CultureInfo.InvariantCulture), "")
            If TypeOf v Is String Then
                Dim d As DateTime
                If DateTime.TryParseExact(CStr(v), Formats, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then v = d
            End If
            If TypeOf v Is Byte() Then Return Nothing
            Return Microsoft.VisualBasic.Strings.Format(v, fmt)
        End Function
    End Class

End Namespace
