' Shows a patient's JSON audit history in a grid, loaded from the NHSGetJSONAudit stored
' procedure. The constructor stores the patient ID and connection string, and the Load handler
' reads them to fill the grid. Double-clicking a row opens that row's JSON text in a ViewJSON
' dialog.
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class JSONAudit

    Private glPatientID As Integer
    Private utilitiesConnString As String

    ''' <summary>
    ''' InitializeComponent runs first so the form's title can be set; both stored values must be
    ''' set before Load fires.
    ''' </summary>
    Public Sub New(patientID As Integer, patientName As String, utilitiesConnectionString As String)

        InitializeComponent()
        glPatientID = patientID
        Me.Text = "JSON Audit - " + patientName
        utilitiesConnString = utilitiesConnectionString

    End Sub

    Private Sub JSONAudit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Populates the JSON audit history grid
        Try
            Dim myDatatable As DataTable
            myDatatable = New DataTable
            Dim oCommand As SqlClient.SqlCommand
            Dim oAdapter As SqlClient.SqlDataAdapter
            oAdapter = New SqlClient.SqlDataAdapter
            oCommand = New SqlCommand
            oCommand.Connection = New SqlConnection(utilitiesConnString)
            oCommand.CommandType = CommandType.StoredProcedure
            oCommand.CommandText = "NHSGetJSONAudit"
            oCommand.Parameters.AddWithValue("@PatientID", glPatientID)
            oAdapter.SelectCommand = oCommand
            oCommand.Connection.Open()
            oAdapter.Fill(myDatatable)
            oCommand.Connection.Close()
            oAdapter.Dispose()

            ' The grid columns are date, supplier, action, service GUID and JSON, in that order.
            If myDatatable.Rows.Count > 0 Then
                For Each myrow As DataRow In myDatatable.Rows
                    ' An Action of "C" shows "Check status"; any other value, including empty,
                    ' shows "Send referral".
                    dgvAudit.Rows.Add(CDate(myrow.Item("DateTimeStamp")).ToString("dd-MMM-yyyy HH:mm:ss"), myrow.Item("SupplierName").ToString, IIf(myrow.Item("Action").ToString = "C", "Check status", "Send referral"), myrow.Item("ServiceGUID").ToString, myrow.Item("JSON").ToString)
                Next
            End If
            myDatatable.Dispose()
        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to load the JSON audit. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' If loading fails, the form closes and returns Cancel to the caller.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End Try
    End Sub

    Private Sub dgvAudit_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAudit.CellDoubleClick

        'Invokes json viewer
        Try
            ' A double-click on the column header gives RowIndex -1 and is ignored.
            If e.RowIndex > -1 Then
                ' Cell 4 holds the raw JSON text added at load time.
                Dim JSONViewer As New ViewJSON(CStr(dgvAudit.Rows(e.RowIndex).Cells(4).Value))
                JSONViewer.ShowDialog()
                JSONViewer.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to load the JSON audit. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' Returns Cancel to the caller that opened this dialog.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
