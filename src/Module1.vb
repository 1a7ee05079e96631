' Holds shared state and helpers for a Jet .mdb database reached through OLE DB. The SQL helpers
' run a statement, strip or rebuild a table, or count its rows. Each opens the shared conn and
' closes it before returning, so they must be called one at a time with conn closed. table_press
' compacts the database into a copy that replaces paiban.mdb, and jiqima derives a machine code
' string from WMI hardware data.
Imports VB = Microsoft.VisualBasic
Imports JRO
Imports System.Data.OleDb
Imports system.Management

Module Module1
    ''' <summary>
    ''' Counts failed login attempts for LoginForm1, which resets it to 0 on load.
    ''' </summary>
    Public i1 As Integer
    ''' <summary>
    ''' The one connection every SQL helper below shares. Each helper opens and closes it around its
    ''' own work, so none may be called while it is open.
    ''' </summary>
    Public conn As New OleDbConnection()
    Public ms As New msgclass
    Public renshu, ryz As Boolean
    Public Class msgclass '消息类
        Public msgstr As String
        Public jixu, zongshi, tuichu As Boolean
        Public Sub New()
            ' A new message object starts with tuichu set and the other flags False.
            tuichu = True
        End Sub
    End Class
    ''' <summary>
    ''' Holds 1001 rows by 2 columns, with both indexes starting at 0.
    ''' </summary>
    Public ididmap(1000, 1) As String
    Public EditCell As DataGridViewTextBoxEditingControl
    ''' <summary>
    ''' Runs one statement, opening and closing the shared conn around it, so conn must be closed on
    ''' entry. A failure closes conn and reaches the caller.
    ''' </summary>
    Sub sql_query(ByVal sqlstr As String) '执行（非查询）sql语句

        Try
            Dim comm As New OleDbCommand()
            comm.Connection = conn
            comm.CommandType = CommandType.Text
            comm.CommandText = sqlstr
            conn.Open()
            comm.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            conn.Close()
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Drops every column after the first two, then deletes all rows, leaving the table with only
    ''' its first two columns and no data. Failures, whether per column or overall, are swallowed
    ''' and only close conn.
    ''' </summary>
    Sub table_clear_cols(ByVal tablename As String, ByVal cols_save As Integer)

        Try
            Dim ds As New DataSet()
            Dim da As New OleDbDataAdapter()
            Dim thecomm As New OleDbCommandBuilder()
            Dim thecmd As New OleDbCommand
            Dim je As New JetEngine
            da.SelectCommand = New OleDbCommand
            da.SelectCommand.Connection = conn
            da.SelectCommand.CommandText = "select * from " & tablename
            da.InsertCommand = Nothing
            da.UpdateCommand = Nothing
            da.DeleteCommand = Nothing
            Dim colname As String
            thecomm = New OleDbCommandBuilder(da)
            da.Fill(ds, "table_be_clear")
            Dim colcount As Integer = ds.Tables("table_be_clear").Columns.Count
            ' Columns(i + 1) for i = 1 To colcount - 2 covers indexes 2 to colcount - 1, so a
            ' 5-column table loses indexes 2, 3 and 4.
            For i As Integer = 1 To colcount - 2
                Try
                    colname = ds.Tables("table_be_clear").Columns(i + 1).ColumnName
                    thecmd.Connection = conn
                    thecmd.CommandType = CommandType.Text
                    thecmd.CommandText = "Alter   Table   " & tablename & "   drop   " & colname
                    conn.Open()
                    Application.DoEvents()
                    Try
                        thecmd.ExecuteNonQuery()
                        conn.Close()
                    Catch ex As Exception
                        conn.Close()
                    End Try
                Catch ex As Exception
                    conn.Close()
                End Try
            Next
            thecmd.Connection = conn
            thecmd.CommandType = CommandType.Text
            thecmd.CommandText = "delete * from   " & tablename
            conn.Open()
            thecmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            conn.Close()
        End Try

    End Sub
    Sub table_press()
        Dim je As New JetEngine
        ' A leftover temp.mdb is removed first so the compaction target path is free.
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\temp.mdb") Then
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\temp.mdb")
        End If
        je.CompactDatabase(conn.ConnectionString, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\temp.mdb")
        ' The original is removed only after compacting returns.
        My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\paiban.mdb")
        My.Computer.FileSystem.MoveFile(Application.StartupPath & "\temp.mdb", Application.StartupPath & "\paiban.mdb")
    End Sub
    ''' <summary>
    ''' Recreates the table empty, with an auto-numbered idid primary key and one nvarchar(50)
    ''' column. The drop fails harmlessly when the table is absent, and a failed create is ignored
    ''' too.
    ''' </summary>
    Sub table_rebulid(ByVal droptablename As String, ByVal addcolname As String)
        conn.Open()
        Dim cmd As New OleDbCommand()
        cmd.Connection = conn
        cmd.CommandText = "drop table " & droptablename
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try

        ' The column name is bracketed so names with spaces are accepted.
        cmd.CommandText = "create table " & droptablename & " (idid int IDENTITY (1,1) PRIMARY KEY,[" & addcolname & "] nvarchar(50) )"
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try

        conn.Close()
    End Sub
    ''' <summary>
    ''' Performs the same rebuild, but leaves only the idid key column.
    ''' </summary>
    Sub table_rebulid(ByVal droptablename As String)
        conn.Open()
        Dim cmd As New OleDbCommand()
        cmd.Connection = conn
        cmd.CommandText = "drop table " & droptablename
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try

        cmd.CommandText = "create table " & droptablename & " (idid int IDENTITY (1,1) PRIMARY KEY  )"
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try

        conn.Close()
    End Sub
    ''' <summary>
    ''' Returns the number of rows, or 0 if the query fails.
    ''' </summary>
    Function getrowcount(ByVal tablename As String) As Integer
        ' Opening sits outside the Try, so a failure to open reaches the caller instead of
        ' returning 0.
        conn.Open()
        Dim comm As New OleDbCommand
        comm.Connection = conn
        comm.CommandText = "select * from " & tablename

        Dim da As New OleDbDataAdapter()
        da.SelectCommand = comm
        Dim ds As New DataSet()
        Dim bs As New BindingSource()
        Try
            da.Fill(ds, "cols")
            bs.DataSource = ds
            bs.DataMember = "cols"
            conn.Close()
            ' bs.Count is the row count of the filled cols table, so every row is fetched to get
            ' it.
            Return bs.Count
        Catch ex As Exception
            conn.Close()
            Return 0
        End Try


    End Function
    Public bs_map(0, 0), bs_banci(0, 0) As Integer
    Public datagridview3_clearing As Boolean = False
    Public macode As String
    Public shiyong, admi As Boolean
    Public form11 As Form1
    Public renyuan, taizhan, xd_num As Integer
    Public taizhan1, tzname As String
    Public e_temp As DataGridViewCellEventArgs
    Public ididmapindex As Integer
    Public value_not As Boolean
    Public fuzhihang() As Boolean
    Public worktime() As Single
    ' zidong starts True: until a roster is built in this run, 班次数统计 shows the last automatic
    ' roster's counts that lxbs and lxbsmap keep.
    Public yidonging, bunengdong As Boolean, zidong As Boolean = True
    Sub jiqima()

        Dim msc As ManagementObjectSearcher
        Dim msc1, msc2, msc3 As ManagementObjectSearcher
        Dim strBS As String
        Dim i As Integer
        Dim mo As ManagementObject
        msc = New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
        msc1 = New ManagementObjectSearcher("SELECT * FROM Win32_Processor")
        msc2 = New ManagementObjectSearcher("SELECT * FROM Win32_BaseBoard")
        msc3 = New ManagementObjectSearcher("Select * from Win32_BIOS")

        i = 0
        Dim sigm As UInt32
        Dim ss As UInt32
        For Each mo In msc.Get()

            sigm = CUInt(mo("signature"))
            i = i + 1
            If i = 1 Then
                ss = sigm

            End If


        Next

        ' With no disk drive found, ss stays 0 and macode starts with 0.
        macode = Trim(ss.ToString())
        For Each mo In msc2.Get()
            strBS = CStr(mo("SerialNumber"))
        Next
        macode = Trim(macode & strBS)
        For Each mo In msc3.Get()
            strBS = CStr(mo("SerialNumber"))
        Next
        macode = Trim(macode & strBS)
        macode = Trim(macode & My.Application.Info.Version.ToString())
    End Sub

End Module
