Imports System.IO

'Values the whole program shares, read at start from the files that the Update form writes beside the exe
Module Globals

    Public branchID As Integer = 0
    Public cookiePath As String = ""
    Public sysCurrentVersion As String = ""

    ''' <summary>
    ''' Setup is needed when Config.txt is missing or its fourth line ("Run setup") is True.
    ''' </summary>
    Public Function SetupNeeded(exeFolder As String) As Boolean

        If Not File.Exists(exeFolder & "\Config.txt") Then Return True

        Dim config() As String = File.ReadAllLines(exeFolder & "\Config.txt")
        Return config.Length < 4 OrElse CBool(config(3))

    End Function

    ''' <summary>
    ''' Config.txt gives the branch ID (line 1) and the path of the practice system's cookie (line 2).
    ''' The connection string is built from "NHSRef Connection Details.txt" (code, API string, user,
    ''' password) as the Update form builds it.
    ''' </summary>
    Public Sub LoadConfiguration(exeFolder As String)

        Dim config() As String = File.ReadAllLines(exeFolder & "\Config.txt")
        branchID = CInt(config(0))
        cookiePath = config(1)

        Dim details() As String = File.ReadAllLines(exeFolder & "\NHSRef Connection Details.txt")
        My.Settings("NHSReferralsConnectionString") = Update.BuildConnectionString(details(0), details(2), details(3))

        sysCurrentVersion = My.Application.Info.Version.ToString

    End Sub

End Module
