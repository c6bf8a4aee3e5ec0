Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Data.SqlClient

Public Class Update

	''' <summary>
	''' Branch rows load into this table on Continue and are bound to the branch combo. Fill appends
	''' rows, so the table holds one load for the life of the form.
	''' </summary>
	Dim branchTable As New DataTable
	''' <summary>
	''' cookiePath and exePath are set by btnContinue_Click and written to Config.txt by
	''' btnActivate_Click. Activate is only enabled inside that click, so both are set before they
	''' are written.
	''' </summary>
	Public cookiePath As String = ""
	Public exePath As String = ""
	Public connectionString As String = ""

	Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
		Try
			' The code and password arrive Base64-encoded and encrypted. Bad input throws, which
			' reaches the Catch and exits the application.
			Dim _connStr As String = BuildConnectionString(txtCode.Text, txtUsername.Text, txtPassword.Text)
			connectionString = _connStr
			' The inputs are locked and activation is enabled before any query runs. If a query
			' fails, the Catch exits, so the unlocked state is never used.
			txtCode.ReadOnly = True
			btnContinue.Enabled = False
			txtDBName.Enabled = False
			txtUsername.Enabled = False
			txtPassword.Enabled = False
			lblInfo2.Visible = True
			cmbBranch.Enabled = True
			btnActivate.Enabled = True

			' Wraps the database name as a quoted identifier and doubles any closing bracket. For
			' example, My]DB becomes [My]]DB].
			Dim _dbName As String = "[" & txtDBName.Text.Replace("]", "]]") & "]"

			Dim _branchAdapter As New SqlDataAdapter

			_branchAdapter.SelectCommand = New SqlCommand
			_branchAdapter.SelectCommand.Connection = New SqlConnection(_connStr)
			_branchAdapter.SelectCommand.CommandType = CommandType.Text
			_branchAdapter.SelectCommand.CommandText = "SELECT InternalName, BranchID" & _
													" FROM " & _dbName & ".dbo.Branch"

			_branchAdapter.SelectCommand.Connection.Open()
			_branchAdapter.Fill(branchTable)
			_branchAdapter.SelectCommand.Connection.Close()
			_branchAdapter.Dispose()

			cmbBranch.DataSource = branchTable
			cmbBranch.DisplayMember = "InternalName"
			cmbBranch.ValueMember = "BranchID"
			' If the Branch table returns no rows, selecting index 0 throws. The Catch then ends
			' the application.
			cmbBranch.SelectedIndex = 0

			Dim _tempPathAdapter As New SqlDataAdapter
			Dim _tempPathTable As New DataTable

			_tempPathAdapter.SelectCommand = New SqlCommand
			_tempPathAdapter.SelectCommand.Connection = New SqlConnection(_connStr)
			_tempPathAdapter.SelectCommand.CommandText = "SELECT TOP 1 C.TempFilePath" & _
												   " FROM " & _dbName & ".dbo.Computer C" & _
												   " WHERE C.ComputerName = @ComputerName"
			' The Computer row is matched on this machine's name, passed as a parameter.
			_tempPathAdapter.SelectCommand.Parameters.AddWithValue("@ComputerName", Environment.MachineName)

			_tempPathAdapter.SelectCommand.Connection.Open()
			_tempPathAdapter.Fill(_tempPathTable)
			_tempPathAdapter.SelectCommand.Connection.Close()
			_tempPathAdapter.Dispose()

			' Falls back to Documents when no row matches or the stored path is empty or only
			' spaces. Trimming the trailing backslash avoids a doubled separator, so C:\Temp\
			' gives C:\Temp\LastPatient.txt.
			If _tempPathTable.Rows.Count = 0 OrElse _tempPathTable.Rows(0).Item(0).ToString.Replace(" ", "") = "" Then
				cookiePath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments).TrimEnd("\"c) & "\LastPatient.txt"
			Else
				cookiePath = _tempPathTable.Rows(0).Item(0).ToString.TrimEnd("\"c) & "\LastPatient.txt"
			End If
			_tempPathTable.Dispose()

			exePath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\NHSReferrals.exe"


		Catch ex As Exception
			MessageBox.Show("An unexpected error occurred whilst attempting to install i-Clarity. Please contact support for assistance, quoting the error message below." & vbLf & vbLf & "Error Message: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Application.Exit()
		End Try

	End Sub

	Private Sub btnActivate_Click(sender As Object, e As EventArgs) Handles btnActivate.Click
		Try
			Dim _filePath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\NHSRef Connection Details.txt"
			' Only the second line of the existing details file is kept. The file is then
			' rewritten with code, that line, username and password. The password is stored
			' exactly as typed, still encrypted.
			Dim streamReader As New StreamReader(_filePath)
			streamReader.ReadLine()
			Dim _apiString As String = streamReader.ReadLine
			' The reader is disposed before the writer reopens the same file for overwrite.
			streamReader.Dispose()

			Dim streamWriter As New StreamWriter(_filePath, False)
			streamWriter.WriteLine(txtCode.Text)
			streamWriter.WriteLine(_apiString)
			streamWriter.WriteLine(txtUsername.Text)
			streamWriter.WriteLine(txtPassword.Text)
			streamWriter.Dispose()

			_filePath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\Config.txt"
			Dim streamWriter2 As New StreamWriter(_filePath, False)
			' The first four lines hold values. After the separator, labels name each value in the
			' same order, so False is the run-setup setting.
			streamWriter2.WriteLine(cmbBranch.SelectedValue.ToString)
			streamWriter2.WriteLine(cookiePath)
			streamWriter2.WriteLine(exePath)
			streamWriter2.WriteLine("False")
			streamWriter2.WriteLine(" ")
			streamWriter2.WriteLine("-------")
			streamWriter2.WriteLine(" ")
			streamWriter2.WriteLine("BranchID")
			streamWriter2.WriteLine("Path to i-Clarity cookie")
			streamWriter2.WriteLine("Exe Path")
			streamWriter2.WriteLine("Run setup")
			streamWriter2.Dispose()

			Me.Close()
		Catch ex As Exception
			MessageBox.Show("An unexpected error occurred whilst attempting to install i-Clarity. Please contact support for assistance, quoting the error message below." & vbLf & vbLf & "Error Message: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Application.Exit()
		End Try
	End Sub

	'The connection code with its integrated security replaced by the timeout, user and password
	Friend Shared Function BuildConnectionString(code As String, username As String, password As String) As String
		' If the decrypted code lacks exactly "Integrated Security=True", Replace changes nothing
		' and no user, password or timeout is added.
		Return DecryptText(code).Replace("Integrated Security=True", "Connect Timeout=60;User ID=" & username & ";Password=" & DecryptText(password))
	End Function

	Private Shared Function DecryptText(ByVal strText As String) As String
		Return Decrypt(strText, "YOUR_KEY")
	End Function

	''' <summary>
	''' Decodes Base64, then DES-decrypts with the IV array below and an 8-byte key built from the
	''' first eight characters of sDecrKey as UTF-8. FlushFinalBlock removes padding and throws if
	''' the padding is invalid.
	''' </summary>
	Private Shared Function Decrypt(ByVal strText As String, ByVal sDecrKey As String) As String
		Dim byKey As Byte() = {}
		Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
		Dim inputByteArray(strText.Length) As Byte

		byKey = System.Text.Encoding.UTF8.GetBytes(Microsoft.VisualBasic.Left(sDecrKey, 8))
		Dim des As New DESCryptoServiceProvider()
		inputByteArray = Convert.FromBase64String(strText)
		Dim ms As New MemoryStream()
		Dim cs As New CryptoStream(ms, des.CreateDecryptor(byKey, IV), CryptoStreamMode.Write)
		cs.Write(inputByteArray, 0, inputByteArray.Length)
		cs.FlushFinalBlock()
		Return System.Text.Encoding.UTF8.GetString(ms.ToArray)
	End Function

	Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
		' Cancel ends the whole application, not just this form.
		Application.Exit()
	End Sub
End Class
