Option Strict Off
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' The typed DataSet that every form's designer creates and binds (DataSetName "paibanDataSet").
''' All tables exist from the constructor on, with the columns of paiban.sql, because the
''' BindingSources resolve their DataMember and Sort while InitializeComponent runs. Each table
''' makes rows of its own row class, since the forms cast DataRowView.Row to paibanDataSet.banciRow
''' and the like. Only the typed members that the forms use are declared; every other column is
''' reached by name through Row("...").
''' </summary>
<DesignerCategory("code"), ToolboxItem(True)>
Partial Public Class paibanDataSet
    Inherits DataSet

    ''' <summary>
    ''' Each table is built once, by its property's initializer, which runs after the base
    ''' constructor and before the rest of New. The AddRange below therefore sees all fourteen
    ''' instances. Being read-only, a table can be filled and cleared but never swapped for another,
    ''' so BindingSources bound at design time keep pointing at the live table.
    ''' </summary>
    Public ReadOnly Property banci As New banciDataTable
    Public ReadOnly Property bancimap As New bancimapDataTable
    Public ReadOnly Property bancizu As New bancizuDataTable
    Public ReadOnly Property jibenxinxi As New jibenxinxiDataTable
    Public ReadOnly Property lxbsmap As New lxbsmapDataTable
    Public ReadOnly Property paichutiaojian As New paichutiaojianDataTable
    Public ReadOnly Property renyuanzu As New renyuanzuDataTable
    Public ReadOnly Property renyuanzulinshi As New renyuanzulinshiDataTable
    Public ReadOnly Property report3 As New report3DataTable
    Public ReadOnly Property riqileixing As New riqileixingDataTable
    Public ReadOnly Property riqizu As New riqizuDataTable
    Public ReadOnly Property setting1 As New setting1DataTable
    Public ReadOnly Property taizhan As New taizhanDataTable
    Public ReadOnly Property zhibandibiao As New zhibandibiaoDataTable

    Public Sub New()
        ' Passing the name to the base constructor sets DataSetName.
        MyBase.New("paibanDataSet")
        ' Each table joins the DataSet under its own TableName, such as "banci". The adapters'
        ' SelectText puts that same name after FROM, so a table's name must match its database
        ' table.
        Tables.AddRange(New DataTable() {banci, bancimap, bancizu, jibenxinxi, lxbsmap, paichutiaojian, renyuanzu,
                                         renyuanzulinshi, report3, riqileixing, riqizu, setting1, taizhan, zhibandibiao})
    End Sub

    ''' <summary>
    ''' Base of the tables: the key idid, then the columns added with C. New rows get temporary
    ''' negative keys; the database gives the real ones, which the next Fill brings back.
    ''' Defaults mirror paiban.sql, so a row added through a BindingSource is saved as the
    ''' database would have filled it.
    ''' </summary>
    Public MustInherit Class paibanTable(Of TRow As DataRow)
        Inherits DataTable

        ''' <summary>
        ''' Short aliases so the column lists in the table constructors read as C("name", S, ""): S
        ''' is String, I Integer, D Double, F Single, B Boolean and T Date.
        ''' </summary>
        Protected Shared ReadOnly S As Type = GetType(String), I As Type = GetType(Integer), D As Type = GetType(Double)
        Protected Shared ReadOnly F As Type = GetType(Single), B As Type = GetType(Boolean), T As Type = GetType(Date)
        ''' <summary>
        ''' Row factory handed in by each concrete table, for example Function(b) New banciRow(b).
        ''' NewRowFromBuilder calls it, so NewRow, Rows.Add and Fill all create the typed row class.
        ''' </summary>
        Private ReadOnly make As Func(Of DataRowBuilder, TRow)

        Protected Sub New(ByVal name As String, ByVal make As Func(Of DataRowBuilder, TRow))
            MyBase.New(name)
            Me.make = make
            ' idid is added before any C call, so it is always column 0 and heads the SELECT list
            ' that the adapters build from Columns.
            Dim key As DataColumn = Columns.Add("idid", I)
            ' With seed -1 and step -1, the first row added to an empty table gets -1, the next
            ' -2, and so on. These keys stay on the rows until the forms Fill again.
            key.AutoIncrement = True
            key.AutoIncrementSeed = -1
            key.AutoIncrementStep = -1
            ' As the primary key, idid must be unique in the table, so adding a duplicate throws
            ' ConstraintException. With ClearBeforeFill False, a Fill also merges an incoming row
            ' into the row with the same idid instead of appending a copy.
            PrimaryKey = New DataColumn() {key}
        End Sub

        ''' <summary>
        ''' A column added without def has no default, so a new row holds DBNull there and its typed
        ''' getter throws. With def, Convert.ChangeType gives the default the column's own type:
        ''' C("qianju", F, 0) stores Single 0, not Integer 0.
        ''' </summary>
        Protected Sub C(ByVal name As String, ByVal type As Type, Optional ByVal def As Object = Nothing)
            Dim col As DataColumn = Columns.Add(name, type)
            If def IsNot Nothing Then col.DefaultValue = Convert.ChangeType(def, type)
        End Sub

        ''' <summary>
        ''' DataTable calls this for every row it creates, whether from NewRow or while a data
        ''' adapter fills the table. Each row is therefore a TRow, which makes casts like CType(row,
        ''' banciRow) succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return make(builder)
        End Function

        ''' <summary>
        ''' Reporting TRow as the row type makes the arrays the table creates, such as those Select
        ''' returns, arrays of TRow.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(TRow)
        End Function
    End Class

    ''' <summary>
    ''' Base of the typed rows. As in generated typed rows, reading a DBNull through a typed property
    ''' throws StrongTypingException (several callers rely on a Try around that).
    ''' </summary>
    Public MustInherit Class paibanRow
        Inherits DataRow

        ''' <summary>
        ''' Protected: rows are only made through a table's factory, never directly.
        ''' </summary>
        Protected Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' Reads a column by name and hands back the Object as stored. Under Option Strict Off,
        ''' each typed getter converts that Object to its own return type late-bound.
        ''' </summary>
        Protected Function V(ByVal column As String) As Object
            Dim o As Object = Me(column)
            If o Is DBNull.Value Then
                ' For example, reading beizhu on a new banci row, which has no default, throws
                ' "The value for column 'beizhu' in table 'banci' is DBNull.".
                Throw New StrongTypingException("The value for column '" & column & "' in table '" & Table.TableName & "' is DBNull.")
            End If
            Return o
        End Function
    End Class

    '---------------------------------------------------------------------- banci (shifts)

    Public Class banciDataTable
        Inherits paibanTable(Of banciRow)

        Public Sub New()
            ' Column order after idid is the order of these C calls, and so the order of the
            ' SELECT list. A shift added through a grid starts with bancijibie 100, fenbu and
            ' biaoti "@所有日期@", zeros for counts, times and distances, and "没有限定" for the five
            ' limit columns. beizhu, bancimapname and jizhong start DBNull.
            MyBase.New("banci", Function(b) New banciRow(b))
            C("name", S, "")
            C("ciri", B, False)
            C("beizhu", S)
            C("lianxucishu", I, 0)
            C("zuixiaolianxutianshu", I, 0)
            C("bancijibie", I, 100)
            C("fenbu", S, "@所有日期@")
            C("suoshuzuID", I, 0)
            C("kaishimiaoxu", I, 0)
            C("jieshumiaoxu", I, 0)
            C("renshu", I, 0)
            C("qishishijian", S, "")
            C("zhongzhishijian", S, "")
            C("biaoti", S, "@所有日期@")
            C("bancimapid", I, 0)
            C("bancimapname", S)
            C("qianju", F, 0)
            C("houju", F, 0)
            C("jizhong", S)
            C("lxzbmin", S, "没有限定")
            C("lxzb", S, "没有限定")
            C("lxxx", S, "没有限定")
            C("xinshui", D, 0)
            C("abmin", S, "没有限定")
            C("abmax", S, "没有限定")
            C("jiange", B, False)
        End Sub
    End Class

    ''' <summary>
    ''' Typed properties exist only for the columns below. lianxucishu, bancijibie, suoshuzuID and
    ''' the other banci columns are read and written through Row("...").
    ''' </summary>
    Public Class banciRow
        Inherits paibanRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' A row added since the last Fill reads its temporary negative key here, for example -1. A
        ''' comparison against a database key only holds after the forms Fill again.
        ''' </summary>
        Public Property idid As Integer
            Get
                Return V("idid")
            End Get
            Set(ByVal value As Integer)
                Me("idid") = value
            End Set
        End Property

        Public Property name As String
            Get
                Return V("name")
            End Get
            Set(ByVal value As String)
                Me("name") = value
            End Set
        End Property

        ''' <summary>True when the shift ends on the next day.</summary>
        Public Property ciri As Boolean
            Get
                ' Backed by a Boolean column with default False, so a new shift reads False here
                ' rather than throwing.
                Return V("ciri")
            End Get
            Set(ByVal value As Boolean)
                Me("ciri") = value
            End Set
        End Property

        Public Property fenbu As String
            Get
                ' Defaults to "@所有日期@" like biaoti, so an untouched new shift carries the same
                ' marker in both.
                Return V("fenbu")
            End Get
            Set(ByVal value As String)
                Me("fenbu") = value
            End Set
        End Property

        Public Property renshu As Integer
            Get
                ' Integer column with default 0, so a new shift reads 0 until set.
                Return V("renshu")
            End Get
            Set(ByVal value As Integer)
                Me("renshu") = value
            End Set
        End Property

        ''' <summary>Start time as "HH:mm".</summary>
        Public Property qishishijian As String
            Get
                ' Defaults to "", as does zhongzhishijian, so a new shift reads rather than
                ' throws. Callers that parse the value as "HH:mm" get that empty text until the
                ' user enters a time.
                Return V("qishishijian")
            End Get
            Set(ByVal value As String)
                Me("qishishijian") = value
            End Set
        End Property

        ''' <summary>End time as "HH:mm".</summary>
        Public Property zhongzhishijian As String
            Get
                Return V("zhongzhishijian")
            End Get
            Set(ByVal value As String)
                Me("zhongzhishijian") = value
            End Set
        End Property

        ''' <summary>riqizu.idid as text, or "@所有日期@".</summary>
        Public Property biaoti As String
            Get
                ' Stored as text, so comparing it with an integer riqizu.idid needs a conversion
                ' on one side.
                Return V("biaoti")
            End Get
            Set(ByVal value As String)
                Me("biaoti") = value
            End Set
        End Property

        Public Property qianju As Single
            Get
                ' Column type F: V returns a boxed Single and the getter converts it. qianju and
                ' houju both default to 0.
                Return V("qianju")
            End Get
            Set(ByVal value As Single)
                Me("qianju") = value
            End Set
        End Property

        Public Property houju As Single
            Get
                Return V("houju")
            End Get
            Set(ByVal value As Single)
                Me("houju") = value
            End Set
        End Property

        Public Property lxzbmin As String
            Get
                ' lxzbmin, lxzb and lxxx each default to "没有限定", so a limit is only in force once
                ' the user changes the text.
                Return V("lxzbmin")
            End Get
            Set(ByVal value As String)
                Me("lxzbmin") = value
            End Set
        End Property

        Public Property lxzb As String
            Get
                Return V("lxzb")
            End Get
            Set(ByVal value As String)
                Me("lxzb") = value
            End Set
        End Property

        Public Property lxxx As String
            Get
                Return V("lxxx")
            End Get
            Set(ByVal value As String)
                Me("lxxx") = value
            End Set
        End Property

        Public Property xinshui As Double
            Get
                ' Double column with default 0. Unlike qianju and houju, this one is D, not F.
                Return V("xinshui")
            End Get
            Set(ByVal value As Double)
                Me("xinshui") = value
            End Set
        End Property

        Public Property abmin As String
            Get
                ' abmin and abmax default to "没有限定", like the three lx limits above.
                Return V("abmin")
            End Get
            Set(ByVal value As String)
                Me("abmin") = value
            End Set
        End Property

        Public Property abmax As String
            Get
                Return V("abmax")
            End Get
            Set(ByVal value As String)
                Me("abmax") = value
            End Set
        End Property

        Public Property jiange As Boolean
            Get
                ' Boolean flag, default False. Only rows that are explicitly set read True.
                Return V("jiange")
            End Get
            Set(ByVal value As Boolean)
                Me("jiange") = value
            End Set
        End Property
    End Class

    '---------------------------------------------------------------------- bancimap (mapped shifts)

    Public Class bancimapDataTable
        Inherits paibanTable(Of bancimapRow)

        Public Sub New()
            ' zdyb and lxxx have no default and start DBNull. bancimapRow declares no typed
            ' properties, so all of these are reached through Row("...").
            MyBase.New("bancimap", Function(b) New bancimapRow(b))
            C("name", S, "")
            C("yiju2", B, False)
            C("zdyb", S)
            C("lxxx", S)
            C("tbzx", S, "没有限定")
            C("tbzd", S, "没有限定")
        End Sub
    End Class

    Public Class bancimapRow
        Inherits paibanRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    '---------------------------------------------------------------------- bancizu (shift groups)

    Public Class bancizuDataTable
        Inherits paibanTable(Of bancizuRow)

        Public Sub New()
            ' bancizuID is a separate Integer column with default 0, distinct from the key idid.
            MyBase.New("bancizu", Function(b) New bancizuRow(b))
            C("bancizumingcheng", S, "")
            C("bancizuID", I, 0)
            C("baohanbanci", S, "")
        End Sub
    End Class

    Public Class bancizuRow
        Inherits paibanRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property bancizumingcheng As String
            Get
                Return V("bancizumingcheng")
            End Get
            Set(ByVal value As String)
                Me("bancizumingcheng") = value
            End Set
        End Property

        ''' <summary>Member shifts as "@@3@@7@@".</summary>
        Public Property baohanbanci As String
            Get
                ' Defaults to "", so a new group has no members. A membership test like
                ' Contains("@@3@@") is false on it.
                Return V("baohanbanci")
            End Get
            Set(ByVal value As String)
                Me("baohanbanci") = value
            End Set
        End Property
    End Class

    '---------------------------------------------------------------------- jibenxinxi (people)

    Public Class jibenxinxiDataTable
        Inherits paibanTable(Of jibenxinxiRow)

        Public Sub New()
            ' ID is its own Integer column with default 0, separate from idid. jiguan, zhengzhi,
            ' zhicheng, suoshutaizhan and zbid have no default.
            MyBase.New("jibenxinxi", Function(b) New jibenxinxiRow(b))
            C("ID", I, 0)
            C("name", S, "")
            C("age", I, 0)
            C("sex", I, 0)
            C("jiguan", S)
            C("zhengzhi", S)
            C("zhicheng", S)
            C("banshukongjian", I, 0)
            C("qianyibanxuhao", I, 0)
            C("jiatingzhuzhi", D, 0)
            C("suoshuzuID", I, 0)
            ' Date column with no default: a person who has never been given a value here holds
            ' DBNull, and any typed read must guard for it.
            C("zuijinzhibanshijian", T)
            C("zuijinbanciID", I, 0)
            C("lianxutianshu", I, 0)
            C("julixiangliang", D, 0)
            C("zhibancishu", I, 0)
            C("suoshutaizhan", S)
            ' Double, default 0. This is the column Formworktime's grid shows after its Fill.
            C("worktime", D, 0)
            C("lxzb1", I, 0)
            C("lxxx1", I, 0)
            C("zbcs", I, 0)
            C("zbid", S)
            C("zbmin", I, 0)
        End Sub
    End Class

    Public Class jibenxinxiRow
        Inherits paibanRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property idid As Integer
            Get
                ' The key. It differs from the ID property below, which reads a separate column.
                Return V("idid")
            End Get
            Set(ByVal value As Integer)
                Me("idid") = value
            End Set
        End Property

        Public Property ID As Integer
            Get
                ' Integer with default 0, so a person added through a grid reads 0 here until set.
                Return V("ID")
            End Get
            Set(ByVal value As Integer)
                Me("ID") = value
            End Set
        End Property

        Public Property name As String
            Get
                Return V("name")
            End Get
            Set(ByVal value As String)
                Me("name") = value
            End Set
        End Property
    End Class

    '---------------------------------------------------------------------- lxbsmap (counts per person and map)

    ''' <summary>
    ''' Only the two fixed columns: a roster run drops and re-adds the colmap&lt;id&gt; columns, so
    ''' the adapter must not name them.
    ''' </summary>
    Public Class lxbsmapDataTable
        Inherits paibanTable(Of lxbsmapRow)

        Public Sub New()
            ' SelectText lists whatever this DataTable instance holds in Columns at call time.
            ' Only idid and renmingidid are named while no other column has been added to it.
            MyBase.New("lxbsmap", Function(b) New lxbsmapRow(b))
            C("renmingidid", I, 0)
        End Sub
    End Class

    Public Class lxbsmapRow
        Inherits paibanRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    '---------------------------------------------------------------------- paichutiaojian (rules)

    Public Class paichutiaojianDataTable
        Inherits paibanTable(Of paichutiaojianRow)

        Public Sub New()
            ' The three ...idid columns are kept as text with default "", not as Integer, so they
            ' compare as strings.
            MyBase.New("paichutiaojian", Function(b) New paichutiaojianRow(b))
            C("renyuan", S, "")
            C("paizai", S, "")
            C("riqi", S, "")
            C("banci", S, "")
            C("renyuanidid", S, "")
            C("riqiidid", S, "")
            C("banciidid", S, "")
            ' The three xuanding... flags default to False, so a new rule starts with none of them
            ' set.
            C("xuandingrenyuanzu", B, False)
            C("xuandingriqizu", B, False)
            C("xuandingbancizu", B, False)
            C("suoshutaizhan", S)
        End Sub
    End Class

    Public Class paichutiaojianRow
        Inherits paibanRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property renyuan As String
            Get
                Return V("renyuan")
            End Get
            Set(ByVal value As String)
                Me("renyuan") = value
            End Set
        End Property

        ''' <summary>"不排在", "限排在" or "优先排在".</summary>
        Public Property paizai As String
            Get
                ' Defaults to "", so a new rule holds none of the three values until one is
                ' chosen.
                Return V("paizai")
            End Get
            Set(ByVal value As String)
                Me("paizai") = value
            End Set
        End Property

        Public Property riqi As String
            Get
                Return V("riqi")
            End Get
            Set(ByVal value As String)
                Me("riqi") = value
            End Set
        End Property

        Public Property banci As String
            Get
                Return V("banci")
            End Get
            Set(ByVal value As String)
                Me("banci") = value
            End Set
        End Property

        Public Property renyuanidid As String
            Get
                ' Text column: a rule keeps this value as a string, and it must be converted
                ' before comparing with an integer idid.
                Return V("renyuanidid")
            End Get
            Set(ByVal value As String)
                Me("renyuanidid") = value
            End Set
        End Property

        Public Property riqiidid As String
            Get
                Return V("riqiidid")
            End Get
            Set(ByVal value As String)
                Me("riqiidid") = value
            End Set
        End Property

        Public Property banciidid As String
            Get
                Return V("banciidid")
            End Get
            Set(ByVal value As String)
                Me("banciidid") = value
            End Set
        End Property

        Public Property xuandingrenyuanzu As Boolean
            Get
                Return V("xuandingrenyuanzu")
            End Get
            Set(ByVal value As Boolean)
                Me("xuandingrenyuanzu") = value
            End Set
        End Property

        Public Property xuandingriqizu As Boolean
            Get
                Return V("xuandingriqizu")
            End Get
            Set(ByVal value As Boolean)
                Me("xuandingriqizu") = value
            End Set
        End Property

        Public Property xuandingbancizu As Boolean
            Get
                Return V("xuandingbancizu")
            End Get
            Set(ByVal value As Boolean)
                Me("xuandingbancizu") = value
            End Set
        End Property
    End Class

    '---------------------------------------------------------------------- renyuanzu (people groups)

    Public Class renyuanzuDataTable
        Inherits paibanTable(Of renyuanzuRow)

        Public Sub New()
            ' suoshutaizhan has no default and starts DBNull. name and baohanrenyuan start as "".
            MyBase.New("renyuanzu", Function(b) New renyuanzuRow(b))
            C("name", S, "")
            C("baohanrenyuan", S, "")
            C("suoshutaizhan", S)
        End Sub
    End Class

    Public Class renyuanzuRow
        Inherits paibanRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property name As String
            Get
                Return V("name")
            End Get
            Set(ByVal value As String)
                Me("name") = value
            End Set
        End Property

        ''' <summary>Member people as "@@3@@7@@".</summary>
        Public Property baohanrenyuan As String
            Get
                Return V("baohanrenyuan")
            End Get
            Set(ByVal value As String)
                Me("baohanrenyuan") = value
            End Set
        End Property
    End Class

    '---------------------------------------------------------------------- renyuanzulinshi, taizhan, report3 (bound only)

    Public Class renyuanzulinshiDataTable
        Inherits paibanTable(Of renyuanzulinshiRow)

        Public Sub New()
            ' renyuanzulinshi, taizhan and report3 each have idid plus one column with no default,
            ' reached only by name through bindings.
            MyBase.New("renyuanzulinshi", Function(b) New renyuanzulinshiRow(b))
            C("name", S)
        End Sub
    End Class

    Public Class renyuanzulinshiRow
        Inherits paibanRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    Public Class taizhanDataTable
        Inherits paibanTable(Of taizhanRow)

        Public Sub New()
            MyBase.New("taizhan", Function(b) New taizhanRow(b))
            C("name", S)
        End Sub
    End Class

    Public Class taizhanRow
        Inherits paibanRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    Public Class report3DataTable
        Inherits paibanTable(Of report3Row)

        Public Sub New()
            MyBase.New("report3", Function(b) New report3Row(b))
            C("riqi", S)
        End Sub
    End Class

    Public Class report3Row
        Inherits paibanRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    '---------------------------------------------------------------------- riqileixing (roster dates)

    Public Class riqileixingDataTable
        Inherits paibanTable(Of riqileixingRow)

        Public Sub New()
            ' riqi has no default. Formsettings sets it on each row before Rows.Add, and
            ' Formriqizu reads it through the typed riqi getter, so a row left DBNull would throw
            ' there. A period from 2009-09-08 to 2009-09-10 gives three rows, keyed -1, -2 and -3
            ' until refilled.
            MyBase.New("riqileixing", Function(b) New riqileixingRow(b))
            C("riqi", T)
        End Sub
    End Class

    Public Class riqileixingRow
        Inherits paibanRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property riqi As Date
            Get
                Return V("riqi")
            End Get
            Set(ByVal value As Date)
                Me("riqi") = value
            End Set
        End Property
    End Class

    '---------------------------------------------------------------------- riqizu (date groups)

    Public Class riqizuDataTable
        Inherits paibanTable(Of riqizuRow)

        Public Sub New()
            ' A group added by Formriqizu's Button2 starts with name "" and baohanriqi "". Its
            ' save check rejects the blank name, and active() ticks no dates for it.
            MyBase.New("riqizu", Function(b) New riqizuRow(b))
            C("riqizumingcheng", S, "")
            C("baohanriqi", S, "")
        End Sub
    End Class

    Public Class riqizuRow
        Inherits paibanRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' The only typed member. baohanriqi is read and written through Row("baohanriqi").
        ''' </summary>
        Public Property riqizumingcheng As String
            Get
                Return V("riqizumingcheng")
            End Get
            Set(ByVal value As String)
                Me("riqizumingcheng") = value
            End Set
        End Property
    End Class

    '---------------------------------------------------------------------- setting1 (one row)

    Public Class setting1DataTable
        Inherits paibanTable(Of setting1Row)

        Public Sub New()
            ' yingshe defaults to "否" when a row is added locally.
            MyBase.New("setting1", Function(b) New setting1Row(b))
            C("yingshe", S, "否")
        End Sub
    End Class

    Public Class setting1Row
        Inherits paibanRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    '---------------------------------------------------------------------- zhibandibiao (candidates and assignments)

    Public Class zhibandibiaoDataTable
        Inherits paibanTable(Of zhibandibiaoRow)

        Public Sub New()
            ' riqi, shifouzhiban and zhibanshijian have no default. banciIDID and xingmingIDID
            ' default to 0 but are always set by AddzhibandibiaoRow.
            MyBase.New("zhibandibiao", Function(b) New zhibandibiaoRow(b))
            C("riqi", T)
            C("banciIDID", I, 0)
            C("xingmingIDID", I, 0)
            C("shifouzhiban", S)
            C("zhibanshijian", S)
        End Sub

        Public Function AddzhibandibiaoRow(ByVal riqi As Date, ByVal banciIDID As Integer, ByVal xingmingIDID As Integer,
                                           ByVal shifouzhiban As String, ByVal zhibanshijian As String) As zhibandibiaoRow
            ' NewRow runs the table's factory, so the row is a zhibandibiaoRow with its idid
            ' already taken from the counter. On a table that has seen no new rows, three calls
            ' give -1, -2 and -3.
            Dim row As zhibandibiaoRow = NewRow()
            row("riqi") = riqi
            row("banciIDID") = banciIDID
            row("xingmingIDID") = xingmingIDID
            row("shifouzhiban") = shifouzhiban
            row("zhibanshijian") = zhibanshijian
            ' Rows.Add marks the row Added, so the next adapter Update inserts it. The returned
            ' row still carries the temporary key.
            Rows.Add(row)
            Return row
        End Function
    End Class

    ''' <summary>
    ''' Declares no typed properties: callers read its columns by name.
    ''' </summary>
    Public Class zhibandibiaoRow
        Inherits paibanRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

End Class
