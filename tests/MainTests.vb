Imports NHSReferrals

Public Class MainTests

    <Fact>
    Public Sub MainListsTheBranchReferralsBetweenTheDates()
        Site.Start()
        Dim frm As New Main
        frm.Show()
        ' The form title must carry the current version number.
        Assert.Contains(" - Version " & Globals.sysCurrentVersion, frm.Text)

        ' Setting the pickers alone refills the grid. The window from six to one days ago must
        ' hold two Doe referrals, the first dated five days ago and shown as dd-MMM-yyyy text.
        frm.dtpDateFrom.Value = Today.AddDays(-6)
        frm.dtpDateTo.Value = Today.AddDays(-1)
        Assert.Equal({"Doe", "Doe"}, frm.dgvReferrals.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("colSurname").Value)))
        Assert.Equal(Today.AddDays(-5).ToString("dd-MMM-yyyy"), frm.dgvReferrals.Rows(0).Cells("colReferralDate").Value)

        ' Moving the start to three days ago must drop the referral from five days ago.
        frm.dtpDateFrom.Value = Today.AddDays(-3)
        Assert.Equal(1, frm.dgvReferrals.Rows.Count)
        Assert.Empty(Ui.Messages)
        frm.Close()
    End Sub

End Class
