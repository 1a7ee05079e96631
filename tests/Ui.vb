Imports System.IO
Imports System.Threading
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Runs the program's forms on one UI thread as the program would, answers its message boxes
' and hands each modal window that a test waits for to that test.
Public Module Ui
    Public Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.Yes
    Private pump As Control
    Private waiting As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
    Private seen As New List(Of Form)
    Private handlerFailure As Exception

    Friend ReadOnly Property Forms As WindowsApplication1.My.MyProject.MyForms
        Get
            Return WindowsApplication1.My.MyProject.Forms
        End Get
    End Property

    ' The program keeps its database beside the running executable, which under the test host is
    ' the host's own folder; the typed adapters are pointed at the same file.
    Public ReadOnly Property Database As String
        Get
            Return Path.Combine(Application.StartupPath, "paiban.mdb")
        End Get
    End Property

    ' A fresh database from the shipped schema, the settings at their defaults and no open windows.
    Public Sub Fresh()
        Run(Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If f IsNot pump Then f.Dispose()
                Next
            End Sub)
        Messages.Clear()
        waiting.Clear()
        Answer = DialogResult.Yes
        ' Each setting back to its default and saved, as for a new user (under Mono, Reset reloads
        ' the saved user.config).
        Dim settings = WindowsApplication1.My.MySettings.Default
        For Each p As System.Configuration.SettingsProperty In settings.Properties
            settings(p.Name) = System.ComponentModel.TypeDescriptor.GetConverter(p.PropertyType).ConvertFromInvariantString(CStr(p.DefaultValue))
        Next
        settings.Save()
        For Each marker In {"paibanpai", "paibansor", "paibancis"}
            File.Delete(Environment.SystemDirectory & "\" & marker & ".dll")
        Next
        Dim db = Database
        File.Delete(db)
        AppDomain.CurrentDomain.SetData("DataDirectory", Application.StartupPath)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "排班软件.exe"), Path.Combine(Application.StartupPath, "排班软件.exe"), True)
        Sql(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "paiban.sql")))
        Restart()
    End Sub

    ' Module1's fields as at a start of the program (its type initializer run again), on the database.
    Public Sub Restart()
        GetType(WindowsApplication1.Form1).Assembly.GetType("WindowsApplication1.Module1").TypeInitializer.Invoke(Nothing, Nothing)
        WindowsApplication1.conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Database
    End Sub

    ' The rows of a query on the program's database, for the tests to look at.
    Public Function Query(ByVal sql As String) As DataTable
        Dim t As New DataTable
        Using con As New SqliteConnection("Data Source=" & Database)
            con.Open()
            Using da As New SqliteDataAdapter(sql, con)
                da.Fill(t)
            End Using
        End Using
        Return t
    End Function

    ' The rows of a query, each as its values joined by "|".
    Public Function Rows(ByVal sql As String) As String()
        Return Query(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    ' Answers the next file dialog with this file.
    Public Sub ChooseFile(ByVal file As String)
        WhenShown("", Sub(d)
                          d.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                          CType(d.AcceptButton, Button).PerformClick()
                      End Sub)
    End Sub

    ' Presses a key in the grid with these cells of one row selected.
    Public Sub Press(ByVal grid As DataGridView, ByVal key As Keys, ByVal row As Integer, ByVal ParamArray cols() As Integer)
        grid.ClearSelection()
        For Each c In cols
            grid.Rows(row).Cells(c).Selected = True
        Next
        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New KeyEventArgs(key)})
    End Sub

    ' Runs the action on the UI thread and waits for it.
    Public Sub Run(ByVal action As Action)
        If pump Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    pump = New Form With {.ShowInTaskbar = False}
                                    Dim h = pump.Handle
                                    Dim timer As New Windows.Forms.Timer With {.Interval = 50}
                                    AddHandler timer.Tick, AddressOf Tick
                                    timer.Start()
                                    ready.Set()
                                    Application.Run()
                                End Sub)
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            ready.WaitOne()
        End If
        Dim failure As Exception = Nothing
        pump.Invoke(Sub()
                        Try
                            action()
                        Catch ex As Exception
                            failure = ex
                        End Try
                    End Sub)
        If failure Is Nothing Then failure = handlerFailure
        handlerFailure = Nothing
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ' The next modal window of that name goes to the handler, which should close it. The handler
    ' runs from the message loop, so the windows it opens are answered too; a failure in it closes
    ' the window and fails the test.
    Public Sub WhenShown(ByVal name As String, ByVal handler As Action(Of Form))
        waiting.Enqueue(New KeyValuePair(Of String, Action(Of Form))(name, handler))
    End Sub

    ' A window is handed over once it is on top (its Load may have opened another) and is not
    ' inside its Shown handler (where DoEvents lets the timer run).
    Private Function Ready(ByVal f As Form) As Boolean
        If Application.OpenForms.Cast(Of Form).Last(Function(o) o.Visible) IsNot f Then Return False
        Return Not New StackTrace().GetFrames().Any(Function(frame) frame.GetMethod().Name = "OnShown")
    End Function

    ' Rows for the program's tables, entered with parameters as the screens store them.
    Public Sub Sql(ByVal statement As String, ByVal ParamArray values() As Object)
        Using con As New SqliteConnection("Data Source=" & Database)
            con.Open()
            Using cmd = con.CreateCommand()
                cmd.CommandText = statement
                For Each v In values
                    cmd.Parameters.Add(New SqliteParameter(DbType.Object, v))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' Opens a screen as the main window's menu does (a dialog that only another screen opens, such
    ' as Formry_zhuce, directly), hands it to the job and closes it.
    Public Sub Open(ByVal screen As String, ByVal job As Action(Of Form))
        WhenShown(screen, Sub(f)
                              job(f)
                              If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                          End Sub)
        Run(Sub()
                Forms.Form1.Show()
                Dim item = Forms.Form1.MenuStrip1.Items(screen & "ToolStripMenuItem")
                If item Is Nothing Then
                    CType(Forms.GetType().GetProperty(screen).GetValue(Forms), Form).ShowDialog()
                Else
                    item.PerformClick()
                End If
            End Sub)
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f Is pump OrElse Not f.Visible OrElse seen.Contains(f) Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                seen.Add(f)
                Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(CStr(text.GetValue(f)))
                Dim buttons = f.Controls.OfType(Of Button)().ToList()
                Dim pick = buttons.FirstOrDefault(Function(b) b.DialogResult = Answer)
                If pick Is Nothing Then pick = buttons.First()
                pick.PerformClick()
            ElseIf waiting.Count > 0 AndAlso f.Modal AndAlso f.Name = waiting.Peek().Key AndAlso Ready(f) Then
                seen.Add(f)
                Dim handler = waiting.Dequeue().Value
                pump.BeginInvoke(New MethodInvoker(Sub()
                                                       Try
                                                           handler(f)
                                                       Catch ex As Exception
                                                           handlerFailure = ex
                                                           f.Close()
                                                       End Try
                                                   End Sub))
            End If
        Next
    End Sub
End Module
