Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data.OleDb

Namespace paibanDataSetTableAdapters

    ''' <summary>
    ''' Base of the table adapters, on My.Settings.paibanConnectionString. Fill selects the typed
    ''' table's own columns in idid order: the move up/down buttons swap row contents and leave the
    ''' keys in place, so idid order is the order the user sees. Update writes inserts, changes and
    ''' deletes. New rows keep their temporary keys; the forms Fill again before they use them.
    ''' </summary>
    <DesignerCategory("code"), ToolboxItem(True)>
    Public MustInherit Class paibanTableAdapter(Of TTable As DataTable)
        Inherits Component

        Public Property ClearBeforeFill As Boolean = True

        Public Overridable Function Fill(ByVal dataTable As TTable) As Integer
            If ClearBeforeFill Then dataTable.Clear()
            Using con As New OleDbConnection(My.Settings.paibanConnectionString)
                Dim da As New OleDbDataAdapter(SelectText(dataTable), con)
                Return da.Fill(dataTable)
            End Using
        End Function

        Public Overridable Function Update(ByVal dataTable As TTable) As Integer
            Using con As New OleDbConnection(My.Settings.paibanConnectionString)
                Dim da As New OleDbDataAdapter(SelectText(dataTable), con)
                ' The builder finds rows by the key alone, as Jet's AutoNumber did, and leaves idid
                ' to the database. The adapter runs all the rows in one transaction.
                Dim cb As New OleDbCommandBuilder(da)
                Return da.Update(dataTable)
            End Using
        End Function

        ''' <summary>"SELECT idid, name, ... FROM banci ORDER BY idid"</summary>
        Private Shared Function SelectText(ByVal dataTable As DataTable) As String
            Dim names As New List(Of String)
            For Each col As DataColumn In dataTable.Columns
                names.Add(col.ColumnName)
            Next
            Return "SELECT " & String.Join(", ", names) & " FROM " & dataTable.TableName & " ORDER BY idid"
        End Function
    End Class

    Public Class banciTableAdapter
        Inherits paibanTableAdapter(Of paibanDataSet.banciDataTable)
    End Class

    Public Class bancimapTableAdapter
        Inherits paibanTableAdapter(Of paibanDataSet.bancimapDataTable)
    End Class

    Public Class bancizuTableAdapter
        Inherits paibanTableAdapter(Of paibanDataSet.bancizuDataTable)
    End Class

    Public Class jibenxinxiTableAdapter
        Inherits paibanTableAdapter(Of paibanDataSet.jibenxinxiDataTable)
    End Class

    Public Class lxbsmapTableAdapter
        Inherits paibanTableAdapter(Of paibanDataSet.lxbsmapDataTable)
    End Class

    Public Class paichutiaojianTableAdapter
        Inherits paibanTableAdapter(Of paibanDataSet.paichutiaojianDataTable)
    End Class

    Public Class renyuanzuTableAdapter
        Inherits paibanTableAdapter(Of paibanDataSet.renyuanzuDataTable)
    End Class

    Public Class renyuanzulinshiTableAdapter
        Inherits paibanTableAdapter(Of paibanDataSet.renyuanzulinshiDataTable)
    End Class

    Public Class report3TableAdapter
        Inherits paibanTableAdapter(Of paibanDataSet.report3DataTable)
    End Class

    Public Class riqileixingTableAdapter
        Inherits paibanTableAdapter(Of paibanDataSet.riqileixingDataTable)
    End Class

    Public Class riqizuTableAdapter
        Inherits paibanTableAdapter(Of paibanDataSet.riqizuDataTable)
    End Class

    Public Class setting1TableAdapter
        Inherits paibanTableAdapter(Of paibanDataSet.setting1DataTable)
    End Class

    Public Class taizhanTableAdapter
        Inherits paibanTableAdapter(Of paibanDataSet.taizhanDataTable)
    End Class

    Public Class zhibandibiaoTableAdapter
        Inherits paibanTableAdapter(Of paibanDataSet.zhibandibiaoDataTable)
    End Class

    ''' <summary>The queries adapter of Formpaiban: DeleteQuery empties zhibandibiao before a roster run.</summary>
    <DesignerCategory("code"), ToolboxItem(True)>
    Public Class delete1
        Inherits Component

        Public Function DeleteQuery() As Integer
            Using con As New OleDbConnection(My.Settings.paibanConnectionString)
                Dim cmd As New OleDbCommand("DELETE FROM zhibandibiao", con)
                con.Open()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Class

End Namespace
