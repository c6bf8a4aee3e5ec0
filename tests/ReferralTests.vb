Imports NHSReferrals

Public Class ReferralTests

    ''' <summary>
    ''' Counts whole years: the year difference, less one while this year's birthday is still ahead.
    ''' For example, someone born in year Y and checked in year N before their birthday gives N - Y
    ''' - 1; on or after the birthday it gives N - Y.
    ''' </summary>
    Private Shared Function ExpectedAge(dob As Date) As Integer
        Return Today.Year - dob.Year - If(Today < dob.AddYears(Today.Year - dob.Year), 1, 0)
    End Function

    <Fact>
    Public Sub NewReferralIsFilledFromTheLatestSightTestAndSaved()
        Site.Start()
        Dim main As New Main
        main.Show()
        ' Written inside the form handler and read after the form closes, so the database checks
        ' can find the saved row.
        Dim saved As Integer = 0

        Ui.Answer(Of Referral)(
            Sub(r)
                ' Nothing is typed before these checks, so every value comes from prefilling. The
                ' patient's title is placed in front of the name.
                Assert.Equal("Mrs Jane Doe", r.lblPatientName.Text)
                Assert.Equal("(Age " & ExpectedAge(#3/14/1950#) & ")", r.lblAge.Text)
                Assert.Equal("20-Nov-2026", r.txtExamDate.Text)
                ' The referral date defaults to today in dd-MMM-yyyy form, while the exam date
                ' comes from the sight test.
                Assert.Equal(Today.ToString("dd-MMM-yyyy"), r.txtReferralDate.Text)
                ' Right-eye values as displayed: a zero sphere shows as Plano, powers are signed
                ' with two decimals, and the prism is one text of direction and amount. The left
                ' eye has no prism, so its box is empty.
                Assert.Equal({"Plano", "-0.75", "180", "2Out 1.5Up", "+2.50"}, {r.txtRSph.Text, r.txtRCyl.Text, r.txtRAxis.Text, r.txtRDPrism.Text, r.txtRAdd.Text})
                Assert.Equal({"-2.50", "-1.00", "45", "", "+2.50"}, {r.txtLSph.Text, r.txtLCyl.Text, r.txtLAxis.Text, r.txtLDPrism.Text, r.txtLAdd.Text})
                Assert.Equal({"6/6", "02-Jun-2025", "6/9", "02-Jun-2025"}, {r.txtPreviousRVA.Text, r.txtPreviousRVADate.Text, r.txtPreviousLVA.Text, r.txtPreviousLVADate.Text})
                Assert.Equal({"Snellen", "Snellen", "Humphrey"}, {r.cmbRVAMeasure.Text, r.cmbLVAMeasure.Text, r.cmbFieldsInstrument.Text})
                Assert.Equal({"pink, healthy", "pale, cupped"}, {r.txtRDiscAppearance.Text, r.txtLDiscAppearance.Text})
                Assert.Equal({"20-Nov-2026 09:45:00", "24.0", "18.0"}, {r.txtPressuresDate.Text, r.txtLeftOverall.Text, r.txtRightOverall.Text})
                Assert.Equal({"Dr", "Carol", "Practice", "Northtown Surgery"}, {r.txtGPTitle.Text, r.txtGPForename.Text, r.txtGPSurname.Text, r.txtGPPractice.Text})
                Assert.Equal({"Mr", "Adam", "Optom", "01-12345"}, {r.txtOptomTitle.Text, r.txtOptomForename.Text, r.txtOptomSurname.Text, r.txtGOCNumber.Text})
                Ui.Click(r.btnSave)
                ' Read straight after Save and before Close, so the highest ID is the row this
                ' form has just written.
                saved = CInt(Query("SELECT MAX(NHSReferralID) FROM dbo.NHSReferral").Rows(0)(0))
                Ui.Click(r.btnClose)
            End Sub)
        Ui.Click(main.btnNew)
        Ui.Check()
        ' A plain save and close must produce no message at all.
        Assert.Empty(Ui.Messages)

        Dim row As Data.DataRow = Query("SELECT * FROM dbo.NHSReferral WHERE NHSReferralID = @p0", saved).Rows(0)
        Assert.Equal({1, 1}, {CInt(row("PatientID")), CInt(row("UserAccountID"))})
        ' The displayed text is turned back into numbers. Plano is stored as 0, and the prism text
        ' becomes a horizontal -2.0 (Out stored as negative) and a vertical 1.5. The sphere and
        ' axis are compared as Decimal, the two prism values as Double.
        Assert.Equal({0D, -2.5D, 180D, -2.0R, 1.5R}, {row("RightSph"), row("LeftSph"), row("RightAxis"), row("RightHorizontalDistPrism"), row("RightVerticalDistPrism")})
        ' The right-eye notes are stored as labelled text, so the disc appearance appears with its
        ' label.
        Assert.Contains("Disc Appearance: pink, healthy", CStr(row("AIRight")))

        ' Narrowing the grid to today's dates must list the new referral's ID in colNHSReferralID.
        main.dtpDateFrom.Value = Today
        main.dtpDateTo.Value = Today
        Assert.Contains(saved.ToString(), main.dgvReferrals.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("colNHSReferralID").Value)))
        main.Close()
    End Sub

    ''' <summary>
    ''' The first-column text of each clinical-term row, in grid order.
    ''' </summary>
    Private Shared Function Terms(r As Referral) As String()
        Return r.dgvClinicalTerms.Rows.Cast(Of DataGridViewRow)().Select(Function(t) CStr(t.Cells(0).Value)).ToArray()
    End Function

    ''' <summary>
    ''' Saves a referral holding only prefilled values, then closes it. It returns the highest ID,
    ''' which is this referral as long as nothing else inserts in between.
    ''' </summary>
    Private Shared Function NewReferral(main As Main) As Integer
        Ui.Answer(Of Referral)(Sub(r)
                                   Ui.Click(r.btnSave)
                                   Ui.Click(r.btnClose)
                               End Sub)
        Ui.Click(main.btnNew)
        Ui.Check()
        Return CInt(Query("SELECT MAX(NHSReferralID) FROM dbo.NHSReferral").Rows(0)(0))
    End Function

    <Fact>
    Public Sub OpenedReferralShowsWhatWasSavedAndKeepsItsEdits()
        Site.Start()
        Dim main As New Main
        main.Show()
        Dim id As Integer = NewReferral(main)

        Open(main, id, Sub(r)
                           ' The reopened referral shows stored values in the same display forms
                           ' used when it was created.
                           Assert.Equal({"Plano", "2Out 1.5Up", "Snellen", "Humphrey"}, {r.txtRSph.Text, r.txtRDPrism.Text, r.cmbRVAMeasure.Text, r.cmbFieldsInstrument.Text})
                           r.txtReason.Text = "Raised pressures"
                           ' Index 1 is read back as Urgent after reopening.
                           r.cmbUrgency.SelectedIndex = 1
                           r.cmbLCDRatio.Text = "0.45"
                           r.chkFundus.Checked = True
                           r.txtGuardianSurname.Text = "Doe"
                           For Each term As String In {"Glaucoma suspect", "Ocular hypertension", "Cataract"}
                               r.txtClinicalTerm.Text = term
                               Ui.Click(r.btnAddClinicalTerm)
                           Next
                           ' Removes the third term (index 2), so only the first two should
                           ' survive the save.
                           Ui.DeleteRow(r.dgvClinicalTerms, 2)
                           Dim referralDate As String = r.txtReferralDate.Text
                           ' A blank referral date fails validation. The form stays open with
                           ' DialogResult None, and the message checked at the end of the test is
                           ' raised here.
                           r.txtReferralDate.Text = ""
                           Ui.Click(r.btnSave)
                           Assert.Equal(DialogResult.None, r.DialogResult)
                           ' The original date is restored so that the second Save succeeds.
                           r.txtReferralDate.Text = referralDate
                           Ui.Click(r.btnSave)
                           Ui.Click(r.btnClose)
                       End Sub)
        Open(main, id, Sub(r)
                           Assert.Equal({"Raised pressures", "Urgent", "0.45", "Doe"}, {r.txtReason.Text, r.cmbUrgency.Text, r.cmbLCDRatio.Text, r.txtGuardianSurname.Text})
                           Assert.True(r.chkFundus.Checked)
                           Assert.Equal({"Glaucoma suspect", "Ocular hypertension"}, Terms(r))
                           ' The edits leave the exam values unchanged.
                           Assert.Equal({"Plano", "-2.50", "2Out 1.5Up", "+2.50", "20-Nov-2026"}, {r.txtRSph.Text, r.txtLSph.Text, r.txtRDPrism.Text, r.txtLAdd.Text, r.txtExamDate.Text})
                           ' Windows paints an owner-drawn combo's box with index -1 when nothing is selected
                           For Each combo As ComboBox In {r.cmbRVAMeasure, r.cmbLVAMeasure, r.cmbFieldsInstrument}
                               ' Calls the protected OnDrawItem through reflection with index -1
                               ' on each of the three combos. Any exception from drawing with
                               ' nothing selected fails the test.
                               Using g As Drawing.Graphics = combo.CreateGraphics()
                                   GetType(ComboBox).GetMethod("OnDrawItem", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(
                                       combo, {New DrawItemEventArgs(g, combo.Font, combo.ClientRectangle, -1, DrawItemState.None)})
                               End Using
                           Next
                           Ui.Click(r.btnClose)
                       End Sub)
        ' The blank-date save is the only source of a message in this test.
        Assert.Equal({"Please enter a valid referral date and date of birth."}, Ui.Messages)
        main.Close()
    End Sub

    <Fact>
    Public Sub GetDefaultsRefreshesTheExamValuesOfAnUnsubmittedReferral()
        Site.Start()
        Dim main As New Main
        main.Show()
        ' Referral 1 starts with Bal as its right sphere and no right VA, so the change after Get
        ' Defaults can be seen.
        Open(main, 1, Sub(r)
                          Assert.Equal({"Bal", ""}, {r.txtRSph.Text, r.txtRVA.Text})
                          r.txtReason.Text = "Kept"
                          ' Get Defaults overwrites the exam fields with the latest sight-test
                          ' values but keeps the typed reason.
                          Ui.Click(r.btnGetDefaults)
                          Assert.Equal({"Plano", "6/9", "2Out 1.5Up", "Snellen", "Kept"}, {r.txtRSph.Text, r.txtRVA.Text, r.txtRDPrism.Text, r.cmbRVAMeasure.Text, r.txtReason.Text})
                          Ui.Answer(Of UnsavedChanges)(Sub(d) d.btnDiscard.PerformClick())
                          Ui.Click(r.btnClose)
                      End Sub)
        ' The stored right sphere is still NULL, so the refreshed values lived only in the form,
        ' and the discard dropped them.
        Assert.True(IsDBNull(Query("SELECT RightSph FROM dbo.NHSReferral WHERE NHSReferralID = 1").Rows(0)(0)))
        main.Close()
    End Sub

    <Fact>
    Public Sub ClosingWithUnsavedChangesOffersSaveDiscardAndCancel()
        Site.Start()
        Dim main As New Main
        main.Show()
        Dim id As Integer = NewReferral(main)
        ' A lambda, so each call queries the current stored reason again.
        Dim reason As Func(Of String) = Function() CStr(Query("SELECT ReasonForReferral FROM dbo.NHSReferral WHERE NHSReferralID = @p0", id).Rows(0)(0))

        Open(main, id, Sub(r)
                           r.txtReason.Text = "Discarded"
                           ' Cancel on the prompt keeps the referral open, as DialogResult None
                           ' confirms.
                           Ui.Answer(Of UnsavedChanges)(Sub(d) d.btnCancel.PerformClick())
                           Ui.Click(r.btnClose)
                           Assert.Equal(DialogResult.None, r.DialogResult)
                           ' Escape presses the dialog's CancelButton
                           Ui.Answer(Of UnsavedChanges)(Sub(d)
                                                            ' The dialog's CancelButton must resolve to a Button
                                                            ' whose click gives DialogResult.Cancel, the same
                                                            ' result as Escape.
                                                            CType(d.CancelButton, Button).PerformClick()
                                                            Assert.Equal(DialogResult.Cancel, d.DialogResult)
                                                        End Sub)
                           Ui.Click(r.btnClose)
                           Ui.Answer(Of UnsavedChanges)(Sub(d) d.btnDiscard.PerformClick())
                           Ui.Click(r.btnClose)
                       End Sub)
        ' After the discard, the stored reason is still the empty text that NewReferral saved.
        Assert.Equal("", reason())

        Open(main, id, Sub(r)
                           r.txtReason.Text = "Saved on closing"
                           ' Choosing Save on the close prompt writes the pending edit before the
                           ' form closes.
                           Ui.Answer(Of UnsavedChanges)(Sub(d) d.btnSave.PerformClick())
                           Ui.Click(r.btnClose)
                       End Sub)
        Assert.Equal("Saved on closing", reason())
        Assert.Empty(Ui.Messages)
        main.Close()
    End Sub

    <Fact>
    Public Sub DeleteAsksFirstAndNoKeepsTheReferral()
        Site.Start()
        Dim main As New Main
        main.Show()
        Dim id As Integer = NewReferral(main)

        Open(main, id, Sub(r)
                           ' Answering No to the confirmation keeps both the form and the row; the
                           ' count stays at 1.
                           Ui.Answer("No")
                           Ui.Click(r.btnDelete)
                           Assert.Equal(DialogResult.None, r.DialogResult)
                           Assert.Equal(1, Query("SELECT COUNT(*) FROM dbo.NHSReferral WHERE NHSReferralID = @p0", id).Rows(0)(0))
                           Ui.Answer("Yes")
                           Ui.Click(r.btnDelete)
                       End Sub)

        ' The same question is shown once for each Delete click.
        Assert.Equal({"Are you sure you want to delete this referral?", "Are you sure you want to delete this referral?"}, Ui.Messages)
        Assert.Equal(0, Query("SELECT COUNT(*) FROM dbo.NHSReferral WHERE NHSReferralID = @p0", id).Rows(0)(0))
        ' The grid is refreshed without the deleted ID.
        Assert.DoesNotContain(id.ToString(), main.dgvReferrals.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("colNHSReferralID").Value)))
        main.Close()
    End Sub

    <Fact>
    Public Sub SubmittedReferralIsReadOnlyAndItsJsonAuditShowsWhatWasSent()
        Site.Start()
        Dim main As New Main
        main.Show()
        Open(main, 3, Sub(r)
                          ' Referral 3 is already accepted and holds exactly one clinical term.
                          Assert.Equal({"Accepted", "Raised intraocular pressure"}, {r.txtStatus.Text, Terms(r).Single()})
                          ' Once submitted, every editing button and the urgency combo are
                          ' disabled.
                          Assert.False(r.btnSave.Enabled Or r.btnSubmit.Enabled Or r.btnDelete.Enabled Or r.cmbUrgency.Enabled Or r.btnAddClinicalTerm.Enabled)
                          Assert.True(r.txtReason.ReadOnly And r.txtGuardianAddress1.ReadOnly)
                          ' Get Defaults changes nothing on a submitted referral: the sphere stays
                          ' Bal.
                          Ui.Click(r.btnGetDefaults)
                          Assert.Equal("Bal", r.txtRSph.Text)

                          Ui.Answer(Of JSONAudit)(
                              Sub(a)
                                  ' Joins columns 1 to 3 of the first two audit rows with "|" so
                                  ' both rows can be compared as one array.
                                  Dim rows = a.dgvAudit.Rows.Cast(Of DataGridViewRow)().Select(Function(x) String.Join("|", x.Cells(1).Value, x.Cells(2).Value, x.Cells(3).Value)).Take(2).ToArray()
                                  ' A send followed by a status check, both carrying the same
                                  ' supplier reference.
                                  Assert.Equal({"Cinapsis|Send referral|CIN-0001", "Cinapsis|Check status|CIN-0001"}, rows)
                                  Ui.Answer(Of ViewJSON)(Sub(v)
                                                             ' The viewer lays the payload out with LF line
                                                             ' breaks and tab indents, and ends with a trailing
                                                             ' tab.
                                                             Assert.Equal("{" & vbLf & vbTab & """referralID"" : ""CIN-0001""" & vbLf & vbTab & "}" & vbLf & vbTab, v.txtJSON.Text)
                                                             v.Cancel_Button.PerformClick()
                                                         End Sub)
                                  ' Row 1 is the status-check entry; double-clicking it opens that
                                  ' entry's JSON.
                                  Ui.DoubleClickCell(a.dgvAudit, 1, 0)
                                  a.Cancel_Button.PerformClick()
                              End Sub)
                          Ui.Click(r.btnJSONAudit)
                          Ui.Click(r.btnClose)
                      End Sub)
        Assert.Empty(Ui.Messages)
        main.Close()
    End Sub

    <Fact>
    Public Sub PanelsToggleAndTheGuardianTakesThePatientAddress()
        Site.Start()
        Dim main As New Main
        main.Show()
        Dim id As Integer = NewReferral(main)

        Open(main, id, Sub(r)
                           ' Each button must flip its panel's visibility, whatever state the
                           ' panel starts in.
                           For Each pair In {Tuple.Create(Of Control, Panel)(r.btnGPAddress, r.pnlGPAddress), Tuple.Create(Of Control, Panel)(r.btnClinicalTerms, r.pnlClinicalTerms),
                                             Tuple.Create(Of Control, Panel)(r.btnSpecialist, r.pnlSpecialist), Tuple.Create(Of Control, Panel)(r.btnGuardianDetails, r.pnlGuardianDetails)}
                               Dim shown As Boolean = pair.Item2.Visible
                               Ui.Click(pair.Item1)
                               Assert.NotEqual(shown, pair.Item2.Visible)
                           Next
                           r.txtTitle.Text = "Dr"
                           ' The name label follows the title box as soon as the title is typed.
                           Assert.Equal("Dr Jane Doe", r.lblPatientName.Text)

                           ' The guardian address is empty here, so the copy asks nothing. Only
                           ' the second copy, over a filled address, asks, which is why one
                           ' question is expected.
                           Ui.Click(r.btnCopyPatientAddress)
                           Assert.Equal({"12 Acacia Avenue", "Kingsmead", "Northtown", "Northshire", "NT1 2CD"},
                                        {r.txtGuardianAddress1.Text, r.txtGuardianAddress2.Text, r.txtGuardianAddress3.Text, r.txtGuardianAddress4.Text, r.txtGuardianPostcode.Text})
                           r.txtGuardianAddress1.Text = "1 Other Road"
                           ' Answering No keeps the edited guardian address.
                           Ui.Answer("No")
                           Ui.Click(r.btnCopyPatientAddress)
                           Assert.Equal("1 Other Road", r.txtGuardianAddress1.Text)
                           Ui.Answer(Of UnsavedChanges)(Sub(d) d.btnDiscard.PerformClick())
                           Ui.Click(r.btnClose)
                       End Sub)
        Assert.Equal({"Are you sure you want to overwrite the guardian's address?"}, Ui.Messages)
        main.Close()
    End Sub

End Class
