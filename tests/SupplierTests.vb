Imports NHSReferrals

Public Class SupplierTests

    ''' <summary>
    ''' The prefix of the last message after each submit in these tests; the comment above the
    ''' assertion in Submitted gives the reason.
    ''' </summary>
    Private Const SubmitFailed As String = "An unexpected error occurred when attempting to submit a referral."

    ''' <summary>Each supplier's ID and the prefix of its routes on the supplier stand-in.</summary>
    Public Shared ReadOnly Families As New TheoryData(Of Integer, String) From {
        {1, "cinapsis"}, {2, "opera"}, {3, "evonnect"}, {4, "eyev"}, {5, "rego"}, {6, "optimed"}}

    ''' <summary>
    ''' The whole stored row for one referral ID.
    ''' </summary>
    Private Shared Function Referral(id As Integer) As Data.DataRow
        Return Query("SELECT * FROM dbo.NHSReferral WHERE NHSReferralID = @p0", id).Rows(0)
    End Function

    ''' <summary>A new referral for the cookie's patient, saved, then submitted to the supplier through the form.</summary>
    Private Shared Function Submitted(main As Main, supplierID As Integer) As Integer
        ' The embedded quotes test JSON escaping, and the ratio tests numeric output. The supplier
        ' is chosen only after the first save.
        Ui.Answer(Of Referral)(Sub(r)
                                   r.txtReason.Text = "Sees ""halos"" at night"
                                   r.cmbLCDRatio.Text = "0.05"
                                   Ui.Click(r.btnSave)
                                   r.cmbSupplier.SelectedValue = supplierID
                                   ' Confirms the submit question that the Submit click raises.
                                   Ui.Answer("Yes")
                                   Ui.Click(r.btnSubmit)
                                   ' After the submit, the referral is locked against editing.
                                   Assert.False(r.btnSubmit.Enabled Or r.btnSave.Enabled Or r.cmbSupplier.Enabled)
                                   Assert.True(r.txtReason.ReadOnly)
                               End Sub)
        Ui.Click(main.btnNew)
        Ui.Check()
        ' Opening the referral page is the last step of Submit, and Process.Start of a URL fails under Mono
        Assert.StartsWith(SubmitFailed, Ui.Messages.Last())
        ' The highest ID is the referral just submitted.
        Return CInt(Query("SELECT MAX(NHSReferralID) FROM dbo.NHSReferral").Rows(0)(0))
    End Function

    <Theory>
    <MemberData(NameOf(Families))>
    Public Sub SubmitSendsTheReferralAndRecordsTheAnswer(supplierID As Integer, prefix As String)
        Site.Start()
        Dim main As New Main
        main.Show()
        Dim id As Integer = Submitted(main, supplierID)

        Dim row As Data.DataRow = Referral(id)
        ' The state is Submitted, with the chosen supplier ID and today's submission date.
        Assert.Equal({"Submitted", supplierID.ToString(), Today.ToString("yyyy-MM-dd")}, {CStr(row("State")), CStr(row("SubmittedToID")), CDate(row("DateSubmitted")).ToString("yyyy-MM-dd")})
        Dim guid As String = CStr(row("ServiceGUID"))
        ' The supplier's reference must be a 36-character lower-case hex-and-dash identifier.
        Assert.Matches("^[0-9a-f-]{36}$", guid)
        ' The supplier server's view route for that reference must return the referral's patient
        ' line.
        Assert.Contains("Patient: Mrs Jane Doe", Site.Supplier(prefix & "/referrals/" & guid & "/view"))

        ' Exactly one audit row exists for the referral: the send, with action S and the same
        ' reference.
        Dim audit As Data.DataRow = Query("SELECT * FROM dbo.NHSJSONAudit WHERE NHSReferralID = @p0", id).Rows.Cast(Of Data.DataRow)().Single()
        Assert.Equal({"S", guid}, {CStr(audit("Action")), CStr(audit("ServiceGUID"))})
        ' The NHS number is sent in groups of three, three and four digits, quotes are escaped
        ' with backslashes, and the ratio is sent as a bare number.
        Assert.Contains("""NHSNumber"" : ""943 476 5919""", CStr(audit("JSON")))
        Assert.Contains("""reasonForReferral"" : ""Sees \""halos\"" at night""", CStr(audit("JSON")))
        Assert.Contains("""cdRatio"" : 0.05,", CStr(audit("JSON")))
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
                                   ' A newly saved referral shows (None) as its supplier.
                                   Assert.Equal("(None)", r.cmbSupplier.Text)
                                   Ui.Answer("Yes")
                                   Ui.Answer(Of Suppliers)(Sub(d)
                                                               ' OK with no row selected gives the please-select
                                                               ' message. The third row is then chosen, and it is
                                                               ' stored as supplier ID 2.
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

    <Theory>
    <MemberData(NameOf(Families))>
    Public Sub CheckStatusShowsAndRecordsTheSupplierStatus(supplierID As Integer, prefix As String)
        Site.Start()
        Dim main As New Main
        main.Show()
        Dim id As Integer = Submitted(main, supplierID)
        Dim guid As String = CStr(Referral(id)("ServiceGUID"))
        ' Sets the status that the supplier server reports for this reference.
        Site.Supplier("control/" & prefix & "/referrals/" & guid & "/status", "Triaged")

        Open(main, id, Sub(r)
                           Ui.Click(r.btnCheckStatus)
                           Assert.Equal("Triaged", r.txtStatus.Text)
                           Ui.Click(r.btnClose)
                       End Sub)

        ' The status is shown as the last message, stored as State, and logged as a C audit row
        ' carrying the reference.
        Assert.Equal("Triaged", Ui.Messages.Last())
        Assert.Equal("Triaged", CStr(Referral(id)("State")))
        Dim audit As Data.DataRow = Query("SELECT * FROM dbo.NHSJSONAudit WHERE NHSReferralID = @p0 AND Action = 'C'", id).Rows(0)
        Assert.Contains("""referralID"" : """ & guid & """", CStr(audit("JSON")))
        main.Close()
    End Sub

    <Theory>
    <MemberData(NameOf(Families))>
    Public Sub PdfIsDownloadedIntoThePatientsFolderOnceTheSupplierHasOne(supplierID As Integer, prefix As String)
        Site.Start()
        Dim main As New Main
        main.Show()
        Dim id As Integer = Submitted(main, supplierID)
        Dim guid As String = CStr(Referral(id)("ServiceGUID"))
        ' The file lies in the patient's folder and is named with today's yyyyMMdd. It is deleted
        ' first so that a file from an earlier run cannot pass.
        Dim pdf As String = "/tmp/NHSReferrals/Patients/1001/E-Referrals/Referral Jane Doe " & Now.ToString("yyyyMMdd") & ".pdf"
        File.Delete(pdf)

        Open(main, id, Sub(r)
                           ' Before acceptance, the supplier has no PDF, so this click only
                           ' reports that.
                           Ui.Click(r.btnGetPDF)
                           Site.Supplier("control/" & prefix & "/referrals/" & guid & "/status", "Accepted")
                           ' Answers Save to the question raised by the second Get PDF.
                           Ui.Answer("Save")
                           Ui.Click(r.btnGetPDF)
                           Ui.Click(r.btnClose)
                       End Sub)

        Assert.Equal({"There is currently no PDF document available for this referral.", "PDF downloaded successfully."}, Ui.Messages.Skip(Ui.Messages.Count - 2))
        Dim content As String = File.ReadAllText(pdf)
        Assert.StartsWith("%PDF", content)
        Assert.Contains("(Patient: Mrs Jane Doe)", content)
        ' PDF string literals escape parentheses with a backslash, hence the escaped pair around
        ' the prefix.
        Assert.Contains("(Referral " & guid & " \(" & prefix & "\))", content)
        main.Close()
    End Sub

    <Fact>
    Public Sub StatusAndPdfNeedAReferralTheSupplierKnows()
        Site.Start()
        Dim main As New Main
        main.Show()

        ' Referral 1 has not been submitted, so both buttons give the same not-submitted message.
        Open(main, 1, Sub(r)
                          Ui.Click(r.btnCheckStatus)
                          Ui.Click(r.btnGetPDF)
                          Ui.Click(r.btnClose)
                      End Sub)
        ' Referral 3 is submitted, but the supplier server does not know its reference.
        Open(main, 3, Sub(r)
                          Ui.Click(r.btnGetPDF)
                          Ui.Click(r.btnClose)
                      End Sub)

        Assert.Equal({"The referral has not yet been submitted.", "The referral has not yet been submitted.", "Referral CIN-0001 was not found."}, Ui.Messages)

        ' Optimed answers a referral it does not know with errorVerbose, not with referralPdf
        Dim optimed As Integer = Submitted(main, 6)
        ' Replaces the reference with one that supplier 6 does not know.
        Query("UPDATE dbo.NHSReferral SET ServiceGUID = 'OPT-0001' WHERE NHSReferralID = @p0", optimed)
        Open(main, optimed, Sub(r)
                                Ui.Click(r.btnGetPDF)
                                Ui.Click(r.btnClose)
                            End Sub)
        Assert.Equal("Referral OPT-0001 was not found.", Ui.Messages.Last())
        main.Close()
    End Sub

    <Fact>
    Public Sub StartRenewsAnEVonnectKeyWithinSevenDaysOfExpiry()
        Site.Start()
        ' A lambda, so each call reads the stored key for branch 1 and supplier 3 again.
        Dim key As Func(Of String) = Function() CStr(Query("SELECT APIKey FROM dbo.NHSBranchData WHERE BranchID = 1 AND NHSSupplierID = 3").Rows(0)(0))
        Dim before As String = key()

        ' An expiry eight days away is outside the renewal window, so starting Main keeps the key.
        Site.Supplier("control/evonnect/expiry", Today.AddDays(8).ToString("yyyy-MM-dd"))
        Dim unchanged As New Main
        unchanged.Show()
        Assert.Equal(before, key())
        unchanged.Close()

        ' Seven days away is inside the window: a new Main stores a different key made of base64
        ' characters.
        Site.Supplier("control/evonnect/expiry", Today.AddDays(7).ToString("yyyy-MM-dd"))
        Dim main As New Main
        main.Show()
        Assert.NotEqual(before, key())
        Assert.Matches("^[A-Za-z0-9+/]+=*$", key())

        ' The renewed key, read back as a referral reads it, is the one the supplier now accepts
        Submitted(main, 3)
        ' Only the confirmation and the final submit message appear, so the renewed key raised no
        ' error.
        Assert.Equal(2, Ui.Messages.Count)
        main.Close()
    End Sub

End Class
