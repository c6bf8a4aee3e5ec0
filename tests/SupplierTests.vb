Imports NHSReferrals

Public Class SupplierTests

    Private Const SubmitFailed As String = "An unexpected error occurred when attempting to submit a referral."

    ''' <summary>Opens a referral from the Main window, as a double-click on its row does, and hands the form to act.</summary>
    Private Shared Sub Open(main As Main, referralID As Integer, act As Action(Of Referral))
        main.dtpDateFrom.Value = Today.AddDays(-60)
        main.dtpDateTo.Value = Today
        Dim row As Integer = main.dgvReferrals.Rows.Cast(Of DataGridViewRow)().First(Function(r) CInt(r.Cells("colNHSReferralID").Value) = referralID).Index
        Ui.Answer(act)
        Ui.DoubleClickCell(main.dgvReferrals, row, 0)
        Ui.Check()
    End Sub

    Private Shared Function Referral(id As Integer) As Data.DataRow
        Return Query("SELECT * FROM dbo.NHSReferral WHERE NHSReferralID = @p0", id).Rows(0)
    End Function

    ''' <summary>A new referral for the cookie's patient, saved, then submitted to the supplier through the form.</summary>
    Private Shared Function Submitted(main As Main, supplierID As Integer) As Integer
        Ui.Answer(Of Referral)(Sub(r)
                                   Ui.Click(r.btnSave)
                                   r.cmbSupplier.SelectedValue = supplierID
                                   Ui.Answer("Yes")
                                   Ui.Click(r.btnSubmit)
                                   Assert.False(r.btnSubmit.Enabled Or r.btnSave.Enabled Or r.cmbSupplier.Enabled)
                                   Assert.True(r.txtReason.ReadOnly)
                               End Sub)
        Ui.Click(main.btnNew)
        Ui.Check()
        ' Opening the referral page is the last step of Submit, and Process.Start of a URL fails under Mono
        Assert.StartsWith(SubmitFailed, Ui.Messages.Last())
        Return CInt(Query("SELECT MAX(NHSReferralID) FROM dbo.NHSReferral").Rows(0)(0))
    End Function

    <Theory>
    <InlineData(1, "cinapsis")>
    <InlineData(2, "opera")>
    <InlineData(3, "evonnect")>
    <InlineData(4, "eyev")>
    <InlineData(5, "rego")>
    <InlineData(6, "optimed")>
    Public Sub SubmitSendsTheReferralAndRecordsTheAnswer(supplierID As Integer, prefix As String)
        Site.Start()
        Dim main As New Main
        main.Show()
        Dim id As Integer = Submitted(main, supplierID)

        Dim row As Data.DataRow = Referral(id)
        Assert.Equal({"Submitted", supplierID.ToString(), Today.ToString("yyyy-MM-dd")}, {CStr(row("State")), CStr(row("SubmittedToID")), CDate(row("DateSubmitted")).ToString("yyyy-MM-dd")})
        Dim guid As String = CStr(row("ServiceGUID"))
        Assert.Matches("^[0-9a-f-]{36}$", guid)
        Assert.Contains("Patient: Mrs Jane Doe", Site.Supplier(prefix & "/referrals/" & guid & "/view"))

        Dim audit As Data.DataRow = Query("SELECT * FROM dbo.NHSJSONAudit WHERE NHSReferralID = @p0", id).Rows.Cast(Of Data.DataRow)().Single()
        Assert.Equal({"S", guid}, {CStr(audit("Action")), CStr(audit("ServiceGUID"))})
        Assert.Contains("""NHSNumber"" : ""943 476 5919""", CStr(audit("JSON")))
        Assert.Equal({"Are you sure you are ready to submit this referral?"}, Ui.Messages.Take(1))
        main.Close()
    End Sub

    <Fact>
    Public Sub SubmitWithNoSupplierOffersTheSuppliersToChooseFrom()
        Site.Start()
        Dim main As New Main
        main.Show()

        Ui.Answer(Of Referral)(Sub(r)
                                   Ui.Click(r.btnSave)
                                   Assert.Equal("(None)", r.cmbSupplier.Text)
                                   Ui.Answer("Yes")
                                   Ui.Answer(Of Suppliers)(Sub(d)
                                                               d.OK_Button.PerformClick()
                                                               d.dgvSuppliers.CurrentCell = d.dgvSuppliers.Rows(2).Cells(0)
                                                               d.OK_Button.PerformClick()
                                                           End Sub)
                                   Ui.Click(r.btnSubmit)
                               End Sub)
        Ui.Click(main.btnNew)
        Ui.Check()

        Assert.Equal({"Are you sure you are ready to submit this referral?", "Please select a supplier before continuing."}, Ui.Messages.Take(2))
        Assert.StartsWith(SubmitFailed, Ui.Messages.Last())
        Dim row As Data.DataRow = Referral(CInt(Query("SELECT MAX(NHSReferralID) FROM dbo.NHSReferral").Rows(0)(0)))
        Assert.Equal({"2", "Submitted"}, {CStr(row("SubmittedToID")), CStr(row("State"))})
        main.Close()
    End Sub

End Class
