Imports NHSReferrals

Public Class PostcodeTests

    ''' <summary>
    ''' Reads the single counter row of dbo.NHSPostcodeLookupCount. The test compares it with the
    ''' value taken before the form opens, so only the lookups this test triggers are counted.
    ''' </summary>
    Private Shared Function Lookups() As Integer
        Return CInt(Query("SELECT LookupCount FROM dbo.NHSPostcodeLookupCount").Rows(0)(0))
    End Function

    <Fact>
    Public Sub GuardianPostcodeIsLookedUpWhenTicked()
        Site.Start()
        Dim main As New Main
        main.Show()
        Dim before As Integer = Lookups()

        Ui.Answer(Of Referral)(
            Sub(r)
                Ui.Click(r.btnGuardianDetails)
                ' The guardian panel must open with the postcode box both visible and ticked,
                ' because the lookup on leaving the postcode field is tested here as the ticked
                ' case.
                Assert.True(r.chkGuardianPostcode.Visible And r.chkGuardianPostcode.Checked)
                ' The input is lower-case with no space. The assertion below expects it rewritten
                ' in the spaced upper-case form, next to the four filled address lines.
                r.txtGuardianPostcode.Text = "st23ef"
                Ui.Leave(r.txtGuardianPostcode)
                Assert.Equal({"Beech Road", "Old Village", "South Town", "Southshire", "ST2 3EF"},
                             {r.txtGuardianAddress1.Text, r.txtGuardianAddress2.Text, r.txtGuardianAddress3.Text, r.txtGuardianAddress4.Text, r.txtGuardianPostcode.Text})
                ' A successful lookup unticks the box, so a later edit does not trigger another
                ' lookup.
                Assert.False(r.chkGuardianPostcode.Checked)
                Assert.Equal(before + 1, Lookups())

                r.chkGuardianPostcode.Checked = True
                r.txtGuardianPostcode.Text = "ZZ9 9ZZ"
                Ui.Leave(r.txtGuardianPostcode)
                Assert.Equal(before + 2, Lookups())

                ' The count stays at two and the first lookup's address remains, which shows that
                ' no lookup is made for this entry.
                r.txtGuardianPostcode.Text = "NT1 2CD"
                Ui.Leave(r.txtGuardianPostcode)
                Assert.Equal("Beech Road", r.txtGuardianAddress1.Text)
                Assert.Equal(before + 2, Lookups())

                ' After these edits, closing brings up UnsavedChanges; its Discard button is
                ' pressed so nothing is saved.
                Ui.Answer(Of UnsavedChanges)(Sub(d) d.btnDiscard.PerformClick())
                Ui.Click(r.btnClose)
            End Sub)
        Ui.Click(main.btnNew)
        Ui.Check()

        ' The only message comes from the second lookup, which found nothing.
        Assert.Equal({"No addresses were returned for this postcode."}, Ui.Messages)
        main.Close()
    End Sub

End Class
