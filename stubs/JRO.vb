' Stand-in for the COM library JRO (Jet and Replication Objects), which has no Mono counterpart.
' CompactDatabase leaves a compacted full copy of the source database at the destination,
' through SQLite's VACUUM INTO; both arguments are Jet connection strings.
Imports System.Data.OleDb

Namespace Global.JRO

    Public Class JetEngine
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
            Dim dest As New OleDbConnection()
            dest.ConnectionString = Destconnection
            Dim con As New OleDbConnection()
            con.ConnectionString = SourceConnection
            Dim cmd As New OleDbCommand()
            cmd.Connection = con
            cmd.CommandText = "VACUUM INTO ?"
            cmd.Parameters.AddWithValue("?", dest.DataSource)
            con.Open()
            Try
                cmd.ExecuteNonQuery()
            Finally
                con.Close()
            End Try
        End Sub
    End Class

    Public Class JetEngineClass
        Inherits JetEngine
    End Class

End Namespace
