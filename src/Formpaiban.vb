' When the form loads, it fills every table of the shared dataset and fills a name list in a combo
' box placed over DataGridView3. It then sets the flag shiyong by checking the machine code (read
' after jiqima runs) against fixed strings. Next it checks a stored key, rebuilt from SHA-1 hashes
' of that code and of the executable's bytes. Last, it checks a stored counter kept in both a
' system-directory file and user settings. On closing, the form runs Del1.DeleteQuery and then
' save_caogao, and FormClosed disposes it. The buttons rerun the delete query, write zhibandibiao
' edits back, or call sum.
Partial Public Class Formpaiban

    Public WithEvents bsriqi As System.Windows.Forms.BindingSource

    Private Sub Formpaiban_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub


    Private Sub Formpaiban_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Del1.DeleteQuery()
        save_caogao()
    End Sub


    Private Sub Formpaiban_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim drv As DataRowView
        Dim aa As Integer
        ' The combo-box loop below reads bsrenyuan, so these fills must finish before it.
        Me.BancimapTableAdapter.Fill(Me.PaibanDataSet.bancimap)
        Me.PaichutiaojianTableAdapter.Fill(Me.PaibanDataSet.paichutiaojian)
        Me.BancizuTableAdapter.Fill(Me.PaibanDataSet.bancizu)
        Me.BanciTableAdapter.Fill(Me.PaibanDataSet.banci)
        Me.RiqizuTableAdapter.Fill(Me.PaibanDataSet.riqizu)
        Me.RiqileixingTableAdapter.Fill(Me.PaibanDataSet.riqileixing)
        Me.RenyuanzuTableAdapter.Fill(Me.PaibanDataSet.renyuanzu)
        Me.JibenxinxiTableAdapter.Fill(Me.PaibanDataSet.jibenxinxi)
        Me.ZhibandibiaoTableAdapter.Fill(PaibanDataSet.zhibandibiao)

        '''''''''小姐名列表
        bsrenyuan.MoveFirst()

        ComboBox1.Items.Clear()
        ' The blank first entry lets the combo show no name selected.
        ComboBox1.Items.Add("")
        ' The loop walks bsrenyuan by Count, reading Current and calling MoveNext. It leaves the
        ' position on the last row. An empty source adds nothing after the blank entry.
        For aa = 1 To bsrenyuan.Count
            drv = CType(bsrenyuan.Current, DataRowView)

            ComboBox1.Items.Add(drv.Row.Item("name"))
            bsrenyuan.MoveNext()
        Next

        ' Adding ComboBox1 to the grid's own Controls collection makes it draw over DataGridView3.
        DataGridView3.Controls.Add(ComboBox1)

        DataGridView1.Visible = False
        DataGridView2.Visible = False
        ProgressBar1.Visible = False
        ' con uses the Jet 4.0 OLE DB provider on paiban.mdb in the startup folder.
        con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\paiban.mdb"
        Del1.DeleteQuery()
        Call jiqima()
        Dim myString As String = "565387698To Be Filled By O.E.M."
        Dim jalletro As String = "3221340161To be filled by O.E.M.To Be Filled By O.E.M."
        Dim TestString As String
        Dim elravel As String = "3221340161NS082344681111111"
        elravel = elravel.ToLower
        myString = myString.ToLower
        jalletro = jalletro.ToLower
        TestString = macode.ToLower
        ' Both sides are lowercased, so the match ignores case. Any of the three matches sets
        ' shiyong to False and skips every later check.
        If TestString.Contains(myString) Or TestString.Contains(jalletro) Or TestString.Contains(elravel) Then
            shiyong = False

        Else
            ' "13" serves as the empty value in both reads below, so this block runs only if the
            ' file exists or the setting has been changed.
            If My.Computer.FileSystem.FileExists(Environment.SystemDirectory + "\paibanpai.dll") Or My.Settings.paibanpai <> "13" Then

                Dim paibanpaiRead As String
                Dim paibanpaiWrite As String
                Dim wuhan As String
                Dim cesi As String
                Try
                    paibanpaiRead = (My.Computer.FileSystem.ReadAllText(Environment.SystemDirectory + "\paibanpai.dll"))
                Catch ex As Exception
                    paibanpaiRead = "13"
                End Try
                Try
                    paibanpaiWrite = (My.Settings.paibanpai)

                Catch ex As Exception
                    paibanpaiWrite = "13"

                End Try
                ' The file value wins over the setting when they differ and the file value is not
                ' "13".
                If paibanpaiRead <> paibanpaiWrite And paibanpaiRead <> "13" Then
                    paibanpaiWrite = paibanpaiRead
                End If
                Dim sha1Crypto As Security.Cryptography.SHA1CryptoServiceProvider = New Security.Cryptography.SHA1CryptoServiceProvider
                Dim sha1Bytes As Byte()
                Dim sha1Bytes1 As Byte()

                Dim cypher, cypher1 As String
                sha1Bytes = System.Text.Encoding.UTF8.GetBytes(macode)
                sha1Bytes1 = sha1Crypto.ComputeHash(sha1Bytes)
                ' cypher1 holds the first 8 Base64 characters of the SHA-1 hash of the UTF-8
                ' machine code.
                cypher1 = Mid(Convert.ToBase64String(sha1Bytes1), 1, 8)

                cesi = My.Computer.FileSystem.GetFileInfo(Application.StartupPath + "\排班软件.exe").Length


                sha1Bytes = My.Computer.FileSystem.ReadAllBytes(Application.StartupPath + "\排班软件.exe")

                ' The executable's bytes become Base64 text, and that text is hashed, so any
                ' change to the executable changes cypher.
                cesi = Convert.ToBase64String(sha1Bytes)



                sha1Bytes = System.Text.Encoding.UTF8.GetBytes(cesi)
                sha1Bytes1 = sha1Crypto.ComputeHash(sha1Bytes)

                cypher = Mid(Convert.ToBase64String(sha1Bytes1), 1, 8)

                ' The expected key is the machine part, then the fixed middle text, then the
                ' executable part.
                wuhan = cypher1 + "LICENSE_SALT_PLACEHOLDER" + cypher
                ' A full match passes. When renshu is at most 50, a match without the middle text
                ' also passes. Either way shiyong becomes False and the counter checks below are
                ' skipped.
                If String.Compare(paibanpaiWrite, wuhan) = 0 Or (My.Settings.renshu <= 50 And String.Compare(paibanpaiWrite, wuhan.Replace("LICENSE_SALT_PLACEHOLDER", "")) = 0) Then
                    shiyong = False
                    Exit Sub
                Else
                    paibanpaiWrite = ""
                    wuhan = ""
                End If
            End If
            shiyong = True
            ' The "sorry" marker in either place opens Formzhuce modally, with Form1's menu and
            ' toolbar disabled first.
            If My.Computer.FileSystem.FileExists(Environment.SystemDirectory + "\paibansor.dll") Or My.Settings.paibansor = "sorry" Then
                Dim xin As New Formzhuce
                Form1.MenuStrip1.Enabled = False
                Form1.ToolStrip1.Enabled = False

                xin.ShowDialog()


            Else
                Dim canshu As Integer = 13

                Dim zuanshu As Boolean = False
                ' The counter is read the same way as the key: the file wins when it differs from
                ' the setting and is not "13".
                If My.Computer.FileSystem.FileExists(Environment.SystemDirectory + "\paibancis.dll") Or My.Settings.paibanci <> "29595" Then

                    Dim user As String
                    Dim canshu1 As Integer
                    Dim dan As Integer
                    Dim shuan As Single
                    user = My.User.Name
                    Try


                        canshu1 = Val((My.Computer.FileSystem.ReadAllText(Environment.SystemDirectory + "\paibancis.dll")))

                    Catch ex As Exception
                        canshu1 = 13
                    End Try
                    Try
                        canshu = Val((My.Settings.paibanci))

                    Catch ex As Exception
                        canshu = 13

                    End Try

                    If canshu1 <> canshu And canshu1 <> 13 Then
                        canshu = canshu1

                    End If

                    ' dan is the rounded quotient, so shuan keeps only the fraction. For example,
                    ' 3946 = 2×1973 gives 0 and passes, while 3947 gives about 0.0005 and fails.
                    ' 29595 is 15×1973, so valid values are multiples of 1973 from 0 to 29595.
                    dan = CType(canshu / 1973, Integer)
                    shuan = canshu / 1973

                    shuan -= dan
                    If shuan <> 0 Or canshu > 29595 Or canshu < 0 Then
                        Try
                            ' A failed write is ignored, but the setting is still saved, so the
                            ' marker survives in settings.
                            My.Computer.FileSystem.WriteAllText(Environment.SystemDirectory + "\paibansor.dll", "sorry", False)
                        Catch ex As Exception

                        End Try
                        My.Settings.paibansor = "sorry"
                        My.Settings.Save()

                        Dim xin As New Formzhuce
                        Form1.MenuStrip1.Enabled = False
                        Form1.ToolStrip1.Enabled = False
                        xin.ShowDialog()

                    End If

                Else
                    Try

                        ' On first run both stores get 29595; any failure here is ignored.
                        My.Computer.FileSystem.WriteAllText(Environment.SystemDirectory + "\paibancis.dll", "29595", False)
                        My.Settings.paibanci = "29595"
                        My.Settings.Save()
                    Catch ex As Exception

                    End Try


                End If

            End If
        End If
    End Sub


    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Del1.DeleteQuery()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Sends the dataset's added, changed and deleted zhibandibiao rows to the database.
        ZhibandibiaoTableAdapter.Update(PaibanDataSet.zhibandibiao)
    End Sub


    Private Sub SaveFileDialog1_FileOk(sender As System.Object, e As System.ComponentModel.CancelEventArgs)

    End Sub
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        sum()
    End Sub
End Class
