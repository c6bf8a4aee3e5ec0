' Lets the user send the open referral electronically to a chosen referral supplier. The submit
' handler saves any pending changes, then reads the form's text boxes, combos and grid and builds
' the JSON message as a string. It strips the dangling commas from that string and posts its UTF-8
' bytes to the endpoint stored for the selected supplier. It then writes the returned referral ID,
' status and the sent JSON back to the database through a stored procedure. Finally it hands the
' returned address to StartReferralPage, which opens it only when it is an absolute http or https
' address. Every failure along this path, including an address rejected there, ends in the
' handler's single Catch, which reports the message and closes the form.
Imports System.Data.SqlClient
Imports System.IO.File
Imports System.Text
Imports System.Xml.Serialization
Imports System.Net
Imports Newtonsoft.Json

Partial Public Class Referral

    ''' <summary>
    ''' Confirms with the user, makes sure a supplier is chosen, and saves pending changes. It then
    ''' builds the referral JSON from the form, posts it to the chosen supplier, records the result
    ''' and opens the referral page. dateOfBirth is always sent, so the referral date and txtDOB are
    ''' checked first, as Save checks them. Any exception ends in the Catch, which shows the message
    ''' and closes the form.
    ''' </summary>
    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        ' The whole submission sits in one Try, so an exception at any step ends it at that point.
        ' That covers a bad date conversion, a failed post, a database error or a rejected
        ' referral address. Steps already done stay done: for example, a referral posted
        ' successfully but not recorded locally is not rolled back, and the form still closes.
        Try
            ' The dates are checked before the confirmation prompt, so an invalid date stops the
            ' submission without the user ever being asked to confirm.
            If Not SaveDatesValid() Then Exit Sub
            ' Answering No skips the whole block, so nothing is saved, built or sent.
            If MessageBox.Show("Are you sure you are ready to submit this referral?", "Submit Referral", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                'check if an ERS supplier has been selected
                If cmbSupplier.SelectedIndex < 1 Then
                    'There are active NHS ERS suppliers setup, but this exam doesn't have an ERS supplier associated with it so we should let the user select one
                    Dim suppliers As New ArrayList
                    ' The dialog is given only the supplier names, taken in the row order of
                    ' supplierTable.
                    For Each supplier As DataRow In supplierTable.Rows
                        suppliers.Add(supplier("SupplierName").ToString)
                    Next
                    Dim suppliersForm As New NHSReferrals.Suppliers(suppliers)
                    ' Only OK continues. Any other result disposes the dialog and leaves the
                    ' handler without saving or sending.
                    If suppliersForm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        ' The dialog's selectedIndex is copied straight into the combo. The right
                        ' supplier is picked only if the dialog's list and the combo's items share
                        ' the same order and starting position.
                        cmbSupplier.SelectedIndex = suppliersForm.selectedIndex
                        ' Choosing a supplier here counts as an unsaved change, which forces the
                        ' SaveReferral call below so the choice is stored before anything is sent.
                        saveWarning = True
                    Else
                        suppliersForm.Dispose()
                        Exit Sub
                    End If
                    suppliersForm.Dispose()
                End If

                'save the referral first if there's any data that hasn't been saved
                If saveWarning Or glNHSReferralID = 0 Then
                    ' A zero glNHSReferralID means the referral has no database row yet. The save
                    ' must come first because that ID is passed to the stored procedure after the
                    ' post.
                    SaveReferral()
                End If

                'do some validation, and concatenate data for elements in the JSON message
                Dim urgency As String = ""
                If Not IsNothing(cmbUrgency.SelectedValue) Then
                    ' The combo is bound to a table with several columns. Switching ValueMember
                    ' lets SelectedValue return the Level text instead of the ID, and the ID
                    ' column is restored at once so other code reading SelectedValue still gets
                    ' the ID. GPAction and referTo below use the same swap.
                    cmbUrgency.ValueMember = "Level"
                    urgency = cmbUrgency.SelectedValue.ToString
                    cmbUrgency.ValueMember = "NHSUrgencyLevelID"
                End If
                Dim phone As String = "" 'one of either day or evening phone... have to use one or the other for this API
                ' Only one phone number is sent. The day number wins when both are filled, and a
                ' box holding only spaces counts as empty, so "   " in the day box falls through
                ' to the evening box.
                If txtDayPhone.Text.Replace(" ", "") <> "" Then
                    phone = txtDayPhone.Text
                ElseIf txtEveningPhone.Text.Replace(" ", "") <> "" Then
                    phone = txtEveningPhone.Text
                End If
                Dim GPAction As String = ""
                If Not IsNothing(cmbGPAction.SelectedValue) Then
                    cmbGPAction.ValueMember = "Action"
                    GPAction = cmbGPAction.SelectedValue.ToString
                    cmbGPAction.ValueMember = "NHSGPActionID"
                End If
                Dim referTo As String = ""
                If Not IsNothing(cmbReferTo.SelectedValue) Then
                    cmbReferTo.ValueMember = "ReferTo"
                    referTo = cmbReferTo.SelectedValue.ToString
                    cmbReferTo.ValueMember = "NHSReferToID"
                End If
                ' Horizontal prism is stored with a sign: any text containing "Out" is made
                ' negative. The near and distance blocks later send a positive value as "in" and a
                ' negative one as "out". For example, if ExtractPrismValue returns 2 for "2 Out",
                ' the value becomes -2 and is later sent as "out" : 2.
                Dim LDPrism As Double = 0
                If Len(txtLDPrism.Text) > 0 Then
                    LDPrism = ExtractPrismValue(txtLDPrism.Text, False)
                    If txtLDPrism.Text.Contains("Out") Then
                        LDPrism *= -1
                    End If
                End If
                Dim RDPrism As Double = 0
                If Len(txtRDPrism.Text) > 0 Then
                    RDPrism = ExtractPrismValue(txtRDPrism.Text, False)
                    If txtRDPrism.Text.Contains("Out") Then
                        RDPrism *= -1
                    End If
                End If
                ' The same text box is read a second time with True for the vertical component.
                ' Text containing "Do" makes it negative, which is later sent as "down"; a
                ' positive value is sent as "up".
                Dim LDPrismVertical As Double = 0
                If Len(txtLDPrism.Text) > 0 Then
                    LDPrismVertical = ExtractPrismValue(txtLDPrism.Text, True)
                    If txtLDPrism.Text.Contains("Do") Then
                        LDPrismVertical *= -1
                    End If
                End If
                Dim RDPrismVertical As Double = 0
                If Len(txtRDPrism.Text) > 0 Then
                    RDPrismVertical = ExtractPrismValue(txtRDPrism.Text, True)
                    If txtRDPrism.Text.Contains("Do") Then
                        RDPrismVertical *= -1
                    End If
                End If
                ' The near prism boxes follow exactly the same rules as the distance boxes above,
                ' so an empty box leaves both components at 0.
                Dim LNPrism As Double = 0
                If Len(txtLNPrism.Text) > 0 Then
                    LNPrism = ExtractPrismValue(txtLNPrism.Text, False)
                    If txtLNPrism.Text.Contains("Out") Then
                        LNPrism *= -1
                    End If
                End If
                Dim RNPrism As Double = 0
                If Len(txtRNPrism.Text) > 0 Then
                    RNPrism = ExtractPrismValue(txtRNPrism.Text, False)
                    If txtRNPrism.Text.Contains("Out") Then
                        RNPrism *= -1
                    End If
                End If
                Dim LNPrismVertical As Double = 0
                If Len(txtLNPrism.Text) > 0 Then
                    LNPrismVertical = ExtractPrismValue(txtLNPrism.Text, True)
                    If txtLNPrism.Text.Contains("Do") Then
                        LNPrismVertical *= -1
                    End If
                End If
                Dim RNPrismVertical As Double = 0
                If Len(txtRNPrism.Text) > 0 Then
                    RNPrismVertical = ExtractPrismValue(txtRNPrism.Text, True)
                    If txtRNPrism.Text.Contains("Do") Then
                        RNPrismVertical *= -1
                    End If
                End If
                ' The plus sign is stripped before the numeric test, so "+2.50" gives 2.50. Blank
                ' or non-numeric text leaves 0, and a zero add is left out of the message.
                Dim LAdd As Decimal = 0
                If IsNumeric(txtLAdd.Text.Replace("+", "")) Then
                    LAdd = CDec(txtLAdd.Text.Replace("+", ""))
                End If
                Dim RAdd As Decimal = 0
                If IsNumeric(txtRAdd.Text.Replace("+", "")) Then
                    RAdd = CDec(txtRAdd.Text.Replace("+", ""))
                End If
                'split LCD and RCD ratios into numerators and denominators
                Dim LCDRatioNumerator As Integer = -1
                Dim LCDRatioDenominator As String = "-1"
                Dim RCDRatioNumerator As Integer = -1
                Dim RCDRatioDenominator As String = "-1"
                Dim cdRatio() As String

                ' A ratio such as "0.05" is split at the decimal point into 0 and "05", and joined
                ' again as 0.05 when the JSON is written; the part after the point is kept as text
                ' so that its leading zeros stay. A whole number like "1" gives only one
                ' part, so the -1 markers stay and no cdRatio is sent.
                If IsNumeric(cmbLCDRatio.Text) Then
                    cdRatio = cmbLCDRatio.Text.Split(".")
                    ' Both halves must be numeric. So ".5" (first half empty) or "0.5.1" (three
                    ' parts) keep the -1 markers, and no cdRatio is sent for that eye.
                    If cdRatio.Count = 2 AndAlso (IsNumeric(cdRatio(0)) And IsNumeric(cdRatio(1))) Then
                        LCDRatioNumerator = cdRatio(0)
                        LCDRatioDenominator = cdRatio(1)
                    End If
                End If
                If IsNumeric(cmbRCDRatio.Text) Then
                    cdRatio = cmbRCDRatio.Text.Split(".")
                    If cdRatio.Count = 2 AndAlso (IsNumeric(cdRatio(0)) And IsNumeric(cdRatio(1))) Then
                        RCDRatioNumerator = cdRatio(0)
                        RCDRatioDenominator = cdRatio(1)
                    End If
                End If

                'get the pressure readings...
                Dim lOver As Decimal = 0
                ' Each pressure box falls back to 0 when blank or non-numeric. Later, 0 is treated
                ' as "not measured" rather than as a reading.
                If IsNumeric(txtLeftOverall.Text) Then
                    lOver = CDec(txtLeftOverall.Text)
                End If
                Dim lOne As Decimal = 0
                If IsNumeric(txtLeft1.Text) Then
                    lOne = CDec(txtLeft1.Text)
                End If
                Dim lTwo As Decimal = 0
                If IsNumeric(txtLeft2.Text) Then
                    lTwo = CDec(txtLeft2.Text)
                End If
                Dim lThree As Decimal = 0
                If IsNumeric(txtLeft3.Text) Then
                    lThree = CDec(txtLeft3.Text)
                End If
                Dim rOver As Decimal = 0
                If IsNumeric(txtRightOverall.Text) Then
                    rOver = CDec(txtRightOverall.Text)
                End If
                Dim rOne As Decimal = 0
                If IsNumeric(txtRight1.Text) Then
                    rOne = CDec(txtRight1.Text)
                End If
                Dim rTwo As Decimal = 0
                If IsNumeric(txtRight2.Text) Then
                    rTwo = CDec(txtRight2.Text)
                End If
                Dim rThree As Decimal = 0
                If IsNumeric(txtRight3.Text) Then
                    rThree = CDec(txtRight3.Text)
                End If

                'format the additional info to send
                Dim fullName As String = ""
                ' The message is built as text. Each member ends with a comma and "\n\t" so that
                ' optional members can be skipped freely. The dangling commas this leaves before a
                ' closer are removed near the end. Text values are escaped through JSONText.
                Dim JSONorig As String = "{" & vbLf & vbTab
                ' The byte array is what gets posted. JSONorig itself is kept, because that string
                ' is what gets stored in the database after a successful post.
                Dim JSON() As Byte

                'urgent flag
                If urgency <> "" Then JSONorig &= """urgent"" : """ & JSONText(urgency) & """," & vbLf & vbTab

                'add date of sight test (equivalent to examDate)
                If IsDate(txtExamDate.Text) Then JSONorig &= """dateOfSightTest"" : """ & CDate(txtExamDate.Text).ToString("yyyy-MM-dd") & """," & vbLf & vbTab

                'add date of referral
                If IsDate(txtReferralDate.Text) Then JSONorig &= """dateOfReferral"" : """ & CDate(txtReferralDate.Text).ToString("yyyy-MM-dd") & """," & vbLf & vbTab


                'create nested patient node
                JSONorig &= """patient"" : {" & vbLf & vbTab


                'insert NHS Number if it exists
                If txtNHSNumber.Text.Replace(" ", "") <> "" Then JSONorig &= """NHSNumber"" : """ & JSONText(txtNHSNumber.Text) & """," & vbLf & vbTab

                'add patient name details
                JSONorig &= """name"" : {" & vbLf & vbTab

                'title and forename
                fullName = ""
                ' fullName collects the full name: prefix, given and family names joined by single
                ' spaces. "Mrs", "Ann" and "Lee" give "Mrs Ann Lee". The guardian, referrer and GP
                ' names below follow the same pattern.
                If txtTitle.Text.Replace(" ", "") <> "" Then
                    JSONorig &= """prefix"" : """ & JSONText(txtTitle.Text) & """," & vbLf & vbTab
                    fullName = txtTitle.Text
                End If
                If txtForename.Text.Replace(" ", "") <> "" Then
                    JSONorig &= """given"" : """ & JSONText(txtForename.Text) & """," & vbLf & vbTab
                    ' TrimEnd only removes trailing spaces from what has been collected so far, so
                    ' a title typed as "Mrs " still gives "Mrs Ann", not "Mrs  Ann".
                    If fullName = "" Then
                        fullName = txtForename.Text
                    Else
                        fullName = fullName.TrimEnd(" ") & " " & txtForename.Text
                    End If
                End If

                'surname
                If txtSurname.Text.Replace(" ", "") <> "" Then
                    JSONorig &= """family"" : """ & JSONText(txtSurname.Text) & """," & vbLf & vbTab
                    If fullName = "" Then
                        fullName = txtSurname.Text
                    Else
                        fullName = fullName.TrimEnd(" ") & " " & txtSurname.Text
                    End If
                End If

                'add full name
                If fullName <> "" Then JSONorig &= """fullName"" : """ & JSONText(fullName) & """" & vbLf & vbTab
                'end of patient name details
                JSONorig &= "}," & vbLf & vbTab


                'gender
                Dim sex As String = txtSex.Text.Substring(0, 1).ToUpper
                ' Only the first letter of txtSex counts, in upper case, so "Male" and "m" both
                ' give male. Anything other than M or F is sent as indeterminate. An empty txtSex
                ' makes the Substring call above throw, which ends in the Catch.
                Select Case sex
                    Case "M"
                        JSONorig &= """gender"" : ""male""," & vbLf & vbTab
                    Case "F"
                        JSONorig &= """gender"" : ""female""," & vbLf & vbTab
                    Case Else
                        JSONorig &= """gender"" : ""indeterminate""," & vbLf & vbTab
                End Select

                'add address fields for the location linked to this Patient
                JSONorig &= """address"" : {" & vbLf & vbTab

                'add lines of address
                JSONorig &= """line"" : [" & vbLf & vbTab
                ' Each non-blank address line is written as a quoted array item followed by a
                ' comma. If every line is blank, the array is written empty ("line" : [ ]), and it
                ' is still sent.
                If txtAddress1.Text.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(txtAddress1.Text) & """," & vbLf & vbTab
                If txtAddress2.Text.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(txtAddress2.Text) & """," & vbLf & vbTab
                If txtAddress3.Text.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(txtAddress3.Text) & """," & vbLf & vbTab
                If txtAddress4.Text.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(txtAddress4.Text) & """," & vbLf & vbTab
                If txtAddress5.Text.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(txtAddress5.Text) & """," & vbLf & vbTab
                ' The array is closed with a trailing comma. When no postcode follows, that comma
                ' is left just before the closing brace and is stripped by the cleanup near the
                ' end.
                JSONorig &= "]," & vbLf & vbTab

                'add postcode
                If txtPostcode.Text.Replace(" ", "") <> "" Then JSONorig &= """postcode"" : """ & JSONText(txtPostcode.Text) & """" & vbLf & vbTab
                ' The postcode member has no comma of its own, so the closing brace follows it
                ' directly.
                JSONorig &= "}," & vbLf & vbTab


                'add a contact number
                If phone.Replace(" ", "") <> "" Then JSONorig &= """telephone"" : """ & JSONText(phone) & """," & vbLf & vbTab

                'add mobile phone number
                If txtMobile.Text.Replace(" ", "") <> "" Then JSONorig &= """mobile"" : """ & JSONText(txtMobile.Text) & """," & vbLf & vbTab

                'add email address
                If txtEmail.Text.Replace(" ", "") <> "" Then JSONorig &= """email"" : """ & JSONText(txtEmail.Text) & """," & vbLf & vbTab

                'add dateOfBirth and end of patient node
                JSONorig &= """dateOfBirth"" : """ & CDate(txtDOB.Text).ToString("yyyy-MM-dd") & """" & vbLf & vbTab
                ' dateOfBirth is written without an IsDate test. CDate therefore depends on the
                ' earlier date check having accepted txtDOB; text that cannot be converted throws
                ' into the Catch.
                JSONorig &= "}," & vbLf & vbTab


                'add reason for referral if it exists
                If txtReason.Text.Replace(" ", "") <> "" Then JSONorig &= """reasonForReferral"" : """ & JSONText(txtReason.Text.Replace(vbLf, " ").Replace(vbCr, " ").Replace(Environment.NewLine, " ")) & """," & vbLf & vbTab

                'add details of guardian if applicable
                If txtGuardianForename.Text.Replace(" ", "") <> "" Or txtGuardianSurname.Text.Replace(" ", "") <> "" Then
                    ' The guardian block is sent only when a guardian forename or surname is
                    ' filled. A guardian title alone sends no guardian.
                    JSONorig &= """guardian"" : {" & vbLf & vbTab

                    'add name
                    JSONorig &= """name"" : {" & vbLf & vbTab

                    'title and forename
                    fullName = ""
                    If txtGuardianTitle.Text.Replace(" ", "") <> "" Then
                        JSONorig &= """prefix"" : """ & JSONText(txtGuardianTitle.Text) & """," & vbLf & vbTab
                        fullName = txtGuardianTitle.Text
                    End If
                    If txtGuardianForename.Text.Replace(" ", "") <> "" Then
                        JSONorig &= """given"" : """ & JSONText(txtGuardianForename.Text) & """," & vbLf & vbTab
                        If fullName = "" Then
                            fullName = txtGuardianForename.Text
                        Else
                            fullName = fullName.TrimEnd(" ") & " " & txtGuardianForename.Text
                        End If
                    End If

                    'surname
                    If txtGuardianSurname.Text.Replace(" ", "") <> "" Then
                        JSONorig &= """family"" : """ & JSONText(txtGuardianSurname.Text) & """," & vbLf & vbTab
                        If fullName = "" Then
                            fullName = txtGuardianSurname.Text
                        Else
                            fullName = fullName.TrimEnd(" ") & " " & txtGuardianSurname.Text
                        End If
                    End If

                    'add full name
                    If fullName <> "" Then JSONorig &= """fullName"" : """ & JSONText(fullName) & """" & vbLf & vbTab
                    'end of guardian name block
                    JSONorig &= "}," & vbLf & vbTab

                    'add Guardian address fields for the location linked to this Patient if applicable
                    JSONorig &= """address"" : {" & vbLf & vbTab

                    'add lines of address
                    JSONorig &= """line"" : [" & vbLf & vbTab
                    ' The guardian address takes four lines, whereas the patient address takes
                    ' five; otherwise the rules are the same.
                    If txtGuardianAddress1.Text.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(txtGuardianAddress1.Text) & """," & vbLf & vbTab
                    If txtGuardianAddress2.Text.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(txtGuardianAddress2.Text) & """," & vbLf & vbTab
                    If txtGuardianAddress3.Text.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(txtGuardianAddress3.Text) & """," & vbLf & vbTab
                    If txtGuardianAddress4.Text.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(txtGuardianAddress4.Text) & """," & vbLf & vbTab
                    JSONorig &= "]," & vbLf & vbTab

                    'add postcode
                    If txtGuardianPostcode.Text.Replace(" ", "") <> "" Then JSONorig &= """postcode"" : """ & JSONText(txtGuardianPostcode.Text) & """" & vbLf & vbTab

                    'end of address block
                    JSONorig &= "}," & vbLf & vbTab

                    'end of guardian block
                    JSONorig &= "}," & vbLf & vbTab

                End If


                'add referrer details
                JSONorig &= """referrer"" : {" & vbLf & vbTab
                ' The registrant type is a fixed literal. The registrant number is always sent,
                ' even when txtGOCNumber is blank.
                JSONorig &= """registrantType"" : ""GOCRegistrant""," & vbLf & vbTab
                JSONorig &= """registrantNumber"" : """ & JSONText(txtGOCNumber.Text) & """," & vbLf & vbTab
                JSONorig &= """name"" : {" & vbLf & vbTab

                'title and forename
                fullName = ""
                If txtOptomTitle.Text.Replace(" ", "") <> "" Then
                    JSONorig &= """prefix"" : """ & JSONText(txtOptomTitle.Text) & """," & vbLf & vbTab
                    fullName = txtOptomTitle.Text
                End If
                If txtOptomForename.Text.Replace(" ", "") <> "" Then
                    JSONorig &= """given"" : """ & JSONText(txtOptomForename.Text) & """," & vbLf & vbTab
                    If fullName = "" Then
                        fullName = txtOptomForename.Text
                    Else
                        fullName = fullName.TrimEnd(" ") & " " & txtOptomForename.Text
                    End If
                End If

                'surname
                If txtOptomSurname.Text.Replace(" ", "") <> "" Then
                    JSONorig &= """family"" : """ & JSONText(txtOptomSurname.Text) & """," & vbLf & vbTab
                    If fullName = "" Then
                        fullName = txtOptomSurname.Text
                    Else
                        fullName = fullName.TrimEnd(" ") & " " & txtOptomSurname.Text
                    End If
                End If

                'add full name
                If fullName <> "" Then JSONorig &= """fullName"" : """ & JSONText(fullName) & """" & vbLf & vbTab
                'end of optom name block
                JSONorig &= "}," & vbLf & vbTab
                'add details of referring branch/practice branch
                JSONorig &= """practice"" : {" & vbLf & vbTab
                ' The practice details come from the class's branch fields, not from text boxes.
                ' ODSCode is always sent, even when empty, while the name is sent only when not
                ' empty.
                JSONorig &= """ODSCode"" : """ & JSONText(ODSCode) & """," & vbLf & vbTab
                If branchName <> "" Then JSONorig &= """name"" : """ & JSONText(branchName) & """," & vbLf & vbTab
                'add referring branch address fields
                JSONorig &= """address"" : {" & vbLf & vbTab

                'add lines of address
                JSONorig &= """line"" : [" & vbLf & vbTab
                ' Branch address lines are tested after removing spaces, but branchPostcode,
                ' branchEmail and branchPhone below are only compared with the empty string. A
                ' value of spaces alone would therefore still be sent.
                If branchAddress1.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(branchAddress1) & """," & vbLf & vbTab
                If branchAddress2.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(branchAddress2) & """," & vbLf & vbTab
                If branchAddress3.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(branchAddress3) & """," & vbLf & vbTab
                If branchAddress4.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(branchAddress4) & """," & vbLf & vbTab
                JSONorig &= "]," & vbLf & vbTab

                'add postcode
                If branchPostcode <> "" Then JSONorig &= """postcode"" : """ & JSONText(branchPostcode) & """" & vbLf & vbTab

                'end of branch address block
                JSONorig &= "}," & vbLf & vbTab

                'add Branch contact details
                If branchEmail <> "" Then JSONorig &= """email"" : """ & JSONText(branchEmail) & """," & vbLf & vbTab

                ' The telephone member has no trailing comma. When it is absent, the comma after
                ' email is the one left dangling before the brace, and the cleanup removes it.
                If branchPhone <> "" Then JSONorig &= """telephone"" : """ & JSONText(branchPhone) & """" & vbLf & vbTab


                'end of Referring Branch info block
                JSONorig &= "}," & vbLf & vbTab


                'end of Referrer info block
                JSONorig &= "}," & vbLf & vbTab

                'add GP Details
                JSONorig &= """GP"" : {" & vbLf & vbTab
                JSONorig &= """name"" : {" & vbLf & vbTab

                'title and forename
                fullName = ""
                If txtGPTitle.Text.Replace(" ", "") <> "" Then
                    JSONorig &= """prefix"" : """ & JSONText(txtGPTitle.Text) & """," & vbLf & vbTab
                    fullName = txtGPTitle.Text
                End If
                If txtGPForename.Text.Replace(" ", "") <> "" Then
                    JSONorig &= """given"" : """ & JSONText(txtGPForename.Text) & """," & vbLf & vbTab
                    If fullName = "" Then
                        fullName = txtGPForename.Text
                    Else
                        fullName = fullName.TrimEnd(" ") & " " & txtGPForename.Text
                    End If
                End If

                'surname
                If txtGPSurname.Text.Replace(" ", "") <> "" Then
                    JSONorig &= """family"" : """ & JSONText(txtGPSurname.Text) & """," & vbLf & vbTab
                    If fullName = "" Then
                        fullName = txtGPSurname.Text
                    Else
                        fullName = fullName.TrimEnd(" ") & " " & txtGPSurname.Text
                    End If
                End If

                'add full name
                If fullName <> "" Then JSONorig &= """fullName"" : """ & JSONText(fullName) & """" & vbLf & vbTab
                'end of GP name block
                JSONorig &= "}," & vbLf & vbTab

                'add details of GP practice
                JSONorig &= """practice"" : {" & vbLf & vbTab
                ' The GP practice ODS code is always sent, like the referring practice's code; the
                ' remaining GP fields are optional.
                JSONorig &= """ODSCode"" : """ & JSONText(txtGPODSCode.Text) & """," & vbLf & vbTab
                If txtGPPractice.Text.Replace(" ", "") <> "" Then JSONorig &= """name"" : """ & JSONText(txtGPPractice.Text) & """," & vbLf & vbTab
                'add GP address fields
                JSONorig &= """address"" : {" & vbLf & vbTab
                'add lines of address
                JSONorig &= """line"" : [" & vbLf & vbTab
                If txtGPAddress1.Text.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(txtGPAddress1.Text) & """," & vbLf & vbTab
                If txtGPAddress2.Text.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(txtGPAddress2.Text) & """," & vbLf & vbTab
                If txtGPAddress3.Text.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(txtGPAddress3.Text) & """," & vbLf & vbTab
                If txtGPAddress4.Text.Replace(" ", "") <> "" Then JSONorig &= """" & JSONText(txtGPAddress4.Text) & """," & vbLf & vbTab
                JSONorig &= "]," & vbLf & vbTab

                'add postcode
                If txtGPPostcode.Text.Replace(" ", "") <> "" Then JSONorig &= """postcode"" : """ & JSONText(txtGPPostcode.Text) & """" & vbLf & vbTab

                'end of address block
                JSONorig &= "}," & vbLf & vbTab

                'add GP practice contact details
                If txtGPEmail.Text.Replace(" ", "") <> "" Then JSONorig &= """email"" : """ & JSONText(txtGPEmail.Text) & """," & vbLf & vbTab
                If txtGPPhone.Text.Replace(" ", "") <> "" Then JSONorig &= """telephone"" : """ & JSONText(txtGPPhone.Text) & """" & vbLf & vbTab

                'end of GP practice block
                JSONorig &= "}," & vbLf & vbTab

                'end of GP block
                JSONorig &= "}," & vbLf & vbTab

                'add details about the referral (reason for deferral & referral to)
                If GPAction <> "" Then JSONorig &= """GPAction"" : """ & JSONText(GPAction) & """," & vbLf & vbTab

                'add the rest of the data
                JSONorig &= """referTo"" : {" & vbLf & vbTab

                'populate referTo data if known
                If referTo <> "" Then JSONorig &= """adultClinic"" : """ & JSONText(referTo) & """," & vbLf & vbTab

                'add specialist address details
                If txtSpecialistAddress1.Text.Replace(" ", "") <> "" And txtSpecialistPostcode.Text.Replace(" ", "") <> "" Then
                    Dim specialistAddress As String = """" & JSONText(txtSpecialistAddress1.Text) & """"
                    If txtSpecialistAddress2.Text.Replace(" ", "") <> "" Then specialistAddress &= ",""" & JSONText(txtSpecialistAddress2.Text) & """"
                    If txtSpecialistAddress3.Text.Replace(" ", "") <> "" Then specialistAddress &= ",""" & JSONText(txtSpecialistAddress3.Text) & """"
                    If txtSpecialistAddress4.Text.Replace(" ", "") <> "" Then specialistAddress &= ",""" & JSONText(txtSpecialistAddress4.Text) & """"
                    JSONorig &= """specialistAddress"" : {""line"" : [" & specialistAddress & "]," & vbLf & vbTab
                    JSONorig &= """postcode"" : """ & JSONText(txtSpecialistPostcode.Text) & """" & vbLf & vbTab
                    JSONorig &= "}," & vbLf & vbTab
                End If

                ' referTo is always sent. With neither a referTo value nor a specialist address,
                ' it goes out as an empty object.
                JSONorig &= "}," & vbLf & vbTab

                'add clinical terms
                If dgvClinicalTerms.RowCount > 0 Then
                    ' Each row of the grid contributes the text of its first cell as one array
                    ' item, in grid order.
                    JSONorig &= """clinicalTerms"" : [" & vbLf & vbTab
                    'add each clinical term...
                    For Each dr As DataGridViewRow In dgvClinicalTerms.Rows
                        JSONorig &= """" & JSONText(dr.Cells(0).Value.ToString) & """," & vbLf & vbTab
                    Next
                    JSONorig &= "]," & vbLf & vbTab
                End If


                'start refraction block
                JSONorig &= """refraction"" : {" & vbLf & vbTab

                'add entries as required - first the left eye
                JSONorig &= """left"" : {" & vbLf & vbTab
                ' Sphere and cylinder are written as bare JSON numbers taken straight from the
                ' text. Dropping the plus sign and ".00" turns "+1.00" into 1, while "-0.75"
                ' passes through unchanged. The axis below is written exactly as typed.
                If IsNumeric(txtLSph.Text.Replace("+", "")) Then JSONorig &= """sphere"" : " & txtLSph.Text.Replace("+", "").Replace(".00", "") & "," & vbLf & vbTab
                If IsNumeric(txtLCyl.Text.Replace("+", "")) Then JSONorig &= """cylinder"" : " & txtLCyl.Text.Replace("+", "").Replace(".00", "") & "," & vbLf & vbTab
                If IsNumeric(txtLAxis.Text) Then JSONorig &= """axis"" : " & txtLAxis.Text & "," & vbLf & vbTab

                'add prism values if either one exist (no need to send zeros)
                If LNPrismVertical <> 0 Or LNPrism <> 0 Then
                    ' Only the non-zero components of the near prism are written, each as a
                    ' magnitude under a direction name. If LNPrism is -1.5 and LNPrismVertical is
                    ' 0, the result is "nearPrism" : { "out" : 1.5 }.
                    JSONorig &= """nearPrism"" : {" & vbLf & vbTab
                    If LNPrism > 0 Then
                        JSONorig &= """in"" : " & CStr(Math.Abs(LNPrism)).Replace(".00", "") & "," & vbLf & vbTab
                    ElseIf LNPrism < 0 Then
                        JSONorig &= """out"" : " & CStr(Math.Abs(LNPrism)).Replace(".00", "") & "," & vbLf & vbTab
                    End If
                    If LNPrismVertical > 0 Then
                        JSONorig &= """up"" : " & CStr(Math.Abs(LNPrismVertical)).Replace(".00", "") & "," & vbLf & vbTab
                    ElseIf LNPrismVertical < 0 Then
                        JSONorig &= """down"" : " & CStr(Math.Abs(LNPrismVertical)).Replace(".00", "") & "," & vbLf & vbTab
                    End If
                    JSONorig &= "}," & vbLf & vbTab
                End If
                ' The distance prism block uses the same sign rules as the near block. It is
                ' omitted entirely when both components are 0.
                If LDPrismVertical <> 0 Or LDPrism <> 0 Then
                    JSONorig &= """distancePrism"" : {" & vbLf & vbTab
                    If LDPrism > 0 Then
                        JSONorig &= """in"" : " & CStr(Math.Abs(LDPrism)).Replace(".00", "") & "," & vbLf & vbTab
                    ElseIf LDPrism < 0 Then
                        JSONorig &= """out"" : " & CStr(Math.Abs(LDPrism)).Replace(".00", "") & "," & vbLf & vbTab
                    End If
                    If LDPrismVertical > 0 Then
                        JSONorig &= """up"" : " & CStr(Math.Abs(LDPrismVertical)).Replace(".00", "") & "," & vbLf & vbTab
                    ElseIf LDPrismVertical < 0 Then
                        JSONorig &= """down"" : " & CStr(Math.Abs(LDPrismVertical)).Replace(".00", "") & "," & vbLf & vbTab
                    End If
                    JSONorig &= "}," & vbLf & vbTab
                End If

                If txtLVA.Text.Replace(" ", "") <> "" Then JSONorig &= """VA"" : """ & JSONText(txtLVA.Text) & """," & vbLf & vbTab
                If cmbLVAMeasure.Text.Replace(" ", "") <> "" Then JSONorig &= """VAMeasure"" : """ & JSONText(cmbLVAMeasure.Text) & """," & vbLf & vbTab
                If txtLPinhole.Text.Replace(" ", "") <> "" Then JSONorig &= """pinhole"" : """ & JSONText(txtLPinhole.Text) & """," & vbLf & vbTab
                ' CStr keeps the Decimal's scale, so an add typed as "+2.00" becomes "2.00" and
                ' then 2 after ".00" is removed. An add of 2.50 stays "2.50".
                If LAdd <> 0 Then JSONorig &= """add"" : " & CStr(LAdd).Replace(".00", "") & "," & vbLf & vbTab
                If txtLNVA.Text.Replace(" ", "") <> "" Then JSONorig &= """nearVision"" : """ & JSONText(txtLNVA.Text) & """," & vbLf & vbTab
                ' Unlike most members, the previous VA text is skipped only when exactly empty, so
                ' a box holding only spaces is still sent.
                If txtPreviousLVA.Text <> "" Then JSONorig &= """previousCorrectedVA"" : """ & JSONText(txtPreviousLVA.Text) & """," & vbLf & vbTab
                If IsDate(txtPreviousLVADate.Text) Then JSONorig &= """previousCorrectedVADate"" : """ & CDate(txtPreviousLVADate.Text).ToString("yyyy-MM-dd") & """," & vbLf & vbTab
                If txtLVision.Text.Replace(" ", "") <> "" Then JSONorig &= """unaidedVision"" : """ & JSONText(txtLVision.Text) & """," & vbLf & vbTab

                'end of left refraction block
                JSONorig &= "}," & vbLf & vbTab

                'add entries as required - now the right eye
                JSONorig &= """right"" : {" & vbLf & vbTab
                ' The right eye repeats the left eye's rules member for member, using the
                ' right-hand controls and the R-prefixed prism and add values.
                If IsNumeric(txtRSph.Text.Replace("+", "")) Then JSONorig &= """sphere"" : " & txtRSph.Text.Replace("+", "").Replace(".00", "") & "," & vbLf & vbTab
                If IsNumeric(txtRCyl.Text.Replace("+", "")) Then JSONorig &= """cylinder"" : " & txtRCyl.Text.Replace("+", "").Replace(".00", "") & "," & vbLf & vbTab
                If IsNumeric(txtRAxis.Text) Then JSONorig &= """axis"" : " & txtRAxis.Text & "," & vbLf & vbTab

                'add prism values if either one exist
                If RNPrismVertical <> 0 Or RNPrism <> 0 Then
                    ' The right near prism follows the same in/out and up/down sign mapping as the
                    ' left.
                    JSONorig &= """nearPrism"" : {" & vbLf & vbTab
                    If RNPrism > 0 Then
                        JSONorig &= """in"" : " & CStr(Math.Abs(RNPrism)).Replace(".00", "") & "," & vbLf & vbTab
                    ElseIf RNPrism < 0 Then
                        JSONorig &= """out"" : " & CStr(Math.Abs(RNPrism)).Replace(".00", "") & "," & vbLf & vbTab
                    End If
                    If RNPrismVertical > 0 Then
                        JSONorig &= """up"" : " & CStr(Math.Abs(RNPrismVertical)).Replace(".00", "") & "," & vbLf & vbTab
                    ElseIf RNPrismVertical < 0 Then
                        JSONorig &= """down"" : " & CStr(Math.Abs(RNPrismVertical)).Replace(".00", "") & "," & vbLf & vbTab
                    End If
                    JSONorig &= "}," & vbLf & vbTab
                End If
                If RDPrismVertical <> 0 Or RDPrism <> 0 Then
                    JSONorig &= """distancePrism"" : {" & vbLf & vbTab
                    If RDPrism > 0 Then
                        JSONorig &= """in"" : " & CStr(Math.Abs(RDPrism)).Replace(".00", "") & "," & vbLf & vbTab
                    ElseIf RDPrism < 0 Then
                        JSONorig &= """out"" : " & CStr(Math.Abs(RDPrism)).Replace(".00", "") & "," & vbLf & vbTab
                    End If
                    If RDPrismVertical > 0 Then
                        JSONorig &= """up"" : " & CStr(Math.Abs(RDPrismVertical)).Replace(".00", "") & "," & vbLf & vbTab
                    ElseIf RDPrismVertical < 0 Then
                        JSONorig &= """down"" : " & CStr(Math.Abs(RDPrismVertical)).Replace(".00", "") & "," & vbLf & vbTab
                    End If
                    JSONorig &= "}," & vbLf & vbTab
                End If

                ' The right-eye VA members mirror the left eye, including the exact-empty test
                ' used for the previous corrected VA.
                If txtRVA.Text.Replace(" ", "") <> "" Then JSONorig &= """VA"" : """ & JSONText(txtRVA.Text) & """," & vbLf & vbTab
                If cmbRVAMeasure.Text.Replace(" ", "") <> "" Then JSONorig &= """VAMeasure"" : """ & JSONText(cmbRVAMeasure.Text) & """," & vbLf & vbTab
                If txtRPinhole.Text.Replace(" ", "") <> "" Then JSONorig &= """pinhole"" : """ & JSONText(txtRPinhole.Text) & """," & vbLf & vbTab
                If RAdd <> 0 Then JSONorig &= """add"" : " & CStr(RAdd).Replace(".00", "") & "," & vbLf & vbTab
                If txtRNVA.Text.Replace(" ", "") <> "" Then JSONorig &= """nearVision"" : """ & JSONText(txtRNVA.Text) & """," & vbLf & vbTab
                If txtPreviousRVA.Text <> "" Then JSONorig &= """previousCorrectedVA"" : """ & JSONText(txtPreviousRVA.Text) & """," & vbLf & vbTab
                If IsDate(txtPreviousRVADate.Text) Then JSONorig &= """previousCorrectedVADate"" : """ & CDate(txtPreviousRVADate.Text).ToString("yyyy-MM-dd") & """," & vbLf & vbTab
                If txtRVision.Text.Replace(" ", "") <> "" Then JSONorig &= """unaidedVision"" : """ & JSONText(txtRVision.Text) & """," & vbLf & vbTab

                'end of right eye refraction block
                JSONorig &= "}," & vbLf & vbTab

                'end of refraction block
                JSONorig &= "}," & vbLf & vbTab


                'start Additional Clinical Info block
                JSONorig &= """additionalClinicalFindings"" : {" & vbLf & vbTab

                'add top level data
                If IsDate(txtPressuresDate.Text) Then JSONorig &= """intraocularPressureTime"" : """ & CDate(txtPressuresDate.Text).ToUniversalTime.ToString("HH:mm:ss") & "Z""," & vbLf & vbTab
                ' The pressure time written just above is converted to UTC and keeps only the time
                ' of day with a Z suffix; its date is dropped. For example, 14:30 on a machine one
                ' hour ahead of UTC is sent as 13:30:00Z. The two instrument names are free text.
                If txtEquipmentDescription.Text.Replace(" ", "") <> "" Then JSONorig &= """tonometerUsed"" : """ & JSONText(txtEquipmentDescription.Text) & """," & vbLf & vbTab
                If cmbFieldsInstrument.Text.Replace(" ", "") <> "" Then JSONorig &= """fieldsInstrumentUsed"" : """ & JSONText(cmbFieldsInstrument.Text) & """," & vbLf & vbTab


                'perimetry
                JSONorig &= """left"" : {" & vbLf & vbTab

                'add LFields if answered
                If cmbLFields.Text.Replace(" ", "") <> "" Then JSONorig &= """visualField"" : """ & JSONText(cmbLFields.Text) & """," & vbLf & vbTab

                'add LCD data
                If LCDRatioNumerator <> -1 And LCDRatioDenominator <> -1 Then
                    ' The parts are joined with a literal point: 0 and "05" give 0.05.
                    JSONorig &= """cdRatio"" : " & LCDRatioNumerator & "." & LCDRatioDenominator & "," & vbLf & vbTab
                End If
                ' Line breaks in the disc appearance are replaced with spaces before escaping.
                ' Because vbLf is replaced first and vbCr second, a CR LF pair becomes two spaces.
                If txtLDiscAppearance.Text.Replace(" ", "") <> "" Then JSONorig &= """opticDiscAppearance"" : """ & JSONText(txtLDiscAppearance.Text.Replace(vbLf, " ").Replace(vbCr, " ").Replace(Environment.NewLine, " ")) & """," & vbLf & vbTab
                ' The average pressure is omitted when 0. TrimEnd removes a trailing decimal
                ' point, so the value is always written as a bare number.
                If lOver <> 0 Then JSONorig &= """averageIntraocularPressure"" : " & CStr(lOver).TrimEnd(".") & "," & vbLf & vbTab
                ' If any one reading is non-zero, all three are sent in a fixed order, with zeros
                ' kept. A single reading of 18 goes out as [18, 0, 0].
                If lOne <> 0 Or lTwo <> 0 Or lThree <> 0 Then
                    JSONorig &= """intraocularPressureReadings"" : [" & vbLf & vbTab
                    JSONorig &= CStr(lOne).TrimEnd(".") & "," & vbLf & vbTab
                    JSONorig &= CStr(lTwo).TrimEnd(".") & "," & vbLf & vbTab
                    JSONorig &= CStr(lThree).TrimEnd(".") & "," & vbLf & vbTab
                    JSONorig &= "]," & vbLf & vbTab
                End If

                'end of left eye info
                JSONorig &= "}," & vbLf & vbTab

                ' The right eye's perimetry and pressure members follow the left eye's rules
                ' exactly.
                JSONorig &= """right"" : {" & vbLf & vbTab

                'add RFields if answered
                If cmbRFields.Text.Replace(" ", "") <> "" Then JSONorig &= """visualField"" : """ & JSONText(cmbRFields.Text) & """," & vbLf & vbTab

                'add RCD data
                If RCDRatioNumerator <> -1 And RCDRatioDenominator <> -1 Then
                    ' The numerator and the text after the point are joined with a literal point,
                    ' so leading zeros in the denominator survive: 0 and "45" give 0.45.
                    JSONorig &= """cdRatio"" : " & RCDRatioNumerator & "." & RCDRatioDenominator & "," & vbLf & vbTab
                End If
                If txtRDiscAppearance.Text.Replace(" ", "") <> "" Then JSONorig &= """opticDiscAppearance"" : """ & JSONText(txtRDiscAppearance.Text.Replace(vbLf, " ").Replace(vbCr, " ").Replace(Environment.NewLine, " ")) & """," & vbLf & vbTab
                If rOver <> 0 Then JSONorig &= """averageIntraocularPressure"" : " & CStr(rOver).TrimEnd(".") & "," & vbLf & vbTab
                If rOne <> 0 Or rTwo <> 0 Or rThree <> 0 Then
                    JSONorig &= """intraocularPressureReadings"" : [" & vbLf & vbTab
                    JSONorig &= CStr(rOne).TrimEnd(".") & "," & vbLf & vbTab
                    JSONorig &= CStr(rTwo).TrimEnd(".") & "," & vbLf & vbTab
                    JSONorig &= CStr(rThree).TrimEnd(".") & "," & vbLf & vbTab
                    JSONorig &= "]," & vbLf & vbTab
                End If

                'end of right eye info
                JSONorig &= "}," & vbLf & vbTab

                'end of Additional Clinical Findings block
                JSONorig &= "}," & vbLf & vbTab

                'add other clinical details
                JSONorig &= """cycloplegicRefraction"" : " & chkCycloplegic.Checked.ToString.ToLower & "," & vbLf & vbTab
                ' Both clinical flags are always sent. Checked.ToString.ToLower yields true or
                ' false, which are valid JSON literals.
                JSONorig &= """dilatedFundusExamination"" : " & chkFundus.Checked.ToString.ToLower & "," & vbLf & vbTab

                'add additional Info if applicable
                If txtAdditionalInformation.Text.Replace(" ", "") <> "" Then JSONorig &= """additionalInformation"" : """ & JSONText(txtAdditionalInformation.Text.Replace(vbLf, " ").Replace(vbCr, " ").Replace(Environment.NewLine, " ")) & """," & vbLf & vbTab

                'If referring to AI, add AI data
                If AILeft & AIRight & AIOther.Replace(" ", "") <> "" And (cmbSupplier.SelectedValue = 6 Or cmbSupplier.SelectedValue = 7) Then
                    ' referAI is added only when at least one of the three texts is non-empty and
                    ' the supplier combo's value is 6 or 7. The dispatch below also sends those
                    ' same two values through one shared send method.
                    JSONorig &= """referAI"" : {" & vbLf & vbTab
                    If AILeft.Replace(" ", "") <> "" Then JSONorig &= """left"" : """ & JSONText(AILeft) & """," & vbLf & vbTab
                    If AIRight.Replace(" ", "") <> "" Then JSONorig &= """right"" : """ & JSONText(AIRight) & """," & vbLf & vbTab
                    If AIOther.Replace(" ", "") <> "" Then JSONorig &= """other"" : """ & JSONText(AIOther) & """," & vbLf & vbTab
                    ' This block closes with a line feed but no tab and no trailing comma, so
                    ' nothing here needs the cleanup. The comma after its last member is still
                    ' removed, because that member ends with a line feed and a tab.
                    JSONorig &= "}" & vbLf
                End If

                'wrap up the json string
                JSONorig &= "}"

                'remove any dangling commas (easier doing this with string manipulation
                JSONorig = JSONorig.Replace("," & vbLf & vbTab & "]", vbLf & vbTab & "]")
                ' Every member above ends with a comma, a line feed and a tab. Removing that comma
                ' wherever a closer follows turns the text into valid JSON. For example,
                ' "\"family\":\"Lee\",\n\t}" becomes "\"family\":\"Lee\"\n\t}". Any new member
                ' must keep this exact ending for the cleanup to reach it.
                JSONorig = JSONorig.Replace("," & vbLf & vbTab & "}", vbLf & vbTab & "}")

                'convert the JSON string to a byte array to send to the web service
                JSON = Encoding.UTF8.GetBytes(JSONorig)


                'get the API endpoint, key and version of the selected supplier
                cmbSupplier.ValueMember = "APIEndpoint"
                ' The supplier combo is read several times, switching ValueMember each time to
                ' pick a different column of the selected row. It is left on NHSSupplierID because
                ' the Select Case below needs that value.
                Dim endpoint As String = CStr(cmbSupplier.SelectedValue)
                cmbSupplier.ValueMember = "APIKey"
                ' The stored API key is decrypted with DecryptText before use, and the result is
                ' passed to the send method.
                Dim password As String = DecryptText(CStr(cmbSupplier.SelectedValue))
                cmbSupplier.ValueMember = "APIVersion"
                Dim version As String = CStr(cmbSupplier.SelectedValue)

                'call the web service, passing in the endpoint and JSON message
                cmbSupplier.ValueMember = "NHSSupplierID"

                ' Each supplier number has its own branch. A value with no matching case builds
                ' the message but sends nothing, records nothing and opens no page.
                Select Case cmbSupplier.SelectedValue
                    Case 1
                        ' Every branch follows the same order: post the bytes, show the date and
                        ' status on the form, keep the returned referral ID, record the
                        ' submission, and only then open the returned page.
                        Dim response As ReturnJSON = SendRequestCinapsis(New Uri(endpoint), JSON, "application/json", "POST", password)
                        'update referral with the NHS referral ID and status
                        txtDateSubmitted.Text = Today.ToString("dd-MMM-yyyy")
                        ' serviceGUID keeps the supplier's referral ID on the form alongside the
                        ' status shown to the user.
                        txtStatus.Text = response.referralStatus
                        serviceGUID = response.referralID

                        ' The NHSSubmitReferral stored procedure records, against the saved
                        ' referral, the supplier's ID and state, the supplier number and the JSON
                        ' that was sent. The connection is opened and closed around this single
                        ' call.
                        Dim tcmd As New SqlDataAdapter
                        tcmd.UpdateCommand = New SqlCommand
                        tcmd.UpdateCommand.Connection = New SqlConnection(utilitiesConnString)
                        tcmd.UpdateCommand.CommandText = "NHSSubmitReferral"
                        tcmd.UpdateCommand.CommandType = CommandType.StoredProcedure
                        tcmd.UpdateCommand.Connection.Open()
                        tcmd.UpdateCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@ServiceGUID", response.referralID)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@State", response.referralStatus)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@NHSSupplierID", 1)
                        ' The JSON is stored as the cleaned string that was encoded for sending,
                        ' so the database copy matches the posted bytes.
                        tcmd.UpdateCommand.Parameters.AddWithValue("@JSON", JSONorig)
                        tcmd.UpdateCommand.ExecuteNonQuery()
                        tcmd.UpdateCommand.Connection.Close()
                        tcmd.Dispose()
                        ' The page is opened only after the database update, so a rejected address
                        ' still leaves the submission recorded.
                        StartReferralPage(response.referralURL)
                    Case 2
                        Dim response As ReturnJSON = SendRequestOpera(New Uri(endpoint), JSON, "application/json", "POST", password)
                        'update referral with the NHS referral ID and status
                        txtDateSubmitted.Text = Today.ToString("dd-MMM-yyyy")
                        txtStatus.Text = response.referralStatus
                        serviceGUID = response.referralID

                        Dim tcmd As New SqlDataAdapter
                        tcmd.UpdateCommand = New SqlCommand
                        tcmd.UpdateCommand.Connection = New SqlConnection(utilitiesConnString)
                        tcmd.UpdateCommand.CommandText = "NHSSubmitReferral"
                        tcmd.UpdateCommand.CommandType = CommandType.StoredProcedure
                        tcmd.UpdateCommand.Connection.Open()
                        tcmd.UpdateCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@ServiceGUID", response.referralID)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@State", response.referralStatus)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@NHSSupplierID", 2)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@JSON", JSONorig)
                        tcmd.UpdateCommand.ExecuteNonQuery()
                        tcmd.UpdateCommand.Connection.Close()
                        tcmd.Dispose()
                        StartReferralPage(response.referralURL)
                    Case 3
                        ' Suppliers 3, 6 and 7 also receive the stored APIVersion; the other four
                        ' send methods take no version.
                        Dim response As ReturnJSON = SendRequestEVonnect(New Uri(endpoint), JSON, "application/json", "POST", password, version)
                        'update referral with the NHS referral ID and status
                        txtDateSubmitted.Text = Today.ToString("dd-MMM-yyyy")
                        txtStatus.Text = response.referralStatus
                        serviceGUID = response.referralID

                        Dim tcmd As New SqlDataAdapter
                        tcmd.UpdateCommand = New SqlCommand
                        tcmd.UpdateCommand.Connection = New SqlConnection(utilitiesConnString)
                        tcmd.UpdateCommand.CommandText = "NHSSubmitReferral"
                        tcmd.UpdateCommand.CommandType = CommandType.StoredProcedure
                        tcmd.UpdateCommand.Connection.Open()
                        tcmd.UpdateCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@ServiceGUID", response.referralID)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@State", response.referralStatus)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@NHSSupplierID", 3)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@JSON", JSONorig)
                        tcmd.UpdateCommand.ExecuteNonQuery()
                        tcmd.UpdateCommand.Connection.Close()
                        tcmd.Dispose()
                        StartReferralPage(response.referralURL)
                    Case 4
                        Dim response As ReturnJSON = SendRequestEyeV(New Uri(endpoint), JSON, "application/json", "POST", password)
                        'update referral with the NHS referral ID and status
                        txtDateSubmitted.Text = Today.ToString("dd-MMM-yyyy")
                        txtStatus.Text = response.referralStatus
                        serviceGUID = response.referralID

                        Dim tcmd As New SqlDataAdapter
                        tcmd.UpdateCommand = New SqlCommand
                        tcmd.UpdateCommand.Connection = New SqlConnection(utilitiesConnString)
                        tcmd.UpdateCommand.CommandText = "NHSSubmitReferral"
                        tcmd.UpdateCommand.CommandType = CommandType.StoredProcedure
                        tcmd.UpdateCommand.Connection.Open()
                        tcmd.UpdateCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@ServiceGUID", response.referralID)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@State", response.referralStatus)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@NHSSupplierID", 4)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@JSON", JSONorig)
                        tcmd.UpdateCommand.ExecuteNonQuery()
                        tcmd.UpdateCommand.Connection.Close()
                        tcmd.Dispose()
                        StartReferralPage(response.referralURL)
                    Case 5
                        Dim response As ReturnJSON = SendRequestRego(New Uri(endpoint), JSON, "application/json", "POST", password)
                        'update referral with the NHS referral ID and status
                        txtDateSubmitted.Text = Today.ToString("dd-MMM-yyyy")
                        txtStatus.Text = response.referralStatus
                        serviceGUID = response.referralID

                        Dim tcmd As New SqlDataAdapter
                        tcmd.UpdateCommand = New SqlCommand
                        tcmd.UpdateCommand.Connection = New SqlConnection(utilitiesConnString)
                        tcmd.UpdateCommand.CommandText = "NHSSubmitReferral"
                        tcmd.UpdateCommand.CommandType = CommandType.StoredProcedure
                        tcmd.UpdateCommand.Connection.Open()
                        tcmd.UpdateCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@ServiceGUID", response.referralID)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@State", response.referralStatus)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@NHSSupplierID", 5)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@JSON", JSONorig)
                        tcmd.UpdateCommand.ExecuteNonQuery()
                        tcmd.UpdateCommand.Connection.Close()
                        tcmd.Dispose()
                        StartReferralPage(response.referralURL)
                    Case 6
                        ' Suppliers 6 and 7 use the same send method and identical steps. They
                        ' differ only in the supplier number recorded in the database.
                        Dim response As ReturnJSON = SendRequestOptimed(New Uri(endpoint), JSON, "application/json", "POST", password, version)
                        'update referral with the NHS referral ID and status
                        txtDateSubmitted.Text = Today.ToString("dd-MMM-yyyy")
                        txtStatus.Text = response.referralStatus 'referralStatus
                        serviceGUID = response.referralID 'referralID

                        Dim tcmd As New SqlDataAdapter
                        tcmd.UpdateCommand = New SqlCommand
                        tcmd.UpdateCommand.Connection = New SqlConnection(utilitiesConnString)
                        tcmd.UpdateCommand.CommandText = "NHSSubmitReferral"
                        tcmd.UpdateCommand.CommandType = CommandType.StoredProcedure
                        tcmd.UpdateCommand.Connection.Open()
                        tcmd.UpdateCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@ServiceGUID", response.referralID)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@State", response.referralStatus)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@NHSSupplierID", 6)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@JSON", JSONorig)
                        tcmd.UpdateCommand.ExecuteNonQuery()
                        tcmd.UpdateCommand.Connection.Close()
                        tcmd.Dispose()
                        StartReferralPage(response.referralURL) 'referralURL
                    Case 7
                        Dim response As ReturnJSON = SendRequestOptimed(New Uri(endpoint), JSON, "application/json", "POST", password, version)
                        'update referral with the NHS referral ID and status
                        txtDateSubmitted.Text = Today.ToString("dd-MMM-yyyy")
                        txtStatus.Text = response.referralStatus
                        serviceGUID = response.referralID

                        Dim tcmd As New SqlDataAdapter
                        tcmd.UpdateCommand = New SqlCommand
                        tcmd.UpdateCommand.Connection = New SqlConnection(utilitiesConnString)
                        tcmd.UpdateCommand.CommandText = "NHSSubmitReferral"
                        tcmd.UpdateCommand.CommandType = CommandType.StoredProcedure
                        tcmd.UpdateCommand.Connection.Open()
                        tcmd.UpdateCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@ServiceGUID", response.referralID)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@State", response.referralStatus)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@NHSSupplierID", 7)
                        tcmd.UpdateCommand.Parameters.AddWithValue("@JSON", JSONorig)
                        tcmd.UpdateCommand.ExecuteNonQuery()
                        tcmd.UpdateCommand.Connection.Close()
                        tcmd.Dispose()
                        StartReferralPage(response.referralURL) 'referralURL
                End Select
            End If

        Catch ex As Exception
            ' The exception message is appended to the dialog text so the user sees the actual
            ' cause.
            MessageBox.Show("An unexpected error occurred when attempting to submit a referral. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The form closes after any failure, so data entered since the last save may be lost.
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the referral page returned by the supplier. The address must parse as an absolute URI
    ''' with an http or https scheme; anything else, including an empty or relative value, throws
    ''' InvalidOperationException, which the submit handler's Catch reports.
    ''' </summary>
    Private Sub StartReferralPage(referralURL As String)
        Dim referralUri As Uri = Nothing
        If Not Uri.TryCreate(referralURL, UriKind.Absolute, referralUri) OrElse
            (referralUri.Scheme <> Uri.UriSchemeHttp AndAlso referralUri.Scheme <> Uri.UriSchemeHttps) Then
            Throw New InvalidOperationException("The referral page address returned by the supplier is not a web address.")
        End If
        ' AbsoluteUri gives the normalised form of the checked address, and that form, not the raw
        ' returned string, is what gets started.
        Process.Start(referralUri.AbsoluteUri)
    End Sub

End Class
