Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text

Public Class Main

    'Global variables
    Dim patientID As Integer = 0
    Dim userAccountID As Integer = 0

    Dim PCLookup As Boolean = True
    Dim PCUsername As String = ""
    Dim PCPassword As String = ""
    Dim PCCalled As String = ""

    Dim patientFoldersPath As String
    Dim globalFolderPaths As Boolean
    Dim backupPath As String = ""
    Dim exePath As String = ""

    Dim daGet As New SqlClient.SqlDataAdapter

    ''' <summary>
    ''' Runs once at startup, in this order: reads the cookie, prepares the shared referral query,
    ''' sets the date range, renews any API key that is close to expiry, then loads the branch's
    ''' postcode and folder settings. Any exception in these steps shows a message and closes the
    ''' application, because the form cannot work without them.
    ''' </summary>
    Private Sub Main_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try

            'Display version number in form title
            Me.Text = Me.Text & " - Version " & sysCurrentVersion

            'Get the Optom and Patient ID from the cookie
            ReadCookie()

            ' The shared adapter gets its connection and procedure here, before the date picker is
            ' changed below, because that change runs RefreshReferrals, which uses daGet.
            daGet.SelectCommand = New SqlClient.SqlCommand
            daGet.SelectCommand.Connection = New SqlClient.SqlConnection(My.Settings.NHSReferralsConnectionString)
            daGet.SelectCommand.CommandText = "NHSReferralsByPatientID"
            daGet.SelectCommand.CommandType = CommandType.StoredProcedure

            'Set the "Date From" control to 7 days before todays date - the "Date To" will already be set to todays date by default
            dtpDateFrom.Value = Today.AddDays(-7)

            Dim dt As New DataTable

            Dim daActives As New SqlClient.SqlDataAdapter
            daActives.SelectCommand = New SqlClient.SqlCommand
            daActives.SelectCommand.Connection = New SqlClient.SqlConnection(My.Settings.NHSReferralsConnectionString)
            daActives.SelectCommand.CommandText = "NHSGetAPIKey"
            daActives.SelectCommand.CommandType = CommandType.StoredProcedure
            ' The literal supplier value and the branch choose which stored API key rows come
            ' back, and each row returned is checked in the loop below.
            daActives.SelectCommand.Parameters.AddWithValue("@SupplierID", 3)
            daActives.SelectCommand.Parameters.AddWithValue("@BranchID", branchID)

            daActives.SelectCommand.Connection.Open()
            daActives.Fill(dt)
            daActives.SelectCommand.Connection.Close()
            daActives.Dispose()

            If dt.Rows.Count > 0 Then

                For Each row As DataRow In dt.Rows

                    ' The stored key and client ID are kept encrypted, so they are decrypted
                    ' before being sent as request headers. The expiry date is asked from the
                    ' endpoint stored on the same row.
                    Dim expiryDate As Date = GetExpiryDateEVonnect(New Uri(CStr(row.Item("APIKeyEndpoint"))), DecryptText(row.Item("APIKey")), DecryptText(row.Item("APIClientID")))

                    ' A key is renewed within a week of expiry. For example, on 10 Jan the limit
                    ' is 17 Jan, so an expiry of 15 Jan is renewed and one of 20 Jan is not. The
                    ' fallback date of 2200 returned by GetExpiryDateEVonnect never passes this
                    ' test.
                    If expiryDate.Date <= Today.AddDays(7) Then

                        Dim daUpdates As New SqlClient.SqlDataAdapter
                        daUpdates.UpdateCommand = New SqlClient.SqlCommand
                        daUpdates.UpdateCommand.Connection = New SqlClient.SqlConnection(My.Settings.NHSReferralsConnectionString)
                        daUpdates.UpdateCommand.CommandText = "NHSUpdateAPIKey"
                        daUpdates.UpdateCommand.CommandType = CommandType.StoredProcedure
                        daUpdates.UpdateCommand.Connection.Open()
                        daUpdates.UpdateCommand.Parameters.AddWithValue("@NHSBranchDataID", row.Item("NHSBranchDataID"))
                        ' The new key is requested with the old decrypted credentials from the
                        ' row's create endpoint. It is encrypted again before being stored, so the
                        ' table keeps holding only encrypted keys.
                        daUpdates.UpdateCommand.Parameters.AddWithValue("@APIKey", EncryptText(GetNewAPIKeyEVonnect(New Uri(CStr(row.Item("APICreateEndpoint"))), DecryptText(row.Item("APIKey")), DecryptText(row.Item("APIClientID")))))

                        daUpdates.UpdateCommand.ExecuteNonQuery()
                        daUpdates.UpdateCommand.Connection.Close()
                        daUpdates.Dispose()

                    End If

                Next

            End If

            dt.Dispose()

            Dim dtPD As New DataTable

            Dim daPD As New SqlClient.SqlDataAdapter
            daPD.SelectCommand = New SqlClient.SqlCommand
            daPD.SelectCommand.Connection = New SqlClient.SqlConnection(My.Settings.NHSReferralsConnectionString)
            daPD.SelectCommand.CommandText = "NHSGetPostcodeDetails"
            daPD.SelectCommand.CommandType = CommandType.StoredProcedure
            daPD.SelectCommand.Parameters.AddWithValue("@BranchID", branchID)

            daPD.SelectCommand.Connection.Open()
            daPD.Fill(dtPD)
            daPD.SelectCommand.Connection.Close()
            daPD.Dispose()

            ' Only the first row is read, so an empty result raises an exception and ends in the
            ' Catch. Postcode lookup starts enabled and is switched off by any one of these four
            ' tests. Lowercasing first makes the username test match both "f" and "F".
            If dtPD.Rows(0).Item("PostcodeUsername").ToString.ToLower.StartsWith("f") Then PCLookup = False
            If dtPD.Rows(0).Item("PostcodeCalled").ToString = "N/A" Then PCLookup = False
            If Not CBool(dtPD.Rows(0).Item("UnitedKingdom")) Then PCLookup = False
            If CInt(dtPD.Rows(0).Item("CountryID")) = 9 Then PCLookup = False

            ' The credentials are stored even when lookup has been disabled, and every Referral
            ' dialog receives them together with the PCLookup flag.
            PCUsername = dtPD.Rows(0).Item("PostcodeUsername").ToString
            PCPassword = dtPD.Rows(0).Item("PostcodePassword").ToString
            PCCalled = dtPD.Rows(0).Item("PostcodeCalled").ToString

            patientFoldersPath = dtPD.Rows(0).Item("PatientFoldersPath").ToString
            globalFolderPaths = CBool(dtPD.Rows(0).Item("GlobalFolderIDs"))

            dtPD.Dispose()

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to log in to NHS Referrals. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf &
                ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Application.Exit()
        End Try

    End Sub

    ''' <summary>
    ''' Sends a GET to the expiry endpoint and returns the "expiryDate" value from the JSON
    ''' response. The API key is wrapped in braces in the header, and the same braces are removed
    ''' from keys that come back from the create call.
    ''' </summary>
    Private Function GetExpiryDateEVonnect(uri As Uri, APIKey As String, clientID As String) As DateTime

        Dim request As HttpWebRequest = DirectCast(WebRequest.Create(uri), HttpWebRequest)

        request.Method = "GET"
        request.Headers.Add("api-key", "{" & APIKey & "}")
        request.Headers.Add("client-id", clientID)
        request.Headers.Add("app-name", "EERS")

        Dim responseString As String = ""

        Dim response As WebResponse = request.GetResponse

        ' ContentLength is -1 when the length is unknown, so the body is still read then. Only an
        ' explicit zero-length response skips reading.
        If response.ContentLength <> 0 Then

            Dim reader = New StreamReader(response.GetResponseStream())
            responseString = GetValueFromJSON(reader.ReadToEnd, "expiryDate")
            reader.Close()

        End If

        response.Close()

        ' An empty or unparsable value gives 01-Jan-2200, which is far enough ahead that Main_Load
        ' never renews on a bad or missing date.
        If IsDate(responseString) Then
            Return CDate(responseString)
        Else
            Return CDate("01-Jan-2200")
        End If

    End Function

    ''' <summary>
    ''' Sends a POST with the same three headers and an empty body, then returns the new key from
    ''' the "api-key" property with its braces removed.
    ''' </summary>
    Private Function GetNewAPIKeyEVonnect(uri As Uri, APIKey As String, clientID As String) As String

        Dim request As WebRequest = WebRequest.Create(uri)

        request.Method = "POST"
        request.Headers.Add("api-key", "{" & APIKey & "}")
        request.Headers.Add("client-id", clientID)
        request.Headers.Add("app-name", "EERS")

        Dim responseString As String

        ' Opening and closing the request stream without writing anything sends a zero-length
        ' body, and this must happen before GetResponse is called.
        Using requestStream = request.GetRequestStream

            requestStream.Close()

            Using responseStream = request.GetResponse.GetResponseStream

                Using reader = New StreamReader(responseStream, Encoding.UTF8)
                    responseString = reader.ReadToEnd
                End Using

            End Using

        End Using

        Return GetValueFromJSON(responseString, "api-key").Replace("{", "").Replace("}", "")

    End Function

    ''' <summary>
    ''' Parses the whole text, so invalid JSON throws to the caller. The property is looked up only
    ''' when its name appears somewhere in the raw text; otherwise an empty string comes back.
    ''' </summary>
    Private Function GetValueFromJSON(JSON As String, propertyName As String) As String

        Dim jsonObject As JObject = JObject.Parse(JSON)
        Dim returnValue = ""
        If JSON.Contains(propertyName) Then returnValue = jsonObject.SelectToken(propertyName).ToString
        Return returnValue

    End Function

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        RefreshReferrals()
    End Sub

    ''' <summary>
    ''' Either picker changing reloads the grid at once, so there is no separate search button for
    ''' the dates.
    ''' </summary>
    Private Sub dtpDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpDateFrom.ValueChanged, dtpDateTo.ValueChanged
        RefreshReferrals()
    End Sub

    ''' <summary>
    ''' Reloads the grid for the chosen date range and branch through the shared daGet adapter. The
    ''' grid's last two columns keep the IDs that the double-click handler reads back.
    ''' </summary>
    Private Sub RefreshReferrals()

        Try

            Dim dt As New DataTable

            ' The adapter is reused, so old parameters are cleared first. Otherwise each refresh
            ' would add a second copy of every parameter.
            daGet.SelectCommand.Parameters.Clear()
            daGet.SelectCommand.Parameters.AddWithValue("@PatientID", 0)
            daGet.SelectCommand.Parameters.AddWithValue("@DateFrom", dtpDateFrom.Value.Date)
            daGet.SelectCommand.Parameters.AddWithValue("@DateTo", dtpDateTo.Value.Date)
            daGet.SelectCommand.Parameters.AddWithValue("@BranchID", branchID)

            ' A connection left open, for example by an exception between Open and Close, is
            ' closed here so that Open does not throw.
            If daGet.SelectCommand.Connection.State <> ConnectionState.Closed Then daGet.SelectCommand.Connection.Close()
            daGet.SelectCommand.Connection.Open()
            daGet.Fill(dt)
            daGet.SelectCommand.Connection.Close()

            dgvReferrals.Rows.Clear()

            If dt.Rows.Count > 0 Then

                For Each row As DataRow In dt.Rows

                    ' The values must be given in the grid's column order. In the user name, a
                    ' blank title gives a leading space that TrimStart removes, so " Jo Smith"
                    ' becomes "Jo Smith". A blank forename gives a double space that Replace
                    ' reduces to one, so "Dr  Smith" becomes "Dr Smith".
                    dgvReferrals.Rows.Add(
                        CDate(row.Item("ReferralDate")).ToString("dd-MMM-yyyy"),
                        (row.Item("UserTitle").ToString & " " &
                        row.Item("UserForename").ToString & " " &
                        row.Item("UserSurname").ToString).TrimStart(" "c).Replace("  ", " "),
                        row.Item("PatientIdentifier").ToString,
                        row.Item("Forename").ToString,
                        row.Item("Surname").ToString,
                        row.Item("State").ToString,
                        row.Item("NHSReferralID").ToString,
                        row.Item("PatientID").ToString)

                Next

            End If

            dt.Dispose()

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to load the referrals. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf &
                ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Application.Exit()
        End Try

    End Sub

    Private Sub ReadCookie()

        Dim sr As New StreamReader(cookiePath)
        patientID = CInt(sr.ReadLine)
        sr.ReadLine()
        sr.ReadLine()
        userAccountID = CInt(sr.ReadLine)
        sr.Dispose()

    End Sub

    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click

        Try

            ' The cookie is read again so that the dialog gets the current patient and user, even
            ' if the file has changed since startup.
            ReadCookie()

            ' 0 goes in the second argument, where the double-click path passes the selected row's
            ' referral ID. The grid is refreshed after the modal dialog closes so that any new
            ' referral appears.
            Dim frmNew As New Referral(patientID, 0, userAccountID, My.Settings.NHSReferralsConnectionString, branchID, PCLookup, PCCalled, PCUsername, PCPassword, patientFoldersPath, globalFolderPaths)
            frmNew.ShowDialog()
            frmNew.Dispose()

            RefreshReferrals()

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to create a referral. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf &
                ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Application.Exit()
        End Try

    End Sub

    Private Sub dgvReferrals_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvReferrals.CellDoubleClick

        Try

            ' RowIndex is -1 for the column header row, so a double-click on a header opens
            ' nothing.
            If e.RowIndex > -1 Then

                ReadCookie()

                ' The patient ID comes from the clicked row and not from the cookie, so here the
                ' cookie read only refreshes userAccountID.
                Dim frmEdit As New Referral(CInt(dgvReferrals.Rows(e.RowIndex).Cells("colPatientID").Value), CInt(dgvReferrals.Rows(e.RowIndex).Cells("colNHSReferralID").Value), userAccountID, My.Settings.NHSReferralsConnectionString, branchID, PCLookup, PCCalled, PCUsername, PCPassword, patientFoldersPath, globalFolderPaths)
                frmEdit.ShowDialog()
                frmEdit.Dispose()

                RefreshReferrals()

            End If

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to update a referral. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf &
                ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Application.Exit()
        End Try

    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click

        Application.Exit()

    End Sub

    Private Sub dgvReferrals_SelectionChanged(sender As Object, e As EventArgs) Handles dgvReferrals.SelectionChanged

        ' Clearing the selection every time it changes means no row stays highlighted.
        dgvReferrals.ClearSelection()

    End Sub

    ''' <summary>
    ''' Empty input returns an empty string without calling Decrypt, so empty encrypted fields stay
    ''' empty.
    ''' </summary>
    Private Function DecryptText(ByVal strText As String) As String

        ':PURPOSE: To Decrypt Text

        ':PARAMETERS: Encrypted String

        ':RETURNS: Decrypted String

        If strText = "" Then
            Return ""
        End If

        Return Decrypt(strText, "YOUR_KEY")

    End Function

    ''' <summary>
    ''' Reverses Encrypt: it Base64-decodes the text, then DES-decrypts it with the first 8
    ''' characters of the key as UTF-8 and the same fixed IV, and returns the result as UTF-8 text.
    ''' Both methods must use the same key and IV for stored values to round-trip.
    ''' </summary>
    Private Function Decrypt(ByVal strText As String, ByVal sDecrKey As String) As String

        Dim byKey() As Byte = {}
        Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
        Dim inputByteArray(strText.Length) As Byte

        ' DES needs an 8-byte key, so only the first 8 characters are used.
        byKey = System.Text.Encoding.UTF8.GetBytes(Microsoft.VisualBasic.Left(sDecrKey, 8))

        Dim des As New DESCryptoServiceProvider()
        inputByteArray = Convert.FromBase64String(strText)
        Dim ms As New System.IO.MemoryStream()
        Dim cs As New CryptoStream(ms, des.CreateDecryptor(byKey, IV), CryptoStreamMode.Write)
        cs.Write(inputByteArray, 0, inputByteArray.Length)
        cs.FlushFinalBlock()

        Return System.Text.Encoding.UTF8.GetString(ms.ToArray())

    End Function

    ''' <summary>
    ''' Unlike DecryptText, this has no empty-string check, so an empty input still produces a
    ''' padded encrypted block.
    ''' </summary>
    Public Function EncryptText(ByVal strText As String) As String

        'PURPOSE: Encrypt the text

        'PARAMETERS: Takes the String
        'RETURNS: Encrypted String

        Return Encrypt(strText, "YOUR_KEY")

    End Function

    ''' <summary>
    ''' Turns UTF-8 text into DES ciphertext and then into Base64, using the provider's default mode
    ''' and padding. FlushFinalBlock writes the last padded block before the bytes are read from the
    ''' memory stream.
    ''' </summary>
    Private Function Encrypt(ByVal strText As String, ByVal strEncrKey As String) As String

        Dim byKey() As Byte = {}
        Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}

        byKey = System.Text.Encoding.UTF8.GetBytes(Microsoft.VisualBasic.Left(strEncrKey, 8))
        Dim des As New DESCryptoServiceProvider
        Dim inputByteArray() As Byte = Encoding.UTF8.GetBytes(strText)
        Dim ms As New System.IO.MemoryStream
        Dim cs As New CryptoStream(ms, des.CreateEncryptor(byKey, IV), CryptoStreamMode.Write)
        cs.Write(inputByteArray, 0, inputByteArray.Length)
        cs.FlushFinalBlock()
        Return Convert.ToBase64String(ms.ToArray())

    End Function

    ''' <summary>
    ''' Unlike the other handlers, an error here only shows the message and does not close the
    ''' application.
    ''' </summary>
    Private Sub btnMaintenance_Click(sender As Object, e As EventArgs) Handles btnMaintenance.Click

        Try

            Dim frm As New Maintenance(My.Settings.NHSReferralsConnectionString)
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to load the maintenance module. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf &
                ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' The MouseDown and MouseUp pairs below switch each button's border between Fixed3D and None,
    ''' which gives a pressed look while the mouse button is held down.
    ''' </summary>
    Private Sub btnRefresh_MouseDown(sender As Object, e As MouseEventArgs) Handles btnRefresh.MouseDown
        btnRefresh.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnRefresh_MouseUp(sender As Object, e As MouseEventArgs) Handles btnRefresh.MouseUp
        btnRefresh.BorderStyle = BorderStyle.None
    End Sub

    Private Sub btnMaintenance_MouseDown(sender As Object, e As MouseEventArgs) Handles btnMaintenance.MouseDown
        btnMaintenance.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnMaintenance_MouseUp(sender As Object, e As MouseEventArgs) Handles btnMaintenance.MouseUp
        btnMaintenance.BorderStyle = BorderStyle.None
    End Sub

    Private Sub btnExit_MouseDown(sender As Object, e As MouseEventArgs) Handles btnExit.MouseDown
        btnExit.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnExit_MouseUp(sender As Object, e As MouseEventArgs) Handles btnExit.MouseUp
        btnExit.BorderStyle = BorderStyle.None
    End Sub

    Private Sub btnNew_MouseDown(sender As Object, e As MouseEventArgs) Handles btnNew.MouseDown
        btnNew.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub btnNew_MouseUp(sender As Object, e As MouseEventArgs) Handles btnNew.MouseUp
        btnNew.BorderStyle = BorderStyle.None
    End Sub

End Class
