' Fills the referral form from the database in one pass. A stored procedure returns the referral
' row, whose columns are copied into text boxes, combo boxes, check boxes and several class
' members. A second stored procedure supplies the clinical terms listed in the grid. Both queries
' are keyed by glNHSReferralID, which must be set before the call and is rewritten from the
' returned row. Refraction values are reformatted on the way in: spheres, cylinders and adds gain
' a plus sign, a zero sphere shows as Plano, axes lose a trailing .0, and horizontal and vertical
' prism pairs merge into one text. Any exception, including an empty result, shows a message box
' and closes the form.
Imports System.Data.SqlClient

Partial Public Class Referral

    ''' <summary>
    ''' Only the first row of each referral result is read; any further rows are ignored.
    ''' </summary>
    Private Sub LoadReferral()
        Try

            ' Table, adapter, command and connection are all local, so each call starts from a
            ' fresh connection built from utilitiesConnString.
            Dim referralTable As New DataTable
            Dim referralAdapter As New SqlDataAdapter
            referralAdapter.SelectCommand = New SqlCommand
            referralAdapter.SelectCommand.Connection = New SqlConnection(utilitiesConnString)
            referralAdapter.SelectCommand.CommandType = CommandType.StoredProcedure
            referralAdapter.SelectCommand.CommandText = "NHSGetReferral"
            referralAdapter.SelectCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)

            ' The connection is opened before Fill and closed straight after, so the rest of the
            ' method works only from the rows held in referralTable.
            referralAdapter.SelectCommand.Connection.Open()
            referralAdapter.Fill(referralTable)
            referralAdapter.SelectCommand.Connection.Close()
            referralAdapter.Dispose()

            ' Raised before the first control is written and lowered only at the end of the Try
            ' block; the Catch path closes the form without lowering it.
            formLoading = True

            Dim prismStr As String = ""

            ' Every later read uses Rows(0), so if the procedure returns no row this line throws
            ' and control jumps to the Catch. Columns assigned straight to a String or a Text
            ' property, like these, must not be null, because converting DBNull to String raises a
            ' cast error that also ends in the Catch.
            glPatientIdentifier = referralTable.Rows(0)("PatientIdentifier")
            ' glNHSReferralID is overwritten with the value read back, and the clinical term query
            ' further down uses this value.
            glNHSReferralID = referralTable.Rows(0)("NHSReferralID")
            serviceGUID = referralTable.Rows(0)("ServiceGUID")
            optomUserAccountID = referralTable.Rows(0)("UserAccountID")
            txtLVision.Text = referralTable.Rows(0)("LeftVision")
            txtRVision.Text = referralTable.Rows(0)("RightVision")

            'Right Distance
            txtRSph.Text = referralTable.Rows(0)("RightSph").ToString
            ' IsNumeric screens out both text and null, since a null column gives an empty string
            ' through ToString. The comparisons below rely on late-bound conversion of the Text
            ' string to a number. Worked cases: 1.25 becomes +1.25; -2.50 stays as it is; 0.00
            ' first becomes +0.00, which still converts to zero and so ends as Plano; an empty or
            ' non-numeric value becomes Bal.
            If IsNumeric(txtRSph.Text) Then
                If txtRSph.Text >= 0 Then
                    txtRSph.Text = "+" & txtRSph.Text
                End If
                ' Runs after the plus sign is added, so it sees +0.00 rather than 0.00; both
                ' convert to zero, so a zero sphere ends as Plano either way.
                If txtRSph.Text = 0 Then
                    txtRSph.Text = "Plano"
                End If
            Else
                txtRSph.Text = "Bal"
            End If

            ' Cylinder follows the sphere rule for the plus sign but has no Plano or Bal case: a
            ' zero cylinder keeps its digits behind a plus sign, and a null one stays empty.
            txtRCyl.Text = referralTable.Rows(0)("RightCyl").ToString
            If IsNumeric(txtRCyl.Text) Then
                If txtRCyl.Text >= 0 Then
                    txtRCyl.Text = "+" & txtRCyl.Text
                End If
            End If

            ' Only text ending in .0 is changed, and Replace strips every .0 in it. For example,
            ' 90.0 becomes 90, while 90.5 is left as it is. A null axis gives an empty string and
            ' falls to the Else branch.
            If referralTable.Rows(0)("RightAxis").ToString.EndsWith(".0") Then
                txtRAxis.Text = referralTable.Rows(0)("RightAxis").ToString.Replace(".0", "")
            Else
                txtRAxis.Text = referralTable.Rows(0)("RightAxis").ToString
            End If

            'Left Distance
            txtLSph.Text = referralTable.Rows(0)("LeftSph").ToString
            ' Same sphere rules as the right eye: zero and positive values gain a plus sign, zero
            ' then becomes Plano, and empty or text values become Bal.
            If IsNumeric(txtLSph.Text) Then
                If txtLSph.Text >= 0 Then
                    txtLSph.Text = "+" & txtLSph.Text
                End If
                If txtLSph.Text = 0 Then
                    txtLSph.Text = "Plano"
                End If
            Else
                txtLSph.Text = "Bal"
            End If

            ' Left cylinder mirrors the right: a plus sign for zero and positive values, with
            ' anything else kept as read.
            txtLCyl.Text = referralTable.Rows(0)("LeftCyl").ToString
            If IsNumeric(txtLCyl.Text) Then
                If txtLCyl.Text >= 0 Then
                    txtLCyl.Text = "+" & txtLCyl.Text
                End If
            End If

            ' Left axis uses the same trailing .0 rule as the right axis.
            If referralTable.Rows(0)("LeftAxis").ToString.EndsWith(".0") Then
                txtLAxis.Text = referralTable.Rows(0)("LeftAxis").ToString.Replace(".0", "")
            Else
                txtLAxis.Text = referralTable.Rows(0)("LeftAxis").ToString
            End If

            'Prism
            prismStr = ""
            ' Both components must be numeric before any text is built. IsNumeric returns False
            ' for DBNull, so a missing half leaves txtRDPrism with whatever text it already held,
            ' and the check below decides whether that text stays.
            If IsNumeric(referralTable.Rows(0)("RightHorizontalDistPrism")) And IsNumeric(referralTable.Rows(0)("RightVerticalDistPrism")) Then
                ' The magnitude is written first and the sign picks the direction word. A negative
                ' horizontal is Out and zero or positive is In; a negative vertical is Down,
                ' otherwise Up. For horizontal -1.5 and vertical 2 the text is 1.5Out 2Up.
                prismStr = prismStr & Math.Abs(referralTable.Rows(0)("RightHorizontalDistPrism"))
                If referralTable.Rows(0)("RightHorizontalDistPrism") < 0 Then
                    prismStr = prismStr & "Out "
                Else
                    prismStr = prismStr & "In "
                End If

                prismStr = prismStr & Math.Abs(referralTable.Rows(0)("RightVerticalDistPrism"))
                If referralTable.Rows(0)("RightVerticalDistPrism") < 0 Then
                    prismStr = prismStr & "Down"
                Else
                    prismStr = prismStr & "Up"
                End If

                txtRDPrism.Text = prismStr
            End If

            ' The box is cleared when the ExtractNumbers result is not numeric or when CInt of it
            ' is zero. CInt rounds to the nearest whole number, so a result that rounds to zero
            ' also clears the box.
            If IsNumeric(ExtractNumbers(txtRDPrism.Text)) Then
                If CInt(ExtractNumbers(txtRDPrism.Text)) = 0 Then
                    txtRDPrism.Text = ""
                End If
            Else
                txtRDPrism.Text = ""
            End If

            ' prismStr is reset before each eye so the left text never carries the right eye's
            ' values.
            prismStr = ""
            ' Left distance prism follows the same build and clear steps as the right.
            If IsNumeric(referralTable.Rows(0)("LeftHorizontalDistPrism")) And IsNumeric(referralTable.Rows(0)("LeftVerticalDistPrism")) Then
                prismStr = prismStr & Math.Abs(referralTable.Rows(0)("LeftHorizontalDistPrism"))
                If referralTable.Rows(0)("LeftHorizontalDistPrism") < 0 Then
                    prismStr = prismStr & "Out "
                Else
                    prismStr = prismStr & "In "
                End If

                prismStr = prismStr & Math.Abs(referralTable.Rows(0)("LeftVerticalDistPrism"))
                If referralTable.Rows(0)("LeftVerticalDistPrism") < 0 Then
                    prismStr = prismStr & "Down"
                Else
                    prismStr = prismStr & "Up"
                End If

                txtLDPrism.Text = prismStr
            End If

            If IsNumeric(ExtractNumbers(txtLDPrism.Text)) Then
                If CInt(ExtractNumbers(txtLDPrism.Text)) = 0 Then
                    txtLDPrism.Text = ""
                End If
            Else
                txtLDPrism.Text = ""
            End If

            'VA
            txtLVA.Text = referralTable.Rows(0)("LeftVA")
            txtRVA.Text = referralTable.Rows(0)("RightVA")

            'Near
            txtLAdd.Text = referralTable.Rows(0)("LeftAdd").ToString
            ' Add values only gain a plus sign when zero or positive; there is no Plano or Bal
            ' substitution, so an empty add stays empty.
            If IsNumeric(txtLAdd.Text) Then
                If txtLAdd.Text >= 0 Then
                    txtLAdd.Text = "+" & txtLAdd.Text
                End If
            End If
            txtRAdd.Text = referralTable.Rows(0)("RightAdd").ToString
            If IsNumeric(txtRAdd.Text) Then
                If txtRAdd.Text >= 0 Then
                    txtRAdd.Text = "+" & txtRAdd.Text
                End If
            End If

            'Prism
            prismStr = ""
            ' Near prism reuses the distance prism format, reading the near columns and writing to
            ' the near boxes, followed by the same clearing check.
            If IsNumeric(referralTable.Rows(0)("RightHorizontalNearPrism")) And IsNumeric(referralTable.Rows(0)("RightVerticalNearPrism")) Then
                prismStr = prismStr & Math.Abs(referralTable.Rows(0)("RightHorizontalNearPrism"))
                If referralTable.Rows(0)("RightHorizontalNearPrism") < 0 Then
                    prismStr = prismStr & "Out "
                Else
                    prismStr = prismStr & "In "
                End If

                prismStr = prismStr & Math.Abs(referralTable.Rows(0)("RightVerticalNearPrism"))
                If referralTable.Rows(0)("RightVerticalNearPrism") < 0 Then
                    prismStr = prismStr & "Down"
                Else
                    prismStr = prismStr & "Up"
                End If

                txtRNPrism.Text = prismStr
            End If

            If IsNumeric(ExtractNumbers(txtRNPrism.Text)) Then
                If CInt(ExtractNumbers(txtRNPrism.Text)) = 0 Then
                    txtRNPrism.Text = ""
                End If
            Else
                txtRNPrism.Text = ""
            End If

            ' Reset again so the left near text is built from scratch.
            prismStr = ""
            If IsNumeric(referralTable.Rows(0)("LeftHorizontalNearPrism")) And IsNumeric(referralTable.Rows(0)("LeftVerticalNearPrism")) Then
                prismStr = prismStr & Math.Abs(referralTable.Rows(0)("LeftHorizontalNearPrism"))
                If referralTable.Rows(0)("LeftHorizontalNearPrism") < 0 Then
                    prismStr = prismStr & "Out "
                Else
                    prismStr = prismStr & "In "
                End If

                prismStr = prismStr & Math.Abs(referralTable.Rows(0)("LeftVerticalNearPrism"))
                If referralTable.Rows(0)("LeftVerticalNearPrism") < 0 Then
                    prismStr = prismStr & "Down"
                Else
                    prismStr = prismStr & "Up"
                End If

                txtLNPrism.Text = prismStr
            End If

            If IsNumeric(ExtractNumbers(txtLNPrism.Text)) Then
                If CInt(ExtractNumbers(txtLNPrism.Text)) = 0 Then
                    txtLNPrism.Text = ""
                End If
            Else
                txtLNPrism.Text = ""
            End If

            txtLNVA.Text = referralTable.Rows(0)("LeftNVA")
            txtRNVA.Text = referralTable.Rows(0)("RightNVA")

            'VA Measured
            cmbSupplier.SelectedValue = CInt(referralTable.Rows(0)("SubmittedToID"))
            ' The VA measure combos are set through Text. The supplier combo just above is set
            ' through SelectedValue from an integer ID, and its CInt conversion throws into the
            ' Catch if SubmittedToID is null.
            cmbLVAMeasure.Text = referralTable.Rows(0)("LeftVAMeasure")
            cmbRVAMeasure.Text = referralTable.Rows(0)("RightVAMeasure")

            ' Optional dates are null-checked and shown as two-digit day, abbreviated month name
            ' and four-digit year; the month abbreviation follows the current culture.
            If IsDBNull(referralTable.Rows(0)("DateSubmitted")) Then
                txtDateSubmitted.Text = ""
            Else
                txtDateSubmitted.Text = CDate(referralTable.Rows(0)("DateSubmitted")).ToString("dd-MMM-yyyy")
            End If

            txtStatus.Text = referralTable.Rows(0)("State")

            If IsDBNull(referralTable.Rows(0)("ExamDate")) Then
                txtExamDate.Text = ""
            Else
                txtExamDate.Text = CDate(referralTable.Rows(0)("ExamDate")).ToString("dd-MMM-yyyy")
            End If

            If IsDBNull(referralTable.Rows(0)("NHSUrgencyLevelID")) Then
                ' A null urgency clears the selection with index -1 rather than leaving a previous
                ' choice showing.
                cmbUrgency.SelectedIndex = -1
            Else
                cmbUrgency.SelectedValue = CInt(referralTable.Rows(0)("NHSUrgencyLevelID"))
            End If

            ' ReferralDate, like DOB further down, is converted without a null check, so a null in
            ' either throws into the Catch.
            txtReferralDate.Text = CDate(referralTable.Rows(0)("ReferralDate")).ToString("dd-MMM-yyyy")

            'Guardian Details
            txtGuardianTitle.Text = referralTable.Rows(0)("GuardianTitle")
            txtGuardianForename.Text = referralTable.Rows(0)("GuardianForename")
            txtGuardianSurname.Text = referralTable.Rows(0)("GuardianSurname")

            'GP Action
            If IsDBNull(referralTable.Rows(0)("NHSGPActionID")) Then
                ' GP action and refer-to use the same pattern as urgency: null clears the
                ' selection, and otherwise the integer ID selects the item by value.
                cmbGPAction.SelectedIndex = -1
            Else
                cmbGPAction.SelectedValue = CInt(referralTable.Rows(0)("NHSGPActionID"))
            End If

            'Refer To
            If IsDBNull(referralTable.Rows(0)("NHSReferToID")) Then
                cmbReferTo.SelectedIndex = -1
            Else
                cmbReferTo.SelectedValue = CInt(referralTable.Rows(0)("NHSReferToID"))
            End If

            'Fields
            cmbLFields.Text = referralTable.Rows(0)("LeftVisualField")
            cmbRFields.Text = referralTable.Rows(0)("RightVisualField")

            'CDR
            If IsDBNull(referralTable.Rows(0)("LeftCDRatio1")) Or IsDBNull(referralTable.Rows(0)("LeftCDRatio2")) Then
                cmbLCDRatio.Text = ""
            Else
                ' The ratio is stored as two parts joined with a dot, so parts 0 and 5 display as
                ' 0.5; if either part is null, the box is left empty.
                cmbLCDRatio.Text = referralTable.Rows(0)("LeftCDRatio1") & "." & referralTable.Rows(0)("LeftCDRatio2")
            End If

            If IsDBNull(referralTable.Rows(0)("RightCDRatio1")) Or IsDBNull(referralTable.Rows(0)("RightCDRatio2")) Then
                cmbRCDRatio.Text = ""
            Else
                cmbRCDRatio.Text = referralTable.Rows(0)("RightCDRatio1") & "." & referralTable.Rows(0)("RightCDRatio2")
            End If

            'Optic Disc
            txtLDiscAppearance.Text = referralTable.Rows(0)("LeftDiscAppearance")
            txtRDiscAppearance.Text = referralTable.Rows(0)("RightDiscAppearance")

            'Additional Checks
            chkCycloplegic.Checked = referralTable.Rows(0)("CycloplegicRefraction")
            ' Check boxes take the column values directly, so these columns must convert to
            ' Boolean and cannot be null.
            chkFundus.Checked = referralTable.Rows(0)("DilatedFundusExamination")

            'Additional Information
            txtAdditionalInformation.Text = referralTable.Rows(0)("AdditionalInformation")

            'Fields Instrument Used
            cmbFieldsInstrument.Text = referralTable.Rows(0)("FieldsInstrumentUsed")

            'Patient Details
            txtNHSNumber.Text = referralTable.Rows(0)("NHSNo")
            txtTitle.Text = referralTable.Rows(0)("Title")
            txtForename.Text = referralTable.Rows(0)("Forename")
            txtSurname.Text = referralTable.Rows(0)("Surname")
            txtSex.Text = referralTable.Rows(0)("Gender")
            txtAddress1.Text = referralTable.Rows(0)("Address1")
            txtAddress2.Text = referralTable.Rows(0)("Address2")
            txtAddress3.Text = referralTable.Rows(0)("Address3")
            txtAddress4.Text = referralTable.Rows(0)("Address4")
            txtAddress5.Text = referralTable.Rows(0)("Address5")
            txtPostcode.Text = referralTable.Rows(0)("Postcode")
            txtDayPhone.Text = referralTable.Rows(0)("DayPhone")
            txtEveningPhone.Text = referralTable.Rows(0)("EveningPhone")
            txtMobile.Text = referralTable.Rows(0)("Mobile")
            txtEmail.Text = referralTable.Rows(0)("HomeEmail")
            txtDOB.Text = CDate(referralTable.Rows(0)("DOB")).ToString("dd-MMM-yyyy")

            'Optom
            txtGOCNumber.Text = referralTable.Rows(0)("GOCNumber")
            txtOptomTitle.Text = referralTable.Rows(0)("UserTitle")
            txtOptomForename.Text = referralTable.Rows(0)("UserForename")
            txtOptomSurname.Text = referralTable.Rows(0)("UserSurname")

            ' Branch name, code, address and contact details go into class members rather than
            ' on-screen controls.
            branchName = referralTable.Rows(0)("BranchName")
            ODSCode = referralTable.Rows(0)("ODSCode")

            branchAddress1 = referralTable.Rows(0)("BranchAddress1")
            branchAddress2 = referralTable.Rows(0)("BranchAddress2")
            branchAddress3 = referralTable.Rows(0)("BranchAddress3")
            branchAddress4 = referralTable.Rows(0)("BranchAddress4")
            branchPostcode = referralTable.Rows(0)("BranchPostcode")

            branchEmail = referralTable.Rows(0)("BranchEmail")
            branchPhone = referralTable.Rows(0)("BranchPhone")

            'Referring GP
            txtGPTitle.Text = referralTable.Rows(0)("GPTitle")
            txtGPForename.Text = referralTable.Rows(0)("GPForename")
            txtGPSurname.Text = referralTable.Rows(0)("GPSurname")
            txtGPPractice.Text = referralTable.Rows(0)("GPIdentifier")

            If IsDBNull(referralTable.Rows(0)("PressureDateTime")) Then
                txtPressuresDate.Text = ""
            Else
                ' The pressure timestamp keeps the time in 24-hour form, unlike the other dates.
                txtPressuresDate.Text = CDate(referralTable.Rows(0)("PressureDateTime")).ToString("dd-MMM-yyyy HH:mm:ss")
            End If

            txtEquipmentDescription.Text = referralTable.Rows(0)("EquipmentDescription")

            ' Each pressure reading is null-checked on its own, so an overall value may show while
            ' single readings are blank, and the other way round.
            If IsDBNull(referralTable.Rows(0)("LeftPressure")) Then
                txtLeftOverall.Text = ""
            Else
                txtLeftOverall.Text = referralTable.Rows(0)("LeftPressure")
            End If
            If IsDBNull(referralTable.Rows(0)("LeftPressure1")) Then
                txtLeft1.Text = ""
            Else
                txtLeft1.Text = referralTable.Rows(0)("LeftPressure1")
            End If

            If IsDBNull(referralTable.Rows(0)("LeftPressure2")) Then
                txtLeft2.Text = ""
            Else
                txtLeft2.Text = referralTable.Rows(0)("LeftPressure2")
            End If

            If IsDBNull(referralTable.Rows(0)("LeftPressure3")) Then
                txtLeft3.Text = ""
            Else
                txtLeft3.Text = referralTable.Rows(0)("LeftPressure3")
            End If

            If IsDBNull(referralTable.Rows(0)("RightPressure")) Then
                txtRightOverall.Text = ""
            Else
                txtRightOverall.Text = referralTable.Rows(0)("RightPressure")
            End If
            If IsDBNull(referralTable.Rows(0)("RightPressure1")) Then
                txtRight1.Text = ""
            Else
                txtRight1.Text = referralTable.Rows(0)("RightPressure1")
            End If
            If IsDBNull(referralTable.Rows(0)("RightPressure2")) Then
                txtRight2.Text = ""
            Else
                txtRight2.Text = referralTable.Rows(0)("RightPressure2")
            End If

            If IsDBNull(referralTable.Rows(0)("RightPressure3")) Then
                txtRight3.Text = ""
            Else
                txtRight3.Text = referralTable.Rows(0)("RightPressure3")
            End If

            txtLPinhole.Text = referralTable.Rows(0)("LeftPinhole")
            txtRPinhole.Text = referralTable.Rows(0)("RightPinhole")

            txtReason.Text = referralTable.Rows(0)("ReasonForReferral")

            'Guardian
            txtGuardianAddress1.Text = referralTable.Rows(0)("GuardianAddress1")
            txtGuardianAddress2.Text = referralTable.Rows(0)("GuardianAddress2")
            txtGuardianAddress3.Text = referralTable.Rows(0)("GuardianAddress3")
            txtGuardianAddress4.Text = referralTable.Rows(0)("GuardianAddress4")
            txtGuardianPostcode.Text = referralTable.Rows(0)("GuardianPostcode")

            'Referring GP
            txtGPODSCode.Text = referralTable.Rows(0)("GPODSCode")
            txtGPAddress1.Text = referralTable.Rows(0)("GPAddress1")
            txtGPAddress2.Text = referralTable.Rows(0)("GPAddress2")
            txtGPAddress3.Text = referralTable.Rows(0)("GPAddress3")
            txtGPAddress4.Text = referralTable.Rows(0)("GPAddress4")
            txtGPPostcode.Text = referralTable.Rows(0)("GPPostcode")
            txtGPEmail.Text = referralTable.Rows(0)("GPEmail")
            txtGPPhone.Text = referralTable.Rows(0)("GPPhone")

            'Previous VA
            txtPreviousLVA.Text = referralTable.Rows(0)("PreviousLVA")
            ' Previous VA dates use the optional-date pattern with the test inverted; the previous
            ' VA values themselves are copied without a null check.
            If Not IsDBNull(referralTable.Rows(0)("PreviousLVADate")) Then
                txtPreviousLVADate.Text = CDate(referralTable.Rows(0)("PreviousLVADate")).ToString("dd-MMM-yyyy")
            Else
                txtPreviousLVADate.Text = ""
            End If
            txtPreviousRVA.Text = referralTable.Rows(0)("PreviousRVA")
            If Not IsDBNull(referralTable.Rows(0)("PreviousRVADate")) Then
                txtPreviousRVADate.Text = CDate(referralTable.Rows(0)("PreviousRVADate")).ToString("dd-MMM-yyyy")
            Else
                txtPreviousRVADate.Text = ""
            End If

            'Adapted Information Selections
            AILeft = referralTable.Rows(0)("AILeft")
            ' The AI selections are kept in class members alongside the branch details rather than
            ' shown in controls.
            AIRight = referralTable.Rows(0)("AIRight")
            AIOther = referralTable.Rows(0)("AIOther")

            'Specialist
            txtSpecialistName.Text = referralTable.Rows(0)("SpecialistName")
            txtSpecialistAddress1.Text = referralTable.Rows(0)("SpecialistAddress1")
            txtSpecialistAddress2.Text = referralTable.Rows(0)("SpecialistAddress2")
            txtSpecialistAddress3.Text = referralTable.Rows(0)("SpecialistAddress3")
            txtSpecialistAddress4.Text = referralTable.Rows(0)("SpecialistAddress4")
            txtSpecialistPostcode.Text = referralTable.Rows(0)("SpecialistPostcode")

            ' The referral row is no longer needed once every value has been copied out.
            referralTable.Dispose()

            'Clinical terms reason for referral
            Dim clinicalTermTable As New DataTable
            ' A second query on its own connection loads the clinical terms for the referral ID
            ' read back above.
            Dim clinicalTermAdapter As New SqlDataAdapter
            clinicalTermAdapter.SelectCommand = New SqlCommand
            clinicalTermAdapter.SelectCommand.Connection = New SqlConnection(utilitiesConnString)
            clinicalTermAdapter.SelectCommand.CommandType = CommandType.StoredProcedure
            clinicalTermAdapter.SelectCommand.CommandText = "NHSGetClinicalTerms"
            clinicalTermAdapter.SelectCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)

            clinicalTermAdapter.SelectCommand.Connection.Open()
            clinicalTermAdapter.Fill(clinicalTermTable)
            clinicalTermAdapter.SelectCommand.Connection.Close()
            clinicalTermAdapter.Dispose()

            ' The grid is cleared first so a repeated load does not stack rows. Each term adds one
            ' row with TermText as its only cell value, and CStr makes a null TermText throw into
            ' the Catch.
            dgvClinicalTerms.Rows.Clear()
            If clinicalTermTable.Rows.Count > 0 Then
                For Each row As DataRow In clinicalTermTable.Rows
                    dgvClinicalTerms.Rows.Add(CStr(row("TermText")))
                Next
            End If
            clinicalTermTable.Dispose()

            ' The guardian postcode box is unticked while formLoading is still True, making it the
            ' last change made under the flag.
            chkGuardianPostcode.Checked = False
            formLoading = False

        Catch ex As Exception
            ' Any failure in either query or in any conversion lands here. The message includes
            ' the exception text, and the form then closes instead of staying open partly filled.
            MessageBox.Show("An unexpected error occurred when attempting to load the referral data. Please try again, or if the error persists, contact Fernbrook support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End Try

    End Sub

End Class
