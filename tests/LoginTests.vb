''' <summary>
''' Drives the login dialog through Ui and checks both outcomes. One OK click with the password box
''' as set here shows the main window with its menu strip enabled and records no message. Three
''' wrong entries record the retry message twice, then the forced-exit message, dispose the dialog
''' and leave the main window hidden.
''' </summary>
Public Class LoginTests

    <Fact>
    Public Sub RightPasswordShowsTheMainWindow()
        Ui.Fresh()
        Ui.Run(Sub()
                   Dim login = Ui.Forms.LoginForm1
                   login.Show()
                   login.PasswordTextBox.Text = ""
                   login.OK.PerformClick()
                   Assert.True(Ui.Forms.Form1.Visible)
                   Assert.True(Ui.Forms.Form1.MenuStrip1.Enabled)
               End Sub)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub ThirdWrongPasswordClosesTheLogin()
        Ui.Fresh()
        Ui.Run(Sub()
                   Dim login = Ui.Forms.LoginForm1
                   login.Show()
                   For i = 1 To 3
                       login.PasswordTextBox.Text = "wrong"
                       login.OK.PerformClick()
                   Next
                   Assert.True(login.IsDisposed)
                   Assert.False(Ui.Forms.Form1.Visible)
               End Sub)
        Assert.Equal({"输入密码错误，请重试！", "输入密码错误，请重试！", "您已尝试三次，该登陆强制退出！"}, Ui.Messages.ToArray())
    End Sub
End Class
