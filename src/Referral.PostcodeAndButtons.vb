' Fills the guardian address fields from a postcode web service, keeps the patient name label in
' step with the title and name boxes, gives the form's image buttons a pressed look, and filters
' strings down to printable ASCII. The guardian postcode's Validated handler calls
' PostCoderLookup, which queries the service, then bumps a lookup counter in the utilities
' database before handing the result back. The lookup runs only while the postcode check box is
' ticked, and the handler clears that box afterwards.
Imports System.Security.Cryptography
Imports System.Reflection.Assembly
Imports System.Globalization
Imports NHSReferrals.PostCoderService
Imports System.ServiceModel
Imports ConfigurationLibrary_vb
Imports Microsoft.Win32.SafeHandles
Imports System.Data.SqlClient
Imports System.Windows.Forms

Partial Public Class Referral

    'Struct to hold the output of the JSON submission from the JADE servers for NHS Referrals.
    Private Structure ReturnJSON
        Public referralID As String
        Public referralStatus As String
        Public referralURL As String
    End Structure

    'Use a postcoder look up to find the address
    Private Sub txtGuardianPostcode_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtGuardianPostcode.Validated
        'Makes sure a postcode is actually entered before making the call to the postcoder
        Try
            ' All three must hold: lookups enabled through PCLookup, a non-empty postcode and the
            ' check box ticked. Because the box is then unticked, validating the field again does
            ' not repeat the lookup unless it is ticked again.
            If (PCLookup And txtGuardianPostcode.Text.Length > 0) And chkGuardianPostcode.Checked = True Then

                'Tries to lookup the postcode
                Dim res As PostCoderService.ThrfareAddressResult = PostCoderLookup(txtGuardianPostcode.Text)
                ' A Nothing result gets the same message as zero matches. When several addresses
                ' come back, only the first one is used.
                If res IsNot Nothing Then
                    'Checks how many matches there were and decides what to do with them
                    If res.number_results > 0 Then
                        'Populates the patient's details with the address from the postcode
                        txtGuardianAddress1.Text = res.addresses(0).street
                        txtGuardianAddress2.Text = res.addresses(0).dependent_locality
                        ' The post town is lowered and then title-cased for the current culture,
                        ' so "NEWCASTLE UPON TYNE" becomes "Newcastle Upon Tyne". A Nothing town
                        ' would throw here and end up in the Catch.
                        txtGuardianAddress3.Text = CultureInfo.CurrentCulture.TextInfo.ToTitleCase(res.addresses(0).post_town.ToLower)
                        txtGuardianAddress4.Text = res.addresses(0).county
                        ' The typed postcode is replaced with the form the service returned.
                        txtGuardianPostcode.Text = res.addresses(0).postcode
                        ' Flags the change, because these fields were filled in code rather than
                        ' typed.
                        saveWarning = True
                        txtGuardianAddress1.SelectionStart = 0
                    Else
                        'No matches so inform the user, no need to clear controls as they should already be blank.
                        MessageBox.Show("No addresses were returned for this postcode.", "Invalid Postcode", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    MessageBox.Show("No addresses were returned for this postcode.", "Invalid Postcode", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' Runs whether or not a lookup happened, but is skipped if anything above throws. The
            ' box then stays ticked and the next validation tries again.
            chkGuardianPostcode.Checked = False
        Catch ex As Exception
            ' Failures from the web service or from the counter update inside PostCoderLookup both
            ' land here.
            MessageBox.Show("An unexpected error occurred when attempting to look up the postcode. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Calls getThrfareAddresses with the postcode and the PCUsername and PCPassword values, closes
    ''' the client, then runs the counter stored procedure. The count rises for every reply,
    ''' including ones with no matches. If the service call throws, neither the close nor the count
    ''' happens, and the exception goes to the caller.
    ''' </summary>
    Public Function PostCoderLookup(ByVal postcode As String) As PostCoderService.ThrfareAddressResult
        'Connects to the postcoder and carries out the lookup
        Dim client As New PostCoderWebSOAPPortTypeClient
        Dim ThrfareResult As PostCoderService.ThrfareAddressResult
        ThrfareResult = client.getThrfareAddresses(postcode, "VBNetTestThoroughfare", PCUsername, PCPassword)
        client.Close()

        'Increment the postcode lookup counter in Utilities
        Dim da As New SqlDataAdapter
        ' The adapter only holds the command. No data is filled or updated through it.
        da.UpdateCommand = New SqlCommand
        da.UpdateCommand.Connection = New SqlConnection(utilitiesConnString)
        da.UpdateCommand.CommandText = "NHSIncrementPostcodeLookupCount"
        da.UpdateCommand.CommandType = CommandType.StoredProcedure
        da.UpdateCommand.Connection.Open()
        da.UpdateCommand.ExecuteNonQuery()
        da.UpdateCommand.Connection.Close()
        da.Dispose()

        Return ThrfareResult
    End Function

    ''' <summary>
    ''' Rebuilds the label whenever any of the three boxes changes. Only trailing spaces are
    ''' trimmed, and a single space always goes between parts, so title "Mr", an empty forename and
    ''' surname "Smith" give "Mr  Smith" with two spaces.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtTitle.TextChanged, txtForename.TextChanged, txtSurname.TextChanged
        'Adding trimend to strip out trailing spaces
        lblPatientName.Text = txtTitle.Text.TrimEnd(" ") & " " & txtForename.Text.TrimEnd(" ") & " " & txtSurname.Text.TrimEnd(" ")
    End Sub

    ''' <summary>
    ''' All the buttons below use this same pair of handlers. MouseDown sinks the border to Fixed3D
    ''' and MouseUp clears it, so a button looks pressed only while the mouse button is held.
    ''' </summary>
    Private Sub btnClose_MouseDown(sender As Object, e As MouseEventArgs) Handles btnClose.MouseDown
        btnClose.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnClose_MouseUp(sender As Object, e As MouseEventArgs) Handles btnClose.MouseUp
        btnClose.BorderStyle = BorderStyle.None
    End Sub

    Private Sub btnGetPDF_MouseDown(sender As Object, e As MouseEventArgs) Handles btnGetPDF.MouseDown
        btnGetPDF.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnGetPDF_MouseUp(sender As Object, e As MouseEventArgs) Handles btnGetPDF.MouseUp
        btnGetPDF.BorderStyle = BorderStyle.None
    End Sub

    Private Sub btnSubmit_MouseDown(sender As Object, e As MouseEventArgs) Handles btnSubmit.MouseDown
        btnSubmit.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnSubmit_MouseUp(sender As Object, e As MouseEventArgs) Handles btnSubmit.MouseUp
        btnSubmit.BorderStyle = BorderStyle.None
    End Sub

    Private Sub btnSave_MouseDown(sender As Object, e As MouseEventArgs) Handles btnSave.MouseDown
        btnSave.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnSave_MouseUp(sender As Object, e As MouseEventArgs) Handles btnSave.MouseUp
        btnSave.BorderStyle = BorderStyle.None
    End Sub

    Private Sub btnGPAddress_MouseDown(sender As Object, e As MouseEventArgs) Handles btnGPAddress.MouseDown
        btnGPAddress.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnGPAddress_MouseUp(sender As Object, e As MouseEventArgs) Handles btnGPAddress.MouseUp
        btnGPAddress.BorderStyle = BorderStyle.None
    End Sub

    Private Sub btnClinicalTerms_MouseDown(sender As Object, e As MouseEventArgs) Handles btnClinicalTerms.MouseDown
        btnClinicalTerms.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnClinicalTerms_MouseUp(sender As Object, e As MouseEventArgs) Handles btnClinicalTerms.MouseUp
        btnClinicalTerms.BorderStyle = BorderStyle.None
    End Sub

    Private Sub btnSpecialist_MouseDown(sender As Object, e As MouseEventArgs) Handles btnSpecialist.MouseDown
        btnSpecialist.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnSpecialist_MouseUp(sender As Object, e As MouseEventArgs) Handles btnSpecialist.MouseUp
        btnSpecialist.BorderStyle = BorderStyle.None
    End Sub

    Private Sub btnGuardianDetails_MouseDown(sender As Object, e As MouseEventArgs) Handles btnGuardianDetails.MouseDown
        btnGuardianDetails.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnGuardianDetails_MouseUp(sender As Object, e As MouseEventArgs) Handles btnGuardianDetails.MouseUp
        btnGuardianDetails.BorderStyle = BorderStyle.None
    End Sub

    Private Sub btnDelete_MouseDown(sender As Object, e As MouseEventArgs) Handles btnDelete.MouseDown
        btnDelete.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnDelete_MouseUp(sender As Object, e As MouseEventArgs) Handles btnDelete.MouseUp
        btnDelete.BorderStyle = BorderStyle.None
    End Sub

    Private Sub btnJSONAudit_MouseDown(sender As Object, e As MouseEventArgs) Handles btnJSONAudit.MouseDown
        btnJSONAudit.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnJSONAudit_MouseUp(sender As Object, e As MouseEventArgs) Handles btnJSONAudit.MouseUp
        btnJSONAudit.BorderStyle = BorderStyle.None
    End Sub

    Private Sub btnCheckStatus_MouseDown(sender As Object, e As MouseEventArgs) Handles btnCheckStatus.MouseDown
        btnCheckStatus.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnCheckStatus_MouseUp(sender As Object, e As MouseEventArgs) Handles btnCheckStatus.MouseUp
        btnCheckStatus.BorderStyle = BorderStyle.None
    End Sub

    Private Sub btnGetDefaults_MouseDown(sender As Object, e As MouseEventArgs) Handles btnGetDefaults.MouseDown
        btnGetDefaults.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnGetDefaults_MouseUp(sender As Object, e As MouseEventArgs) Handles btnGetDefaults.MouseUp
        btnGetDefaults.BorderStyle = BorderStyle.None
    End Sub

    ''' <summary>
    ''' Builds the result one character at a time and keeps only Asc codes 32 to 126, space to
    ''' tilde. Other characters are dropped with no replacement, so "A" &amp; vbTab &amp; "B" gives
    ''' "AB" because a tab is 9. Empty or Nothing input gives "" because Len returns 0 and the loop
    ''' never runs.
    ''' </summary>
    Private Function GetPrintableChars(str As String) As String
        'Prepares the characters which the JSON can handle. Any offending characters are instantly removed and not substituted. 
        GetPrintableChars = ""
        Dim iChar As Integer
        Dim sChar As Char
        For i As Long = 1 To Len(str)
            sChar = Mid(str, i, 1)
            iChar = Asc(sChar)
            If iChar >= 32 And iChar <= 126 Then
                GetPrintableChars = GetPrintableChars & sChar
            End If
        Next
    End Function

End Class
