Public Class Formzhuce

    Private Sub Formzhuce_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The caller has just computed macode with jiqima(); the user asks for a key with it.
        TextBox1.Text = macode
    End Sub

    ''' <summary>
    ''' Keeps the key where the licence checks read it; they judge it at the next start.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Trim(TextBox2.Text) = "" Then
            MsgBox("请输入注册码！")
            Exit Sub
        End If
        My.Settings.paibanpai = Trim(TextBox2.Text)
        My.Settings.Save()
        MsgBox("注册码已保存，重启软件后生效。")
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Formry_zhuce.ShowDialog()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
