' Collects the referral form's patient, guardian, GP, branch, specialist and examination entries
' and writes them to the database in one stored-procedure call. Change handlers on the form's
' combo boxes set saveWarning only when formLoading is false, so values filled in while the form
' loads do not count as edits, and a successful SaveReferral clears the flag again. SaveReferral
' picks the create or update procedure from glNHSReferralID and turns each text entry into a typed
' parameter or DBNull. After a create it keeps the returned ID, so the next save from the same
' form updates that record instead of creating another. The save button runs SaveReferral only
' after SaveDatesValid accepts both required dates.
Imports System.Data.SqlClient
Imports System.Management.Instrumentation
Imports System.Xml.Serialization
Imports ConfigurationLibrary_vb.clsReferral
Imports ConfigurationLibrary_vb.PatientEvents
Imports ConfigurationLibrary_vb.RecallDates
Imports Newtonsoft.Json
Partial Public Class Referral

    ''' <summary>
    ''' An urgency change made by the user, rather than one made while the form is loading, marks
    ''' the referral as having unsaved changes.
    ''' </summary>
    Private Sub cmbUrgency_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUrgency.SelectedIndexChanged
        If Not formLoading Then
            saveWarning = True
        End If
    End Sub

    Private Sub cmbReferTo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbReferTo.SelectedIndexChanged
        If Not formLoading Then
            saveWarning = True
        End If
    End Sub

    Private Sub cmbGPAction_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbGPAction.SelectedIndexChanged
        If Not formLoading Then
            saveWarning = True
        End If
    End Sub


    ''' <summary>
    ''' One handler applies the same unsaved-change rule to the visual field boxes, the CD ratio
    ''' boxes and the supplier box.
    ''' </summary>
    Private Sub cmb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLFields.SelectedIndexChanged, cmbRFields.SelectedIndexChanged, cmbRCDRatio.SelectedIndexChanged, cmbLCDRatio.SelectedIndexChanged, cmbSupplier.SelectedIndexChanged
        If Not formLoading Then
            saveWarning = True
        End If
    End Sub

    ''' <summary>
    ''' Besides marking the edit, this resets the box's BackColor to cmbColor once the user picks a
    ''' value. The left VA measure box and the fields instrument box follow the same pattern.
    ''' </summary>
    Private Sub cmbRVAMeasure_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRVAMeasure.SelectedIndexChanged
        If Not formLoading Then
            cmbRVAMeasure.BackColor = cmbColor
            saveWarning = True
        End If
    End Sub

    Private Sub cmbLVAMeasure_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLVAMeasure.SelectedIndexChanged
        If Not formLoading Then
            cmbLVAMeasure.BackColor = cmbColor
            saveWarning = True
        End If
    End Sub

    ''' <summary>
    ''' The fields instrument box gets the same colour reset as the VA measure boxes.
    ''' </summary>
    Private Sub cmbFieldsInstrument_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFieldsInstrument.SelectedIndexChanged
        If Not formLoading Then
            cmbFieldsInstrument.BackColor = cmbColor
            saveWarning = True
        End If
    End Sub

    ''' <summary>
    ''' Builds one command whose parameters cover the form's fields, then runs it through a data
    ''' adapter so that the procedure's result rows land in dt. Any exception from parsing,
    ''' conversion or the database is caught, shown with its message, and the form is closed without
    ''' clearing saveWarning.
    ''' </summary>
    Private Sub SaveReferral()

        Try
            Dim adp As New SqlDataAdapter
            Dim dt As New DataTable
            ' The command runs through SqlDataAdapter.Fill so that a result set from the procedure
            ' can be read back. After a create, its first cell holds the new referral ID.
            adp.SelectCommand = New SqlCommand
            adp.SelectCommand.Connection = New SqlConnection(utilitiesConnString)
            adp.SelectCommand.CommandType = CommandType.StoredProcedure

            'NOTE - Text box validation for mandatory fields should have been carried out before calling this routine

            If glNHSReferralID = 0 Then
                ' A zero glNHSReferralID means no record exists yet, so the create procedure is
                ' used. Only this branch passes the patient ID and the AILeft, AIRight and AIOther
                ' values.
                adp.SelectCommand.CommandText = "NHSCreateReferral"
                adp.SelectCommand.Parameters.AddWithValue("@PatientID", glPatientID)

                'Save the flavours of previous eye tests before overwriting them
                adp.SelectCommand.Parameters.AddWithValue("@AILeft", AILeft)
                adp.SelectCommand.Parameters.AddWithValue("@AIRight", AIRight)
                adp.SelectCommand.Parameters.AddWithValue("@AIOther", AIOther)
            Else
                ' For an existing record only its ID identifies the row; the patient ID and AI
                ' values are not sent again.
                adp.SelectCommand.CommandText = "NHSUpdateReferral"
                adp.SelectCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)
            End If

            ' Prism values are signed. The number read from the text is made negative when the
            ' text contains "Out" for the horizontal part, or "Do" for the vertical part. For
            ' example, if ExtractPrismValue gives 2 for a horizontal reading containing "Out", -2
            ' is saved. Contains is case-sensitive, so "out" leaves the value positive. An empty
            ' box leaves 0 in both parts.
            Dim ldPrism, rdPrism, ldpVertical, rdpVertical As Double

            ldPrism = 0
            If Len(txtLDPrism.Text) > 0 Then
                ldPrism = ExtractPrismValue(txtLDPrism.Text, False)
                If txtLDPrism.Text.Contains("Out") Then
                    ldPrism = ldPrism * -1
                End If
            End If

            rdPrism = 0
            If Len(txtRDPrism.Text) > 0 Then
                rdPrism = ExtractPrismValue(txtRDPrism.Text, False)
                If txtRDPrism.Text.Contains("Out") Then
                    rdPrism = rdPrism * -1
                End If
            End If

            ' The vertical part is read from the same text as the horizontal part, with the flag
            ' True instead of False, so each prism box yields two parameters.
            ldpVertical = 0
            If Len(txtLDPrism.Text) > 0 Then
                ldpVertical = ExtractPrismValue(txtLDPrism.Text, True)
                If txtLDPrism.Text.Contains("Do") Then
                    ldpVertical = ldpVertical * -1
                End If
            End If
            rdpVertical = 0
            If Len(txtRDPrism.Text) > 0 Then
                rdpVertical = ExtractPrismValue(txtRDPrism.Text, True)
                If txtRDPrism.Text.Contains("Do") Then
                    rdpVertical = rdpVertical * -1
                End If
            End If

            ' Near prisms follow the same sign and empty-box rules as the distance prisms above.
            Dim lnPrism, rnPrism, lnpVertical, rnpVertical As Double

            lnPrism = 0
            If Len(txtLNPrism.Text) > 0 Then
                lnPrism = ExtractPrismValue(txtLNPrism.Text, False)
                If txtLNPrism.Text.Contains("Out") Then
                    lnPrism = lnPrism * -1
                End If
            End If

            rnPrism = 0
            If Len(txtRNPrism.Text) > 0 Then
                rnPrism = ExtractPrismValue(txtRNPrism.Text, False)
                If txtRNPrism.Text.Contains("Out") Then
                    rnPrism = rnPrism * -1
                End If
            End If

            lnpVertical = 0
            If Len(txtLNPrism.Text) > 0 Then
                lnpVertical = ExtractPrismValue(txtLNPrism.Text, True)
                If txtLNPrism.Text.Contains("Do") Then
                    lnpVertical = lnpVertical * -1
                End If
            End If

            rnpVertical = 0
            If Len(txtRNPrism.Text) > 0 Then
                rnpVertical = ExtractPrismValue(txtRNPrism.Text, True)
                If txtRNPrism.Text.Contains("Do") Then
                    rnpVertical = rnpVertical * -1
                End If
            End If

            ' UserAccountID takes optomUserAccountID, while LastUpdatedBy further down takes
            ' glUserAccountID, so the two can hold different accounts.
            adp.SelectCommand.Parameters.AddWithValue("@UserAccountID", optomUserAccountID)
            adp.SelectCommand.Parameters.AddWithValue("@LeftVAMeasure", cmbLVAMeasure.Text)
            adp.SelectCommand.Parameters.AddWithValue("@RightVAMeasure", cmbRVAMeasure.Text)
            ' A missing urgency is sent as DBNull rather than Nothing, because a SqlParameter
            ' whose value is Nothing is treated as not supplied to the procedure.
            If IsNothing(cmbUrgency.SelectedValue) Then
                adp.SelectCommand.Parameters.AddWithValue("@NHSUrgencyLevelID", DBNull.Value)
            Else
                adp.SelectCommand.Parameters.AddWithValue("@NHSUrgencyLevelID", cmbUrgency.SelectedValue)
            End If
            ' The referral date must parse. Unlike the exam, pressure and previous VA dates below,
            ' it has no null fallback.
            adp.SelectCommand.Parameters.AddWithValue("@ReferralDate", CDate(txtReferralDate.Text))
            adp.SelectCommand.Parameters.AddWithValue("@GuardianTitle", txtGuardianTitle.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GuardianForename", txtGuardianForename.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GuardianSurname", txtGuardianSurname.Text)

            If IsNothing(cmbGPAction.SelectedValue) Then
                adp.SelectCommand.Parameters.AddWithValue("@NHSGPActionID", DBNull.Value)
            Else
                adp.SelectCommand.Parameters.AddWithValue("@NHSGPActionID", cmbGPAction.SelectedValue)
            End If

            If IsNothing(cmbReferTo.SelectedValue) Then
                adp.SelectCommand.Parameters.AddWithValue("@NHSReferToID", DBNull.Value)
            Else
                adp.SelectCommand.Parameters.AddWithValue("@NHSReferToID", cmbReferTo.SelectedValue)
            End If

            adp.SelectCommand.Parameters.AddWithValue("@LeftVisualField", cmbLFields.Text)
            adp.SelectCommand.Parameters.AddWithValue("@RightVisualField", cmbRFields.Text)

            'validation to ensure that only legal values are saved to database
            If IsNumeric(cmbLCDRatio.Text) = True Then
                Dim temp As String()
                ' The ratio is stored in two parts: the integer before the decimal point and the
                ' digits after it, as text so that a leading zero stays. For example, "0.05" gives
                ' 0 and "05". Text with no point, such as "1", splits into one part and both
                ' columns get null. Any non-numeric text also gives null for both.
                temp = cmbLCDRatio.Text.Split(".")
                If temp.Count = 2 Then
                    ' Testing each part keeps cases such as "-.5" from reaching CInt. That text
                    ' passes IsNumeric as a whole, but its first part "-" does not, so both
                    ' columns become null. Likewise ".5" has an empty first part and gives null.
                    If IsNumeric(temp(0)) = True And IsNumeric(temp(1)) = True Then
                        ' The whole part is sent as an integer and the fractional digits as the
                        ' text itself, so "0.50" saves 0 and "50", keeping the trailing zero.
                        adp.SelectCommand.Parameters.AddWithValue("@LeftCDRatio1", CInt(temp(0)))
                        adp.SelectCommand.Parameters.AddWithValue("@LeftCDRatio2", temp(1))
                    Else
                        adp.SelectCommand.Parameters.AddWithValue("@LeftCDRatio1", DBNull.Value)
                        adp.SelectCommand.Parameters.AddWithValue("@LeftCDRatio2", DBNull.Value)

                    End If
                Else
                    adp.SelectCommand.Parameters.AddWithValue("@LeftCDRatio1", DBNull.Value)
                    adp.SelectCommand.Parameters.AddWithValue("@LeftCDRatio2", DBNull.Value)

                End If
            Else
                adp.SelectCommand.Parameters.AddWithValue("@LeftCDRatio1", DBNull.Value)
                adp.SelectCommand.Parameters.AddWithValue("@LeftCDRatio2", DBNull.Value)
            End If

            'validation to ensure that only legal values are saved to database
            If IsNumeric(cmbRCDRatio.Text) = True Then
                ' The right ratio follows the same split and null rules as the left.
                Dim temp As String()
                temp = cmbRCDRatio.Text.Split(".")

                If temp.Count = 2 Then
                    If IsNumeric(temp(0)) = True And IsNumeric(temp(1)) = True Then
                        adp.SelectCommand.Parameters.AddWithValue("@RightCDRatio1", CInt(temp(0)))
                        adp.SelectCommand.Parameters.AddWithValue("@RightCDRatio2", temp(1))
                    Else
                        adp.SelectCommand.Parameters.AddWithValue("@RightCDRatio1", DBNull.Value)
                        adp.SelectCommand.Parameters.AddWithValue("@RightCDRatio2", DBNull.Value)

                    End If
                Else
                    adp.SelectCommand.Parameters.AddWithValue("@RightCDRatio1", DBNull.Value)
                    adp.SelectCommand.Parameters.AddWithValue("@RightCDRatio2", DBNull.Value)

                End If
            Else
                adp.SelectCommand.Parameters.AddWithValue("@RightCDRatio1", DBNull.Value)
                adp.SelectCommand.Parameters.AddWithValue("@RightCDRatio2", DBNull.Value)
            End If

            adp.SelectCommand.Parameters.AddWithValue("@LeftDiscAppearance", txtLDiscAppearance.Text)
            adp.SelectCommand.Parameters.AddWithValue("@RightDiscAppearance", txtRDiscAppearance.Text)
            adp.SelectCommand.Parameters.AddWithValue("@CycloplegicRefraction", chkCycloplegic.Checked)
            adp.SelectCommand.Parameters.AddWithValue("@DilatedFundusExamination", chkFundus.Checked)
            adp.SelectCommand.Parameters.AddWithValue("@AdditionalInformation", txtAdditionalInformation.Text)
            adp.SelectCommand.Parameters.AddWithValue("@FieldsInstrumentUsed", cmbFieldsInstrument.Text)
            adp.SelectCommand.Parameters.AddWithValue("@LastUpdatedBy", glUserAccountID)
            adp.SelectCommand.Parameters.AddWithValue("@LeftVision", txtLVision.Text)
            adp.SelectCommand.Parameters.AddWithValue("@RightVision", txtRVision.Text)

            ' IsNumeric gates Val, so Val, which reads only a leading number, never sees mixed
            ' text. Text that fails the test is saved as null, except that the exact word "Plano"
            ' is saved as a sphere of 0.
            If IsNumeric(txtLSph.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@LeftSph", Val(txtLSph.Text))
            Else
                If txtLSph.Text = "Plano" Then
                    adp.SelectCommand.Parameters.AddWithValue("@LeftSph", 0)
                Else
                    adp.SelectCommand.Parameters.AddWithValue("@LeftSph", DBNull.Value)
                End If
            End If

            If IsNumeric(txtRSph.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@RightSph", Val(txtRSph.Text))
            Else
                If txtRSph.Text = "Plano" Then
                    adp.SelectCommand.Parameters.AddWithValue("@RightSph", 0)
                Else
                    adp.SelectCommand.Parameters.AddWithValue("@RightSph", DBNull.Value)
                End If
            End If

            ' Cylinder has no word form: non-numeric text, including an empty box, is saved as
            ' null.
            If IsNumeric(txtLCyl.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@LeftCyl", Val(txtLCyl.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@LeftCyl", DBNull.Value)
            End If

            If IsNumeric(txtRCyl.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@RightCyl", Val(txtRCyl.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@RightCyl", DBNull.Value)
            End If

            ' The axis is kept only when the cylinder for the same eye is also numeric, so an axis
            ' typed without a cylinder is saved as null.
            If IsNumeric(txtLAxis.Text) And IsNumeric(txtLCyl.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@LeftAxis", Val(txtLAxis.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@LeftAxis", DBNull.Value)
            End If

            If IsNumeric(txtRAxis.Text) And IsNumeric(txtRCyl.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@RightAxis", Val(txtRAxis.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@RightAxis", DBNull.Value)
            End If

            ' The prisms computed at the start go in here. Empty prism boxes contribute 0, not
            ' null.
            adp.SelectCommand.Parameters.AddWithValue("@LeftHorizontalDistPrism", ldPrism)
            adp.SelectCommand.Parameters.AddWithValue("@RightHorizontalDistPrism", rdPrism)
            adp.SelectCommand.Parameters.AddWithValue("@LeftVerticalDistPrism", ldpVertical)
            adp.SelectCommand.Parameters.AddWithValue("@RightVerticalDistPrism", rdpVertical)
            adp.SelectCommand.Parameters.AddWithValue("@LeftVA", txtLVA.Text)
            adp.SelectCommand.Parameters.AddWithValue("@RightVA", txtRVA.Text)

            ' Unlike sphere and cylinder, a blank or non-numeric add is stored as 0 rather than
            ' null, so in the saved data a blank add looks the same as a zero add.
            If IsNumeric(txtLAdd.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@LeftAdd", Val(txtLAdd.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@LeftAdd", 0)
            End If

            If IsNumeric(txtRAdd.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@RightAdd", Val(txtRAdd.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@RightAdd", 0)
            End If

            adp.SelectCommand.Parameters.AddWithValue("@LeftHorizontalNearPrism", lnPrism)
            adp.SelectCommand.Parameters.AddWithValue("@RightHorizontalNearPrism", rnPrism)
            adp.SelectCommand.Parameters.AddWithValue("@LeftVerticalNearPrism", lnpVertical)
            adp.SelectCommand.Parameters.AddWithValue("@RightVerticalNearPrism", rnpVertical)
            adp.SelectCommand.Parameters.AddWithValue("@LeftNVA", txtLNVA.Text)
            adp.SelectCommand.Parameters.AddWithValue("@RightNVA", txtRNVA.Text)

            ' An exam date that does not parse is sent as null instead of failing the save.
            If IsDate(txtExamDate.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@TestDate", CDate(txtExamDate.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@TestDate", DBNull.Value)
            End If

            adp.SelectCommand.Parameters.AddWithValue("@NHSNo", txtNHSNumber.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Title", txtTitle.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Forename", txtForename.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Surname", txtSurname.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Gender", txtSex.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Address1", txtAddress1.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Address2", txtAddress2.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Address3", txtAddress3.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Address4", txtAddress4.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Address5", txtAddress5.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Postcode", txtPostcode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@DayPhone", txtDayPhone.Text)
            adp.SelectCommand.Parameters.AddWithValue("@EveningPhone", txtEveningPhone.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Mobile", txtMobile.Text)
            adp.SelectCommand.Parameters.AddWithValue("@HomeEmail", txtEmail.Text)
            ' Date of birth has the same no-fallback rule as the referral date. These are the two
            ' dates SaveDatesValid tests.
            adp.SelectCommand.Parameters.AddWithValue("@DOB", CDate(txtDOB.Text))
            adp.SelectCommand.Parameters.AddWithValue("@GOCNumber", txtGOCNumber.Text)
            ' Branch details and ODSCode come from form-level fields rather than from controls on
            ' the form.
            adp.SelectCommand.Parameters.AddWithValue("@BranchName", branchName)
            adp.SelectCommand.Parameters.AddWithValue("@OrgCode", ODSCode)
            adp.SelectCommand.Parameters.AddWithValue("@BranchAddress1", branchAddress1)
            adp.SelectCommand.Parameters.AddWithValue("@BranchAddress2", branchAddress2)
            adp.SelectCommand.Parameters.AddWithValue("@BranchAddress3", branchAddress3)
            adp.SelectCommand.Parameters.AddWithValue("@BranchAddress4", branchAddress4)
            adp.SelectCommand.Parameters.AddWithValue("@BranchPostcode", branchPostcode)
            adp.SelectCommand.Parameters.AddWithValue("@BranchEmail", branchEmail)
            adp.SelectCommand.Parameters.AddWithValue("@BranchPhone", branchPhone)
            adp.SelectCommand.Parameters.AddWithValue("@GPTitle", txtGPTitle.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GPForename", txtGPForename.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GPSurname", txtGPSurname.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GPIdentifier", txtGPPractice.Text)

            If IsDate(txtPressuresDate.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@PressureDateTime", CDate(txtPressuresDate.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@PressureDateTime", DBNull.Value)
            End If

            adp.SelectCommand.Parameters.AddWithValue("@EquipmentDescription", txtEquipmentDescription.Text)

            ' Each pressure reading passes through IsNumeric and then CDec on its own. Each
            ' overall and individual reading is therefore a decimal or null independently, and a
            ' blank third reading does not affect the first two.
            If IsNumeric(txtLeftOverall.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@LeftPressure", CDec(txtLeftOverall.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@LeftPressure", DBNull.Value)
            End If

            If IsNumeric(txtLeft1.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@LeftPressure1", CDec(txtLeft1.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@LeftPressure1", DBNull.Value)
            End If

            If IsNumeric(txtLeft2.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@LeftPressure2", CDec(txtLeft2.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@LeftPressure2", DBNull.Value)
            End If

            If IsNumeric(txtLeft3.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@LeftPressure3", CDec(txtLeft3.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@LeftPressure3", DBNull.Value)
            End If

            If IsNumeric(txtRightOverall.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@RightPressure", CDec(txtRightOverall.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@RightPressure", DBNull.Value)
            End If

            If IsNumeric(txtRight1.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@RightPressure1", CDec(txtRight1.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@RightPressure1", DBNull.Value)
            End If

            If IsNumeric(txtRight2.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@RightPressure2", CDec(txtRight2.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@RightPressure2", DBNull.Value)
            End If


            If IsNumeric(txtRight3.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@RightPressure3", CDec(txtRight3.Text))
            Else
                adp.SelectCommand.Parameters.AddWithValue("@RightPressure3", DBNull.Value)
            End If

            adp.SelectCommand.Parameters.AddWithValue("@LeftFinalPH", txtLPinhole.Text)
            adp.SelectCommand.Parameters.AddWithValue("@RightFinalPH", txtRPinhole.Text)

            adp.SelectCommand.Parameters.AddWithValue("@ReasonForReferral", txtReason.Text)

            adp.SelectCommand.Parameters.AddWithValue("@GuardianAddress1", txtGuardianAddress1.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GuardianAddress2", txtGuardianAddress2.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GuardianAddress3", txtGuardianAddress3.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GuardianAddress4", txtGuardianAddress4.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GuardianPostcode", txtGuardianPostcode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GPODSCode", txtGPODSCode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GPAddress1", txtGPAddress1.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GPAddress2", txtGPAddress2.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GPAddress3", txtGPAddress3.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GPAddress4", txtGPAddress4.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GPPostcode", txtGPPostcode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GPEmail", txtGPEmail.Text)
            adp.SelectCommand.Parameters.AddWithValue("@GPPhone", txtGPPhone.Text)

            adp.SelectCommand.Parameters.AddWithValue("@PreviousLVA", txtPreviousLVA.Text)

            ' The previous VA dates are tested with Not IsDate, but the outcome matches the other
            ' optional dates: text that does not parse is saved as null.
            If Not IsDate(txtPreviousLVADate.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@PreviousLVADate", DBNull.Value)
            Else
                adp.SelectCommand.Parameters.AddWithValue("@PreviousLVADate", CDate(txtPreviousLVADate.Text))
            End If

            adp.SelectCommand.Parameters.AddWithValue("@PreviousRVA", txtPreviousRVA.Text)

            If Not IsDate(txtPreviousRVADate.Text) Then
                adp.SelectCommand.Parameters.AddWithValue("@PreviousRVADate", DBNull.Value)
            Else
                adp.SelectCommand.Parameters.AddWithValue("@PreviousRVADate", CDate(txtPreviousRVADate.Text))
            End If

            'Create a temporary data table, which will save the text of the clinical terms in the grid view
            'For each row in the grid, insert a record into the table
            Dim tempCT As New DataTable

            ' The table has a single String column. The procedure's table type receives the terms
            ' through this one text column by position.
            tempCT.Columns.Add("TermText")

            ' Only the first cell of each grid row is copied. With no rows, the table is still
            ' sent, just empty.
            If dgvClinicalTerms.RowCount > 0 Then
                For Each r As DataGridViewRow In dgvClinicalTerms.Rows
                    tempCT.Rows.Add(CStr(r.Cells(0).Value))
                Next
            End If

            ' Passing a DataTable to AddWithValue makes ADO.NET send it as a table-valued
            ' parameter, so all the terms travel with the same call as the referral.
            adp.SelectCommand.Parameters.AddWithValue("@ClinicalTermsTemp", tempCT)

            adp.SelectCommand.Parameters.AddWithValue("@UserTitle", txtOptomTitle.Text)
            adp.SelectCommand.Parameters.AddWithValue("@UserForename", txtOptomForename.Text)
            adp.SelectCommand.Parameters.AddWithValue("@UserSurname", txtOptomSurname.Text)


            ' When no supplier is selected, 0 is sent rather than DBNull, unlike the urgency, GP
            ' action and refer-to boxes.
            If cmbSupplier.SelectedIndex = -1 Then
                adp.SelectCommand.Parameters.AddWithValue("@SupplierID", 0)
            Else
                adp.SelectCommand.Parameters.AddWithValue("@SupplierID", cmbSupplier.SelectedValue)
            End If

            adp.SelectCommand.Parameters.AddWithValue("@SpecialistName", txtSpecialistName.Text)
            adp.SelectCommand.Parameters.AddWithValue("@SpecialistAddress1", txtSpecialistAddress1.Text)
            adp.SelectCommand.Parameters.AddWithValue("@SpecialistAddress2", txtSpecialistAddress2.Text)
            adp.SelectCommand.Parameters.AddWithValue("@SpecialistAddress3", txtSpecialistAddress3.Text)
            adp.SelectCommand.Parameters.AddWithValue("@SpecialistAddress4", txtSpecialistAddress4.Text)
            adp.SelectCommand.Parameters.AddWithValue("@SpecialistPostcode", txtSpecialistPostcode.Text)
            tempCT.Dispose()
            ' The connection is opened only after every parameter is set and is closed right after
            ' Fill. An exception in between skips the Close and Dispose calls and goes directly to
            ' the Catch.
            adp.SelectCommand.Connection.Open()
            adp.Fill(dt)
            adp.SelectCommand.Connection.Close()
            adp.Dispose()

            ' Only a create reads the result. The first cell of the first row becomes
            ' glNHSReferralID, so later saves from this form take the update branch. An update
            ' ignores dt.
            If glNHSReferralID = 0 Then glNHSReferralID = CInt(dt.Rows(0)(0))

            dt.Dispose()
            ' These resets run only after the database call returns without error. Clearing
            ' saveWarning undoes the flag the change handlers set.
            chkGuardianPostcode.Checked = False
            saveWarning = False
        Catch ex As Exception
            ' The exception text is appended after two line feeds. The form then closes with
            ' saveWarning still set, because the reset above was never reached.
            MessageBox.Show("An unexpected error occurred when attempting to save a referral. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' The referral date and date of birth are checked first: SaveReferral cannot save without
    ''' them, and its failure would close the form with the entries unsaved.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If SaveDatesValid() Then SaveReferral()
    End Sub

    ''' <summary>
    ''' Both IsDate tests always run, because And does not short-circuit. The function returns True
    ''' only when both texts parse as dates; otherwise it shows the message itself, so callers need
    ''' only check the result.
    ''' </summary>
    Private Function SaveDatesValid() As Boolean
        If IsDate(txtReferralDate.Text) And IsDate(txtDOB.Text) Then Return True
        MessageBox.Show("Please enter a valid referral date and date of birth.", "Invalid Date", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return False
    End Function
End Class
