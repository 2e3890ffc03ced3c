' Help ▸ Version History hands the version history shipped beside the program to the text editor,
' played here by a script named notepad.exe, first on PATH, that notes what it is given. (Read me,
' First time user and About's links go through the shell, which Mono 6.8 does not run.)
Public Class HelpTests

    <Fact>
    Public Sub VersionHistoryHandsTheShippedHistoryToTheEditor()
        Dim hosts As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "hosts" & Guid.NewGuid().ToString("N"))
        Dim calls As String = System.IO.Path.Combine(hosts, "calls.txt")
        System.IO.Directory.CreateDirectory(hosts)
        For Each host As String In New String() {"notepad.exe"}
            System.IO.File.WriteAllText(System.IO.Path.Combine(hosts, host), "#!/bin/sh" & vbLf & "printf '%s\n' ""$*"" >> '" & calls & "'" & vbLf)
            System.Diagnostics.Process.Start("chmod", "+x " & System.IO.Path.Combine(hosts, host)).WaitForExit()
        Next
        Dim path As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", hosts & ":" & path)
        Dim key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Loconet-Checker")
        Dim startupPath As Object = key.GetValue("StartupPath")
        Dim programFolder As String = System.IO.Path.GetDirectoryName(GetType(LoconetChecker).Assembly.Location)
        key.SetValue("StartupPath", programFolder)
        Dim main As New LoconetChecker()
        main.Show()
        Try
            main.MenuItemHistory.PerformClick()
            LoconetBus.Pump(2000)
            Dim given As String() = System.IO.File.ReadAllLines(calls)
            Assert.Contains(given, Function(g) g = programFolder & "\release.txt" And System.IO.File.Exists(g))
        Finally
            main.Close()
            Environment.SetEnvironmentVariable("PATH", path)
            If startupPath Is Nothing Then key.DeleteValue("StartupPath") Else key.SetValue("StartupPath", startupPath)
        End Try
    End Sub

End Class
