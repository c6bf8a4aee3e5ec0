' Starts the stand-ins of the hosts NHS Referrals talks to, with the ports and addresses of
' stubs.settings, and keeps them running until the process is stopped.
Imports System.IO
Imports System.Threading

Module Program

    Sub Main(args As String())
        Dim settings As New Dictionary(Of String, String)
        For Each line As String In File.ReadAllLines(Path.Combine(AppContext.BaseDirectory, "stubs.settings"))
            If line.Contains("=") AndAlso Not line.StartsWith("#") Then settings(line.Substring(0, line.IndexOf("="c)).Trim()) = line.Substring(line.IndexOf("="c) + 1).Trim()
        Next

        Call New TdsServer(CInt(settings("SqlPort")), settings("MariaDB")).Start()
        Call New SupplierServices(CInt(settings("SupplierPort")), settings).Start()
        Call New PostCoderService(CInt(settings("PostCoderPort")), settings("PostCoderUsername"), settings("PostCoderPassword"), Path.Combine(AppContext.BaseDirectory, settings("PostCoderData"))).Start()
        Console.WriteLine("Stand-ins running")
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
