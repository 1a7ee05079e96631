''' <summary>
''' Serves as the main menu window. On load it points the shared conn at paiban.mdb beside the
''' executable and hides LoginForm1. Each menu item opens its matching editor form modally. Closing
''' this window closes LoginForm1 too.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' The connection string is set here, before any menu item can be clicked, so every dialog
    ''' opened below finds conn ready.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Drafts and Module1's helpers run on conn.
        conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\paiban.mdb"
        ' LoginForm1 is only hidden here, so it stays alive until FormClosed below closes it.
        LoginForm1.Hide()
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        LoginForm1.Close()
    End Sub

    Private Sub FormryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormryToolStripMenuItem.Click
        ' ShowDialog blocks this window until the dialog closes, so at most one editor from this
        ' menu is open at a time.
        Formry.ShowDialog()
    End Sub

    Private Sub FormrenyuanzuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormrenyuanzuToolStripMenuItem.Click
        Formrenyuanzu.ShowDialog()
    End Sub

    Private Sub FormbanciToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormbanciToolStripMenuItem.Click
        Formbanci.ShowDialog()
    End Sub

    Private Sub FormbancizuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormbancizuToolStripMenuItem.Click
        Formbancizu.ShowDialog()
    End Sub

    Private Sub FormriqizuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormriqizuToolStripMenuItem.Click
        Formriqizu.ShowDialog()
    End Sub

    Private Sub FormruleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormruleToolStripMenuItem.Click
        Formrule.ShowDialog()
    End Sub

    Private Sub FormsettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormsettingsToolStripMenuItem.Click
        Formsettings.ShowDialog()
    End Sub

    Private Sub FormpaibanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormpaibanToolStripMenuItem.Click
        Formpaiban.ShowDialog()
    End Sub

    Private Sub FormbanshuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormbanshuToolStripMenuItem.Click
        Formbanshu.ShowDialog()
    End Sub

End Class
