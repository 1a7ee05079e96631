Public Class Form_jinggao

    Private Sub Form_jinggao_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

    Private Sub Form_jinggao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = ms.msgstr
    End Sub

    ' Go on with the people there are.
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ms.jixu = True
        Me.Close()
    End Sub

    ' Go on, and ask no more for the rest of this run.
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ms.jixu = True
        ms.zongshi = True
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ms.jixu = False
        Me.Close()
    End Sub
End Class
