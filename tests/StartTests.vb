Imports NHSReferrals

Public Class StartTests

    'The connection code and password, DES-encrypted as the Update form decrypts them
    Private Const Code As String = "JsNovCgOLe+RlL1AVRiy2v3thEyNJyKQ+rjd8BDHi+XY19qgKPwv/HzewUv8sDjs4uVJms+yUp5SR5c2h6dmxOrE0XhGyJtc1Q/ZWuawC6g="
    Private Const Password As String = "Hl3iy9JwR50="

    <Fact>
    Public Sub StartReadsConfigAndBuildsTheConnectionAsSetupDoes()
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName

        ' An empty folder needs setup.
        Assert.True(Globals.SetupNeeded(folder))
        File.WriteAllLines(Path.Combine(folder, "Config.txt"), {"7", "/practice/LastPatient.txt", "NHSReferrals.exe", "True"})
        ' A config whose fourth line is True still needs setup, even with the other lines present.
        Assert.True(Globals.SetupNeeded(folder))

        File.WriteAllLines(Path.Combine(folder, "Config.txt"), {"7", "/practice/LastPatient.txt", "NHSReferrals.exe", "False"})
        ' The details lines are: the encrypted code, an empty second line, the user name, and the
        ' encrypted password.
        File.WriteAllLines(Path.Combine(folder, "NHSRef Connection Details.txt"), {Code, "", "nhs", Password})
        ' A fourth line of False together with a details file means setup is no longer needed.
        Assert.False(Globals.SetupNeeded(folder))

        Globals.LoadConfiguration(folder)

        Assert.Equal(7, Globals.branchID)
        Assert.Equal("/practice/LastPatient.txt", Globals.cookiePath)
        ' The connection string is built from the details file's code, user name and password.
        Assert.Equal("Data Source=127.0.0.1,14330;Initial Catalog=IClarity;Connect Timeout=60;User ID=nhs;Password=demo",
                     NHSReferrals.My.MySettings.Default.NHSReferralsConnectionString)
    End Sub

End Class
