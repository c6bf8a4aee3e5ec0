Imports System.ServiceModel.Channels
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports System.Management
Imports System.IO
Imports System.Security.Cryptography
Imports System.Xml.XPath
Imports System.Net
Imports System.Runtime.InteropServices.Marshal
Imports System.Text.RegularExpressions
Imports ConfigurationLibrary_vb.KeyValueConfigurationCollection
Imports ConfigurationLibrary_vb.KeyValueConfigurationElement
Imports ConfigurationLibrary_vb.AppSettingsSection
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class Referral


#Region "Triggers for unsaved form flag"

    ' Deleting a clinical term sets the unsaved data flag
    Private Sub dgvClinicalTerms_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvClinicalTerms.UserDeletingRow
        ' Deleting a grid row marks unsaved changes with no formLoading check; the grid raises
        ' UserDeletingRow only for rows a user deletes, not for rows removed by code.
        saveWarning = True
    End Sub

    ' Any text changed sets the unsaved data flag
    Private Sub txt_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtGPODSCode.TextChanged, txtLDiscAppearance.TextChanged, txtRDiscAppearance.TextChanged, txtReason.TextChanged, txtAdditionalInformation.TextChanged,
    txtGuardianPostcode.TextChanged, txtGuardianForename.TextChanged, txtGuardianAddress4.TextChanged, txtGuardianSurname.TextChanged, txtGuardianAddress3.TextChanged, txtGuardianTitle.TextChanged, txtGuardianAddress2.TextChanged, txtGuardianAddress1.TextChanged, txtReferralDate.TextChanged
        ' While formLoading is True the fields are being filled by code, so returning here stops
        ' that filling from counting as an edit. After loading, text set by code also sets
        ' saveWarning, such as btnCopyPatientAddress_Click or the postcode uppercasing on Leave.
        If formLoading = True Then Exit Sub
        saveWarning = True
    End Sub

    ' Integer checkboxes & option buttons
    Private Sub chk_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkFundus.CheckedChanged, chkCycloplegic.CheckedChanged
        ' Same loading guard as txt_TextChanged. Only chkFundus and chkCycloplegic are wired to
        ' this handler, so chkGuardianPostcode does not reach saveWarning through here.
        If formLoading = True Then Exit Sub
        saveWarning = True
    End Sub

    ' DateSubmitted text change - set referral read-only if date submitted is entered
    Private Sub txtDateSubmitted_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDateSubmitted.TextChanged
        ' Any text IsDate accepts counts as submitted and locks the form; clearing it or typing
        ' non-date text unlocks it again. No formLoading check is made and saveWarning is not
        ' touched, so this runs the same way whether the date comes from loading a saved referral
        ' or from typing, and the lock state follows the current text.
        If IsDate(txtDateSubmitted.Text) Then
            ' Referral has been marked as submitted; set form read-only
            txtReferralDate.ReadOnly = True
            ' The copy button is disabled as well as the guardian address fields being made
            ' read-only, because btnCopyPatientAddress_Click writes into those fields by code and
            ' ReadOnly alone does not stop code from setting Text.
            btnCopyPatientAddress.Enabled = False

            txtGuardianTitle.ReadOnly = True
            txtGuardianForename.ReadOnly = True
            txtGuardianSurname.ReadOnly = True

            txtRDiscAppearance.ReadOnly = True
            txtLDiscAppearance.ReadOnly = True
            cmbFieldsInstrument.Enabled = False
            txtAdditionalInformation.ReadOnly = True

            cmbSupplier.Enabled = False

            cmbRVAMeasure.Enabled = False
            cmbLVAMeasure.Enabled = False
            cmbRFields.Enabled = False
            cmbLFields.Enabled = False
            cmbRCDRatio.Enabled = False
            cmbLCDRatio.Enabled = False

            cmbUrgency.Enabled = False
            cmbGPAction.Enabled = False
            cmbReferTo.Enabled = False
            ' The grid is locked three ways together: the clinical term column becomes read-only,
            ' the button that adds terms is disabled, and rows can't be deleted, which also stops
            ' dgvClinicalTerms_UserDeletingRow from firing.
            colClinicalTerm.ReadOnly = True
            btnAddClinicalTerm.Enabled = False
            dgvClinicalTerms.AllowUserToDeleteRows = False

            chkCycloplegic.Enabled = False
            chkFundus.Enabled = False

            ' Disabling Save, Delete and Submit stops their click handlers, such as
            ' btnDelete_Click, from being reached through these buttons while a submitted date is
            ' shown.
            btnSave.Enabled = False
            btnDelete.Enabled = False
            btnSubmit.Enabled = False
            btnGetDefaults.Enabled = False

            txtReason.ReadOnly = True
            txtGuardianAddress1.ReadOnly = True
            txtGuardianAddress2.ReadOnly = True
            txtGuardianAddress3.ReadOnly = True
            txtGuardianAddress4.ReadOnly = True
            txtGuardianPostcode.ReadOnly = True
            txtGPODSCode.ReadOnly = True
            chkGuardianPostcode.Enabled = False
        Else
            ' Referral not submitted; set form editable
            txtReferralDate.ReadOnly = False
            ' Every control switched in the If branch has a mirror line here with the opposite
            ' value; a control added to one list must be added to the other, or it stays locked or
            ' unlocked after the state flips.
            btnCopyPatientAddress.Enabled = True

            txtGuardianTitle.ReadOnly = False
            txtGuardianForename.ReadOnly = False
            txtGuardianSurname.ReadOnly = False

            txtRDiscAppearance.ReadOnly = False
            txtLDiscAppearance.ReadOnly = False
            cmbFieldsInstrument.Enabled = True
            txtAdditionalInformation.ReadOnly = False

            cmbSupplier.Enabled = True

            cmbRVAMeasure.Enabled = True
            cmbLVAMeasure.Enabled = True
            cmbRFields.Enabled = True
            cmbLFields.Enabled = True
            cmbRCDRatio.Enabled = True
            cmbLCDRatio.Enabled = True

            cmbUrgency.Enabled = True
            cmbGPAction.Enabled = True
            cmbReferTo.Enabled = True
            colClinicalTerm.ReadOnly = False
            btnAddClinicalTerm.Enabled = True
            dgvClinicalTerms.AllowUserToDeleteRows = True

            chkCycloplegic.Enabled = True
            chkFundus.Enabled = True

            btnSave.Enabled = True
            btnDelete.Enabled = True
            btnSubmit.Enabled = True
            btnGetDefaults.Enabled = True

            txtReason.ReadOnly = False
            txtGuardianAddress1.ReadOnly = False
            txtGuardianAddress2.ReadOnly = False
            txtGuardianAddress3.ReadOnly = False
            txtGuardianAddress4.ReadOnly = False
            txtGuardianPostcode.ReadOnly = False
            txtGPODSCode.ReadOnly = False
            chkGuardianPostcode.Enabled = True
        End If
    End Sub

