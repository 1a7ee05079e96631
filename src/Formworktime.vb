Public Class Formworktime

    Private Sub Formworktime_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

    ' The hours that the last roster gave each person.
    Private Sub Formworktime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.JibenxinxiTableAdapter.Fill(Me.PaibanDataSet.jibenxinxi)
    End Sub
End Class
