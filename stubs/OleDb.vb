' Stands in for the Jet OLE DB provider (System.Data.OleDb, Provider=Microsoft.Jet.OLEDB.4.0): the
' classes the program uses, handing the work on to SQLite through Mono.Data.Sqlite. The .mdb file
' named by "Data Source" is a SQLite database; Jet SQL is translated in OleDbJet.vb.
' Storage contract: dates are invariant text "yyyy-MM-dd HH:mm:ss" in DATETIME columns, yes/no
' values 1/0 in BIT NOT NULL DEFAULT 0 columns; reading gives DateTime/Boolean/Int32 back.
Option Strict On
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ' The types that the program's parameters name.
    Public Enum OleDbType
        Empty = 0
        [Integer] = 3
        [Date] = 7
        VarWChar = 202
    End Enum

    <Serializable>
    Public Class OleDbException
        Inherits DbException
        Public Sub New(message As String, Optional inner As Exception = Nothing)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public NotInheritable Class OleDbConnection
        Inherits DbConnection
        Private _connStr As String = ""
        Friend Inner As SqliteConnection
        Friend InTx As Boolean

        Public Sub New()
        End Sub
        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>Only stored when set: a path that does not exist fails at Open.</summary>
        Public Overrides Property ConnectionString As String
            Get
                Return _connStr
            End Get
            Set(value As String)
                If Inner IsNot Nothing Then Throw New InvalidOperationException("Not allowed to change the 'ConnectionString' property while the connection is open.")
                _connStr = If(value, "")
            End Set
        End Property

        ''' <summary>The file named by Data Source, |DataDirectory| expanded, '\' turned to '/'.</summary>
        Public Overrides ReadOnly Property DataSource As String
            Get
                Dim path As String = ""
                For Each part As String In _connStr.Split(";"c)
                    Dim eq As Integer = part.IndexOf("="c)
                    If eq > 0 AndAlso part.Substring(0, eq).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then path = part.Substring(eq + 1).Trim().Trim(""""c, "'"c)
                Next
                Dim i As Integer = path.IndexOf("|DataDirectory|", StringComparison.OrdinalIgnoreCase)
                If i >= 0 Then
                    Dim dir As String = TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String)
                    If String.IsNullOrEmpty(dir) Then dir = AppDomain.CurrentDomain.BaseDirectory
                    path = path.Substring(0, i) & dir.TrimEnd("\"c, "/"c) & path.Substring(i + "|DataDirectory|".Length)
                End If
                Return path.Replace("\"c, "/"c)
            End Get
        End Property
        Public Overrides ReadOnly Property Database As String = ""
        Public Overrides ReadOnly Property ServerVersion As String = "04.00.0000"
        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(Inner Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        ''' <summary>Throws on an open connection, as Jet does.</summary>
        Public Overrides Sub Open()
            If Inner IsNot Nothing Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            Dim path As String = DataSource
            If path = "" Then Throw New InvalidOperationException("The ConnectionString property has not been initialized.")
            If Not IO.File.Exists(path) Then Throw New OleDbException("Could not find file '" & path & "'.")
            JetSql.RegisterFunctions()
            Dim c As New SqliteConnection("Data Source=" & path)
            c.Open()
            Inner = c : InTx = False
            JetSql.Exec(c, "PRAGMA synchronous=OFF")
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        Public Overrides Sub Close()
            If Inner Is Nothing Then Return
            Dim c As SqliteConnection = Inner
            Inner = Nothing : InTx = False
            c.Dispose()
            OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException()
        End Sub

        ''' <summary>
        ''' The requested isolationLevel is ignored, unlike the real provider, which passes it on;
        ''' the transaction's IsolationLevel always reports ReadCommitted.
        ''' </summary>
        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            If Inner Is Nothing Then Throw New InvalidOperationException("The connection is closed.")
            If Not BeginIfNone() Then Throw New InvalidOperationException("OleDbConnection does not support parallel transactions.")
            Return New OleDbTransaction(Me)
        End Function
        ''' <summary>Begins a transaction unless one is running; says whether it began one.</summary>
        Friend Function BeginIfNone() As Boolean
            If InTx OrElse Inner Is Nothing Then Return False
            JetSql.Exec(Inner, "BEGIN")
            InTx = True
            Return True
        End Function
        Friend Sub EndTx(commit As Boolean)
            If Inner Is Nothing OrElse Not InTx Then Return
            InTx = False
            JetSql.Exec(Inner, If(commit, "COMMIT", "ROLLBACK"))
        End Sub

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public NotInheritable Class OleDbTransaction
        Inherits DbTransaction
        Private ReadOnly _conn As OleDbConnection
        Friend Sub New(c As OleDbConnection)
            _conn = c
        End Sub
        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _conn
            End Get
        End Property
        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel = IsolationLevel.ReadCommitted
        ''' <summary>
        ''' A second Commit or Rollback on the same transaction does nothing, because EndTx returns
        ''' when no transaction is running; the real OleDbTransaction throws
        ''' InvalidOperationException once it has completed.
        ''' </summary>
        Public Overrides Sub Commit()
            _conn.EndTx(True)
        End Sub
        Public Overrides Sub Rollback()
            _conn.EndTx(False)
        End Sub
    End Class

    Public NotInheritable Class OleDbParameter
        Inherits DbParameter
        Private _name As String = ""
        Public Sub New()
        End Sub
        Public Sub New(name As String, value As Object)
            ParameterName = name : Me.Value = value
        End Sub
        Public Sub New(name As String, dataType As OleDbType, Optional size As Integer = 0, Optional sourceColumn As String = "")
            ParameterName = name : OleDbType = dataType : Me.Size = size : Me.SourceColumn = sourceColumn
        End Sub
        Public Sub New(parameterName As String, dbType As OleDbType, size As Integer, direction As ParameterDirection,
                       isNullable As Boolean, precision As Byte, scale As Byte, srcColumn As String,
                       srcVersion As DataRowVersion, value As Object)
            Me.New(parameterName, dbType, size, srcColumn)
            Me.Direction = direction : Me.IsNullable = isNullable : Me.Precision = precision : Me.Scale = scale
            SourceVersion = srcVersion : Me.Value = value
        End Sub
        Public Sub New(parameterName As String, dbType As OleDbType, size As Integer, direction As ParameterDirection,
                       precision As Byte, scale As Byte, sourceColumn As String, sourceVersion As DataRowVersion,
                       sourceColumnNullMapping As Boolean, value As Object)
            Me.New(parameterName, dbType, size, sourceColumn)
            Me.Direction = direction : Me.Precision = precision : Me.Scale = scale
            Me.SourceVersion = sourceVersion : Me.SourceColumnNullMapping = sourceColumnNullMapping : Me.Value = value
        End Sub

        ''' <summary>Empty (not set) means: bound as the value's own type.</summary>
        Public Property OleDbType As OleDbType
        Public Overrides Property DbType As DbType
            Get
                Select Case OleDbType
                    Case OleDbType.Date : Return DbType.DateTime
                    Case OleDbType.Integer : Return DbType.Int32
                End Select
                Return If(OleDbType = OleDbType.Empty, DbType.Object, DbType.String)
            End Get
            Set(value As DbType)
                Select Case value
                    Case DbType.Date, DbType.DateTime, DbType.DateTime2 : OleDbType = OleDbType.Date
                    Case DbType.Int16, DbType.Int32, DbType.Int64, DbType.Byte : OleDbType = OleDbType.Integer
                    Case DbType.Object : OleDbType = OleDbType.Empty
                    Case Else : OleDbType = OleDbType.VarWChar
                End Select
            End Set
        End Property
        Public Overrides Sub ResetDbType()
            OleDbType = OleDbType.Empty
        End Sub
        Public Overrides Property ParameterName As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = If(value, "")
            End Set
        End Property
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property Size As Integer
        Public Overrides Property Precision As Byte
        Public Overrides Property Scale As Byte
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object

        ''' <summary>The value as bound to SQLite (the storage contract); text given to a Date or
        ''' number parameter is converted first, as Jet does.</summary>
        Friend Function StorageValue() As Object
            Dim v As Object = Value
            If TypeOf v Is String Then
                Select Case OleDbType
                    Case OleDbType.Date
                        Dim d As DateTime
                        If DateTime.TryParse(CStr(v), CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then v = d
                    Case OleDbType.Integer
                        Dim x As Double
                        If Double.TryParse(CStr(v), NumberStyles.Float, CultureInfo.CurrentCulture, x) Then v = x
                End Select
            End If
            Return JetSql.ToStorage(v)
        End Function
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Inherits DbParameterCollection
        Private ReadOnly _list As New List(Of OleDbParameter)

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return _list
            End Get
        End Property
        Default Public Shadows Property Item(index As Integer) As OleDbParameter
            Get
                Return _list(index)
            End Get
            Set(value As OleDbParameter)
                _list(index) = value
            End Set
        End Property
        Private Function Find(name As String) As Integer
            Dim i As Integer = IndexOf(name)
            If i < 0 Then Throw New IndexOutOfRangeException("An OleDbParameter with ParameterName '" & name & "' is not contained by this OleDbParameterCollection.")
            Return i
        End Function

        ''' <summary>
        ''' Neither Add checks its argument, so a null parameter, or one already held by another
        ''' collection, is accepted; the real OleDbParameterCollection throws for both.
        ''' </summary>
        Public Overloads Function Add(p As OleDbParameter) As OleDbParameter
            _list.Add(p)
            Return p
        End Function
        Public Overrides Function Add(value As Object) As Integer
            _list.Add(CType(value, OleDbParameter))
            Return _list.Count - 1
        End Function
        Public Function AddWithValue(name As String, value As Object) As OleDbParameter
            Return Add(New OleDbParameter(name, value))
        End Function
        Public Overrides Sub AddRange(values As Array)
            For Each o As Object In values
                _list.Add(CType(o, OleDbParameter))
            Next
        End Sub
        Public Overrides Sub Clear()
            _list.Clear()
        End Sub
        Public Overrides Function Contains(value As Object) As Boolean
            Return IndexOf(value) >= 0
        End Function
        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function
        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(_list, ICollection).CopyTo(array, index)
        End Sub
        Public Overrides Function GetEnumerator() As IEnumerator
            Return _list.GetEnumerator()
        End Function
        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return _list(index)
        End Function
        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Return _list(Find(parameterName))
        End Function
        Public Overrides Function IndexOf(value As Object) As Integer
            Return _list.IndexOf(TryCast(value, OleDbParameter))
        End Function
        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return _list.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Overrides Sub Insert(index As Integer, value As Object)
            _list.Insert(index, CType(value, OleDbParameter))
        End Sub
        Public Overrides Sub Remove(value As Object)
            _list.Remove(CType(value, OleDbParameter))
        End Sub
        Public Overrides Sub RemoveAt(index As Integer)
            _list.RemoveAt(index)
        End Sub
        Public Overrides Sub RemoveAt(parameterName As String)
            _list.RemoveAt(Find(parameterName))
        End Sub
        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            _list(index) = CType(value, OleDbParameter)
        End Sub
        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            _list(Find(parameterName)) = CType(value, OleDbParameter)
        End Sub
    End Class

    ''' <summary>'?' markers bind the parameters by position, whatever their names; parameters
    ''' beyond the markers are ignored.</summary>
    Public NotInheritable Class OleDbCommand
        Inherits DbCommand
        Private _text As String = ""

        Public Sub New()
        End Sub
        Public Sub New(cmdText As String, Optional connection As OleDbConnection = Nothing)
            CommandText = cmdText : Me.Connection = connection
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
            End Set
        End Property
        ''' <summary>
        ''' CommandTimeout is stored but never read, so a slow statement is not cut off; the real
        ''' command hands the timeout to the provider.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean = True
        ' Jet returns no records from INSERT/UPDATE/DELETE, so None means the same and lets
        ' DbDataAdapter.Update run ExecuteNonQuery.
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.None
        Public Shadows Property Connection As OleDbConnection
        Public Shadows ReadOnly Property Parameters As New OleDbParameterCollection()
        Public Shadows Property Transaction As OleDbTransaction
        Protected Overrides Property DbConnection As DbConnection
            Get
                Return Connection
            End Get
            Set(value As DbConnection)
                Connection = CType(value, OleDbConnection)
            End Set
        End Property
        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return Parameters
            End Get
        End Property
        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return Transaction
            End Get
            Set(value As DbTransaction)
                Transaction = CType(value, OleDbTransaction)
            End Set
        End Property

        ''' <summary>
        ''' Cancel and Prepare do nothing here, while the real command passes them to the provider.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub
        Public Overrides Sub Prepare()
        End Sub
        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        Private Function OpenInner(what As String) As SqliteConnection
            If Connection Is Nothing Then Throw New InvalidOperationException(what & ": Connection property has not been initialized.")
            If Connection.Inner Is Nothing Then Throw New InvalidOperationException(what & " requires an open and available Connection. The connection's current state is closed.")
            Return Connection.Inner
        End Function
        Public Overrides Function ExecuteNonQuery() As Integer
            Return JetSql.ExecuteNonQuery(OpenInner("ExecuteNonQuery"), Connection, _text, Parameters)
        End Function
        Public Overrides Function ExecuteScalar() As Object
            Dim t As DataTable = JetSql.Query(OpenInner("ExecuteScalar"), Connection, _text, Parameters)
            Return If(t.Rows.Count > 0 AndAlso t.Columns.Count > 0, t.Rows(0)(0), Nothing)
        End Function
        ''' <summary>The rows come read in full (Jet's column names and types).</summary>
        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Dim t As DataTable = JetSql.Query(OpenInner("ExecuteReader"), Connection, _text, Parameters)
            ' The rows are already copied into the DataTable, so CloseConnection closes the
            ' connection before the reader is returned; the real provider waits until the reader
            ' is closed.
            If (behavior And CommandBehavior.CloseConnection) <> 0 Then Connection.Close()
            Return t.CreateDataReader()
        End Function
    End Class

    ''' <summary>Fill opens and closes a closed connection and leaves an open one open (the base
    ''' class does that); Update runs in one transaction, for speed.</summary>
    Public NotInheritable Class OleDbDataAdapter
        Inherits DbDataAdapter
        Friend Builder As OleDbCommandBuilder

        Public Sub New()
        End Sub
        Public Sub New(selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub
        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return CType(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property
        Public Shadows Property InsertCommand As OleDbCommand
            Get
                Return CType(MyBase.InsertCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.InsertCommand = value
            End Set
        End Property
        Public Shadows Property UpdateCommand As OleDbCommand
            Get
                Return CType(MyBase.UpdateCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property
        Public Shadows Property DeleteCommand As OleDbCommand
            Get
                Return CType(MyBase.DeleteCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.DeleteCommand = value
            End Set
        End Property

        Protected Overrides Sub OnRowUpdating(value As RowUpdatingEventArgs)
            If Builder IsNot Nothing Then Builder.OnRowUpdating(value)
            MyBase.OnRowUpdating(value)
        End Sub

        ' Every public Update lands here.
        Protected Overrides Function Update(dataRows As DataRow(), tableMapping As DataTableMapping) As Integer
            Dim conn As OleDbConnection = Nothing
            For Each c As OleDbCommand In {SelectCommand, InsertCommand, UpdateCommand, DeleteCommand}
                If conn Is Nothing AndAlso c IsNot Nothing Then conn = c.Connection
            Next
            If Builder IsNot Nothing Then Builder.RefreshSchema()
            If conn Is Nothing OrElse dataRows.Length = 0 Then Return MyBase.Update(dataRows, tableMapping)
            Dim opened As Boolean = conn.State = ConnectionState.Closed
            If opened Then conn.Open()
            Dim began As Boolean = conn.BeginIfNone()
            Try
                Return MyBase.Update(dataRows, tableMapping)
            Finally
                If began Then conn.EndTx(True) ' rows written before an error stay written, as on Jet
                If opened Then conn.Close()
            End Try
        End Function
    End Class

    ''' <summary>Gives the adapter an INSERT/UPDATE/DELETE, made from its current single-table
    ''' SelectCommand, for each row it has no command for; a newer builder on the same adapter
    ''' replaces the older one.</summary>
    Public NotInheritable Class OleDbCommandBuilder
        Inherits Component
        Private _adapter As OleDbDataAdapter
        Private ReadOnly _cache As New Dictionary(Of String, OleDbCommand)

        Public Sub New()
        End Sub
        Public Sub New(adapter As OleDbDataAdapter)
            DataAdapter = adapter
        End Sub

        Public Property DataAdapter As OleDbDataAdapter
            Get
                Return _adapter
            End Get
            Set(value As OleDbDataAdapter)
                If _adapter IsNot Nothing AndAlso _adapter.Builder Is Me Then _adapter.Builder = Nothing
                _adapter = value
                If value IsNot Nothing Then value.Builder = Me
                RefreshSchema()
            End Set
        End Property
        Public Sub RefreshSchema()
            _cache.Clear()
        End Sub

        Friend Sub OnRowUpdating(e As RowUpdatingEventArgs)
            If e.Status <> UpdateStatus.Continue OrElse e.Command IsNot Nothing OrElse e.StatementType = StatementType.Select Then Return
            Try
                Dim cmd As OleDbCommand = Generate(e.StatementType, e.Row.Table, e.TableMapping)
                ' The adapter binds parameters before this event, so bind them here.
                For Each p As OleDbParameter In cmd.Parameters
                    Dim col As String = p.SourceColumn
                    If e.TableMapping IsNot Nothing AndAlso e.TableMapping.ColumnMappings.Contains(col) Then col = e.TableMapping.ColumnMappings(col).DataSetColumn
                    Dim ver As DataRowVersion = If(e.StatementType = StatementType.Delete, DataRowVersion.Original, p.SourceVersion)
                    p.Value = If(e.Row.HasVersion(ver), e.Row(col, ver), DBNull.Value)
                Next
                e.Command = cmd
            Catch ex As Exception
                e.Errors = ex
                e.Status = UpdateStatus.ErrorsOccurred
            End Try
        End Sub

        Private Function Generate(kind As StatementType, table As DataTable, mapping As DataTableMapping) As OleDbCommand
            If _adapter Is Nothing OrElse _adapter.SelectCommand Is Nothing Then Throw New InvalidOperationException("The DataAdapter.SelectCommand property needs to be initialized.")
            Dim sel As OleDbCommand = _adapter.SelectCommand
            Dim key As String = kind.ToString() & ChrW(1) & sel.CommandText & ChrW(1) & If(table Is Nothing, "", table.TableName & ChrW(1) & table.Columns.Count)
            Dim cmd As OleDbCommand = Nothing
            If Not _cache.TryGetValue(key, cmd) Then
                cmd = JetSql.BuildCommand(kind, sel, table, mapping)
                _cache(key) = cmd
            End If
            cmd.Connection = sel.Connection
            cmd.Transaction = sel.Transaction
            Return cmd
        End Function
    End Class

End Namespace