#End Region

#Region "Prism Text"

    ''' <summary>
    ''' Splitting on every non-digit character and joining the pieces with no separator keeps only
    ''' the digits, in order; for example "R 6/12" splits into "", "", "6", "12" and returns "612".
    ''' Text with no digits returns an empty string.
    ''' </summary>
    Private Function ExtractNumbers(ByVal expr As String) As String
        Return String.Join(Nothing, System.Text.RegularExpressions.Regex.Split(expr, "[^\d]"))
    End Function

    ''' <summary>
    ''' Reads the first run of digits and points from prismText as a Double; for a vertical value
    ''' the run starts two characters after the first lowercase t or n. prismValue starts as "0", so
    ''' text with no leading number still converts and gives 0.
    ''' </summary>
    Private Function ExtractPrismValue(prismText As String, vertical As Boolean) As Double
        Dim prismValue As String = "0"

        Dim inc As Int16
        Dim startInc As Integer = 0

        If vertical = True Then

            ' Only the first t or n is used, and the match is case-sensitive; if neither appears,
            ' startInc stays 0 and reading starts at the beginning. Example: "out 3.0" finds t at
            ' index 2, so reading starts at index 4.
            For inc = 0 To prismText.Length - 1
                If prismText(inc) = "t" Or prismText(inc) = "n" Then
                    startInc = inc + 2
                    Exit For
                End If
            Next

        End If

        ' Reading stops at the first character that is neither a digit nor a point, so "2.5 base"
        ' builds "02.5" and returns 2.5. The point is tested on its own because IsNumeric is False
        ' for a lone ".". If startInc is past the end, the loop does not run and the result is 0.
        For inc = startInc To prismText.Length - 1
            If IsNumeric(prismText(inc)) Or prismText(inc) = "." Then
                prismValue = prismValue & prismText(inc)
            Else
                Exit For
            End If
        Next

        Return CDbl(prismValue)

    End Function

#End Region

#Region "Button Click Events"

    ''' <summary>
    ''' Each of the four panel buttons flips its panel's Visible property, so one click shows the
    ''' panel and the next hides it; nothing else about the panel changes.
    ''' </summary>
    Private Sub btnGPAddress_Click(sender As System.Object, e As System.EventArgs) Handles btnGPAddress.Click
        If pnlGPAddress.Visible = False Then
            pnlGPAddress.Visible = True
        Else
            pnlGPAddress.Visible = False
        End If
    End Sub

    Private Sub btnClinicalTerms_Click(sender As System.Object, e As System.EventArgs) Handles btnClinicalTerms.Click
        If pnlClinicalTerms.Visible = False Then
            pnlClinicalTerms.Visible = True
        Else
            pnlClinicalTerms.Visible = False
        End If
    End Sub

    Private Sub btnSpecialist_Click(sender As System.Object, e As System.EventArgs) Handles btnSpecialist.Click
        If pnlSpecialist.Visible = False Then
            pnlSpecialist.Visible = True
        Else
            pnlSpecialist.Visible = False
        End If
    End Sub

    Private Sub btnGuardianDetails_Click(sender As System.Object, e As System.EventArgs) Handles btnGuardianDetails.Click
        If pnlGuardianDetails.Visible = False Then
            pnlGuardianDetails.Visible = True
        Else
            pnlGuardianDetails.Visible = False
        End If
    End Sub

