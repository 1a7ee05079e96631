' Checks the typed password against the saved setting and shows Form1 on a match. Wrong entries
' count up in the shared i1, which each load resets to 0.
Option Strict On
Option Explicit On


Public Class LoginForm1
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        If PasswordTextBox.Text = My.Settings.password Then
            Form1.Show()
        Else
            i1 = i1 + 1
            ' The third miss since the form loaded closes it.
            If i1 = 3 Then
                MsgBox("您已尝试三次，该登陆强制退出！")
                Me.Close()
            Else
                MsgBox("输入密码错误，请重试！")
            End If
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub


    Private Sub LoginForm1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        i1 = 0
    End Sub
End Class
