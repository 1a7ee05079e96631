Public Class Formjiangebanci


    Private Sub Formjiangebanci_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BanciTableAdapter.Fill(Me.PaibanDataSet.banci)

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Save first; ClearBeforeFill would wipe unsaved ticks. EndEdit commits a tick in the row
        ' still being edited, which Update would skip.
        Me.BanciBindingSource.EndEdit()
        Me.BanciTableAdapter.Update(Me.PaibanDataSet.banci)
        Me.BanciTableAdapter.Fill(Me.PaibanDataSet.banci)
        ' Formsettings keeps its own dataset; refetch it to show saved choices.
        Formsettings.BanciTableAdapter.Fill(Formsettings.PaibanDataSet.banci)


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
