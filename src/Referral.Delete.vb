' Deletes the current referral through the NHSDeleteReferral stored procedure once the user
' confirms, then closes the form. The database is touched only when glNHSReferralID is positive,
' and the form closes after a delete, after a non-positive ID, or after any error.
Partial Public Class Referral

    '******************************************************************************
    'btnDelete click handler
    '******************************************************************************
    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        Dim insUpdCmd As SqlClient.SqlDataAdapter
        Dim nNHSReferralID As Integer

        Try

            ' Button2 makes No the default, so pressing Enter does not delete; answering No leaves
            ' the form open.
            If MessageBox.Show("Are you sure you want to delete this referral?", "Delete Referral", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then

                'delete the referral
                If glNHSReferralID > 0 Then
                    nNHSReferralID = glNHSReferralID

                    insUpdCmd = New SqlClient.SqlDataAdapter
                    insUpdCmd.DeleteCommand = New SqlClient.SqlCommand
                    insUpdCmd.DeleteCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
                    insUpdCmd.DeleteCommand.CommandText = "NHSDeleteReferral"
                    insUpdCmd.DeleteCommand.CommandType = CommandType.StoredProcedure
                    ' The connection must be open before ExecuteNonQuery runs the procedure.
                    insUpdCmd.DeleteCommand.Connection.Open()

                    insUpdCmd.DeleteCommand.Parameters.AddWithValue("@NHSReferralID", nNHSReferralID)
                    insUpdCmd.DeleteCommand.ExecuteNonQuery()


                    insUpdCmd.DeleteCommand.Connection.Close()
                    insUpdCmd.Dispose()
                End If

                ' Also reached when the ID is zero or negative, so the form closes without a
                ' database call.
                Me.Close()

            End If

        Catch ex As Exception
            'error deleting the referral, therefore show error message and close the form
            MessageBox.Show("An unexpected error occurred when attempting to delete a referral. Please try again, or if the error persists, contact Contoso support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The form closes after the error message too.
            Me.Close()
        End Try

    End Sub

End Class
