' Stands in for the Jet OLE DB provider (System.Data.OleDb with Microsoft.Jet.OLEDB.4.0): the
' classes the program uses, handing the work on to SQLite through Mono.Data.Sqlite. The .mdb file
' named by "Data Source" is a SQLite database. Jet SQL is translated in OleDbJet.vb.
' Dates are stored as invariant text "yyyy-MM-dd HH:mm:ss"; yes/no values as 1/0.
Option Strict On
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        Empty = 0
        SmallInt = 2
        [Integer] = 3
        [Single] = 4
        [Double] = 5
        Currency = 6
        [Date] = 7
        BSTR = 8
        IDispatch = 9
        [Error] = 10
        [Boolean] = 11
        [Variant] = 12
        IUnknown = 13
        [Decimal] = 14
        TinyInt = 16
        UnsignedTinyInt = 17
        UnsignedSmallInt = 18
        UnsignedInt = 19
        BigInt = 20
        UnsignedBigInt = 21
        Filetime = 64
        Guid = 72
        Binary = 128
        [Char] = 129
        WChar = 130
        Numeric = 131
        DBDate = 133
        DBTime = 134
        DBTimeStamp = 135
        PropVariant = 138
        VarNumeric = 139
        VarChar = 200
        LongVarChar = 201
        VarWChar = 202
        LongVarWChar = 203
        VarBinary = 204
        LongVarBinary = 205
    End Enum

    Public NotInheritable Class OleDbConnection
        Inherits DbConnection
        Implements ICloneable

        Private _connStr As String = ""
        Private _inner As SqliteConnection
        Friend TxDepth As Integer

        Public Sub New()
        End Sub
        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return _connStr
            End Get
            Set(value As String)
                If _inner IsNot Nothing Then Throw New InvalidOperationException("The connection is open.")
                _connStr = If(value, "")
            End Set
        End Property

        ''' <summary>The file named by Data Source, |DataDirectory| expanded, '\' turned to '/'.</summary>
        Public Overrides ReadOnly Property DataSource As String
            Get
                Return ResolvePath(_connStr)
            End Get
        End Property

        Friend Shared Function ResolvePath(connStr As String) As String
            Dim path As String = ""
            For Each part As String In connStr.Split(";"c)
                Dim eq As Integer = part.IndexOf("="c)
                If eq < 0 Then Continue For
                Dim key As String = part.Substring(0, eq).Trim().ToLowerInvariant()
                If key = "data source" OrElse key = "datasource" OrElse key = "dbq" Then path = part.Substring(eq + 1).Trim().Trim(""""c, "'"c)
            Next
            If path.IndexOf("|DataDirectory|", StringComparison.OrdinalIgnoreCase) >= 0 Then
                Dim dir As String = TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String)
                If String.IsNullOrEmpty(dir) Then dir = AppDomain.CurrentDomain.BaseDirectory
                dir = dir.TrimEnd("\"c, "/"c)
                Dim i As Integer = path.IndexOf("|DataDirectory|", StringComparison.OrdinalIgnoreCase)
                path = path.Substring(0, i) & dir & path.Substring(i + "|DataDirectory|".Length)
            End If
            Return path.Replace("\"c, "/"c)
        End Function

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property
        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return "04.00.0000"
            End Get
        End Property
        Public ReadOnly Property Provider As String
            Get
                Return "Microsoft.Jet.OLEDB.4.0"
            End Get
        End Property
        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(_inner Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property
        Friend ReadOnly Property Inner As SqliteConnection
            Get
                Return _inner
            End Get
        End Property

        Public Overrides Sub Open()
            If _inner IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Dim path As String = DataSource
            If path = "" Then Throw New InvalidOperationException("The ConnectionString property has not been initialized.")
            If Not IO.File.Exists(path) Then Throw New OleDbException("Could not find file '" & path & "'.")
            JetSql.RegisterFunctions()
            Dim c As New SqliteConnection("Data Source=" & path & ";Version=3")
            c.Open()
            _inner = c
            TxDepth = 0
            Try
                JetSql.Exec(c, "PRAGMA synchronous=OFF")
            Catch
            End Try
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        Public Overrides Sub Close()
            If _inner Is Nothing Then Return
            Dim c As SqliteConnection = _inner
            _inner = Nothing
            TxDepth = 0
            Try
                c.Close()
            Finally
                c.Dispose()
            End Try
            OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return CType(BeginDbTransaction(IsolationLevel.ReadCommitted), OleDbTransaction)
        End Function
        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            If _inner Is Nothing Then Throw New InvalidOperationException("The connection is closed.")
            If TxDepth > 0 Then Throw New InvalidOperationException("Parallel transactions are not supported.")
            JetSql.Exec(_inner, "BEGIN")
            TxDepth = 1
            Return New OleDbTransaction(Me)
        End Function

        ''' <summary>Begins a transaction unless one is running; returns whether it began one.</summary>
        Friend Function BeginIfNone() As Boolean
            If TxDepth > 0 OrElse _inner Is Nothing Then Return False
            JetSql.Exec(_inner, "BEGIN")
            TxDepth = 1
            Return True
        End Function
        Friend Sub EndTx(commit As Boolean)
            If _inner Is Nothing OrElse TxDepth = 0 Then Return
            TxDepth = 0
            JetSql.Exec(_inner, If(commit, "COMMIT", "ROLLBACK"))
        End Sub

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function
        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            Return New OleDbConnection(_connStr)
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
        Public Shadows ReadOnly Property Connection As OleDbConnection
            Get
                Return _conn
            End Get
        End Property
        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _conn
            End Get
        End Property
        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return IsolationLevel.ReadCommitted
            End Get
        End Property
        Public Overrides Sub Commit()
            _conn.EndTx(True)
        End Sub
        Public Overrides Sub Rollback()
            _conn.EndTx(False)
        End Sub
    End Class

    <Serializable>
    Public Class OleDbException
        Inherits DbException
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public NotInheritable Class OleDbParameter
        Inherits DbParameter
        Implements ICloneable

        Private _name As String = ""
        Private _type As OleDbType = OleDbType.VarWChar
        Private _typeSet As Boolean
        Private _value As Object

        Public Sub New()
        End Sub
        Public Sub New(name As String, value As Object)
            _name = If(name, "") : Me.Value = value
        End Sub
        Public Sub New(name As String, dataType As OleDbType)
            _name = If(name, "") : OleDbType = dataType
        End Sub
        Public Sub New(name As String, dataType As OleDbType, size As Integer)
            Me.New(name, dataType) : Me.Size = size
        End Sub
        Public Sub New(name As String, dataType As OleDbType, size As Integer, sourceColumn As String)
            Me.New(name, dataType, size) : Me.SourceColumn = sourceColumn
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

        Public Property OleDbType As OleDbType
            Get
                If Not _typeSet Then Return InferType(_value)
                Return _type
            End Get
            Set(value As OleDbType)
                _type = value : _typeSet = True
            End Set
        End Property

        Private Shared Function InferType(v As Object) As OleDbType
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return OleDbType.Empty
            Select Case Type.GetTypeCode(v.GetType())
                Case TypeCode.Boolean : Return OleDbType.Boolean
                Case TypeCode.Byte : Return OleDbType.UnsignedTinyInt
                Case TypeCode.Int16 : Return OleDbType.SmallInt
                Case TypeCode.Int32 : Return OleDbType.Integer
                Case TypeCode.Int64 : Return OleDbType.BigInt
                Case TypeCode.Single : Return OleDbType.Single
                Case TypeCode.Double : Return OleDbType.Double
                Case TypeCode.Decimal : Return OleDbType.Decimal
                Case TypeCode.DateTime : Return OleDbType.Date
                Case TypeCode.String, TypeCode.Char : Return OleDbType.VarWChar
            End Select
            If TypeOf v Is Byte() Then Return OleDbType.VarBinary
            If TypeOf v Is Guid Then Return OleDbType.Guid
            Return OleDbType.Variant
        End Function

        Public Overrides Property DbType As DbType
            Get
                Select Case OleDbType
                    Case OleDbType.Boolean : Return DbType.Boolean
                    Case OleDbType.SmallInt : Return DbType.Int16
                    Case OleDbType.Integer : Return DbType.Int32
                    Case OleDbType.BigInt : Return DbType.Int64
                    Case OleDbType.Single : Return DbType.Single
                    Case OleDbType.Double : Return DbType.Double
                    Case OleDbType.Currency : Return DbType.Currency
                    Case OleDbType.Decimal, OleDbType.Numeric : Return DbType.Decimal
                    Case OleDbType.Date, OleDbType.DBDate, OleDbType.DBTimeStamp : Return DbType.DateTime
                    Case OleDbType.Guid : Return DbType.Guid
                    Case OleDbType.Binary, OleDbType.VarBinary, OleDbType.LongVarBinary : Return DbType.Binary
                End Select
                Return DbType.String
            End Get
            Set(value As DbType)
                Select Case value
                    Case DbType.Boolean : OleDbType = OleDbType.Boolean
                    Case DbType.Int16, DbType.Byte : OleDbType = OleDbType.SmallInt
                    Case DbType.Int32 : OleDbType = OleDbType.Integer
                    Case DbType.Int64 : OleDbType = OleDbType.BigInt
                    Case DbType.Single : OleDbType = OleDbType.Single
                    Case DbType.Double : OleDbType = OleDbType.Double
                    Case DbType.Currency : OleDbType = OleDbType.Currency
                    Case DbType.Decimal : OleDbType = OleDbType.Decimal
                    Case DbType.Date, DbType.DateTime, DbType.DateTime2 : OleDbType = OleDbType.Date
                    Case DbType.Guid : OleDbType = OleDbType.Guid
                    Case DbType.Binary : OleDbType = OleDbType.VarBinary
                    Case Else : OleDbType = OleDbType.VarWChar
                End Select
            End Set
        End Property
        Public Overrides Sub ResetDbType()
            _typeSet = False
        End Sub
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = If(value, "")
            End Set
        End Property
        Public Overrides Property Size As Integer
        Public Overrides Property Precision As Byte
        Public Overrides Property Scale As Byte
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
            End Set
        End Property

        ''' <summary>The value as it is bound to SQLite (the storage contract).</summary>
        Friend Function StorageValue() As Object
            Dim v As Object = _value
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            If _typeSet AndAlso TypeOf v Is String Then
                Select Case _type
                    Case OleDbType.Date, OleDbType.DBDate, OleDbType.DBTimeStamp
                        Dim d As DateTime
                        If DateTime.TryParse(CStr(v), CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then v = d
                    Case OleDbType.Integer, OleDbType.SmallInt, OleDbType.BigInt, OleDbType.Double, OleDbType.Single
                        Dim dbl As Double
                        If Double.TryParse(CStr(v), NumberStyles.Float, CultureInfo.CurrentCulture, dbl) Then v = dbl
                End Select
            End If
            Return JetSql.ToStorage(v)
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim p As OleDbParameter = CType(MemberwiseClone(), OleDbParameter)
            Return p
        End Function
        Public Overrides Function ToString() As String
            Return _name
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
        Default Public Shadows Property Item(name As String) As OleDbParameter
            Get
                Return _list(IndexOfName(name))
            End Get
            Set(value As OleDbParameter)
                _list(IndexOfName(name)) = value
            End Set
        End Property
        Private Function IndexOfName(name As String) As Integer
            Dim i As Integer = IndexOf(name)
            If i < 0 Then Throw New IndexOutOfRangeException("No parameter named '" & name & "'.")
            Return i
        End Function

        Public Overloads Function Add(p As OleDbParameter) As OleDbParameter
            If p Is Nothing Then Throw New ArgumentNullException(NameOf(p))
            _list.Add(p)
            Return p
        End Function
        Public Overrides Function Add(value As Object) As Integer
            Add(CType(value, OleDbParameter))
            Return _list.Count - 1
        End Function
        Public Overloads Function Add(name As String, dataType As OleDbType) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType))
        End Function
        Public Overloads Function Add(name As String, dataType As OleDbType, size As Integer) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType, size))
        End Function
        Public Overloads Function Add(name As String, dataType As OleDbType, size As Integer, sourceColumn As String) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType, size, sourceColumn))
        End Function
        Public Function AddWithValue(name As String, value As Object) As OleDbParameter
            Return Add(New OleDbParameter(name, value))
        End Function
        Public Overrides Sub AddRange(values As Array)
            For Each o As Object In values
                Add(CType(o, OleDbParameter))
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
            Return _list(IndexOfName(parameterName))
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
            _list.RemoveAt(IndexOfName(parameterName))
        End Sub
        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            _list(index) = CType(value, OleDbParameter)
        End Sub
        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            _list(IndexOfName(parameterName)) = CType(value, OleDbParameter)
        End Sub
    End Class

    Public NotInheritable Class OleDbCommand
        Inherits DbCommand
        Implements ICloneable

        Private _text As String = ""
        Private _conn As OleDbConnection
        Private ReadOnly _params As New OleDbParameterCollection()

        Public Sub New()
        End Sub
        Public Sub New(cmdText As String)
            CommandText = cmdText
        End Sub
        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText : _conn = connection
        End Sub
        Public Sub New(cmdText As String, connection As OleDbConnection, transaction As OleDbTransaction)
            Me.New(cmdText, connection) : Me.Transaction = transaction
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
            End Set
        End Property
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean = True
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both
        Public Shadows Property Connection As OleDbConnection
            Get
                Return _conn
            End Get
            Set(value As OleDbConnection)
                _conn = value
            End Set
        End Property
        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _conn
            End Get
            Set(value As DbConnection)
                _conn = CType(value, OleDbConnection)
            End Set
        End Property
        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _params
            End Get
        End Property
        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _params
            End Get
        End Property
        Public Shadows Property Transaction As OleDbTransaction
        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return Transaction
            End Get
            Set(value As DbTransaction)
                Transaction = CType(value, OleDbTransaction)
            End Set
        End Property

        Public Overrides Sub Cancel()
        End Sub
        Public Overrides Sub Prepare()
        End Sub
        Public Shadows Function CreateParameter() As OleDbParameter
            Return New OleDbParameter()
        End Function
        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        Private Function OpenInner() As SqliteConnection
            If _conn Is Nothing Then Throw New InvalidOperationException("ExecuteNonQuery: Connection property has not been initialized.")
            If _conn.Inner Is Nothing Then Throw New InvalidOperationException("ExecuteNonQuery requires an open and available Connection. The connection's current state is closed.")
            Return _conn.Inner
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return JetSql.ExecuteNonQuery(OpenInner(), _conn, _text, _params)
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using r As DbDataReader = ExecuteDbDataReader(CommandBehavior.Default)
                If r.Read() AndAlso r.FieldCount > 0 Then Return r.GetValue(0)
            End Using
            Return Nothing
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return CType(ExecuteDbDataReader(CommandBehavior.Default), OleDbDataReader)
        End Function
        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Return CType(ExecuteDbDataReader(behavior), OleDbDataReader)
        End Function
        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Dim inner As SqliteConnection = OpenInner()
            Return JetSql.ExecuteReader(inner, _conn, _text, _params, If((behavior And CommandBehavior.CloseConnection) <> 0, _conn, Nothing))
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim c As New OleDbCommand(_text, _conn)
            c.CommandType = CommandType : c.CommandTimeout = CommandTimeout : c.UpdatedRowSource = UpdatedRowSource
            For Each p As OleDbParameter In _params
                c.Parameters.Add(CType(p.Clone(), OleDbParameter))
            Next
            Return c
        End Function
    End Class

    ''' <summary>Wraps SQLite's reader: Jet column naming (table.column for a name two tables share),
    ''' Int32 for integers, DateTime/Boolean for DATETIME/BIT columns.</summary>
    Public NotInheritable Class OleDbDataReader
        Inherits DbDataReader
        Private ReadOnly _r As SqliteDataReader
        Private ReadOnly _closeConn As OleDbConnection
        Private _names As String()
        Private _types As Type()
        Private ReadOnly _affected As Integer
        Private _closed As Boolean

        ''' <summary>r is Nothing for a statement that returned no rows (it has already run).</summary>
        Friend Sub New(r As SqliteDataReader, closeConn As OleDbConnection, affected As Integer, Optional starTables As String() = Nothing)
            _r = r : _closeConn = closeConn : _affected = affected
            LoadMeta(starTables)
        End Sub

        Private Sub LoadMeta(starTables As String())
            Dim n As Integer = If(_r Is Nothing, 0, _r.FieldCount)
            _names = New String(n - 1) {}
            _types = New Type(n - 1) {}
            Dim seen As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            Dim dup As Boolean = False
            For i As Integer = 0 To n - 1
                _names(i) = _r.GetName(i)
                If seen.ContainsKey(_names(i)) Then dup = True Else seen(_names(i)) = i
                Dim t As Type = GetType(Object)
                Try
                    t = _r.GetFieldType(i)
                Catch
                End Try
                If t Is GetType(Long) OrElse t Is GetType(Short) OrElse t Is GetType(Byte) Then t = GetType(Integer)
                If t Is GetType(Single) OrElse t Is GetType(Decimal) Then t = GetType(Double)
                _types(i) = t
            Next
            If dup Then JetSql.QualifyDuplicateNames(_r, _names, starTables)
        End Sub

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return _names.Length
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return _r IsNot Nothing AndAlso _r.HasRows
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return _closed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return If(_r Is Nothing, _affected, _r.RecordsAffected)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Sub Close()
            If _closed Then Return
            _closed = True
            If _r IsNot Nothing Then _r.Close()
            If _closeConn IsNot Nothing Then _closeConn.Close()
        End Sub
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
        Public Overrides Function NextResult() As Boolean
            Return False
        End Function
        Public Overrides Function Read() As Boolean
            Return _r IsNot Nothing AndAlso _r.Read()
        End Function

        Public Overrides Function GetName(ordinal As Integer) As String
            Return _names(ordinal)
        End Function
        Public Overrides Function GetOrdinal(name As String) As Integer
            For i As Integer = 0 To _names.Length - 1
                If String.Equals(_names(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New IndexOutOfRangeException(name)
        End Function
        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return _types(ordinal)
        End Function
        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return _r.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            If _r.IsDBNull(ordinal) Then Return DBNull.Value
            Dim t As Type = _types(ordinal)
            Try
                If t Is GetType(DateTime) Then Return _r.GetDateTime(ordinal)
                If t Is GetType(Boolean) Then Return _r.GetValue(ordinal) IsNot Nothing AndAlso Convert.ToDouble(_r.GetValue(ordinal), CultureInfo.InvariantCulture) <> 0
                Dim v As Object = _r.GetValue(ordinal)
                If t Is GetType(Object) OrElse v Is Nothing OrElse v.GetType() Is t Then Return v
                Return Convert.ChangeType(v, t, CultureInfo.InvariantCulture)
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                Return JetSql.Coerce(_r.GetValue(ordinal), t)
            End Try
        End Function
        Public Overrides Function GetValues(values As Object()) As Integer
            Dim n As Integer = Math.Min(values.Length, _names.Length)
            For i As Integer = 0 To n - 1
                values(i) = GetValue(i)
            Next
            Return n
        End Function
        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return _r.IsDBNull(ordinal)
        End Function
        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function
        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function
        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return _r.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function
        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return _r.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetDateTime(ordinal As Integer) As DateTime
            Return Convert.ToDateTime(GetValue(ordinal))
        End Function
        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal))
        End Function
        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal))
        End Function
        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal))
        End Function
        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return _r.GetGuid(ordinal)
        End Function
        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal))
        End Function
        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal))
        End Function
        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal))
        End Function
        Public Overrides Function GetString(ordinal As Integer) As String
            Return Convert.ToString(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me, False)
        End Function
        Public Overrides Function GetSchemaTable() As DataTable
            If _r Is Nothing Then Return Nothing
            Dim t As DataTable = _r.GetSchemaTable()
            If t IsNot Nothing AndAlso t.Columns.Contains("ColumnName") Then
                For i As Integer = 0 To Math.Min(t.Rows.Count, _names.Length) - 1
                    t.Rows(i)("ColumnName") = _names(i)
                    If t.Columns.Contains("DataType") Then t.Rows(i)("DataType") = _types(i)
                Next
            End If
            Return t
        End Function
    End Class

    Public NotInheritable Class OleDbRowUpdatingEventArgs
        Inherits RowUpdatingEventArgs
        Public Sub New(dataRow As DataRow, command As IDbCommand, statementType As StatementType, tableMapping As DataTableMapping)
            MyBase.New(dataRow, command, statementType, tableMapping)
        End Sub
        Public Shadows Property Command As OleDbCommand
            Get
                Return CType(MyBase.Command, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.Command = value
            End Set
        End Property
    End Class
    Public NotInheritable Class OleDbRowUpdatedEventArgs
        Inherits RowUpdatedEventArgs
        Public Sub New(dataRow As DataRow, command As IDbCommand, statementType As StatementType, tableMapping As DataTableMapping)
            MyBase.New(dataRow, command, statementType, tableMapping)
        End Sub
        Public Shadows ReadOnly Property Command As OleDbCommand
            Get
                Return CType(MyBase.Command, OleDbCommand)
            End Get
        End Property
    End Class
    Public Delegate Sub OleDbRowUpdatingEventHandler(sender As Object, e As OleDbRowUpdatingEventArgs)
    Public Delegate Sub OleDbRowUpdatedEventHandler(sender As Object, e As OleDbRowUpdatedEventArgs)

    Public NotInheritable Class OleDbDataAdapter
        Inherits DbDataAdapter
        Implements ICloneable

        Friend Builder As OleDbCommandBuilder
        Public Event RowUpdating As OleDbRowUpdatingEventHandler
        Public Event RowUpdated As OleDbRowUpdatedEventHandler

        Public Sub New()
        End Sub
        Public Sub New(selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub
        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub
        Public Sub New(selectCommandText As String, selectConnectionString As String)
            SelectCommand = New OleDbCommand(selectCommandText, New OleDbConnection(selectConnectionString))
        End Sub
        Private Sub New(from As OleDbDataAdapter)
            MyBase.New(from)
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

        Protected Overrides Function CreateRowUpdatingEvent(dataRow As DataRow, command As IDbCommand, statementType As StatementType, tableMapping As DataTableMapping) As RowUpdatingEventArgs
            Return New OleDbRowUpdatingEventArgs(dataRow, command, statementType, tableMapping)
        End Function
        Protected Overrides Function CreateRowUpdatedEvent(dataRow As DataRow, command As IDbCommand, statementType As StatementType, tableMapping As DataTableMapping) As RowUpdatedEventArgs
            Return New OleDbRowUpdatedEventArgs(dataRow, command, statementType, tableMapping)
        End Function
        Protected Overrides Sub OnRowUpdating(value As RowUpdatingEventArgs)
            If Builder IsNot Nothing Then Builder.OnRowUpdating(Me, value)
            Dim e As OleDbRowUpdatingEventArgs = TryCast(value, OleDbRowUpdatingEventArgs)
            If e IsNot Nothing Then RaiseEvent RowUpdating(Me, e)
        End Sub
        Protected Overrides Sub OnRowUpdated(value As RowUpdatedEventArgs)
            Dim e As OleDbRowUpdatedEventArgs = TryCast(value, OleDbRowUpdatedEventArgs)
            If e IsNot Nothing Then RaiseEvent RowUpdated(Me, e)
        End Sub

        ''' <summary>Every public Update lands here: runs the rows in one transaction (Jet-like: rows
        ''' written before an error stay written).</summary>
        Protected Overrides Function Update(dataRows As DataRow(), tableMapping As DataTableMapping) As Integer
            Dim conn As OleDbConnection = Nothing
            For Each c As OleDbCommand In {SelectCommand, InsertCommand, UpdateCommand, DeleteCommand}
                If c IsNot Nothing AndAlso c.Connection IsNot Nothing Then conn = c.Connection : Exit For
            Next
            If Builder IsNot Nothing Then Builder.ResetCache()
            If conn Is Nothing OrElse dataRows.Length = 0 Then Return MyBase.Update(dataRows, tableMapping)
            Dim opened As Boolean = False
            If conn.State = ConnectionState.Closed Then conn.Open() : opened = True
            Dim began As Boolean = False
            Try
                began = conn.BeginIfNone()
                Return MyBase.Update(dataRows, tableMapping)
            Finally
                If began Then conn.EndTx(True)
                If opened Then conn.Close()
            End Try
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            Return New OleDbDataAdapter(Me)
        End Function
    End Class

    ''' <summary>Makes INSERT/UPDATE/DELETE for the adapter's current single-table SelectCommand when
    ''' the adapter has none; a newer builder on the same adapter replaces the older one.</summary>
    Public NotInheritable Class OleDbCommandBuilder
        Inherits Component

        Private _adapter As OleDbDataAdapter
        Private ReadOnly _cache As New Dictionary(Of String, OleDbCommand)

        Public Sub New()
        End Sub
        Public Sub New(adapter As OleDbDataAdapter)
            DataAdapter = adapter
        End Sub

        Public Property QuotePrefix As String = "["
        Public Property QuoteSuffix As String = "]"

        Public Property DataAdapter As OleDbDataAdapter
            Get
                Return _adapter
            End Get
            Set(value As OleDbDataAdapter)
                If _adapter IsNot Nothing AndAlso _adapter.Builder Is Me Then _adapter.Builder = Nothing
                _adapter = value
                If value IsNot Nothing Then value.Builder = Me
                ResetCache()
            End Set
        End Property

        Public Sub RefreshSchema()
            ResetCache()
        End Sub
        Friend Sub ResetCache()
            _cache.Clear()
        End Sub

        Public Function GetInsertCommand() As OleDbCommand
            Return Generate(StatementType.Insert, Nothing, Nothing)
        End Function
        Public Function GetUpdateCommand() As OleDbCommand
            Return Generate(StatementType.Update, Nothing, Nothing)
        End Function
        Public Function GetDeleteCommand() As OleDbCommand
            Return Generate(StatementType.Delete, Nothing, Nothing)
        End Function

        Friend Sub OnRowUpdating(adapter As OleDbDataAdapter, e As RowUpdatingEventArgs)
            If e.Status <> UpdateStatus.Continue OrElse e.Command IsNot Nothing Then Return
            Select Case e.StatementType
                Case StatementType.Insert, StatementType.Update, StatementType.Delete
                    Try
                        Dim cmd As OleDbCommand = Generate(e.StatementType, e.Row.Table, e.TableMapping)
                        ' the adapter bound parameters before this event, so bind them here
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
            End Select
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
