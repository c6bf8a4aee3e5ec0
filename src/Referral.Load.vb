' Loads the referral form by filling six lookup tables from the utilities database over one open
' connection, the last from a stored procedure filtered by the current branch. Each table is then
' bound to its combo box. All combos but the supplier combo start with nothing selected. The
' guardian postcode controls are then shown, hidden or reordered according to the postcode
' settings. A new form gets default values, and an existing referral is loaded from the database.
' formLoading is True from binding until that data is in place, and any exception shows a message
' and closes the form.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing

Partial Public Class Referral

    Private Sub Referral_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            '-- retrieve all source data for our dropdowns
            Dim sqlDataAdapter = New SqlDataAdapter
            ' One command object is reused for every query below; only its text, type and
            ' parameters change between Fill calls.
            sqlDataAdapter.SelectCommand = New SqlCommand
            sqlDataAdapter.SelectCommand.Connection = New SqlConnection(utilitiesConnString)
            sqlDataAdapter.SelectCommand.CommandType = CommandType.Text
            ' Opening the connection first keeps it open across all six Fill calls, because Fill
            ' opens and closes a connection itself only when it finds it closed.
            sqlDataAdapter.SelectCommand.Connection.Open()

            sqlDataAdapter.SelectCommand.CommandText = "SELECT * FROM dbo.NHSUrgencyLevel"
            sqlDataAdapter.Fill(urgencyTable)
            sqlDataAdapter.SelectCommand.CommandText = "SELECT * FROM dbo.NHSGPAction"
            sqlDataAdapter.Fill(GPActionTable)
            sqlDataAdapter.SelectCommand.CommandText = "SELECT * FROM dbo.NHSReferTo"
            sqlDataAdapter.Fill(referTable)
            sqlDataAdapter.SelectCommand.CommandText = "SELECT * FROM dbo.NHSVAMeasure"
            sqlDataAdapter.Fill(RVAMeasureTable)
            ' The left VA combo gets its own copy of the table, so the two VA combos keep separate
            ' current rows and selecting in one does not move the other.
            LVAMeasureTable = RVAMeasureTable.Copy
            sqlDataAdapter.SelectCommand.CommandText = "SELECT * FROM dbo.NHSFieldsEquipment"
            sqlDataAdapter.Fill(fieldsInstrumentTable)

            ' The @BranchID parameter is added only after all the plain SELECTs have run, so none
            ' of those queries carry it.
            sqlDataAdapter.SelectCommand.CommandType = CommandType.StoredProcedure
            sqlDataAdapter.SelectCommand.CommandText = "NHSSuppliersByBranchID"
            sqlDataAdapter.SelectCommand.Parameters.AddWithValue("@BranchID", glBranchID)
            sqlDataAdapter.Fill(supplierTable)

            sqlDataAdapter.SelectCommand.Connection.Close()
            sqlDataAdapter.Dispose()

            ' Setting DataSource and SelectedIndex below raises selection events, so the flag is
            ' raised before any binding.
            formLoading = True

            cmbUrgency.DisplayMember = "LevelName"
            cmbUrgency.ValueMember = "NHSUrgencyLevelID"
            cmbUrgency.DataSource = urgencyTable
            ' Assigning a DataSource selects the first row, so -1 clears it and the user must pick
            ' a value.
            cmbUrgency.SelectedIndex = -1

            cmbGPAction.DisplayMember = "ActionName"
            cmbGPAction.ValueMember = "NHSGPActionID"
            cmbGPAction.DataSource = GPActionTable
            cmbGPAction.SelectedIndex = -1

            cmbReferTo.DisplayMember = "ReferToName"
            cmbReferTo.ValueMember = "NHSReferToID"
            cmbReferTo.DataSource = referTable
            cmbReferTo.SelectedIndex = -1

            cmbRVAMeasure.DisplayMember = "VAMeasureName"
            cmbRVAMeasure.ValueMember = "NHSVAMeasureID"
            cmbRVAMeasure.DataSource = RVAMeasureTable
            cmbRVAMeasure.SelectedIndex = -1

            cmbLVAMeasure.DisplayMember = "VAMeasureName"
            cmbLVAMeasure.ValueMember = "NHSVAMeasureID"
            cmbLVAMeasure.DataSource = LVAMeasureTable
            cmbLVAMeasure.SelectedIndex = -1

            cmbFieldsInstrument.DisplayMember = "EquipmentName"
            cmbFieldsInstrument.ValueMember = "NHSFieldsEquipmentID"
            cmbFieldsInstrument.DataSource = fieldsInstrumentTable
            cmbFieldsInstrument.SelectedIndex = -1

            cmbSupplier.DisplayMember = "SupplierName"
            cmbSupplier.ValueMember = "NHSSupplierID"
            cmbSupplier.DataSource = supplierTable
            ' With exactly two supplier rows the second is preselected; otherwise the first row, if
            ' there is one, is selected.
            If supplierTable.Rows.Count = 2 Then
                cmbSupplier.SelectedIndex = 1
            ElseIf supplierTable.Rows.Count > 0 Then
                cmbSupplier.SelectedIndex = 0
            End If

            '-- store the VA LV comboboxes default colour for validation purposes
            cmbColor = cmbRVAMeasure.BackColor

            If PCCalled = "N/A" Then
                '-- if postcode lookup isn't being used then hide guardian design
                lblGuardianPostcode.Visible = False
                chkGuardianPostcode.Visible = False
                txtGuardianPostcode.Visible = False
                ' Shrinks the guardian panel by 25 pixels, closing the gap left by the hidden
                ' postcode row.
                pnlGuardianDetails.Height = pnlGuardianDetails.Height - 25
            Else
                '-- set the client ref field label to contain the name of the connected postcode package
                lblPostcode.Text = PCCalled
            End If

            If PCLookup = True Then
                txtGuardianPostcode.TabIndex = 8
                txtGuardianAddress2.TabStop = False
                txtGuardianAddress3.TabStop = False
                txtGuardianAddress4.TabStop = False
            Else
                ' The checkbox may already be hidden by the N/A branch above; this also hides it
                ' when a package is named but lookup is off.
                chkGuardianPostcode.Visible = False
            End If

            '-- decrypt the password that has been supplied or retrieved from the db
            PCPassword = DecryptText(PCPassword)

            '-- when opening an existing NHS referral retrieve the data from the db and display to the user
            If glNHSReferralID = 0 Then
                ' An ID of 0 means no saved referral is open, so defaults are applied instead of
                ' loading a record.
                GetDefaultValues(True)
            Else
                LoadReferral()
            End If

            ' Reached only when every step succeeds; on an exception the flag stays True, but the
            ' form is closed.
            formLoading = False
        Catch ex As Exception
            ' The exception message is appended after two line feeds, below the general text.
            MessageBox.Show("An unexpected error occurred when attempting to load the referral form. Please try again, or if the error persists, contact Northwind Optics support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End Try
    End Sub

End Class
