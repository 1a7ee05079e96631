' Stand-in for System.Management (WMI), which Mono does not implement.
' It answers the three classes that Module1.jiqima reads from this machine's own identity:
' the disk signature from /etc/machine-id, the board and BIOS serials from /sys/class/dmi/id.

Namespace Global.System.Management

    Public Class ManagementObjectSearcher
        Private query As String

        Public Sub New(ByVal queryString As String)
            query = queryString
        End Sub

        ''' <summary>
        ''' Only the query's trailing class name is checked and the WQL is never parsed; any other
        ''' class gives an empty list, and the real searcher returns a ManagementObjectCollection.
        ''' </summary>
        Public Function [Get]() As List(Of ManagementObject)
            Dim found As New List(Of ManagementObject)
            Dim mo As New ManagementObject
            If query.EndsWith("Win32_DiskDrive", StringComparison.OrdinalIgnoreCase) Then
                Dim id As String = ReadText("/etc/machine-id")
                Dim signature As UInteger = 0
                If id.Length >= 8 Then signature = Convert.ToUInt32(id.Substring(0, 8), 16)
                mo.values("signature") = signature
            ElseIf query.EndsWith("Win32_BaseBoard", StringComparison.OrdinalIgnoreCase) Then
                mo.values("SerialNumber") = ReadText("/sys/class/dmi/id/board_serial")
            ElseIf query.EndsWith("Win32_BIOS", StringComparison.OrdinalIgnoreCase) Then
                mo.values("SerialNumber") = ReadText("/sys/class/dmi/id/product_serial")
            Else
                Return found
            End If
            found.Add(mo)
            Return found
        End Function

        Private Shared Function ReadText(ByVal path As String) As String
            Try
                Return IO.File.ReadAllText(path).Trim()
            Catch ex As Exception
                Return ""
            End Try
        End Function
    End Class

    Public Class ManagementObject
        Friend values As New Dictionary(Of String, Object)

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Return values(propertyName)
            End Get
        End Property
    End Class

End Namespace
