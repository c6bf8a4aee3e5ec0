' Loads the latest exam and patient details for the patient in glPatientID and uses them to fill
' the referral form. A single stored-procedure call fills a DataTable, and only its first row is
' read. That row sets the prescription, pressure, patient, optometrist, branch and GP fields,
' extracts disc appearance from the notes, and builds flattened note strings in AILeft, AIRight
' and AIOther. The clear flag then decides whether the referral-specific fields are reset to a
' blank new referral or saveWarning is raised. An empty result or any exception shows a message
' and closes the form.
Imports System.Data.SqlClient

Partial Public Class Referral

    ''' <summary>
    ''' Fills the form from the first row returned for the current patient and machine. When clear
    ''' is True it also resets the referral's own fields so the form starts as a new referral. When
    ''' clear is False those fields keep their values and saveWarning is set. Combo boxes and
    ''' disc-appearance boxes that already hold text are left as they are. Every failure ends in
    ''' Me.Close, so a caller cannot rely on the form staying open after this returns.
    ''' </summary>
    Private Sub GetDefaultValues(clear As Boolean)
        Try
            ' Raised for the whole load so that change handlers elsewhere in the class can tell
            ' programmatic filling from user edits. It is lowered again only when the load reaches
            ' the end without throwing.
            formLoading = True

            'Default values from the latest exam
            Dim defaultValuesTable As New DataTable
            ' The connection is opened and closed explicitly around Fill, and the adapter is
            ' disposed straight after, so nothing stays open while the row is being read.
            Dim defaultValuesAdapter As New SqlDataAdapter
            defaultValuesAdapter.SelectCommand = New SqlCommand
            defaultValuesAdapter.SelectCommand.Connection = New SqlConnection(utilitiesConnString)
            defaultValuesAdapter.SelectCommand.CommandType = CommandType.StoredProcedure
            defaultValuesAdapter.SelectCommand.CommandText = "NHSGetReferralDefaultValues"
            ' The result depends on both the patient and the name of the machine running the form,
            ' so the same patient can give different defaults on different computers.
            defaultValuesAdapter.SelectCommand.Parameters.AddWithValue("@PatientID", glPatientID)
            defaultValuesAdapter.SelectCommand.Parameters.AddWithValue("@ComputerName", System.Environment.MachineName)
            defaultValuesAdapter.SelectCommand.Connection.Open()
            ' Fill adds whatever rows the procedure returns. Every later read uses Rows(0) only,
            ' so any extra rows are ignored.
            defaultValuesAdapter.Fill(defaultValuesTable)
            defaultValuesAdapter.SelectCommand.Connection.Close()
            defaultValuesAdapter.Dispose()

            ' An empty table means the patient was not found. That branch shows a message and
            ' closes the form without touching any field.
            If defaultValuesTable.Rows.Count > 0 Then
                glPatientIdentifier = defaultValuesTable.Rows(0).Item("PatientIdentifier")

                'load prescription data
                Dim prismText As String = ""

                ' These plain assignments convert the Object value implicitly, so a DBNull in
                ' LeftVision or RightVision throws and ends in the catch handler.
                txtLVision.Text = defaultValuesTable.Rows(0).Item("LeftVision")
                txtRVision.Text = defaultValuesTable.Rows(0).Item("RightVision")

                ' Sphere values are put into display form. A numeric value of zero or more gets a
                ' "+" prefix, and one equal to zero becomes "Plano". Non-numeric text, including
                ' the empty string a DBNull gives through ToString, becomes "Bal". For example,
                ' 0.25 gives "+0.25" and -1.50 stays "-1.50". A value of 0.00 first becomes
                ' "+0.00", which still compares equal to 0, and then becomes "Plano".
                txtRSph.Text = defaultValuesTable.Rows(0).Item("RightSph").ToString
                If IsNumeric(txtRSph.Text) Then
                    ' This compares a string with a number through Visual Basic's implicit
                    ' conversion. It relies on the IsNumeric check just above to avoid a cast
                    ' failure.
                    If txtRSph.Text >= 0 Then
                        txtRSph.Text = "+" & txtRSph.Text
                    End If
                    If txtRSph.Text = 0 Then
                        txtRSph.Text = "Plano"
                    End If
                Else
                    txtRSph.Text = "Bal"
                End If

                ' Cylinder gets the same "+" prefix for values of zero or more, but it has no
                ' Plano or Bal case. Non-numeric or empty text is shown unchanged.
                txtRCyl.Text = defaultValuesTable.Rows(0).Item("RightCyl").ToString
                If IsNumeric(txtRCyl.Text) Then
                    If txtRCyl.Text >= 0 Then
                        txtRCyl.Text = "+" & txtRCyl.Text
                    End If
                End If

                ' A whole-number axis stored with a trailing ".0" is shown without it, so 90.0
                ' displays as 90. Any other text, including an empty value from DBNull, is copied
                ' as it is.
                If defaultValuesTable.Rows(0).Item("RightAxis").ToString.EndsWith(".0") Then
                    txtRAxis.Text = defaultValuesTable.Rows(0).Item("RightAxis").ToString.Replace(".0", "")
                Else
                    txtRAxis.Text = defaultValuesTable.Rows(0).Item("RightAxis").ToString
                End If

                ' The left-eye sphere, cylinder and axis follow exactly the same rules as the
                ' right eye above.
                txtLSph.Text = defaultValuesTable.Rows(0).Item("LeftSph").ToString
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

                txtLCyl.Text = defaultValuesTable.Rows(0).Item("LeftCyl").ToString
                If IsNumeric(txtLCyl.Text) Then
                    If txtLCyl.Text >= 0 Then
                        txtLCyl.Text = "+" & txtLCyl.Text
                    End If
                End If

                If defaultValuesTable.Rows(0).Item("LeftAxis").ToString.EndsWith(".0") Then
                    txtLAxis.Text = defaultValuesTable.Rows(0).Item("LeftAxis").ToString.Replace(".0", "")
                Else
                    txtLAxis.Text = defaultValuesTable.Rows(0).Item("LeftAxis").ToString
                End If

                prismText = ""

                ' A prism string is built only when both the horizontal and the vertical values
                ' are numeric. It joins the absolute horizontal value with "Out " for negative or
                ' "In " otherwise, then the absolute vertical value with "Down" for negative or
                ' "Up" otherwise. For example, -2 and 1.5 give "2Out 1.5Up". If either value is
                ' not numeric, the box keeps whatever text it already held.
                If IsNumeric(defaultValuesTable.Rows(0).Item("RightHorizontalDistPrism")) And IsNumeric(defaultValuesTable.Rows(0).Item("RightVerticalDistPrism")) Then
                    prismText &= CStr(Math.Abs(defaultValuesTable.Rows(0).Item("RightHorizontalDistPrism")))
                    ' The Object cell is compared with 0 by late binding, so the sign test depends
                    ' on the cell holding a numeric value, which the IsNumeric checks guarantee.
                    If defaultValuesTable.Rows(0).Item("RightHorizontalDistPrism") < 0 Then
                        prismText &= "Out "
                    Else
                        prismText &= "In "
                    End If

                    prismText &= CStr(Math.Abs(defaultValuesTable.Rows(0).Item("RightVerticalDistPrism")))
                    If defaultValuesTable.Rows(0).Item("RightVerticalDistPrism") < 0 Then
                        prismText &= "Down"
                    Else
                        prismText &= "Up"
                    End If
                    txtRDPrism.Text = prismText
                End If

                ' The displayed prism is cleared unless ExtractNumbers on its text returns
                ' something numeric whose CInt value is not zero. A zero prism and a box whose
                ' text yields nothing numeric both end up blank. This check also runs on text left
                ' over from before when the values were not numeric.
                If IsNumeric(ExtractNumbers(txtRDPrism.Text)) Then
                    If CInt(ExtractNumbers(txtRDPrism.Text)) = 0 Then
                        txtRDPrism.Text = ""
                    End If
                Else
                    txtRDPrism.Text = ""
                End If

                ' The left distance prism repeats the right-eye build and blanking steps using the
                ' Left columns.
                prismText = ""
                If IsNumeric(defaultValuesTable.Rows(0).Item("LeftHorizontalDistPrism")) And IsNumeric(defaultValuesTable.Rows(0).Item("LeftVerticalDistPrism")) Then
                    prismText &= CStr(Math.Abs(defaultValuesTable.Rows(0).Item("LeftHorizontalDistPrism")))
                    If defaultValuesTable.Rows(0).Item("LeftHorizontalDistPrism") < 0 Then
                        prismText &= "Out "
                    Else
                        prismText &= "In "
                    End If

                    prismText &= CStr(Math.Abs(defaultValuesTable.Rows(0).Item("LeftVerticalDistPrism")))
                    If defaultValuesTable.Rows(0).Item("LeftVerticalDistPrism") < 0 Then
                        prismText &= "Down"
                    Else
                        prismText &= "Up"
                    End If
                    txtLDPrism.Text = prismText
                End If

                If IsNumeric(ExtractNumbers(txtLDPrism.Text)) Then
                    If CInt(ExtractNumbers(txtLDPrism.Text)) = 0 Then
                        txtLDPrism.Text = ""
                    End If
                Else
                    txtLDPrism.Text = ""
                End If

                ' As with vision, a DBNull in the VA columns fails the implicit conversion and
                ' sends control to the catch handler.
                txtLVA.Text = defaultValuesTable.Rows(0).Item("LeftVA")
                txtRVA.Text = defaultValuesTable.Rows(0).Item("RightVA")

                ' Reading additions get the "+" prefix for values of zero or more, with no Plano
                ' case. Non-numeric text is shown unchanged.
                txtLAdd.Text = defaultValuesTable.Rows(0).Item("LeftAdd").ToString
                If IsNumeric(txtLAdd.Text) Then
                    If txtLAdd.Text >= 0 Then
                        txtLAdd.Text = "+" & txtLAdd.Text
                    End If
                End If

                txtRAdd.Text = defaultValuesTable.Rows(0).Item("RightAdd").ToString
                If IsNumeric(txtRAdd.Text) Then
                    If txtRAdd.Text >= 0 Then
                        txtRAdd.Text = "+" & txtRAdd.Text
                    End If
                End If

                prismText = ""
                ' Near prisms for each eye use the same format and the same zero or non-numeric
                ' blanking as the distance prisms.
                If IsNumeric(defaultValuesTable.Rows(0).Item("RightHorizontalNearPrism")) And IsNumeric(defaultValuesTable.Rows(0).Item("RightVerticalNearPrism")) Then
                    prismText &= CStr(Math.Abs(defaultValuesTable.Rows(0).Item("RightHorizontalNearPrism")))
                    If defaultValuesTable.Rows(0).Item("RightHorizontalNearPrism") < 0 Then
                        prismText &= "Out "
                    Else
                        prismText &= "In "
                    End If

                    prismText &= CStr(Math.Abs(defaultValuesTable.Rows(0).Item("RightVerticalNearPrism")))
                    If defaultValuesTable.Rows(0).Item("RightVerticalNearPrism") < 0 Then
                        prismText &= "Down"
                    Else
                        prismText &= "Up"
                    End If
                    txtRNPrism.Text = prismText
                End If

                If IsNumeric(ExtractNumbers(txtRNPrism.Text)) Then
                    If CInt(ExtractNumbers(txtRNPrism.Text)) = 0 Then
                        txtRNPrism.Text = ""
                    End If
                Else
                    txtRNPrism.Text = ""
                End If

                prismText = ""
                If IsNumeric(defaultValuesTable.Rows(0).Item("LeftHorizontalNearPrism")) And IsNumeric(defaultValuesTable.Rows(0).Item("LeftVerticalNearPrism")) Then
                    prismText &= CStr(Math.Abs(defaultValuesTable.Rows(0).Item("LeftHorizontalNearPrism")))
                    If defaultValuesTable.Rows(0).Item("LeftHorizontalNearPrism") < 0 Then
                        prismText &= "Out "
                    Else
                        prismText &= "In "
                    End If

                    prismText &= CStr(Math.Abs(defaultValuesTable.Rows(0).Item("LeftVerticalNearPrism")))
                    If defaultValuesTable.Rows(0).Item("LeftVerticalNearPrism") < 0 Then
                        prismText &= "Down"
                    Else
                        prismText &= "Up"
                    End If
                    txtLNPrism.Text = prismText
                End If

                If IsNumeric(ExtractNumbers(txtLNPrism.Text)) Then
                    If CInt(ExtractNumbers(txtLNPrism.Text)) = 0 Then
                        txtLNPrism.Text = ""
                    End If
                Else
                    txtLNPrism.Text = ""
                End If

                txtLNVA.Text = defaultValuesTable.Rows(0).Item("LeftNVA")
                txtRNVA.Text = defaultValuesTable.Rows(0).Item("RightNVA")

                'exam date
                If IsDBNull(defaultValuesTable.Rows(0).Item("ExamDate")) Then
                    txtExamDate.Text = ""
                Else
                    ' Null exam dates give an empty box. Any other value is cast to Date and shown
                    ' as two-digit day, abbreviated month and four-digit year.
                    txtExamDate.Text = CDate(defaultValuesTable.Rows(0).Item("ExamDate")).ToString("dd-MMM-yyyy")
                End If

                'Patient Details
                txtNHSNumber.Text = CStr(defaultValuesTable.Rows(0).Item("NHSNo"))
                ' CStr on a DBNull throws, so each column read through CStr from here on must be
                ' non-null in the returned row, or the whole load fails into the catch handler.
                txtTitle.Text = CStr(defaultValuesTable.Rows(0).Item("Title"))
                txtForename.Text = CStr(defaultValuesTable.Rows(0).Item("Forename"))
                txtSurname.Text = CStr(defaultValuesTable.Rows(0).Item("Surname"))
                txtSex.Text = CStr(defaultValuesTable.Rows(0).Item("Gender"))

                txtAddress1.Text = CStr(defaultValuesTable.Rows(0).Item("Address1"))
                txtAddress2.Text = CStr(defaultValuesTable.Rows(0).Item("Address2"))
                txtAddress3.Text = CStr(defaultValuesTable.Rows(0).Item("Address3"))
                txtAddress4.Text = CStr(defaultValuesTable.Rows(0).Item("Address4"))
                txtAddress5.Text = CStr(defaultValuesTable.Rows(0).Item("Address5"))
                txtPostcode.Text = CStr(defaultValuesTable.Rows(0).Item("Postcode"))

                txtDayPhone.Text = CStr(defaultValuesTable.Rows(0).Item("DayPhone"))
                txtEveningPhone.Text = CStr(defaultValuesTable.Rows(0).Item("EveningPhone"))
                txtMobile.Text = CStr(defaultValuesTable.Rows(0).Item("Mobile"))
                txtEmail.Text = CStr(defaultValuesTable.Rows(0).Item("HomeEmail"))

                ' Unlike the exam date, DOB has no null check, so a missing birth date also aborts
                ' the load.
                txtDOB.Text = CDate(defaultValuesTable.Rows(0).Item("DOB")).ToString("dd-MMM-yyyy")

                txtGOCNumber.Text = CStr(defaultValuesTable.Rows(0).Item("GOCNumber"))

                txtOptomTitle.Text = CStr(defaultValuesTable.Rows(0).Item("UserTitle"))
                txtOptomForename.Text = CStr(defaultValuesTable.Rows(0).Item("UserForename"))
                txtOptomSurname.Text = CStr(defaultValuesTable.Rows(0).Item("UserSurname"))

                ' These values go to class-level fields instead of text boxes. They are kept for
                ' other code in the class and are not shown on the form by this method.
                optomUserAccountID = defaultValuesTable.Rows(0).Item("OptomUserAccountID")
                branchName = CStr(defaultValuesTable.Rows(0).Item("BranchName"))
                ODSCode = CStr(defaultValuesTable.Rows(0).Item("ODSCode"))
                branchAddress1 = CStr(defaultValuesTable.Rows(0).Item("BranchAddress1"))
                branchAddress2 = CStr(defaultValuesTable.Rows(0).Item("BranchAddress2"))
                branchAddress3 = CStr(defaultValuesTable.Rows(0).Item("BranchAddress3"))
                branchAddress4 = CStr(defaultValuesTable.Rows(0).Item("BranchAddress4"))
                branchPostcode = CStr(defaultValuesTable.Rows(0).Item("BranchPostcode"))
                branchEmail = CStr(defaultValuesTable.Rows(0).Item("BranchEmail"))
                branchPhone = CStr(defaultValuesTable.Rows(0).Item("BranchPhone"))

                'GP Details
                txtGPTitle.Text = CStr(defaultValuesTable.Rows(0).Item("GPTitle"))
                txtGPForename.Text = CStr(defaultValuesTable.Rows(0).Item("GPForename"))
                txtGPSurname.Text = CStr(defaultValuesTable.Rows(0).Item("GPSurname"))
                txtGPPractice.Text = CStr(defaultValuesTable.Rows(0).Item("GPIdentifier"))

                'Equipment
                If IsDBNull(defaultValuesTable.Rows(0).Item("PressureDateTime")) Then
                    txtPressuresDate.Text = ""
                Else
                    ' The pressure reading time keeps hours, minutes and seconds, unlike the other
                    ' dates, which show the day only.
                    txtPressuresDate.Text = CDate(defaultValuesTable.Rows(0).Item("PressureDateTime")).ToString("dd-MMM-yyyy HH:mm:ss")
                End If

                txtEquipmentDescription.Text = CStr(defaultValuesTable.Rows(0).Item("EquipmentDescription"))

                ' Each pressure value is checked for DBNull one at a time, so a missing reading
                ' gives an empty box instead of an exception.
                If IsDBNull(defaultValuesTable.Rows(0).Item("LeftPressure")) Then
                    txtLeftOverall.Text = ""
                Else
                    txtLeftOverall.Text = CStr(defaultValuesTable.Rows(0).Item("LeftPressure"))
                End If

                If IsDBNull(defaultValuesTable.Rows(0).Item("LeftPressure1")) Then
                    txtLeft1.Text = ""
                Else
                    txtLeft1.Text = CStr(defaultValuesTable.Rows(0).Item("LeftPressure1"))
                End If

                If IsDBNull(defaultValuesTable.Rows(0).Item("LeftPressure2")) Then
                    txtLeft2.Text = ""
                Else
                    txtLeft2.Text = CStr(defaultValuesTable.Rows(0).Item("LeftPressure2"))
                End If

                If IsDBNull(defaultValuesTable.Rows(0).Item("LeftPressure3")) Then
                    txtLeft3.Text = ""
                Else
                    txtLeft3.Text = CStr(defaultValuesTable.Rows(0).Item("LeftPressure3"))
                End If

                If IsDBNull(defaultValuesTable.Rows(0).Item("RightPressure")) Then
                    txtRightOverall.Text = ""
                Else
                    txtRightOverall.Text = CStr(defaultValuesTable.Rows(0).Item("RightPressure"))
                End If

                If IsDBNull(defaultValuesTable.Rows(0).Item("RightPressure1")) Then
                    txtRight1.Text = ""
                Else
                    txtRight1.Text = CStr(defaultValuesTable.Rows(0).Item("RightPressure1"))
                End If

                If IsDBNull(defaultValuesTable.Rows(0).Item("RightPressure2")) Then
                    txtRight2.Text = ""
                Else
                    txtRight2.Text = CStr(defaultValuesTable.Rows(0).Item("RightPressure2"))
                End If

                If IsDBNull(defaultValuesTable.Rows(0).Item("RightPressure3")) Then
                    txtRight3.Text = ""
                Else
                    txtRight3.Text = CStr(defaultValuesTable.Rows(0).Item("RightPressure3"))
                End If

                ' Pinhole values use plain CStr, so they must be non-null.
                txtLPinhole.Text = CStr(defaultValuesTable.Rows(0).Item("LeftPinhole"))
                txtRPinhole.Text = CStr(defaultValuesTable.Rows(0).Item("RightPinhole"))

                'Link GP Details
                txtGPAddress1.Text = CStr(defaultValuesTable.Rows(0).Item("GPAddress1"))
                txtGPAddress2.Text = CStr(defaultValuesTable.Rows(0).Item("GPAddress2"))
                txtGPAddress3.Text = CStr(defaultValuesTable.Rows(0).Item("GPAddress3"))
                txtGPAddress4.Text = CStr(defaultValuesTable.Rows(0).Item("GPAddress4"))
                txtGPPostcode.Text = CStr(defaultValuesTable.Rows(0).Item("GPPostcode"))
                txtGPEmail.Text = CStr(defaultValuesTable.Rows(0).Item("GPEmail"))
                txtGPPhone.Text = CStr(defaultValuesTable.Rows(0).Item("GPPhone"))

                txtPreviousLVA.Text = CStr(defaultValuesTable.Rows(0).Item("PreviousLVA"))
                txtPreviousRVA.Text = CStr(defaultValuesTable.Rows(0).Item("PreviousRVA"))
                ' One previous prescription date fills both the left and right VA date boxes. When
                ' it is null, both boxes keep their earlier text.
                If Not IsDBNull(defaultValuesTable.Rows(0).Item("PreviousRXDate")) Then
                    txtPreviousLVADate.Text = CDate(defaultValuesTable.Rows(0).Item("PreviousRXDate")).ToString("dd-MMM-yyyy")
                    txtPreviousRVADate.Text = CDate(defaultValuesTable.Rows(0).Item("PreviousRXDate")).ToString("dd-MMM-yyyy")
                End If
                ' VA measure and fields instrument are filled only when their text is blank or
                ' only spaces, so a value the user already chose survives a reload. Both VA combos
                ' take the same VAMeasure value.
                If cmbRVAMeasure.Text.Replace(" ", "") = "" Then
                    cmbRVAMeasure.Text = defaultValuesTable.Rows(0).Item("VAMeasure")
                End If
                If cmbLVAMeasure.Text.Replace(" ", "") = "" Then
                    cmbLVAMeasure.Text = defaultValuesTable.Rows(0).Item("VAMeasure")
                End If
                If cmbFieldsInstrument.Text.Replace(" ", "") = "" Then
                    cmbFieldsInstrument.Text = defaultValuesTable.Rows(0).Item("FieldsEquipment")
                End If

                ' Disc appearance is taken from the notes only if the box is blank. The text after
                ' the first "Disc Appearance:" is kept up to the first Environment.NewLine. For
                ' example, "Disc Appearance: pink, healthy" followed by a line break gives "pink,
                ' healthy". With no line break after the marker, the rest of the notes is kept.
                If txtRDiscAppearance.Text.Replace(" ", "") = "" Then
                    Dim discAppearance As String = ""
                    If CStr(defaultValuesTable.Rows(0).Item("RightNotes")).Contains("Disc Appearance:") Then
                        Dim sSearch() As String = {"Disc Appearance:"}
                        Dim parts() As String
                        Dim sSearchSecond As String = ""
                        Dim sSearchEnd As String
                        ' A limit of 2 splits only at the first marker, so any later "Disc
                        ' Appearance:" text stays inside parts(1).
                        parts = CStr(defaultValuesTable.Rows(0).Item("RightNotes")).Split(sSearch, 2, StringSplitOptions.None)
                        If parts.Count > 1 Then
                            Dim textToSearch As String = parts(1)
                            sSearchEnd = System.Environment.NewLine

                            ' sSearchSecond is empty, and IndexOf on an empty string returns 0, so
                            ' p1 is always 0 and the extract always starts at the first character
                            ' after the marker. For example, with parts(1) equal to " normal"
                            ' followed by a line break, p2 is 7 and Mid(textToSearch, 1, 7) gives
                            ' " normal".
                            Dim p1 As Integer = textToSearch.IndexOf(sSearchSecond)
                            Dim p2 As Integer = textToSearch.IndexOf(sSearchEnd)
                            ' Without a line break, p2 becomes the length, so Mid takes the whole
                            ' remainder.
                            If p2 = -1 Then p2 = textToSearch.Length

                            If p1 > -1 AndAlso p2 > -1 Then
                                discAppearance = Mid(textToSearch, p1 + sSearchSecond.Length + 1, p2 - p1 - sSearchSecond.Length)

                            End If

                        End If

                    End If
                    ' Only spaces are trimmed, so tabs or other whitespace around the extract are
                    ' kept.
                    txtRDiscAppearance.Text = discAppearance.TrimStart(" ").TrimEnd(" ")
                End If

                ' The left disc appearance is extracted from LeftNotes by the same steps as the
                ' right eye.
                If txtLDiscAppearance.Text.Replace(" ", "") = "" Then
                    Dim discAppearance As String = ""
                    If CStr(defaultValuesTable.Rows(0).Item("LeftNotes")).Contains("Disc Appearance:") Then
                        Dim sSearch() As String = {"Disc Appearance:"}
                        Dim parts() As String
                        Dim sSearchSecond As String = ""
                        Dim sSearchEnd As String
                        parts = CStr(defaultValuesTable.Rows(0).Item("LeftNotes")).Split(sSearch, 2, StringSplitOptions.None)
                        If parts.Count > 1 Then
                            Dim textToSearch As String = parts(1)
                            sSearchEnd = System.Environment.NewLine

                            Dim p1 As Integer = textToSearch.IndexOf(sSearchSecond)
                            Dim p2 As Integer = textToSearch.IndexOf(sSearchEnd)
                            If p2 = -1 Then p2 = textToSearch.Length

                            If p1 > -1 AndAlso p2 > -1 Then
                                discAppearance = Mid(textToSearch, p1 + sSearchSecond.Length + 1, p2 - p1 - sSearchSecond.Length)

                            End If

                        End If

                    End If
                    txtLDiscAppearance.Text = discAppearance.TrimStart(" ").TrimEnd(" ")
                End If

                ' ToString turns a DBNull note into an empty string, so these lines do not fail on
                ' missing notes. Line feeds and carriage returns each become a space, so a CR LF
                ' pair becomes two spaces.
                AILeft = defaultValuesTable.Rows(0).Item("LeftNotes").ToString.Replace(vbLf, " ").Replace(vbCr, " ").Replace(System.Environment.NewLine, " ")
                AIRight = defaultValuesTable.Rows(0).Item("RightNotes").ToString.Replace(vbLf, " ").Replace(vbCr, " ").Replace(System.Environment.NewLine, " ")
                ' Eight history and notes columns are joined with single spaces in a fixed order
                ' and flattened to one line, and double quotes are removed. An empty column still
                ' leaves its separating space.
                AIOther = (defaultValuesTable.Rows(0).Item("ReasonForVisit").ToString & " " & defaultValuesTable.Rows(0).Item("GeneralHealth").ToString & " " & defaultValuesTable.Rows(0).Item("OcularHistory").ToString & " " & defaultValuesTable.Rows(0).Item("FamilyHistory").ToString & " " & defaultValuesTable.Rows(0).Item("Medication").ToString & " " & defaultValuesTable.Rows(0).Item("PrescriptionNotes").ToString & " " & defaultValuesTable.Rows(0).Item("ExamOutcome").ToString & " " & defaultValuesTable.Rows(0).Item("DispensingNotes").ToString).Replace(vbLf, " ").Replace(vbCr, " ").Replace(System.Environment.NewLine, " ").Replace(ControlChars.Quote, "")

                'decode AI notes as much as possible
                AILeft = GetPrintableChars(AILeft)
                ' All three strings are finally passed through GetPrintableChars, which runs after
                ' the newline and quote replacements.
                AIRight = GetPrintableChars(AIRight)
                AIOther = GetPrintableChars(AIOther)

                ' A combo that ends up holding text is highlighted yellow. An empty one gets
                ' cmbColor. The check uses exact emptiness, unlike the space-stripping test used
                ' when filling these combos.
                If cmbRVAMeasure.Text = "" Then
                    cmbRVAMeasure.BackColor = cmbColor
                Else
                    cmbRVAMeasure.BackColor = Color.Yellow
                End If

                If cmbLVAMeasure.Text = "" Then
                    cmbLVAMeasure.BackColor = cmbColor
                Else
                    cmbLVAMeasure.BackColor = Color.Yellow
                End If

                If cmbFieldsInstrument.Text = "" Then
                    cmbFieldsInstrument.BackColor = cmbColor
                Else
                    cmbFieldsInstrument.BackColor = Color.Yellow
                End If

                ' The table is released once every needed value has been copied out of it into
                ' fields and controls.
                defaultValuesTable.Dispose()

                'load other default values

                If clear Then

                    ' The supplier index is 1 when supplierTable has exactly two rows, otherwise
                    ' 0, unless it has none.
                    If supplierTable.Rows.Count = 2 Then
                        cmbSupplier.SelectedIndex = 1
                    ElseIf supplierTable.Rows.Count > 0 Then
                        cmbSupplier.SelectedIndex = 0
                    End If

                    ' A referral ID of 0 and an empty serviceGUID mark the form as a new, unsaved
                    ' referral. The status and submission date are blanked to match.
                    glNHSReferralID = 0
                    serviceGUID = ""
                    txtDateSubmitted.Text = ""
                    txtStatus.Text = ""
                    cmbUrgency.SelectedIndex = -1
                    ' A fresh referral is dated today, in the same format as the other date boxes.
                    txtReferralDate.Text = Today.ToString("dd-MMM-yyyy")
                    txtGuardianTitle.Text = ""
                    txtGuardianForename.Text = ""
                    txtGuardianSurname.Text = ""
                    txtGuardianAddress1.Text = ""
                    txtGuardianAddress2.Text = ""
                    txtGuardianAddress3.Text = ""
                    txtGuardianAddress4.Text = ""
                    txtGuardianPostcode.Text = ""
                    ' This checkbox is reset to checked instead of cleared, unlike the other
                    ' guardian fields.
                    chkGuardianPostcode.Checked = True
                    cmbGPAction.SelectedIndex = -1
                    cmbReferTo.SelectedIndex = -1
                    cmbLFields.Text = ""
                    cmbRFields.Text = ""
                    cmbLCDRatio.Text = ""
                    cmbRCDRatio.Text = ""
                    chkCycloplegic.Checked = False
                    chkFundus.Checked = False
                    txtAdditionalInformation.Text = ""
                    txtReason.Text = ""
                    txtGPODSCode.Text = ""

                Else
                    ' When the form is not cleared, the referral fields keep their current values
                    ' and saveWarning is raised for other code in the class to act on.
                    saveWarning = True
                End If

            Else
                ' No row means the patient could not be found. The user is told, and the form is
                ' closed without filling any field.
                MessageBox.Show("The patient ID in the i-Clarity cookie cannot be found in the database.", "Patient Not Found", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If

            ' This line is also reached after the not-found branch has closed the form. The catch
            ' path never lowers the flag.
            formLoading = False

        Catch ex As Exception
            ' Any exception, including a DBNull conversion failure on a required column, shows the
            ' exception message and closes the form. Fields filled before the failure keep their
            ' values.
            MessageBox.Show("An unexpected error occurred when attempting to load the referral default values. Please try again, or if the error persists, contact i-Clarity support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Me.Close()
        End Try
    End Sub

End Class
