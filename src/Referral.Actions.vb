' Runs the referral form's actions: it checks a submitted referral's status with the chosen
' supplier's web service, downloads its PDF, loads default values, closes the form with an
' unsaved-changes prompt, and records clinical terms. The status and PDF handlers share one
' pattern. They first call SaveReferral when saveWarning is set or glNHSReferralID is still zero.
' They then read the chosen supplier's endpoint, key and version from cmbSupplier by switching its
' ValueMember between columns, and pick a supplier helper by ID 1 to 7. The status path writes the
' returned state and an audit JSON through a stored procedure, while the PDF path asks where to
' save and downloads the file. saveWarning is the shared dirty flag, set by grid edits and read by
' the close and service handlers.
Imports System.IO
Imports System.Text
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports System.ServiceModel
Imports ConfigurationLibrary_vb

Partial Public Class Referral

    ''' <summary>
    ''' Fetches the status for the referral whose remote ID is serviceGUID, shows it, and stores it
    ''' against the local referral. Any exception, including one raised inside SaveReferral, is
    ''' reported and then closes the whole form.
    ''' </summary>
    Private Sub btnCheckStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckStatus.Click

        Try
            ' An empty serviceGUID is treated as a referral that was never submitted. Nothing is
            ' saved or sent, and only the message at the end of this If is shown.
            If serviceGUID <> "" Then

                ' The update below sends glNHSReferralID as @NHSReferralID, so it must hold the
                ' saved referral's ID before any supplier is called. Or evaluates both sides,
                ' which does no harm here.
                If saveWarning = True Or glNHSReferralID = 0 Then
                    'save referral to generate ID and save any data changes
                    SaveReferral()
                End If

                ' Each setting is read by pointing ValueMember at its column and taking
                ' SelectedValue from the same selected row. Every read must follow its own
                ' ValueMember assignment, so these pairs have to stay together and in this order.
                cmbSupplier.ValueMember = "APIStatusEndpoint"
                Dim statusEndpoint As String = CType(cmbSupplier.SelectedValue, String)
                cmbSupplier.ValueMember = "APIEndpoint"
                Dim apiEndpoint As String = CType(cmbSupplier.SelectedValue, String)
                cmbSupplier.ValueMember = "APIKey"
                ' The stored key goes through DecryptText, and only the result is passed to the
                ' supplier helpers below.
                Dim apiKey As String = DecryptText(CType(cmbSupplier.SelectedValue, String))
                cmbSupplier.ValueMember = "APIVersion"
                Dim apiVersion As String = CType(cmbSupplier.SelectedValue, String)
                ' ValueMember is restored to NHSSupplierID before the Select Case, because that
                ' test compares SelectedValue with supplier numbers. If it were left on
                ' APIVersion, the version value would be compared instead.
                cmbSupplier.ValueMember = "NHSSupplierID"

                'Build JSON notes file for auditing purposes and API method calling

                Dim strNotes As String = "{" & vbLf & vbTab
                ' With serviceGUID "abc", strNotes becomes a brace, a line holding "referralID" :
                ' "abc", and a closing brace, each line separated by a line feed and a tab. This
                ' same text is stored as the @JSON audit value in every case and, for supplier 2,
                ' is also the request body.
                strNotes &= ControlChars.Quote & "referralID" & ControlChars.Quote & " : " & ControlChars.Quote & serviceGUID & ControlChars.Quote & vbLf & vbTab
                strNotes &= "}" & vbLf & vbTab

                ' SelectedValue is compared late-bound against each number. A supplier ID outside
                ' 1 to 7 matches no Case, so nothing is called, shown or stored, and the handler
                ' ends quietly.
                Select Case cmbSupplier.SelectedValue
                    Case 1
                        'Cinapsis
                        Dim strParameters As String = ""
                        ' Without a status endpoint, the plain API endpoint is used untouched.
                        ' Otherwise the placeholder is swapped: "/referrals/{referralID}/status"
                        ' with serviceGUID "abc" gives "/referrals/abc/status". Replace is
                        ' case-sensitive, so only this exact spelling is substituted.
                        If statusEndpoint = "" Then
                            strParameters = apiEndpoint
                        Else
                            strParameters = statusEndpoint.Replace("{referralID}", serviceGUID)
                        End If
                        ' New Uri throws on a relative or malformed address, which goes to the
                        ' Catch and closes the form. The helper's ReturnJSON supplies
                        ' referralStatus for display and storage.
                        Dim objReferralStatus As ReturnJSON = HTTPGETCinapsis(New Uri(strParameters), apiKey)
                        ' The status is shown before the database write, so the user sees the
                        ' returned value even if the write that follows fails.
                        txtStatus.Text = objReferralStatus.referralStatus
                        MessageBox.Show(txtStatus.Text, "Status Returned")

                        'update the referral state in the referrals table for this referral
                        Dim SqlMain As New SqlDataAdapter
                        ' Each case builds its own adapter, command and connection. Only
                        ' UpdateCommand is used, and it runs directly through ExecuteNonQuery
                        ' rather than through an adapter Update, so no DataTable is involved.
                        SqlMain.UpdateCommand = New SqlCommand
                        SqlMain.UpdateCommand.Connection = New SqlConnection(utilitiesConnString)
                        SqlMain.UpdateCommand.CommandText = "NHSUpdateReferralState"
                        SqlMain.UpdateCommand.CommandType = CommandType.StoredProcedure
                        SqlMain.UpdateCommand.Connection.Open()

                        ' The four parameters are the local referral ID, the state text from the
                        ' service, this case's supplier number and the audit JSON. The supplier
                        ' number is a literal that matches the Case value.
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@State", objReferralStatus.referralStatus)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@NHSSupplierID", 1)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@JSON", strNotes)
                        SqlMain.UpdateCommand.ExecuteNonQuery()
                        SqlMain.UpdateCommand.Connection.Close()
                        SqlMain.Dispose()

                    Case 2
                        'Opera
                        Dim JSONPOST As Byte() = System.Text.UnicodeEncoding.UTF8.GetBytes(strNotes)

                        Dim strParameters As String = ""
                        If statusEndpoint = "" Then
                            strParameters = apiEndpoint
                        Else
                            strParameters = statusEndpoint.Replace("{referralID}", serviceGUID)
                        End If

                        ' Supplier 2 is the only status request sent as a POST. The notes JSON,
                        ' encoded as UTF-8 bytes just above, becomes the body with content type
                        ' application/json, and the key is passed alongside.
                        Dim objReferralStatus As ReturnJSON = SendRequestOpera(New Uri(strParameters), JSONPOST, "application/json", "POST", apiKey)
                        txtStatus.Text = objReferralStatus.referralStatus
                        MessageBox.Show(txtStatus.Text, "Status Returned")

                        'update the referral state in the referrals table for this referral
                        Dim SqlMain As New SqlDataAdapter
                        SqlMain.UpdateCommand = New SqlCommand
                        SqlMain.UpdateCommand.Connection = New SqlConnection(utilitiesConnString)
                        SqlMain.UpdateCommand.CommandText = "NHSUpdateReferralState"
                        SqlMain.UpdateCommand.CommandType = CommandType.StoredProcedure
                        SqlMain.UpdateCommand.Connection.Open()

                        SqlMain.UpdateCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@State", objReferralStatus.referralStatus)
                        ' Same stored procedure and parameters as supplier 1, except
                        ' @NHSSupplierID is 2.
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@NHSSupplierID", 2)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@JSON", strNotes)
                        SqlMain.UpdateCommand.ExecuteNonQuery()
                        SqlMain.UpdateCommand.Connection.Close()
                        SqlMain.Dispose()

                    Case 3
                        'EVONNECT
                        Dim strParameters As String = ""
                        If statusEndpoint = "" Then
                            strParameters = apiEndpoint
                        Else
                            strParameters = statusEndpoint.Replace("{referralID}", serviceGUID)
                        End If
                        ' Supplier 3's helper also receives apiVersion, as do suppliers 6 and 7.
                        ' The others take only the URI and the decrypted key.
                        Dim objReferralStatus As ReturnJSON = HTTPGETEVonnect(New Uri(strParameters), apiKey, apiVersion)
                        txtStatus.Text = objReferralStatus.referralStatus
                        MessageBox.Show(txtStatus.Text, "Status Returned")

                        'update the referral state in the referrals table for this referral
                        Dim SqlMain As New SqlDataAdapter
                        SqlMain.UpdateCommand = New SqlCommand
                        SqlMain.UpdateCommand.Connection = New SqlConnection(utilitiesConnString)
                        SqlMain.UpdateCommand.CommandText = "NHSUpdateReferralState"
                        SqlMain.UpdateCommand.CommandType = CommandType.StoredProcedure
                        SqlMain.UpdateCommand.Connection.Open()

                        SqlMain.UpdateCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@State", objReferralStatus.referralStatus)
                        ' Records the state under supplier number 3.
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@NHSSupplierID", 3)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@JSON", strNotes)
                        SqlMain.UpdateCommand.ExecuteNonQuery()
                        SqlMain.UpdateCommand.Connection.Close()
                        SqlMain.Dispose()

                    Case 4
                        'Eye-V
                        Dim strParameters As String = ""
                        If statusEndpoint = "" Then
                            strParameters = apiEndpoint
                        Else
                            ' Here the placeholder is matched as "{referralid}" in lower case.
                            ' Because Replace is case-sensitive, an endpoint stored with
                            ' "{referralID}" is left unchanged for supplier 4.
                            strParameters = statusEndpoint.Replace("{referralid}", serviceGUID)
                        End If
                        Dim objReferralStatus As ReturnJSON = HTTPGETEyeV(New Uri(strParameters), apiKey)
                        txtStatus.Text = objReferralStatus.referralStatus
                        MessageBox.Show(txtStatus.Text, "Status Returned")

                        'update the referral state in the referrals table for this referral
                        Dim SqlMain As New SqlDataAdapter
                        SqlMain.UpdateCommand = New SqlCommand
                        SqlMain.UpdateCommand.Connection = New SqlConnection(utilitiesConnString)
                        SqlMain.UpdateCommand.CommandText = "NHSUpdateReferralState"
                        SqlMain.UpdateCommand.CommandType = CommandType.StoredProcedure
                        SqlMain.UpdateCommand.Connection.Open()

                        SqlMain.UpdateCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@State", objReferralStatus.referralStatus)
                        ' Records the state under supplier number 4.
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@NHSSupplierID", 4)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@JSON", strNotes)
                        SqlMain.UpdateCommand.ExecuteNonQuery()
                        SqlMain.UpdateCommand.Connection.Close()
                        SqlMain.Dispose()

                    Case 5
                        'Rego
                        Dim strParameters As String = ""
                        If statusEndpoint = "" Then
                            strParameters = apiEndpoint
                        Else
                            strParameters = statusEndpoint.Replace("{referralID}", serviceGUID)
                        End If
                        ' Supplier 5 follows the supplier 1 pattern with its own GET helper and
                        ' key.
                        Dim objReferralStatus As ReturnJSON = HTTPGETRego(New Uri(strParameters), apiKey)
                        txtStatus.Text = objReferralStatus.referralStatus
                        MessageBox.Show(txtStatus.Text, "Status Returned")

                        'update the referral state in the referrals table for this referral
                        Dim SqlMain As New SqlDataAdapter
                        SqlMain.UpdateCommand = New SqlCommand
                        SqlMain.UpdateCommand.Connection = New SqlConnection(utilitiesConnString)
                        SqlMain.UpdateCommand.CommandText = "NHSUpdateReferralState"
                        SqlMain.UpdateCommand.CommandType = CommandType.StoredProcedure
                        SqlMain.UpdateCommand.Connection.Open()

                        SqlMain.UpdateCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@State", objReferralStatus.referralStatus)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@NHSSupplierID", 5)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@JSON", strNotes)
                        SqlMain.UpdateCommand.ExecuteNonQuery()
                        SqlMain.UpdateCommand.Connection.Close()
                        SqlMain.Dispose()

                    Case 6
                        'Optimed Radius (live)
                        Dim strParameters As String = ""
                        If statusEndpoint = "" Then
                            strParameters = apiEndpoint
                        Else
                            strParameters = statusEndpoint.Replace("{referralID}", serviceGUID)
                        End If
                        ' Suppliers 6 and 7 call the same helper with the same kind of arguments.
                        ' They differ only in the number written to @NHSSupplierID, 6 or 7, which
                        ' keeps their stored states apart.
                        Dim objReferralStatus As ReturnJSON = HTTPGETOptimed(New Uri(strParameters), apiKey, apiVersion)
                        txtStatus.Text = objReferralStatus.referralStatus
                        MessageBox.Show(txtStatus.Text, "Status Returned")

                        'update the referral state in the referrals table for this referral
                        Dim SqlMain As New SqlDataAdapter
                        SqlMain.UpdateCommand = New SqlCommand
                        SqlMain.UpdateCommand.Connection = New SqlConnection(utilitiesConnString)
                        SqlMain.UpdateCommand.CommandText = "NHSUpdateReferralState"
                        SqlMain.UpdateCommand.CommandType = CommandType.StoredProcedure
                        SqlMain.UpdateCommand.Connection.Open()

                        SqlMain.UpdateCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@State", objReferralStatus.referralStatus)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@NHSSupplierID", 6)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@JSON", strNotes)
                        SqlMain.UpdateCommand.ExecuteNonQuery()
                        SqlMain.UpdateCommand.Connection.Close()
                        SqlMain.Dispose()

                    Case 7
                        'Optimed Radius (test)
                        Dim strParameters As String = ""
                        If statusEndpoint = "" Then
                            strParameters = apiEndpoint
                        Else
                            strParameters = statusEndpoint.Replace("{referralID}", serviceGUID)
                        End If
                        ' Same call as supplier 6. The endpoint and key still come from this
                        ' supplier's own row in cmbSupplier.
                        Dim objReferralStatus As ReturnJSON = HTTPGETOptimed(New Uri(strParameters), apiKey, apiVersion)
                        txtStatus.Text = objReferralStatus.referralStatus
                        MessageBox.Show(txtStatus.Text, "Status Returned")

                        'update the referral state in the referrals table for this referral
                        Dim SqlMain As New SqlDataAdapter
                        SqlMain.UpdateCommand = New SqlCommand
                        SqlMain.UpdateCommand.Connection = New SqlConnection(utilitiesConnString)
                        SqlMain.UpdateCommand.CommandText = "NHSUpdateReferralState"
                        SqlMain.UpdateCommand.CommandType = CommandType.StoredProcedure
                        SqlMain.UpdateCommand.Connection.Open()

                        SqlMain.UpdateCommand.Parameters.AddWithValue("@NHSReferralID", glNHSReferralID)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@State", objReferralStatus.referralStatus)
                        ' Supplier number 7 here, matching the Case.
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@NHSSupplierID", 7)
                        SqlMain.UpdateCommand.Parameters.AddWithValue("@JSON", strNotes)
                        SqlMain.UpdateCommand.ExecuteNonQuery()
                        SqlMain.UpdateCommand.Connection.Close()
                        SqlMain.Dispose()

                End Select
            Else
                ' Reached only when serviceGUID is empty. No save happens on this path, so pending
                ' edits remain unsaved.
                MessageBox.Show("The referral has not yet been submitted.", "Referral Not Submitted", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' The form is closed after the message whichever step failed, so the user must reopen
            ' the referral to retry.
            MessageBox.Show("An unexpected error occurred when attempting to retrieve a referral status. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Downloads the referral PDF. It applies the same submission check and pre-save as the status
    ''' check, builds the patient's referral folder, asks the supplier for the document's location
    ''' and, if the user confirms a file name in sfdPDF, saves the document there. Unlike the status
    ''' check, an error leaves the form open and restores ValueMember.
    ''' </summary>
    Private Sub btnGetPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetPDF.Click

        Try
            If serviceGUID <> "" Then
                If saveWarning = True Or glNHSReferralID = 0 Then
                    'save referral to generate ID and save any data changes
                    SaveReferral()
                End If

                'get variables needed to call API
                cmbSupplier.ValueMember = "APIPDFEndpoint"
                ' The placeholder is replaced straight away, with the same case-sensitive
                ' "{referralID}" spelling for every supplier. A DBNull value converts to an empty
                ' string and leads to the "not set up" message below. A Nothing value makes
                ' ToString throw, which goes to the Catch.
                Dim apiEndpoint As String = cmbSupplier.SelectedValue.ToString.Replace("{referralID}", serviceGUID)
                cmbSupplier.ValueMember = "APIKey"
                Dim apiKey As String = DecryptText(CType(cmbSupplier.SelectedValue, String))
                cmbSupplier.ValueMember = "APIVersion"
                Dim apiVersion As String = CType(cmbSupplier.SelectedValue, String)
                ' Restored before the Select Case below, for the same reason as in the status
                ' check.
                cmbSupplier.ValueMember = "NHSSupplierID"

                ' An empty PDF endpoint means no PDF support for this supplier, so no folder is
                ' created and no request is sent.
                If apiEndpoint <> "" Then
                    'get file path for pdfs
                    Dim strReferralDocFilePath As String = glPatientFoldersPath.TrimEnd("\") & "\"
                    ' Trailing backslashes are trimmed before one is added, so "D:\Patients\" and
                    ' "D:\Patients" both become "D:\Patients\". glGlobalFolderPaths chooses
                    ' glPatientID over glPatientIdentifier for the subfolder, so ID 42 gives
                    ' "D:\Patients\42\E-Referrals".
                    If glGlobalFolderPaths Then strReferralDocFilePath = strReferralDocFilePath & CType(glPatientID, String) & "\" Else strReferralDocFilePath = strReferralDocFilePath & CType(glPatientIdentifier, String) & "\"
                    strReferralDocFilePath = strReferralDocFilePath & "E-Referrals"

                    'create folder if it doesn't already exist
                    If Not Directory.Exists(strReferralDocFilePath) Then Directory.CreateDirectory(strReferralDocFilePath)
                    ' The folder is created before the dialog opens, so InitialDirectory always
                    ' names a path that exists.
                    sfdPDF.InitialDirectory = strReferralDocFilePath

                    Select Case cmbSupplier.SelectedValue
                        Case 1 'Cinapsis
                            ' The checks are plain substring tests on the raw response and run in
                            ' order. A "url" key wins even if "errorVerbose" is also present, then
                            ' an error text is shown, and anything else counts as no PDF. Every
                            ' double quote is stripped from GetValueFromJSON's result before use.
                            Dim responseJSON As String = HTTPGETCinapsisPDF(New Uri(apiEndpoint), apiKey)
                            If responseJSON.Contains("""url""") Then
                                Dim strPDFURL As String = GetValueFromJSON(responseJSON, "url").Replace(ControlChars.Quote, "")
                                ' The suggested name is "Referral ", the forename, a space, the
                                ' surname, a space, today's date as yyyyMMdd, then ".pdf". The
                                ' user may change it in the dialog.
                                sfdPDF.FileName = "Referral " & txtForename.Text & " " & txtSurname.Text & " " & Now.ToString("yyyyMMdd") & ".pdf"
                                ' If the dialog is cancelled, nothing is downloaded and no message
                                ' appears. Supplier 1 downloads through its own helper, which
                                ' receives the API key.
                                If sfdPDF.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                    HTTPGETCinapsisDownloadPDF(New Uri(strPDFURL), apiKey, sfdPDF.FileName)
                                    MessageBox.Show("PDF downloaded successfully.", "PDF Download Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            ElseIf responseJSON.Contains("""errorVerbose""") Then
                                MessageBox.Show(GetValueFromJSON(responseJSON, "errorVerbose").Replace(ControlChars.Quote, ""), "Could Not Download PDF", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                MessageBox.Show("There is currently no PDF document available for this referral.", "No PDF Available", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Case 2 'Opera
                            Dim responseJSON As String = HTTPGETOperaPDF(New Uri(apiEndpoint), apiKey)
                            If responseJSON.Contains("""url""") Then
                                Dim strPDFURL As String = GetValueFromJSON(responseJSON, "url").Replace(ControlChars.Quote, "")
                                sfdPDF.FileName = "Referral " & txtForename.Text & " " & txtSurname.Text & " " & Now.ToString("yyyyMMdd") & ".pdf"
                                If sfdPDF.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                    ' From supplier 2 onward, the file at the returned URL is
                                    ' fetched with My.Computer.Network.DownloadFile, which sends
                                    ' no API key.
                                    My.Computer.Network.DownloadFile(strPDFURL, sfdPDF.FileName)
                                    MessageBox.Show("PDF downloaded successfully.", "PDF Download Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            ElseIf responseJSON.Contains("""errorVerbose""") Then
                                MessageBox.Show(GetValueFromJSON(responseJSON, "errorVerbose").Replace(ControlChars.Quote, ""), "Could Not Download PDF", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                MessageBox.Show("There is currently no PDF document available for this referral.", "No PDF Available", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Case 3 'EVONNECT
                            ' Supplier 3's PDF helper takes apiVersion as well as the key; the
                            ' response handling matches supplier 2.
                            Dim responseJSON As String = HTTPGETEVonnectPDF(New Uri(apiEndpoint), apiKey, apiVersion)
                            If responseJSON.Contains("""url""") Then
                                Dim strPDFURL As String = GetValueFromJSON(responseJSON, "url").Replace(ControlChars.Quote, "")
                                sfdPDF.FileName = "Referral " & txtForename.Text & " " & txtSurname.Text & " " & Now.ToString("yyyyMMdd") & ".pdf"
                                If sfdPDF.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                    My.Computer.Network.DownloadFile(strPDFURL, sfdPDF.FileName)
                                    MessageBox.Show("PDF downloaded successfully.", "PDF Download Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            ElseIf responseJSON.Contains("""errorVerbose""") Then
                                MessageBox.Show(GetValueFromJSON(responseJSON, "errorVerbose").Replace(ControlChars.Quote, ""), "Could Not Download PDF", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                MessageBox.Show("There is currently no PDF document available for this referral.", "No PDF Available", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Case 4 'Eye-V
                            ' Supplier 4 uses its own PDF helper with the key only; handling
                            ' matches supplier 2.
                            Dim responseJSON As String = HTTPGETEyeVPDF(New Uri(apiEndpoint), apiKey)
                            If responseJSON.Contains("""url""") Then
                                Dim strPDFURL As String = GetValueFromJSON(responseJSON, "url").Replace(ControlChars.Quote, "")
                                sfdPDF.FileName = "Referral " & txtForename.Text & " " & txtSurname.Text & " " & Now.ToString("yyyyMMdd") & ".pdf"
                                If sfdPDF.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                    My.Computer.Network.DownloadFile(strPDFURL, sfdPDF.FileName)
                                    MessageBox.Show("PDF downloaded successfully.", "PDF Download Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            ElseIf responseJSON.Contains("""errorVerbose""") Then
                                MessageBox.Show(GetValueFromJSON(responseJSON, "errorVerbose").Replace(ControlChars.Quote, ""), "Could Not Download PDF", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                MessageBox.Show("There is currently no PDF document available for this referral.", "No PDF Available", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Case 5 'Rego
                            ' Supplier 5 uses its own PDF helper with the key only; handling
                            ' matches supplier 2.
                            Dim responseJSON As String = HTTPGETRegoPDF(New Uri(apiEndpoint), apiKey)
                            If responseJSON.Contains("""url""") Then
                                Dim strPDFURL As String = GetValueFromJSON(responseJSON, "url").Replace(ControlChars.Quote, "")
                                sfdPDF.FileName = "Referral " & txtForename.Text & " " & txtSurname.Text & " " & Now.ToString("yyyyMMdd") & ".pdf"
                                If sfdPDF.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                    My.Computer.Network.DownloadFile(strPDFURL, sfdPDF.FileName)
                                    MessageBox.Show("PDF downloaded successfully.", "PDF Download Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            ElseIf responseJSON.Contains("""errorVerbose""") Then
                                MessageBox.Show(GetValueFromJSON(responseJSON, "errorVerbose").Replace(ControlChars.Quote, ""), "Could Not Download PDF", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                MessageBox.Show("There is currently no PDF document available for this referral.", "No PDF Available", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Case 6 'Optimed Radius (live)
                            Dim responseJSON As String = HTTPGETOptimedPDF(New Uri(apiEndpoint), apiKey, apiVersion)
                            ' Only a response with "referralPdf" that is not exactly this compact
                            ' text takes the download branch; an error response shows its
                            ' errorVerbose, and the compact empty answer counts as "no PDF".
                            If responseJSON.Contains("""referralPdf""") AndAlso responseJSON <> "{""referralPdf"":""""}" Then
                                ' For suppliers 6 and 7, the download address comes from the
                                ' "referralPdf" key rather than "url".
                                Dim strPDFURL As String = GetValueFromJSON(responseJSON, "referralPdf").Replace(ControlChars.Quote, "")
                                sfdPDF.FileName = "Referral " & txtForename.Text & " " & txtSurname.Text & " " & Now.ToString("yyyyMMdd") & ".pdf"
                                If sfdPDF.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                    My.Computer.Network.DownloadFile(strPDFURL, sfdPDF.FileName)
                                    MessageBox.Show("PDF downloaded successfully.", "PDF Download Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            ElseIf responseJSON.Contains("""errorVerbose""") Then
                                MessageBox.Show(GetValueFromJSON(responseJSON, "errorVerbose").Replace(ControlChars.Quote, ""), "Could Not Download PDF", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                MessageBox.Show("There is currently no PDF document available for this referral.", "No PDF Available", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Case 7 'Optimed Radius (test)
                            ' Supplier 7 uses the same helper, checks and download as supplier 6.
                            Dim responseJSON As String = HTTPGETOptimedPDF(New Uri(apiEndpoint), apiKey, apiVersion)
                            If responseJSON.Contains("""referralPdf""") AndAlso responseJSON <> "{""referralPdf"":""""}" Then
                                Dim strPDFURL As String = GetValueFromJSON(responseJSON, "referralPdf").Replace(ControlChars.Quote, "")
                                sfdPDF.FileName = "Referral " & txtForename.Text & " " & txtSurname.Text & " " & Now.ToString("yyyyMMdd") & ".pdf"
                                If sfdPDF.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                    My.Computer.Network.DownloadFile(strPDFURL, sfdPDF.FileName)
                                    MessageBox.Show("PDF downloaded successfully.", "PDF Download Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            ElseIf responseJSON.Contains("""errorVerbose""") Then
                                MessageBox.Show(GetValueFromJSON(responseJSON, "errorVerbose").Replace(ControlChars.Quote, ""), "Could Not Download PDF", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                MessageBox.Show("There is currently no PDF document available for this referral.", "No PDF Available", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                    End Select
                Else
                    ' Shown when the PDF endpoint column is empty for the selected supplier.
                    MessageBox.Show("The PDF download facility is not set up for this referral supplier. Please contact cydeTo support for assistance.", "PDF Download Unavailable", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show("The referral has not yet been submitted.", "Referral Not Submitted", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' The form stays open after the error, so the user can try again.
            MessageBox.Show("An unexpected error occurred when attempting to download a PDF. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The exception may occur while ValueMember points at another column. Resetting it
            ' keeps later SelectedValue reads on this open form returning the supplier ID.
            cmbSupplier.ValueMember = "NHSSupplierID"
        End Try

    End Sub

    ''' <summary>
    ''' Loads defaults only while txtDateSubmitted does not parse as a date; an empty box counts as
    ''' not a date. Once a submission date is shown, the button does nothing.
    ''' </summary>
    Private Sub btnGetDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetDefaults.Click

        If IsDate(txtDateSubmitted.Text) = False Then
            GetDefaultValues(False)
        End If

    End Sub

    ''' <summary>
    ''' Closes the form, first offering to save when saveWarning is set. Without pending changes, it
    ''' closes at once.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Try
            'Before we quit, check if there are unsaved changes; given opportunity to save if so
            Dim unsavedChangesForm As New UnsavedChanges
            If saveWarning = True Then
                ' Cancel, or any result other than Yes and No, leaves the form open with its edits
                ' intact.
                Select Case unsavedChangesForm.ShowDialog()
                    Case Windows.Forms.DialogResult.Cancel
                        'simply disregard the action
                    Case Windows.Forms.DialogResult.Yes
                        ' SaveReferral runs before Me.Close. If it throws, the Catch reports the
                        ' error and still closes the form, so those edits are not saved.
                        SaveReferral()
                        Me.Close()
                    ' No closes without saving, discarding the pending edits.
                    Case Windows.Forms.DialogResult.No
                        Me.Close()
                End Select
            Else
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to close the referral form. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The form is closed even after an error here, matching the status check's behaviour.
            Me.Close()
        End Try

    End Sub

    Private Sub btnAddClinicalTerm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddClinicalTerm.Click

        ' The box text is added as a one-cell row. Nothing checks it, so an empty box adds a blank
        ' row.
        dgvClinicalTerms.Rows.Add(New Object() {txtClinicalTerm.Text})
        txtClinicalTerm.Text = ""
        ' Adding a term counts as an unsaved change, so the close prompt and the pre-save in the
        ' service handlers will pick it up.
        saveWarning = True

    End Sub

    Private Sub dgvClinicalTerms_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvClinicalTerms.CellValueChanged
        ' While formLoading is set, values written into the grid do not mark the referral as
        ' changed. After loading, any cell edit sets saveWarning.
        If formLoading = False Then
            saveWarning = True
        End If
    End Sub

End Class
