''' <summary>
''' Settings screen: the roster period, how dates are shown, the layout of the roster table, the
''' order candidates are picked in, the tie-break, the login password, and (read-only here) the
''' shifts that Formjiangebanci designates for the interval rule.
''' </summary>
Public Class Formsettings

    Private Sub Formsettings_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub Formsettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BanciTableAdapter.Fill(Me.PaibanDataSet.banci)

        DateTimePicker1.Value = My.Settings.startdate
        DateTimePicker2.Value = My.Settings.enddate
        ' Any other stored value is shown as 仅星期, which is how the roster shows it.
        If ComboBox1.Items.Contains(My.Settings.riqigeshi) Then
            ComboBox1.Text = My.Settings.riqigeshi
        Else
            ComboBox1.Text = "仅星期"
        End If
        ComboBox2.Text = My.Settings.zongzuobiao
        ' Any other stored value means the custom order in dingzhi.
        If ComboBox3.Items.Contains(My.Settings.paiban_point) Then
            ComboBox3.Text = My.Settings.paiban_point
        Else
            ComboBox3.Text = "定制"
        End If
        TextBox1.Text = My.Settings.dingzhi
        ' suiji "0" breaks ties by id; anything else at random.
        If My.Settings.suiji = "0" Then
            ComboBox4.SelectedIndex = 0
        Else
            ComboBox4.SelectedIndex = 1
        End If
        TextBox2.Text = My.Settings.password
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If DateTimePicker2.Value.Date < DateTimePicker1.Value.Date Then
            MsgBox("结束日期不能早于开始日期，请检查！")
            Return
        End If

        My.Settings.startdate = DateTimePicker1.Value.Date
        My.Settings.enddate = DateTimePicker2.Value.Date
        My.Settings.riqigeshi = ComboBox1.Text
        My.Settings.zongzuobiao = ComboBox2.Text
        My.Settings.paiban_point = ComboBox3.Text
        My.Settings.dingzhi = Trim(TextBox1.Text)
        My.Settings.suiji = CStr(ComboBox4.SelectedIndex)
        My.Settings.password = TextBox2.Text
        My.Settings.Save()

        ' The roster walks riqileixing in idid order, so the old dates go and one row per day of
        ' the period is added in date order.
        Me.RiqileixingTableAdapter.Fill(Me.PaibanDataSet.riqileixing)
        For Each dr As DataRow In Me.PaibanDataSet.riqileixing.Select()
            dr.Delete()
        Next
        Dim riqi As Date = My.Settings.startdate
        Do While riqi <= My.Settings.enddate
            Dim row As paibanDataSet.riqileixingRow = Me.PaibanDataSet.riqileixing.NewRow()
            row.riqi = riqi
            Me.PaibanDataSet.riqileixing.Rows.Add(row)
            riqi = riqi.AddDays(1)
        Loop
        Me.RiqileixingTableAdapter.Update(Me.PaibanDataSet.riqileixing)

        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Its 确定 refreshes this form's banci, so the grid shows the saved choices. A new window
        ' each time loads the shifts as they are now.
        Using f As New Formjiangebanci
            f.ShowDialog()
        End Using
    End Sub
End Class
