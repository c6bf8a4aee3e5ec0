Imports System.Data
Imports System.Data.SqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The demo site of stubs/ (loaded by stubs/up), set up for the program as its start sets it up:
''' branch 1, the sample cookie, and the connection to the SQL Server stand-in.
''' </summary>
Public Module Site

    Public ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", ".."))
    Public ReadOnly DetailsFile As String = Path.Combine(Root, "stubs", "NHSRef Connection Details.txt")

    Public Function Start() As String
        ' Mono 6.8's HttpWebRequest awaits without ConfigureAwait(False), so a web call made on a
        ' thread with the WinForms synchronization context can wait on itself until it times out
        ' (seen with the PostCoder lookup). The tests' UI thread runs without that context, here and
        ' in every answer to a dialog.
        WindowsFormsSynchronizationContext.AutoInstall = False
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
        File.WriteAllLines(Path.Combine(folder, "Config.txt"), {"1", Path.Combine(Root, "stubs", "LastPatient.txt"), "NHSReferrals.exe", "False"})
        File.Copy(DetailsFile, Path.Combine(folder, "NHSRef Connection Details.txt"))
        NHSReferrals.Globals.LoadConfiguration(folder)
        Ui.Reset()
        Return NHSReferrals.My.MySettings.Default.NHSReferralsConnectionString
    End Function

    ''' <summary>Runs SQL through the stand-in, with @p0, @p1... for the values.</summary>
    Public Function Query(sql As String, ParamArray values As Object()) As DataTable
        Dim table As New DataTable
        Using adapter As New SqlDataAdapter(sql, NHSReferrals.My.MySettings.Default.NHSReferralsConnectionString)
            For i As Integer = 0 To values.Length - 1
                adapter.SelectCommand.Parameters.AddWithValue("@p" & i, values(i))
            Next
            adapter.Fill(table)
        End Using
        Return table
    End Function

    ''' <summary>The setting of stubs/stubs.settings with this name.</summary>
    Public Function Setting(name As String) As String
        Return File.ReadAllLines(Path.Combine(Root, "stubs", "stubs.settings")).First(Function(l) l.StartsWith(name & "=")).Substring(name.Length + 1)
    End Function

    ''' <summary>Sends a request to the supplier stand-in, its control routes included, and returns the answer.</summary>
    Public Function Supplier(route As String, Optional body As String = Nothing) As String
        Using client As New Net.WebClient
            Dim url As String = "http://127.0.0.1:" & Setting("SupplierPort") & "/" & route
            Return If(body Is Nothing, client.DownloadString(url), client.UploadString(url, body))
        End Using
    End Function

    ''' <summary>Opens a referral from the Main window, as a double-click on its row does, and hands the form to act.</summary>
    Public Sub Open(main As Main, referralID As Integer, act As Action(Of Referral))
        main.dtpDateFrom.Value = Today.AddDays(-60)
        main.dtpDateTo.Value = Today
        Dim row As Integer = main.dgvReferrals.Rows.Cast(Of DataGridViewRow)().First(Function(r) CInt(r.Cells("colNHSReferralID").Value) = referralID).Index
        Ui.Answer(act)
        Ui.DoubleClickCell(main.dgvReferrals, row, 0)
        Ui.Check()
    End Sub

End Module