#End Region

#Region "Text change events"

    Private Sub txtDOB_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDOB.TextChanged

        Try

            ' An age is shown only for text IsDate accepts that is later than the start of 1900.
            ' Anything else, including an empty box, clears the label rather than leaving a stale
            ' age.
            If IsDate(txtDOB.Text) Then
                If CDate(txtDOB.Text) > CDate("01-Jan-1900 00:00:00") Then
                    lblAge.Text = "(Age " & GetAge(CDate(txtDOB.Text)) & ")"
                Else
                    lblAge.Text = ""
                End If
            Else
                lblAge.Text = ""
            End If

        Catch ex As Exception
            ' After the message, a failure here only blanks the age label; the date text is left
            ' as typed.
            MessageBox.Show("An unexpected error occurred whilst attempting calculate this patient's age. Please contact cydeTo support for assistance, quoting the error message below." & vbLf & vbLf & "Error Message: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            lblAge.Text = ""
        End Try

    End Sub

    ''' <summary>
    ''' DateDiff by month counts calendar month boundaries crossed and ignores the day, so dividing
    ''' by 12 and flooring gives whole years that can be one too many when the birthday falls later
    ''' in the current month.
    ''' </summary>
    Private Function GetAge(ByVal birthDate As DateTime) As String
        Dim estimatedAge As Int16

        Dim birthDay As Int16 = DatePart(DateInterval.Day, birthDate)
        Dim todayDay As Int16 = DatePart(DateInterval.Day, Now)
        Dim birthmonth As Int16 = DatePart(DateInterval.Month, birthDate)
        Dim todayMonth As Int16 = DatePart(DateInterval.Month, Now)

        estimatedAge = Math.Floor(CShort(DateDiff(DateInterval.Month, birthDate, Now)) / 12)

        ' This corrects for a birthday still to come this month. Born on the 20th, today the 10th
        ' of the same month, and 288 months apart gives 24, then 23. Born on the 31st, today the
        ' 1st of the next month, 289 months gives 24 with no correction because the months differ.
        If birthmonth = todayMonth And todayDay < birthDay Then estimatedAge = estimatedAge - 1

        ' The Int16 is converted to a String on return, so the caller gets text such as "23".
        Return estimatedAge
    End Function

#End Region

#Region "API Calls"

#Region "POST"

    ''' <summary>
    ''' POSTs the body bytes with the API key in an api-key header, reads the whole reply as UTF-8,
    ''' and takes referralID, referralStatus and referralURL from it through GetValueFromJSON. The
    ''' other SendRequest functions follow the same steps and differ only in their headers and in
    ''' how referralID is cleaned.
    ''' </summary>
    Private Function SendRequestOpera(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String, APIKey As String) As ReturnJSON
        Dim responseFromServer As String
        Dim APIReturn As ReturnJSON

        Dim httpWReq As WebRequest = WebRequest.Create(uri)

        ' ContentLength must equal the number of bytes sent; the request stream below is written
        ' with exactly jsonDataBytes.Length bytes, so the two match.
        httpWReq.ContentLength = jsonDataBytes.Length
        httpWReq.ContentType = contentType
        httpWReq.Method = method
        httpWReq.Headers.Add("api-key", APIKey)

        Using stream = httpWReq.GetRequestStream()
            stream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            ' The request body is finished before GetResponse is called. GetResponse sends the
            ' request and throws a WebException on a failing HTTP status or a network error;
            ' nothing here catches it, so it passes to the caller.
            stream.Close()

            Using response = httpWReq.GetResponse().GetResponseStream()
                Using sr = New StreamReader(response, Encoding.UTF8)
                    responseFromServer = sr.ReadToEnd()
                End Using
            End Using
        End Using

        ' A reply that is not a JSON object makes JObject.Parse throw; a missing property comes
        ' back as an empty string.
        APIReturn.referralID = GetValueFromJSON(responseFromServer, "referralID")
        APIReturn.referralStatus = GetValueFromJSON(responseFromServer, "referralStatus")
        APIReturn.referralURL = GetValueFromJSON(responseFromServer, "referralURL")

        Return APIReturn

    End Function

    ''' <summary>
    ''' Same request and reply handling as SendRequestOpera, with the same api-key header.
    ''' </summary>
    Private Function SendRequestCinapsis(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String, APIKey As String) As ReturnJSON
        Dim responseFromServer As String
        Dim APIReturn As ReturnJSON

        Dim httpWReq As WebRequest = WebRequest.Create(uri)

        httpWReq.ContentLength = jsonDataBytes.Length
        httpWReq.ContentType = contentType
        httpWReq.Method = method
        httpWReq.Headers.Add("api-key", APIKey)

        Using stream = httpWReq.GetRequestStream()
            stream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            stream.Close()

            Using response = httpWReq.GetResponse().GetResponseStream()
                Using sr = New StreamReader(response, Encoding.UTF8)
                    responseFromServer = sr.ReadToEnd()
                End Using
            End Using
        End Using

        APIReturn.referralID = GetValueFromJSON(responseFromServer, "referralID")
        APIReturn.referralStatus = GetValueFromJSON(responseFromServer, "referralStatus")
        APIReturn.referralURL = GetValueFromJSON(responseFromServer, "referralURL")

        Return APIReturn

    End Function

    ''' <summary>
    ''' Same as SendRequestOpera, except that the key is sent wrapped in braces, APIVersion goes in
    ''' an Accept-Version header, and braces are stripped from the returned referralID.
    ''' </summary>
    Private Function SendRequestEVonnect(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String, APIKey As String, APIVersion As String) As ReturnJSON
        Dim responseFromServer As String
        Dim APIReturn As ReturnJSON

        Dim httpWReq As WebRequest = WebRequest.Create(uri)

        httpWReq.ContentLength = jsonDataBytes.Length
        httpWReq.ContentType = contentType
        httpWReq.Method = method
        httpWReq.Headers.Add("Accept-Version", APIVersion)          'This will be the version number only
        httpWReq.Headers.Add("api-key", "{" & APIKey & "}")

        Using stream = httpWReq.GetRequestStream()
            stream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            stream.Close()

            Using response = httpWReq.GetResponse().GetResponseStream()
                Using sr = New StreamReader(response, Encoding.UTF8)
                    responseFromServer = sr.ReadToEnd()
                End Using
            End Using
        End Using

        APIReturn.referralID = GetValueFromJSON(responseFromServer, "referralID").Replace("{", "").Replace("}", "")      'Update as it's returned with braces
        APIReturn.referralStatus = GetValueFromJSON(responseFromServer, "referralStatus")
        APIReturn.referralURL = GetValueFromJSON(responseFromServer, "referralURL")

        Return APIReturn

    End Function

    ''' <summary>
    ''' Same as SendRequestOpera, except that the key goes unchanged into an Authorization header
    ''' instead of api-key.
    ''' </summary>
    Private Function SendRequestRego(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String, APIKey As String) As ReturnJSON
        Dim responseFromServer As String
        Dim APIReturn As ReturnJSON

        Dim httpWReq As WebRequest = WebRequest.Create(uri)

        httpWReq.ContentLength = jsonDataBytes.Length
        httpWReq.ContentType = contentType
        httpWReq.Method = method
        httpWReq.Headers.Add("Authorization", APIKey)

        Using stream = httpWReq.GetRequestStream()
            stream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            stream.Close()

            Using response = httpWReq.GetResponse().GetResponseStream()
                Using sr = New StreamReader(response, Encoding.UTF8)
                    responseFromServer = sr.ReadToEnd()
                End Using
            End Using
        End Using

        APIReturn.referralID = GetValueFromJSON(responseFromServer, "referralID")
        APIReturn.referralStatus = GetValueFromJSON(responseFromServer, "referralStatus")
        APIReturn.referralURL = GetValueFromJSON(responseFromServer, "referralURL")

        Return APIReturn

    End Function

    ''' <summary>
    ''' Same as SendRequestOpera plus an Accept-Version header. Unlike SendRequestEVonnect, the key
    ''' is not wrapped in braces and referralID is returned as received.
    ''' </summary>
    Private Function SendRequestOptimed(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String, APIKey As String, APIVersion As String) As ReturnJSON
        Dim responseFromServer As String
        Dim APIReturn As ReturnJSON

        Dim httpWReq As WebRequest = WebRequest.Create(uri)

        httpWReq.ContentLength = jsonDataBytes.Length
        httpWReq.ContentType = contentType
        httpWReq.Method = method
        httpWReq.Headers.Add("Accept-Version", APIVersion)
        httpWReq.Headers.Add("api-key", APIKey)

        Using stream = httpWReq.GetRequestStream()
            stream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            stream.Close()

            Using response = httpWReq.GetResponse().GetResponseStream()
                Using sr = New StreamReader(response, Encoding.UTF8)
                    responseFromServer = sr.ReadToEnd()
                End Using
            End Using
        End Using

        APIReturn.referralID = GetValueFromJSON(responseFromServer, "referralID")
        APIReturn.referralStatus = GetValueFromJSON(responseFromServer, "referralStatus")
        APIReturn.referralURL = GetValueFromJSON(responseFromServer, "referralURL")

        Return APIReturn

    End Function

    ''' <summary>
    ''' Same request and reply handling as SendRequestOpera.
    ''' </summary>
    Private Function SendRequestEyeV(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String, APIKey As String) As ReturnJSON
        Dim responseFromServer As String
        Dim APIReturn As ReturnJSON

        Dim httpWReq As WebRequest = WebRequest.Create(uri)

        httpWReq.ContentLength = jsonDataBytes.Length
        httpWReq.ContentType = contentType
        httpWReq.Method = method
        httpWReq.Headers.Add("api-key", APIKey)

        Using stream = httpWReq.GetRequestStream()
            stream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            stream.Close()

            Using response = httpWReq.GetResponse().GetResponseStream()
                Using sr = New StreamReader(response, Encoding.UTF8)
                    responseFromServer = sr.ReadToEnd()
                End Using
            End Using
        End Using

        APIReturn.referralID = GetValueFromJSON(responseFromServer, "referralID")
        APIReturn.referralStatus = GetValueFromJSON(responseFromServer, "referralStatus")
        APIReturn.referralURL = GetValueFromJSON(responseFromServer, "referralURL")

        Return APIReturn

    End Function

#End Region


#Region "GET"

    ''' <summary>
    ''' Declared with no return type, so it returns Object and callers receive the ReturnJSON as an
    ''' Object. Its headers match SendRequestEVonnect: Accept-Version, and the key in braces.
    ''' </summary>
    Private Function HTTPGETEVonnect(ByVal uri As Uri, APIKey As String, APIVersion As String)
        Dim APIReturn As ReturnJSON

        Dim httpWReq As HttpWebRequest = WebRequest.Create(uri)

        httpWReq.Headers.Add("Accept-Version", APIVersion)          'This will be the version number only
        httpWReq.Headers.Add("api-key", "{" & APIKey & "}")

        ' ContentLength is -1 when the server states no length, so only a reply that declares zero
        ' length takes the Else branch and returns three empty strings; any other reply is read
        ' and parsed.
        If httpWReq.GetResponse.ContentLength <> 0 Then
            Dim reader As New StreamReader(httpWReq.GetResponse.GetResponseStream())
            Dim response As String = reader.ReadToEnd()

            reader.Close()

            APIReturn.referralID = GetValueFromJSON(response, "referralID").Replace("{", "").Replace("}", "")
            APIReturn.referralStatus = GetValueFromJSON(response, "referralStatus")
            APIReturn.referralURL = GetValueFromJSON(response, "referralURL")
        Else
            APIReturn.referralID = ""
            APIReturn.referralStatus = ""
            APIReturn.referralURL = ""
        End If

        Return APIReturn

    End Function

    ''' <summary>
    ''' Returns the reply body as read by StreamReader, with no JSON parsing; its headers match
    ''' HTTPGETEVonnect.
    ''' </summary>
    Private Function HTTPGETEVonnectPDF(ByVal uri As Uri, APIKey As String, APIVersion As String) As String
        Dim httpWReq As HttpWebRequest = WebRequest.Create(uri)

        httpWReq.Headers.Add("Accept-Version", APIVersion)          'This will be the version number only
        httpWReq.Headers.Add("api-key", "{" & APIKey & "}")

        Dim reader As New StreamReader(httpWReq.GetResponse.GetResponseStream())
        Dim response As String = reader.ReadToEnd()

        reader.Close()

        Return response

    End Function

    ''' <summary>
    ''' GET with only the api-key header. The reply must be a JSON object, and braces are stripped
    ''' from referralID as in the EVonnect calls.
    ''' </summary>
    Private Function HTTPGETOpera(ByVal uri As Uri, APIKey As String)
        Dim APIReturn As ReturnJSON

        Dim httpWReq As HttpWebRequest = WebRequest.Create(uri)

        httpWReq.Headers.Add("api-key", APIKey)

        Dim reader As New StreamReader(httpWReq.GetResponse.GetResponseStream())
        Dim response As String = reader.ReadToEnd()

        reader.Close()

        APIReturn.referralID = GetValueFromJSON(response, "referralID").Replace("{", "").Replace("}", "")
        APIReturn.referralStatus = GetValueFromJSON(response, "referralStatus")
        APIReturn.referralURL = GetValueFromJSON(response, "referralURL")

        Return APIReturn

    End Function

    ''' <summary>
    ''' The reply body is returned as text, unparsed.
    ''' </summary>
    Private Function HTTPGETOperaPDF(ByVal uri As Uri, APIKey As String) As String
        Dim httpWReq As HttpWebRequest = WebRequest.Create(uri)

        httpWReq.Headers.Add("api-key", APIKey)

        Dim reader As New StreamReader(httpWReq.GetResponse.GetResponseStream())
        Dim response As String = reader.ReadToEnd()

        reader.Close()

        Return response

    End Function

    ''' <summary>
    ''' Same handling as HTTPGETOpera; it returns Object because no return type is declared.
    ''' </summary>
    Private Function HTTPGETCinapsis(ByVal uri As Uri, APIKey As String)
        Dim APIReturn As ReturnJSON

        Dim httpWReq As HttpWebRequest = WebRequest.Create(uri)

        httpWReq.Headers.Add("api-key", APIKey)

        Dim reader As New StreamReader(httpWReq.GetResponse.GetResponseStream())
        Dim response As String = reader.ReadToEnd()

        reader.Close()

        APIReturn.referralID = GetValueFromJSON(response, "referralID").Replace("{", "").Replace("}", "")
        APIReturn.referralStatus = GetValueFromJSON(response, "referralStatus")
        APIReturn.referralURL = GetValueFromJSON(response, "referralURL")

        Return APIReturn

    End Function

    ''' <summary>
    ''' Like HTTPGETOperaPDF, but declared without a return type, so the text comes back as Object.
    ''' </summary>
    Private Function HTTPGETCinapsisPDF(ByVal uri As Uri, APIKey As String)
        Dim httpWReq As HttpWebRequest = WebRequest.Create(uri)

        httpWReq.Headers.Add("api-key", APIKey)

        Dim reader As New StreamReader(httpWReq.GetResponse.GetResponseStream())
        Dim response As String = reader.ReadToEnd()

        reader.Close()

        Return response

    End Function

    ''' <summary>
    ''' Saves the raw reply bytes to savePath with no text decoding, unlike HTTPGETCinapsisPDF,
    ''' which reads the body through a StreamReader.
    ''' </summary>
    Private Sub HTTPGETCinapsisDownloadPDF(ByVal uri As Uri, APIKey As String, savePath As String)
        Dim httpWReq As HttpWebRequest = WebRequest.Create(uri)

        httpWReq.Headers.Add("api-key", APIKey)


        Dim strm As Stream = httpWReq.GetResponse().GetResponseStream()
        ' byteReceived(100000) declares an upper bound, so the first buffer holds 100,001 bytes.
        Dim byteReceived(100000) As Byte
        Dim bytesToRead As Integer = byteReceived.Length
        Dim bytesRead As Integer = 0

        While bytesToRead > 0
            ' Read may return fewer bytes than asked for, so the loop keeps reading into the
            ' unused tail until Read returns 0 at the end of the stream. With a 250,000-byte
            ' reply, the 100,001-byte buffer fills and grows to 200,002, fills again and grows to
            ' 400,004, then takes the last 49,998 bytes before Read returns 0.
            Dim n As Integer = strm.Read(byteReceived, bytesRead, bytesToRead)
            If n = 0 Then Exit While
            bytesRead += n
            bytesToRead -= n
            ' A full buffer is doubled, so a larger PDF is read to its end.
            If bytesToRead = 0 Then
                Array.Resize(byteReceived, byteReceived.Length * 2)
                bytesToRead = byteReceived.Length - bytesRead
            End If
        End While

        Dim fileStream As FileStream
        ' FileMode.Create replaces any existing file at savePath. Only the bytesRead bytes
        ' received are written, not the unused tail of the buffer.
        fileStream = New FileStream(savePath, FileMode.Create, FileAccess.Write)
        fileStream.Write(byteReceived, 0, bytesRead)
        strm.Close()
        fileStream.Close()

        Return

    End Sub

    ''' <summary>
    ''' Same handling as HTTPGETOpera.
    ''' </summary>
    Private Function HTTPGETEyeV(ByVal uri As Uri, APIKey As String)
        Dim APIReturn As ReturnJSON

        Dim httpWReq As HttpWebRequest = WebRequest.Create(uri)

        httpWReq.Headers.Add("api-key", APIKey)

        Dim reader As New StreamReader(httpWReq.GetResponse.GetResponseStream())
        Dim response As String = reader.ReadToEnd()

        reader.Close()

        APIReturn.referralID = GetValueFromJSON(response, "referralID").Replace("{", "").Replace("}", "")
        APIReturn.referralStatus = GetValueFromJSON(response, "referralStatus")
        APIReturn.referralURL = GetValueFromJSON(response, "referralURL")

        Return APIReturn

    End Function

    Private Function HTTPGETEyeVPDF(ByVal uri As Uri, APIKey As String)
        Dim httpWReq As HttpWebRequest = WebRequest.Create(uri)

        httpWReq.Headers.Add("api-key", APIKey)

        Dim reader As New StreamReader(httpWReq.GetResponse.GetResponseStream())
        Dim response As String = reader.ReadToEnd()

        reader.Close()

        Return response

    End Function

    ''' <summary>
    ''' Uses the Authorization header like SendRequestRego and reads the status property rather than
    ''' referralStatus; referralID and referralURL are empty in every result.
    ''' </summary>
    Private Function HTTPGETRego(ByVal uri As Uri, APIKey As String)
        Dim APIReturn As ReturnJSON

        Dim httpWReq As HttpWebRequest = WebRequest.Create(uri)

        httpWReq.Headers.Add("Authorization", APIKey)

        Dim reader As New StreamReader(httpWReq.GetResponse.GetResponseStream())
        Dim response As String = reader.ReadToEnd()

        reader.Close()

        APIReturn.referralID = ""
        APIReturn.referralStatus = GetValueFromJSON(response, "status")
        APIReturn.referralURL = ""

        Return APIReturn

    End Function

    ''' <summary>
    ''' Same Authorization header as HTTPGETRego; the body is returned as unparsed text.
    ''' </summary>
    Private Function HTTPGETRegoPDF(ByVal uri As Uri, APIKey As String)
        Dim httpWReq As HttpWebRequest = WebRequest.Create(uri)

        httpWReq.Headers.Add("Authorization", APIKey)

        Dim reader As New StreamReader(httpWReq.GetResponse.GetResponseStream())
        Dim response As String = reader.ReadToEnd()

        reader.Close()

        Return response

    End Function

    ''' <summary>
    ''' Headers match SendRequestOptimed, but unlike that call, braces are stripped from the
    ''' returned referralID.
    ''' </summary>
    Private Function HTTPGETOptimed(ByVal uri As Uri, APIKey As String, APIVersion As String)
        Dim APIReturn As ReturnJSON

        Dim httpWReq As HttpWebRequest = WebRequest.Create(uri)

        httpWReq.Headers.Add("Accept-Version", APIVersion)          'This will be the version number only
        httpWReq.Headers.Add("api-key", APIKey)

        Dim reader As New StreamReader(httpWReq.GetResponse.GetResponseStream())
        Dim response As String = reader.ReadToEnd()

        reader.Close()

        APIReturn.referralID = GetValueFromJSON(response, "referralID").Replace("{", "").Replace("}", "")
        APIReturn.referralStatus = GetValueFromJSON(response, "referralStatus")
        APIReturn.referralURL = GetValueFromJSON(response, "referralURL")

        Return APIReturn

    End Function

    Private Function HTTPGETOptimedPDF(ByVal uri As Uri, APIKey As String, APIVersion As String)
        Dim httpWReq As HttpWebRequest = WebRequest.Create(uri)

        httpWReq.Headers.Add("Accept-Version", APIVersion)          'This will be the version number only
        httpWReq.Headers.Add("api-key", APIKey)

        Dim reader As New StreamReader(httpWReq.GetResponse.GetResponseStream())
        Dim response As String = reader.ReadToEnd()

        reader.Close()

        Return response

    End Function

#End Region

    ''' <summary>
    ''' The text is parsed first, so anything that is not a JSON object throws even when
    ''' propertyName is absent.
    ''' </summary>
    Private Function GetValueFromJSON(JSON As String, propertyName As String) As String

        Dim json_obj As JObject = JObject.Parse(JSON)
        Dim retValue As String = ""

        ' The Contains test is a raw substring match on the whole text. SelectToken then does the
        ' real lookup, treating propertyName as a path from the root, so a name found only inside
        ' a nested value or a string still gives an empty result. A property holding an object or
        ' array comes back as its JSON text.
        If JSON.Contains(propertyName) AndAlso json_obj.SelectToken(propertyName) IsNot Nothing Then
            retValue = json_obj.SelectToken(propertyName).ToString
        End If

        Return retValue
    End Function

    ''' <summary>
    ''' The text as it stands between the quotes of a JSON string: quotes, backslashes and control
    ''' characters escaped.
    ''' </summary>
    Private Function JSONText(text As String) As String
        Dim quoted As String = JsonConvert.ToString(text)
        ' JsonConvert.ToString returns the escaped text wrapped in double quotes. Substring drops
        ' the first and last characters, which are those quotes, leaving text that can go between
        ' quotes in a JSON document.
        Return quoted.Substring(1, quoted.Length - 2)
    End Function

#End Region

#Region "DB functions"

    ''' <summary>
    ''' VB's = treats Nothing as equal to "", so both Nothing and empty input return an empty string
    ''' without calling Decrypt. Any other text goes to Decrypt and must be valid Base64 ciphertext.
    ''' </summary>
    Private Function DecryptText(ByVal strText As String) As String
        If strText = "" Then
            DecryptText = ""
        Else
            DecryptText = Decrypt(strText, "YOUR_KEY")
        End If
    End Function

    ''' <summary>
    ''' Opens JSONAudit modally for the current patient, passing glPatientID, the forename and
    ''' surname joined by a space, and utilitiesConnString. Dispose is called after ShowDialog
    ''' returns because a form shown with ShowDialog is hidden, not disposed, when it closes.
    ''' </summary>
    Private Sub btnJSONAudit_Click(sender As Object, e As EventArgs) Handles btnJSONAudit.Click

        Try

            Dim f As New JSONAudit(glPatientID, txtForename.Text & " " & txtSurname.Text, utilitiesConnString)
            f.ShowDialog()

            f.Dispose()

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to load the JSON audit. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Reverses a DES encryption: the Base64 text is decoded to bytes and written through a
    ''' decrypting CryptoStream into a MemoryStream, and the resulting bytes are read back as UTF-8
    ''' text.
    ''' </summary>
    Private Function Decrypt(ByVal strText As String, ByVal sDecrKey As String) As String
        Dim byKey() As Byte = {}
        ' The IV is one 8-byte DES block and must match the IV used when the text was encrypted.
        Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
        ' This array is replaced when FromBase64String assigns a new one below.
        Dim inputByteArray(strText.Length) As Byte

        ' Only the first 8 characters of sDecrKey are used. CreateDecryptor needs exactly 8 key
        ' bytes, so fewer characters, or characters that take more than one UTF-8 byte, give a key
        ' it rejects.
        byKey = System.Text.Encoding.UTF8.GetBytes(Strings.Left(sDecrKey, 8))
        Dim des As New DESCryptoServiceProvider()
        ' Text that is not valid Base64 throws a FormatException here.
        inputByteArray = Convert.FromBase64String(strText)
        Dim ms As New MemoryStream()
        Dim cs As New CryptoStream(ms, des.CreateDecryptor(byKey, IV), CryptoStreamMode.Write)
        cs.Write(inputByteArray, 0, inputByteArray.Length)
        ' FlushFinalBlock processes the last block and removes its padding. Ciphertext whose
        ' length is not a whole number of 8-byte blocks makes it throw a CryptographicException,
        ' which nothing here catches.
        cs.FlushFinalBlock()

        Decrypt = System.Text.Encoding.UTF8.GetString(ms.ToArray())
    End Function

#End Region


    ''' <summary>
    ''' Copies the patient's four address lines and postcode into the guardian fields. Setting each
    ''' Text raises txt_TextChanged for the guardian fields, so saveWarning is set once loading is
    ''' over.
    ''' </summary>
    Private Sub btnCopyPatientAddress_Click(sender As Object, e As EventArgs) Handles btnCopyPatientAddress.Click

        Try

            ' Fields holding only spaces count as empty, because spaces are removed before the
            ' comparison. If all five guardian fields are empty, the copy happens without asking;
            ' otherwise answering No leaves them unchanged.
            If txtGuardianAddress1.Text.Replace(" ", "") <> "" Or txtGuardianAddress2.Text.Replace(" ", "") <> "" Or txtGuardianAddress3.Text.Replace(" ", "") <> "" Or txtGuardianAddress4.Text.Replace(" ", "") <> "" Or txtGuardianPostcode.Text.Replace(" ", "") <> "" Then
                If MessageBox.Show("Are you sure you want to overwrite the guardian's address?", "Overwrite Address", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
            End If

            txtGuardianAddress1.Text = txtAddress1.Text
            txtGuardianAddress2.Text = txtAddress2.Text
            txtGuardianAddress3.Text = txtAddress3.Text
            txtGuardianAddress4.Text = txtAddress4.Text
            ' The postcode is copied as typed; the uppercasing in txtGuardianPostcode_Leave runs
            ' only when the guardian postcode box loses focus.
            txtGuardianPostcode.Text = txtPostcode.Text

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to copy the patient's address. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' e.Index is -1 when there is no item to draw, such as the closed box with nothing selected,
    ''' and empty text is drawn then. The white fill covers the background that DrawBackground drew,
    ''' so a highlighted item also appears black on white and is marked only by DrawFocusRectangle.
    ''' A new font is made and disposed for each item drawn.
    ''' </summary>
    Private Sub cmbRVAMeasure_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbRVAMeasure.DrawItem

        e.DrawBackground()

        ' Get the Item's Bounds
        Dim rec As RectangleF = e.Bounds
        ' Create a String variable to hold each Item's Text
        Dim ItemText As String = If(e.Index < 0, "", cmbRVAMeasure.GetItemText(cmbRVAMeasure.Items(e.Index)))
        ' Create the Font for the Item's Text
        Dim thisFont As New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular)

        ' Fill each Item's Rectangle
        e.Graphics.FillRectangle(Brushes.White, rec)
        ' Draw each Item's Text 
        e.Graphics.DrawString(ItemText, thisFont, Brushes.Black, rec)

        ' Dispose of the Font object
        thisFont.Dispose()

        e.DrawFocusRectangle()

    End Sub

    ''' <summary>
    ''' Same drawing as cmbRVAMeasure_DrawItem, for this combo box's own items.
    ''' </summary>
    Private Sub cmbLVAMeasure_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbLVAMeasure.DrawItem

        e.DrawBackground()

        ' Get the Item's Bounds
        Dim rec As RectangleF = e.Bounds
        ' Create a String variable to hold each Item's Text
        Dim ItemText As String = If(e.Index < 0, "", cmbLVAMeasure.GetItemText(cmbLVAMeasure.Items(e.Index)))
        ' Create the Font for the Item's Text
        Dim thisFont As New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular)

        ' Fill each Item's Rectangle
        e.Graphics.FillRectangle(Brushes.White, rec)
        ' Draw each Item's Text 
        e.Graphics.DrawString(ItemText, thisFont, Brushes.Black, rec)

        ' Dispose of the Font object
        thisFont.Dispose()

        e.DrawFocusRectangle()

    End Sub

    ''' <summary>
    ''' Same drawing as cmbRVAMeasure_DrawItem, for this combo box's own items.
    ''' </summary>
    Private Sub cmbFieldsInstrument_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbFieldsInstrument.DrawItem

        e.DrawBackground()

        ' Get the Item's Bounds
        Dim rec As RectangleF = e.Bounds
        ' Create a String variable to hold each Item's Text
        Dim ItemText As String = If(e.Index < 0, "", cmbFieldsInstrument.GetItemText(cmbFieldsInstrument.Items(e.Index)))
        ' Create the Font for the Item's Text
        Dim thisFont As New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular)

        ' Fill each Item's Rectangle
        e.Graphics.FillRectangle(Brushes.White, rec)
        ' Draw each Item's Text 
        e.Graphics.DrawString(ItemText, thisFont, Brushes.Black, rec)

        ' Dispose of the Font object
        thisFont.Dispose()

        e.DrawFocusRectangle()

    End Sub

    ''' <summary>
    ''' UCase changes only lowercase letters. When it changes anything, txt_TextChanged runs and
    ''' saveWarning is set.
    ''' </summary>
    Private Sub txtGuardianPostcode_Leave(sender As Object, e As EventArgs) Handles txtGuardianPostcode.Leave
        txtGuardianPostcode.Text = UCase(txtGuardianPostcode.Text)
    End Sub

End Class
