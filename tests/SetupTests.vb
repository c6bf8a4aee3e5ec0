Imports NHSReferrals

Public Class SetupTests

    <Fact>
    Public Sub SetupListsTheBranchesAndActivateWritesTheSiteFiles()
        Site.Start()
        Dim details As String() = File.ReadAllLines(Site.DetailsFile)
        Dim exeFolder As String = Path.GetDirectoryName(GetType(Update).Assembly.Location)
        ' Seeds a details file with old values. Its second line is expected to survive activation
        ' unchanged.
        File.WriteAllLines(Path.Combine(exeFolder, "NHSRef Connection Details.txt"), {"old code", "API string", "old user", "old password"})

        Dim frm As New Update
        frm.Show()
        frm.txtCode.Text = details(0)
        frm.txtDBName.Text = "IClarity"
        frm.txtUsername.Text = details(2)
        frm.txtPassword.Text = details(3)
        frm.btnContinue.PerformClick()

        ' The branches come from the database in this order, read from their InternalName column.
        Assert.Equal({"Main Street", "High Street"}, frm.cmbBranch.Items.Cast(Of Data.DataRowView)().Select(Function(r) CStr(r("InternalName"))))
        frm.cmbBranch.SelectedIndex = 1
        frm.btnActivate.PerformClick()

        ' Activate replaces the code, user name and password, and keeps the existing second line.
        Assert.Equal({details(0), "API string", details(2), details(3)}, File.ReadAllLines(Path.Combine(exeFolder, "NHSRef Connection Details.txt")))
        Dim config As String() = File.ReadAllLines(Path.Combine(exeFolder, "Config.txt"))
        Assert.Equal("2", config(0))
        Assert.Equal(Path.Combine(Site.Root, "stubs") & "\LastPatient.txt", config(1))
        Assert.Equal("False", config(3))
        ' With both files now written, the folder no longer needs setup.
        Assert.False(Globals.SetupNeeded(exeFolder))
        Assert.Empty(Ui.Messages)
    End Sub

End Class
