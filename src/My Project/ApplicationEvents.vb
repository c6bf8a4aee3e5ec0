Imports Microsoft.VisualBasic.ApplicationServices

Namespace My

    Partial Friend Class MyApplication

        ' Runs before the Main window is created: the Update form first when the site has not been
        ' set up, then the site's settings from the files beside the exe.
        Private Sub MyApplication_Startup(sender As Object, e As StartupEventArgs) Handles Me.Startup

            Try
                Dim exeFolder As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)

                If SetupNeeded(exeFolder) Then
                    Dim frm As New Update
                    frm.ShowDialog()
                    frm.Dispose()

                    'Setup was cancelled or failed
                    If SetupNeeded(exeFolder) Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

                LoadConfiguration(exeFolder)

            Catch ex As Exception
                MessageBox.Show("An unexpected error occurred when attempting to read the NHS Referrals configuration. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf &
                    ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True
            End Try

        End Sub

    End Class

End Namespace
